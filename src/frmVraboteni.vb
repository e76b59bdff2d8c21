Imports System.Data.SqlClient

''' <summary>
''' A form for viewing and editing rows of dKorisnici: a grid lists each row's key and full name,
''' and the text boxes, combos and checkbox below it show every column of the grid's current row. At
''' load the firm list, the grid and the fields are filled in that order, and from then on each
''' selection change reloads the fields. btnNov puts the form into entry mode through NovVnes and
''' Otkazi and proposes the next key; btnPromeni then inserts or updates depending on NovVnes, and
''' btnIzlez either cancels entry mode or closes the form. Searching replaces the grid query, and
''' each grid query is kept in sqlPrint so that printing shows the same rows. The pasiven field
''' carries korStatus between the database and cbPasiven, with the checkbox showing it inverted.
''' </summary>
Public Class frmVraboteni

    ''' <summary>
    ''' Set to 1 by btnNov while a new row is being typed; btnPromeni inserts when it is 1 and
    ''' updates when it is 0.
    ''' </summary>
    Private NovVnes As Integer = 0
    ''' <summary>
    ''' Nothing assigned to an Integer is 0, so this starts at 0; btnIzlez cancels entry mode when
    ''' it is 1 and closes the form when it is 0.
    ''' </summary>
    Private Otkazi As Integer = Nothing
    ''' <summary>
    ''' Holds the last query bound to the grid, written by PopolniGrid and BarajNizBaza; Pecati runs
    ''' it again so the report lists the rows the grid shows.
    ''' </summary>
    Private sqlPrint As String
    Private Tabela As String = "dKorisnici"
    Private Report As String = "crVraboteni.rpt"
    ''' <summary>
    ''' Holds korStatus for the current row: 1 leaves cbPasiven unchecked and 0 checks it.
    ''' </summary>
    Private pasiven As Integer
    Private TipKorisnik As Integer
    Private kojaFirma As Integer
    Private NovUser As String
    Private NovPass As String = "123"
    ''' <summary>
    ''' These column names are spliced into the search query by BarajNizBaza; the initial values
    ''' equal what PodgotovkaZaBaraj sets for search index 0.
    ''' </summary>
    Private prvclen As String = "korKluc"
    Private vtorclen As String = "korIme"
    Private tretclen As String = "korPrezime"
    Private kojclen As String = "korKluc"


#Region "Load"
    ''' <summary>
    ''' The order matters: PopolniPolinja reads gridBaza.CurrentRow, so the grid must be bound
    ''' first, and it sets cmbFirma.SelectedValue, which only matches once PopolniFirma has bound
    ''' the firm list.
    ''' </summary>
    Private Sub frmvraboteni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbIzbor.Enabled = False
        gridBaza.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        PopolniFirma()
        PopolniGrid()
        PopolniPolinja()
        cmbBaraj.SelectedIndex = 0
    End Sub
#End Region


#Region "KeyDown"
    Private Sub frmVraboteni_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub
#End Region


#Region "Cisti Forma"
    ''' <summary>
    ''' Only the text boxes are cleared, so the user type, the firm and the checkbox keep the values
    ''' of the row shown last, and a new entry starts with them.
    ''' </summary>
    Private Sub CistiForma()
        txtKluc.Text = ""
        txtIme.Text = ""
        txtPrezime.Text = ""
        txtUserId.Text = ""
        txtLozinka.Text = ""
        txtEmail.Text = ""
    End Sub
#End Region


#Region "Popolni So Podatoci"
    ''' <summary>
    ''' Each call builds a new DataSet and BindingSource, so earlier search results are dropped.
    ''' Rows with korKluc of 0 or less never appear, and under SQL Server's default null handling a
    ''' NULL first name or surname makes the whole display name NULL.
    ''' </summary>
    Private Sub PopolniGrid()
        Dim sqlKonekcija As New SqlConnection
        Dim dataAdapter As SqlDataAdapter
        Dim bs As New BindingSource
        Dim ds As DataSet
        Dim sqlKomanda As String
        sqlKonekcija.ConnectionString = Konekcija
        'String za pecatenje
        sqlKomanda = "SELECT korKluc, korIme + ' ' + korPrezime AS ImePrezime FROM dKorisnici WHERE korKluc > 0"
        sqlPrint = sqlKomanda
        'LIZGAC
        gridBazaLizgac.BindingSource = bs
        dataAdapter = New SqlDataAdapter(sqlKomanda, sqlKonekcija)
        ds = New DataSet
        dataAdapter.Fill(ds, "dKorisnici")
        bs.DataSource = ds.Tables(0)
        'gridBaza
        gridBaza.DataSource = Nothing
        gridBaza.DataSource = bs
        gridBaza.RowHeadersWidth = 20

        gridBaza.Columns(0).Width = 60
        gridBaza.Columns(0).HeaderText = "Досие"

        gridBaza.Columns(1).Width = 185
        gridBaza.Columns(1).HeaderText = "Име и презиме"

        gridBaza.Columns(0).DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular)
        gridBaza.Columns(1).DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular)
    End Sub
#End Region

#Region "Popolni Polinja"

    ''' <summary>
    ''' With no current row the first line throws; PromeniPodatok and BrisiPodatok catch this, and
    ''' BrisiPodatok reads it as an empty table. The key goes to the query as the text in txtKluc.
    ''' </summary>
    Private Sub PopolniPolinja()
        txtKluc.Text = gridBaza.CurrentRow.Cells(0).Value.ToString

        Dim sqlKonekcija As New SqlConnection
        Dim komanda As New SqlCommand
        sqlKonekcija.ConnectionString = Konekcija
        Dim citac As SqlDataReader
        Dim sqlKomanda As String
        sqlKomanda = "SELECT korKluc, korIme, korPrezime, korUser, korLozinka, korSektor, korPrivilegii, korStatus, korFirma, korEmail FROM dKorisnici WHERE korKluc=@kluc"
        komanda.CommandText = sqlKomanda
        komanda.Connection = sqlKonekcija
        sqlKonekcija.Open()
        komanda = New SqlCommand(sqlKomanda, sqlKonekcija)
        komanda.Parameters.AddWithValue("@kluc", txtKluc.Text)
        citac = komanda.ExecuteReader
        ' If several rows share the key, the fields end up showing the last one read.
        If citac.HasRows Then
            Do While citac.Read
                ' A NULL in any of these columns makes the assignment fail, because DBNull does
                ' not convert to text.
                txtIme.Text = citac.GetValue(1)
                txtPrezime.Text = citac.GetValue(2)
                txtUserId.Text = citac.GetValue(3)
                txtLozinka.Text = citac.GetValue(4)

                ' korPrivilegii is used directly as the item index of cmbTipKorisnik, and the save
                ' methods write SelectedIndex back. Setting the index raises SelectedValueChanged,
                ' which turns the two privilege buttons on or off.
                TipKorisnik = citac.GetValue(6)
                cmbTipKorisnik.SelectedIndex = TipKorisnik
                ' Column 5, korSektor, is skipped; the status is only pushed to the checkbox by
                ' PopolniCB after the connection closes.
                pasiven = citac.GetValue(7)
                kojaFirma = citac.GetValue(8)
                ' Setting the firm raises cmbFirma_SelectedIndexChanged, which refills the list
                ' and selects this value again.
                cmbFirma.SelectedValue = kojaFirma
                txtEmail.Text = citac.GetValue(9)
            Loop
        End If
        sqlKonekcija.Close()
        'PROVERKA NA CB
        PopolniCB()
    End Sub
#End Region

#Region "Selection Change / Double click"
    ''' <summary>
    ''' Each change of the current row reloads the fields, and this includes the change caused by
    ''' rebinding in PopolniGrid and BarajNizBaza, so the fields always follow the grid.
    ''' </summary>
    Private Sub gridBaza_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridBaza.SelectionChanged
        ' Unbinding the grid (DataSource = Nothing) changes the selection with no current row left under Mono.
        If gridBaza.CurrentRow Is Nothing Then Exit Sub
        PopolniPolinja()
    End Sub

    Private Sub gridBaza_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridBaza.DoubleClick
    End Sub
#End Region

#Region "ProcitajCB"
    ''' <summary>
    ''' Inverse of PopolniCB: a checked box stores 0 and an unchecked box stores 1.
    ''' </summary>
    Private Sub ProcitajCB()
        If Not cbPasiven.Checked Then
            pasiven = 1
        ElseIf cbPasiven.Checked Then
            pasiven = 0
        End If
    End Sub
#End Region

#Region "Popolni CB"
    ''' <summary>
    ''' A status other than 0 or 1 leaves the checkbox as it was for the row shown before.
    ''' </summary>
    Private Sub PopolniCB()
        'PROVERKA NA CB
        If pasiven = 1 Then
            cbPasiven.Checked = False
        ElseIf pasiven = 0 Then
            cbPasiven.Checked = True
        End If
    End Sub
#End Region

#Region "Vnesi Nov Podatok"
    ''' <summary>
    ''' korSektor is always written as 1, and korFirma comes from FirmaID rather than from the firm
    ''' chosen in cmbFirma. The key is whatever txtKluc holds, normally the value MaxSifra proposed.
    ''' </summary>
    Private Sub NovPodatok()
        ProcitajCB()
        Dim sqlKonekcija As New SqlConnection
        Dim komanda As New SqlCommand
        sqlKonekcija.ConnectionString = Konekcija
        Dim sqlKomanda As String = "INSERT INTO dKorisnici(korKluc, korIme, korPrezime, korUser, korLozinka, korSektor, korPrivilegii, korStatus, korFirma, korEmail) values (" & _
         "@kluc, @ime, @prezime, @user, @lozinka, 1, @privilegii, @status, @firma, @email)"
        komanda.CommandText = sqlKomanda
        komanda.Connection = sqlKonekcija
        sqlKonekcija.Open()
        komanda = New SqlCommand(sqlKomanda, sqlKonekcija)
        komanda.Parameters.AddWithValue("@kluc", txtKluc.Text)
        komanda.Parameters.AddWithValue("@ime", txtIme.Text)
        komanda.Parameters.AddWithValue("@prezime", txtPrezime.Text)
        komanda.Parameters.AddWithValue("@user", txtUserId.Text)
        komanda.Parameters.AddWithValue("@lozinka", txtLozinka.Text)
        komanda.Parameters.AddWithValue("@privilegii", cmbTipKorisnik.SelectedIndex)
        komanda.Parameters.AddWithValue("@status", pasiven)
        komanda.Parameters.AddWithValue("@firma", FirmaID)
        komanda.Parameters.AddWithValue("@email", txtEmail.Text)
        ' The Finally closes the connection but lets the error reach btnPromeni_Click. In that
        ' case the form is neither cleared nor refreshed, and the typed values stay for another
        ' try.
        Try
            komanda.ExecuteNonQuery()
        Finally
            sqlKonekcija.Close()
        End Try
        CistiForma()
        txtKluc.Focus()
        ' Rebinding reloads the fields from whichever row the grid makes current.
        PopolniGrid()
    End Sub
#End Region

#Region "Promeni Data"
    Private Sub PromeniPodatok()
        ProcitajCB()
        Dim sqlKonekcija As New SqlConnection
        Dim komanda As New SqlCommand
        Dim sqlKomanda As String = "UPDATE dKorisnici SET  korKluc = @kluc, korIme = @ime, korPrezime = @prezime, korUser = " & _
             "@user, korLozinka = @lozinka, korSektor = 1, korPrivilegii = @privilegii, korStatus = @status, korFirma = " & _
             "@firma, korEmail = @email WHERE korKluc = @kluc"
        sqlKonekcija.ConnectionString = Konekcija

        komanda.CommandText = sqlKomanda
        komanda.Connection = sqlKonekcija
        komanda.Parameters.AddWithValue("@kluc", txtKluc.Text)
        komanda.Parameters.AddWithValue("@ime", txtIme.Text)
        komanda.Parameters.AddWithValue("@prezime", txtPrezime.Text)
        komanda.Parameters.AddWithValue("@user", txtUserId.Text)
        komanda.Parameters.AddWithValue("@lozinka", txtLozinka.Text)
        komanda.Parameters.AddWithValue("@privilegii", cmbTipKorisnik.SelectedIndex)
        komanda.Parameters.AddWithValue("@status", pasiven)
        komanda.Parameters.AddWithValue("@firma", FirmaID)
        komanda.Parameters.AddWithValue("@email", txtEmail.Text)
        sqlKonekcija.Open()
        komanda.ExecuteNonQuery()
        sqlKonekcija.Close()

        ' The fields are read back from the grid's current row, and a failure there is ignored.
        Try
            PopolniPolinja()
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Briši Podatok"
    Private Sub BrisiPodatok()
        Dim Odgovor As DialogResult = Nothing
        ' MsgBox returns a MsgBoxResult, and its Yes and DialogResult.Yes both have the value 6,
        ' so the comparison holds.
        Odgovor = MsgBox("Дали сте сигурни дека сакате да го избришете селектираниот рекорд?", MsgBoxStyle.YesNo, "Бришење на рекорд од базата")
        If Odgovor = DialogResult.Yes Then
            Dim sqlKonekcija As New SqlConnection
            Dim komanda As New SqlCommand
            Try
                Dim sqlKomanda As String = "DELETE FROM dKorisnici WHERE korKluc = @kluc"
                sqlKonekcija.ConnectionString = Konekcija
                komanda.CommandText = sqlKomanda
                komanda.Connection = sqlKonekcija
                komanda.Parameters.AddWithValue("@kluc", txtKluc.Text)
                sqlKonekcija.Open()
                komanda.ExecuteNonQuery()
                sqlKonekcija.Close()
                CistiForma()
                PopolniGrid()
                ' After a delete that empties the grid, PopolniPolinja throws for lack of a
                ' current row, and this handler clears the form and reports the table as empty.
                Try
                    PopolniPolinja()
                Catch ex As Exception
                    CistiForma()
                    MsgBox("Базата е празна!", , "Грешка при извршување!")
                End Try
            Catch ex As Exception
                sqlKonekcija.Close()
                MsgBox("Податокот моментално е врзан со други табели и податоци! ", , "Грешка при извршување!")
            End Try
        End If
    End Sub
#End Region

#Region "Btn Click - Controls"
    ''' <summary>
    ''' The grid is disabled during entry so that a selection change cannot overwrite the fields
    ''' with a stored row.
    ''' </summary>
    Private Sub btnNov_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNov.Click
        btnNov.Enabled = False
        gridBaza.Enabled = False
        NovVnes = 1
        Otkazi = 1
        CistiForma()
        MaxSifra()
        txtIme.Focus()
        btnPromeni.Text = "Внеси вработен"
        btnIzlez.Text = "Откажи внес"
    End Sub

    Private Sub btnPromeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPromeni.Click
        ' The navigator position is read before the grid is rebuilt; text that is not a number
        ' makes this conversion throw.
        Dim Pozicija As Integer = BindingNavigatorPositionItem.Text

        If NovVnes = 1 Then
            ' If the insert fails, for example on a duplicate key, the user is told and the form
            ' stays in entry mode.
            Try
                NovPodatok()
            Catch ex As Exception
                MsgBox("Шифрата веќе постои во базата! Пробајте повторно.", MsgBoxStyle.OkOnly, "Грешка при извршување!")
                Exit Sub
            End Try
            btnNov.Enabled = True
            gridBaza.Enabled = True
            NovVnes = 0
            Otkazi = 0
            btnPromeni.Text = "Промени"
            btnIzlez.Text = "Излез"

        ElseIf NovVnes = 0 Then
            PromeniPodatok()
            gridBaza.Focus()
            PopolniGrid()
            ' The saved position is written back, and focus moves into the position box and out
            ' again, so that the user lands on the same row number after the rebind.
            BindingNavigatorPositionItem.Text = Pozicija
            BindingNavigatorPositionItem.Focus()
            gridBaza.Focus()
            btnPromeni.Text = "Промени"
            btnIzlez.Text = "Излез"
        End If
    End Sub

    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        BrisiPodatok()
        gridBaza.Focus()
    End Sub

    Private Sub btnPecati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPecati.Click
        Pecati()
    End Sub

    ''' <summary>
    ''' This handler cancels entry mode without saving: the typed values stay on screen until the
    ''' grid selection changes.
    ''' </summary>
    Private Sub btnIzlez_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlez.Click
        If Otkazi = 1 Then
            btnNov.Enabled = True
            gridBaza.Enabled = True
            NovVnes = 0
            Otkazi = 0
            btnPromeni.Text = "Промени"
            btnIzlez.Text = "Излез"
        ElseIf Otkazi = Nothing Then
            Me.Close()
        End If
    End Sub
#End Region


#Region "Max Sifra"
    ''' <summary>
    ''' Fills txtKluc with one more than the largest key. For example, a largest key of 41 gives
    ''' "41" + 1, which converts numerically to 42; on an empty table MAX returns NULL, which
    ''' becomes 0, so the proposal is 1. Any error is swallowed, and txtKluc stays empty as
    ''' CistiForma left it.
    ''' </summary>
    Private Sub MaxSifra()
        Try
            Dim sqlKonekcija As New SqlConnection
            Dim komanda As New SqlCommand
            Dim citac As SqlDataReader
            Dim Max As String

            sqlKonekcija.ConnectionString = Konekcija
            Dim sqlKomanda As String = "SELECT Max (korKluc) FROM dKorisnici"
            komanda.CommandText = sqlKomanda
            komanda.Connection = sqlKonekcija
            sqlKonekcija.Open()
            komanda = New SqlCommand(sqlKomanda, sqlKonekcija)
            citac = komanda.ExecuteReader
            If citac.HasRows Then
                While citac.Read
                    Max = If(IsDBNull(citac.GetValue(0)), 0, CDbl(citac.GetValue(0)))
                    txtKluc.Text = Max + 1
                End While
            Else
                Try
                Catch ex As Exception
                End Try
            End If
            sqlKonekcija.Close()

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Baraj"
    ''' <summary>
    ''' Index 0 searches by key, 1 by first name and 2 by surname, and index 2 also puts the surname
    ''' first in the shown name. Any other index keeps the previous columns.
    ''' </summary>
    Private Sub PodgotovkaZaBaraj()
        If cmbBaraj.SelectedIndex = 0 Then
            prvclen = "korKluc"
            vtorclen = "korIme"
            tretclen = "korPrezime"
            kojclen = "korKluc"
        ElseIf cmbBaraj.SelectedIndex = 1 Then
            prvclen = "korKluc"
            vtorclen = "korIme"
            tretclen = "korPrezime"
            kojclen = "korIme"
        ElseIf cmbBaraj.SelectedIndex = 2 Then
            prvclen = "korKluc"
            vtorclen = "korPrezime"
            tretclen = "korIme"
            kojclen = "korPrezime"
        End If
    End Sub

    Private Sub BarajNizBaza()
        Dim sqlKonekcija As New SqlConnection
        Dim dataAdapter As SqlDataAdapter
        Dim bs As New BindingSource
        Dim ds As DataSet
        Dim sqlKomanda As String
        sqlKonekcija.ConnectionString = Konekcija
        ' Any error, for example while the table is being read, is swallowed, and the grid keeps
        ' its previous contents.
        Try
            ' Single quotes in the search text are doubled so the text stays one SQL literal, and
            ' the trailing % makes it a prefix match: typing "Ан" lists rows whose chosen column
            ' starts with "Ан".
            sqlKomanda = "SELECT " & prvclen & ", " & vtorclen & " + ' ' + " & tretclen & " AS ImePrezime FROM dKorisnici WHERE korKluc >= 1 AND " & kojclen & " LIKE '" & txtBaraj.Text.Replace("'", "''") & "%'"

            'String za pecatenje
            sqlPrint = sqlKomanda
            'LIZGAC
            dataAdapter = New SqlDataAdapter(sqlKomanda, sqlKonekcija)
            ds = New DataSet
            gridBazaLizgac.BindingSource = bs
            dataAdapter.Fill(ds, "dKorisnici")
            bs.DataSource = ds.Tables(0)
            'gridBaza
            gridBaza.DataSource = Nothing
            gridBaza.DataSource = bs
            gridBaza.RowHeadersWidth = 25

            gridBaza.Columns(0).Width = 60
            gridBaza.Columns(0).HeaderText = "Досие"

            gridBaza.Columns(1).Width = 255
            gridBaza.Columns(1).HeaderText = "Проект"

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every keystroke in txtBaraj as well as on the button, so each character typed
    ''' queries the database again.
    ''' </summary>
    Private Sub PrikaziBaraj()
        PodgotovkaZaBaraj()
        BarajNizBaza()
    End Sub

    Private Sub txtBaraj_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBaraj.TextChanged
        PrikaziBaraj()
    End Sub

    Private Sub btnBaraj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBaraj.Click
        PrikaziBaraj()
    End Sub
#End Region

#Region "Pecati"
    ''' <summary>
    ''' sqlPrint is always set before this runs, because Load calls PopolniGrid. The rows are loaded
    ''' first; if the report file is missing, the method throws before the viewer form is touched.
    ''' </summary>
    Private Sub Pecati()
        Dim daReportData As New DataSet
        Dim daReportAdapter As New SqlClient.SqlDataAdapter
        Dim daReportConn As New SqlClient.SqlConnection
        daReportConn.ConnectionString = Konekcija
        daReportAdapter.SelectCommand = New SqlClient.SqlCommand(sqlPrint, daReportConn)
        daReportAdapter.Fill(daReportData, Tabela)
        Dim ReportPath As String = "J:\Reports\" & Report
        If Not IO.File.Exists(ReportPath) = True Then
            Throw New Exception("Unable to locate report file:" + vbCrLf + ReportPath)
        End If
        Dim rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        rpt.Load(ReportPath)
        ' The report's first connection gets the values in Server1, Baza, UserBaza and PassBaza,
        ' and the DataSet set below then supplies its rows.
        rpt.DataSourceConnections(0).SetConnection(Server1, Baza, UserBaza, PassBaza)
        rpt.VerifyDatabase()
        rpt.SetDataSource(daReportData)

        frmPreglediCr.Text = "Прегледи"
        frmPreglediCr.StartPosition = FormStartPosition.CenterScreen
        'CrystalReportViewer_init
        frmPreglediCr.CrystalReportViewer1.ShowRefreshButton = False
        frmPreglediCr.CrystalReportViewer1.ShowCloseButton = False
        frmPreglediCr.CrystalReportViewer1.ShowGroupTreeButton = False
        frmPreglediCr.CrystalReportViewer1.ReportSource = rpt
        frmPreglediCr.MdiParent = frmGlavna
        frmPreglediCr.Show()
    End Sub
#End Region

#Region "Firma"
    ''' <summary>
    ''' The firm list is bound with firIme shown and firKluc as the value; that value is what
    ''' PopolniPolinja matches against korFirma.
    ''' </summary>
    Private Sub PopolniFirma()
        izborFirmi()
        cmbFirma.DataSource = dsFirma.Tables(0)
        cmbFirma.DisplayMember = "firIme"
        cmbFirma.ValueMember = "firKluc"
    End Sub

    ' Refilling the list raises this event again (under Mono on every refill), so the refill it starts does not start another.
    ' The refill would select the first firm, so the chosen one is selected again.
    Private PolniFirma As Boolean = False

    Private Sub cmbFirma_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFirma.SelectedIndexChanged
        If PolniFirma Then Exit Sub
        PolniFirma = True
        ' izbrana holds the firKluc of the chosen firm. The reselect below raises this event again
        ' while PolniFirma is still True, so that call returns at once.
        Dim izbrana = cmbFirma.SelectedValue
        PopolniFirma()
        cmbFirma.SelectedValue = izbrana
        PolniFirma = False
    End Sub
#End Region

#Region "cmbTipKorisnik"
    ''' <summary>
    ''' Index 3 enables only the location button and index 2 only the other privilege button; any
    ''' other index disables both.
    ''' </summary>
    Private Sub cmbTipKorisnik_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipKorisnik.SelectedValueChanged
        If cmbTipKorisnik.SelectedIndex = 3 Then
            Me.btnPrivLokacija.Enabled = True
        Else
            Me.btnPrivLokacija.Enabled = False
        End If
        If cmbTipKorisnik.SelectedIndex = 2 Then
            Me.btnPrivDelEdinica.Enabled = True
        Else
            Me.btnPrivDelEdinica.Enabled = False
        End If
    End Sub


#End Region

#Region "Privilegija Lokacija"
    ''' <summary>
    ''' The current key is handed over in KorisnikVoPrivilegii before the location privileges form
    ''' is shown as a child of frmGlavna.
    ''' </summary>
    Private Sub btnPrivLokacija_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrivLokacija.Click
        KorisnikVoPrivilegii = 0
        KorisnikVoPrivilegii = txtKluc.Text
        With frmPrivilegijaLokacija
            .MdiParent = frmGlavna
            .WindowState = FormWindowState.Normal
            .Show()
        End With
    End Sub

    Private Sub btnPrivDelEdinica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrivDelEdinica.Click
        KorisnikVoPrivilegii = 0
        KorisnikVoPrivilegii = txtKluc.Text
        With frmPrivilegijaDelEdinica
            .MdiParent = frmGlavna
            .WindowState = FormWindowState.Normal
            .Show()
        End With

    End Sub

#End Region

#Region "LangInp"
    ''' <summary>
    ''' The keyboard switches to EnglishInput while the user id, password or e-mail box has focus,
    ''' and back to MacedonianInput when focus leaves it.
    ''' </summary>
    Private Sub txtUserId_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserId.Enter
        InputLanguage.CurrentInputLanguage = EnglishInput
    End Sub
    Private Sub txtUserId_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserId.Leave
        InputLanguage.CurrentInputLanguage = MacedonianInput
    End Sub
    Private Sub txtLozinka_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLozinka.Enter
        InputLanguage.CurrentInputLanguage = EnglishInput
    End Sub
    Private Sub txtLozinka_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLozinka.Leave
        InputLanguage.CurrentInputLanguage = MacedonianInput
    End Sub
    Private Sub txtEmail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.Enter
        InputLanguage.CurrentInputLanguage = EnglishInput
    End Sub
    Private Sub txtEmail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.Leave
        InputLanguage.CurrentInputLanguage = MacedonianInput

    End Sub

#End Region

End Class
