' Keeps the dLokacii table of locations up to date from one form: a grid lists key and name rows,
' the selected row's key drives a lookup that fills the key, name and status fields, and buttons
' insert, update or delete the row those fields describe. Two integer flags, NovVnes and Otkazi,
' switch the save and exit buttons between editing an existing row and entering a new one, so
' btnNov_Click must run before a save inserts. The status checkbox and the stored status meet only
' through the pasiven field, which ProcitajCB and PopolniCB convert in opposite directions. Each
' grid load or search records its SQL and search text so Pecati can rerun the same query for the
' report.
Imports System.Data.SqlClient

Public Class frmLokacii

    ''' <summary>
    ''' Entry-mode flag: 1 after btnNov_Click, making the save button insert; 0 makes it update the
    ''' row whose key is in txtKluc.
    ''' </summary>
    Dim NovVnes As Integer = 0
    ''' <summary>
    ''' Set and cleared together with NovVnes; while it is 1 the exit button cancels the new entry
    ''' instead of closing the form.
    ''' </summary>
    Dim Otkazi As Integer = 0
    ''' <summary>
    ''' Last grid query text, written by PopolniGrid or BarajNizBaza and rerun by Pecati, so the
    ''' printout matches the rows last loaded.
    ''' </summary>
    Dim sqlPrint As String
    Dim sqlPrintBaraj As String = ""
    ''' <summary>
    ''' Tabela names the DataTable handed to the report and Report is the report file name joined to
    ''' the folder in Pecati.
    ''' </summary>
    Dim Tabela As String = "dLokacii", Report As String = "crLokacii.rpt"
    ''' <summary>
    ''' Status in stored form: 1 while cbPasiven is unchecked, 0 while it is checked.
    ''' </summary>
    Dim pasiven As Integer
    ''' <summary>
    ''' The three column names are spliced into the search SQL by BarajNizBaza; PodgotovkaZaBaraj
    ''' resets them before every search.
    ''' </summary>
    Dim prvclen As String = "lokKluc"
    Dim vtorclen As String = "lokIme"
    Dim kojclen As String = "prevKluc"

    '###############################################################################
    '   FORMA -- LOAD
    '   Основни поставувања при вчитувањето на формата
    '###############################################################################
    Private Sub frmLokacii_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid is filled before its current row is read, and the row check covers an empty
        ' table, where PopolniPolinja would fail on a missing CurrentRow.
        cmbIzbor.Enabled = False
        gridBaza.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        PopolniGrid()
        If gridBaza.CurrentRow IsNot Nothing Then PopolniPolinja()

        ' Index 0 makes searches match on the key column until the user picks another option.
        cmbBaraj.SelectedIndex = 0
    End Sub

    '###############################################################################
    '   CISTI FORMA
    '   Проредоци за бришение на форма
    '   *********************************
    '###############################################################################
    Private Sub CistiForma()
        ' Only the two text boxes are cleared; cbPasiven and pasiven keep their last values, so a
        ' new entry inherits the previous row's status.
        txtKluc.Text = ""
        txtOpis.Text = ""

    End Sub


    '################################################################################
    '   ************POPOLNI GRID**************
    '   Врчитува податоци во грид од базата
    '################################################################################
    Private Sub PopolniGrid()
        Dim sqlKonekcija As New SqlConnection
        sqlKonekcija.ConnectionString = Konekcija

        Dim adapter As SqlDataAdapter
        Dim bindSource = New BindingSource
        Dim dataSet As DataSet

        ' Rows with keys of zero or below never appear in the grid, though MaxSifra still counts
        ' them.
        Dim sqlGrid As String = "SELECT lokKluc, lokIme FROM dLokacii WHERE lokKluc > 0"

        ' Remembered for Pecati; this query has no @baraj placeholder, so the value Pecati binds
        ' has no effect here.
        sqlPrint = sqlGrid
        gridBazaLizgac.BindingSource = bindSource
        adapter = New SqlDataAdapter(sqlGrid, sqlKonekcija)
        dataSet = New DataSet
        adapter.Fill(dataSet, "dLokacii")

        bindSource.DataSource = dataSet.Tables(0)
        ' Clearing the source first makes the grid rebuild its columns from the new table, so the
        ' index-based column setup below finds columns 0 and 1 in SELECT order.
        gridBaza.DataSource = Nothing
        gridBaza.DataSource = bindSource

        gridBaza.RowHeadersWidth = 20
        gridBaza.Columns(0).Width = 60
        gridBaza.Columns(0).HeaderText = "Шифра"
        gridBaza.Columns(1).Width = 185
        gridBaza.Columns(1).HeaderText = "Активност"

        gridBaza.Columns(0).DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular)
        gridBaza.Columns(1).DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular)


    End Sub


    '###############################################################################
    '   PopolniPolinja
    '   -----------------
    '   Прото форма за вчитување податоци
    '   во тексбоксовите
    '###############################################################################
    Private Sub PopolniPolinja()
        ' The key comes from the grid's first cell, and the full row is then read back from the
        ' table so that lokStatus, which the grid does not load, is available.
        txtKluc.Text = gridBaza.CurrentRow.Cells(0).Value.ToString

        Dim sqlKonekcija As New SqlConnection
        Dim sqlKomanda As New SqlCommand

        sqlKonekcija.ConnectionString = Konekcija
        Dim izraz As String = "SELECT lokKluc, lokIme, lokStatus FROM dLokacii WHERE lokKluc = @kluc"
        sqlKomanda.CommandText = izraz
        sqlKomanda.Connection = sqlKonekcija

        sqlKonekcija.Open()

        sqlKomanda = New SqlCommand(izraz, sqlKonekcija)
        sqlKomanda.Parameters.AddWithValue("@kluc", txtKluc.Text)
        Dim dr As SqlDataReader
        dr = sqlKomanda.ExecuteReader
        ' If no row matches, txtOpis and pasiven keep their earlier values; with several matches
        ' the last row read wins.
        If dr.HasRows Then
            Do While dr.Read
                txtOpis.Text = CStr(dr.GetValue(1))
                pasiven = CInt(dr.GetValue(2))
            Loop
        End If
        sqlKonekcija.Close()

        ' Must follow the read so the checkbox reflects the pasiven value just loaded.
        PopolniCB()
    End Sub

    Private Sub gridBaza_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridBaza.SelectionChanged
        ' Selection can change while the grid is being rebound and has no current row, and
        ' PopolniPolinja needs one.
        If gridBaza.CurrentRow Is Nothing Then Exit Sub
        PopolniPolinja()
    End Sub

    Private Sub gridBaza_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridBaza.DoubleClick
    End Sub

    '###############################################################################
    '   PROCITAJ
    '   --------
    '   Штиклирање Check Box-Oви
    '###############################################################################
    Private Sub ProcitajCB()
        ' Example: unchecked box gives pasiven 1, checked box gives 0; PopolniCB applies the same
        ' mapping in reverse.
        If Not cbPasiven.Checked Then
            pasiven = 1
        ElseIf cbPasiven.Checked Then
            pasiven = 0
        End If

    End Sub
    '###############################################################################
    '   POPOLNI
    '   -------
    '   Штиклирање Check Box-Oви
    '###############################################################################
    Private Sub PopolniCB()
        ' Values other than 0 or 1 leave the checkbox as it was.
        If pasiven = 1 Then
            cbPasiven.Checked = False
        ElseIf pasiven = 0 Then
            cbPasiven.Checked = True
        End If

    End Sub

    '###############################################################################
    '   КОМАНДЕН ДЕЛ --
    '###############################################################################

    '################################################################################
    '    ************NOV PODATOK **************
    '   Креира нов податок во базата
    '################################################################################
    Private Sub NovPodatok()
        ' Reads the checkbox first so @status carries what the user sees, not the value loaded
        ' from the last selected row.
        ProcitajCB()
        Dim sqlKonekcija As New SqlConnection
        Dim sqlKomanda As New SqlCommand

        sqlKonekcija.ConnectionString = Konekcija
        Dim ins As String = "INSERT INTO dLokacii(lokKluc, lokIme, lokStatus, lokUserAdm, lokUserData, lokFirma) " & _
                "values (@kluc, @ime, @status, @korisnik, @data, @firma)"
        sqlKomanda.CommandText = ins

        sqlKomanda.Connection = sqlKonekcija

        sqlKonekcija.Open()
        sqlKomanda = New SqlCommand(ins, sqlKonekcija)
        sqlKomanda.Parameters.AddWithValue("@kluc", txtKluc.Text)
        sqlKomanda.Parameters.AddWithValue("@ime", txtOpis.Text)
        sqlKomanda.Parameters.AddWithValue("@status", CStr(pasiven))
        sqlKomanda.Parameters.AddWithValue("@korisnik", CStr(KorisnikID))
        ' The date is sent as a month/day/year string and left to the server to convert into the
        ' column's type.
        sqlKomanda.Parameters.AddWithValue("@data", Format(DenesnaData, "MM/dd/yyyy"))
        sqlKomanda.Parameters.AddWithValue("@firma", CStr(FirmaID))
        ' Finally closes the connection but lets the exception continue to btnPromeni_Click, so
        ' the form reset and grid reload below run only after a successful insert.
        Try
            sqlKomanda.ExecuteNonQuery()
        Finally
            sqlKonekcija.Close()
        End Try
        CistiForma()
        txtKluc.Focus()
        PopolniGrid()

    End Sub

    '################################################################################
    '   ************PROMENI PODATOK **************
    '   Променува селектиран податок во базата.
    '   Да се почитува полето за Шифра и АИ што е главен клуч во табела
    '################################################################################

    Private Sub PromeniPodatok()

        ProcitajCB()
        Dim sqlKonekcija As New SqlConnection
        Dim sqlKomanda As New SqlCommand

        ' The same @kluc is both assigned and matched, so the key itself cannot be changed here;
        ' editing txtKluc retargets the update to whatever row has that key, and if none does,
        ' nothing changes.
        Dim upd As String = "UPDATE dLokacii SET  lokKluc = @kluc, " & _
            "lokIme = @ime, " & _
            "lokStatus = @status, " & _
            "lokUserAdm = @korisnik, " & _
            "lokUserData = @data, " & _
            "lokFirma = @firma WHERE lokKluc = @kluc"

        sqlKonekcija.ConnectionString = Konekcija
        sqlKomanda.CommandText = upd
        sqlKomanda.Connection = sqlKonekcija
        sqlKomanda.Parameters.AddWithValue("@kluc", txtKluc.Text)
        sqlKomanda.Parameters.AddWithValue("@ime", txtOpis.Text)
        sqlKomanda.Parameters.AddWithValue("@status", CStr(pasiven))
        sqlKomanda.Parameters.AddWithValue("@korisnik", CStr(KorisnikID))
        sqlKomanda.Parameters.AddWithValue("@data", Format(DenesnaData, "MM/dd/yyyy"))
        sqlKomanda.Parameters.AddWithValue("@firma", CStr(FirmaID))
        sqlKonekcija.Open()
        ' A failure here leaves the connection open and propagates to btnPromeni_Click, which does
        ' not catch it in the update branch.
        sqlKomanda.ExecuteNonQuery()

        sqlKonekcija.Close()

    End Sub

    '################################################################################
    '    ************BRISI PODATOK **************
    '   Брише селектиран податок од базата
    '################################################################################

    Private Sub BrisiPodatok()

        Dim DialogResultat As DialogResult
        DialogResultat = MsgBox("Дали сте сигурни дека сакате да го избришете селектираниот рекорд?", _
                                MsgBoxStyle.YesNo, "Бришење на рекорд од базата")

        If DialogResultat = Windows.Forms.DialogResult.Yes Then
            Dim sqlKonekcija As New SqlConnection
            Dim sqlKomanda As New SqlCommand

            Try
                Dim del As String = "DELETE FROM dLokacii WHERE lokKluc = @kluc"

                sqlKonekcija.ConnectionString = Konekcija
                sqlKomanda.CommandText = del
                sqlKomanda.Connection = sqlKonekcija
                sqlKomanda.Parameters.AddWithValue("@kluc", txtKluc.Text)
                sqlKonekcija.Open()
                sqlKomanda.ExecuteNonQuery()
                sqlKonekcija.Close()
                ' After the delete the grid is reloaded and the fields are refilled from its new
                ' current row.
                CistiForma()
                PopolniGrid()
                Try
                    ' When the last row was deleted the grid has no current row, PopolniPolinja
                    ' throws, and this inner handler reports an empty table instead of letting the
                    ' outer handler claim the row is linked elsewhere.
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
    '################################################################################
    '   <<NOV>>
    '################################################################################
    Private Sub btnNov_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNov.Click
        btnNov.Enabled = False
        ' Disabling the grid stops a selection change from running PopolniPolinja and overwriting
        ' the new entry's fields.
        gridBaza.Enabled = False

        NovVnes = 1
        Otkazi = 1
        CistiForma()

        'set sifra
        MaxSifra()
        txtOpis.Focus()
        btnPromeni.Text = "Внеси локација"
        btnIzlez.Text = "Откажи внес"


    End Sub

    '################################################################################
    '   <<Snimi>>
    '   Според состојбата на варијабла (NovVnes) се врши снимање или промена на податок
    '################################################################################

    Private Sub btnPromeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPromeni.Click
        Dim pozicija As Integer

        ' Captures the navigator's displayed position before the update, because reloading the
        ' grid moves the selection back to the first row.
        pozicija = BindingNavigatorPositionItem.Text

        If NovVnes = 1 Then
            ' If the insert fails, for example on a duplicate key, the user is told and the form
            ' stays in entry mode.
            Try
                NovPodatok()
            Catch ex As Exception
                MsgBox("Шифрата веќе постои во базата! Пробајте повторно.", MsgBoxStyle.OkOnly, "Грешка при извршување!")
                Exit Sub
            End Try
            ' Controls and flags are restored only after NovPodatok returned without throwing.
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

            ' Writing the old position back and moving focus from the position box to the grid
            ' lets the navigator apply it as the box loses focus, reselecting the edited row, e.g.
            ' position 5 again.
            BindingNavigatorPositionItem.Text = pozicija
            BindingNavigatorPositionItem.Focus()
            gridBaza.Focus()
            btnPromeni.Text = "Промени"
            btnIzlez.Text = "Излез"

        End If
    End Sub

    '################################################################################
    '   <<Brisi>>
    '
    '################################################################################
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        BrisiPodatok()
        gridBaza.Focus()
    End Sub

    '################################################################################
    '   <<Пречекор кон пристапање за печатење>>
    '
    '################################################################################
    Private Sub btnPecati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPecati.Click

        Pecati()

    End Sub
    '################################################################################
    '   <<Излез>>
    '
    '################################################################################
    Private Sub btnIzlez_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlez.Click

        ' During a new entry this only leaves entry mode; the fields keep what was typed until a
        ' grid row is selected again.
        If Otkazi = 1 Then
            btnNov.Enabled = True
            gridBaza.Enabled = True
            NovVnes = 0
            Otkazi = 0
            btnPromeni.Text = "Промени"
            btnIzlez.Text = "Излез"
        ElseIf Otkazi = 0 Then
            Close()

        End If

    End Sub

    '###############################################################################
    '   MAX SIFRA
    '   Дава последна внесена шифра и ја зголемува за едно
    '###############################################################################
    Private Sub MaxSifra()

        Try
            Dim max As String

            Dim sqlKonekcija As New SqlConnection
            Dim sqlKomanda As New SqlCommand

            sqlKonekcija.ConnectionString = Konekcija

            ' MAX covers every key, including those the grid hides, so a new key is greater than
            ' all existing ones.
            Dim izraz As String = "SELECT Max (lokKluc) FROM dLokacii"
            sqlKomanda.CommandText = izraz
            sqlKomanda.Connection = sqlKonekcija
            sqlKonekcija.Open()

            sqlKomanda = New SqlCommand(izraz, sqlKonekcija)
            Dim dr As SqlDataReader
            dr = sqlKomanda.ExecuteReader
            If dr.HasRows Then
                Do While dr.Read
                    ' An empty table gives NULL, treated as 0, so the first key offered is 1; a
                    ' maximum of 17 gives "18".
                    max = If(IsDBNull(dr.GetValue(0)), 0, CDbl(dr.GetValue(0)))
                    txtKluc.Text = max + 1
                Loop
            End If

            sqlKonekcija.Close()
        Catch ex As Exception
        End Try

    End Sub

    '################################################################################
    '#########################   Д Е Л   З А   Б А Р А Њ Е  ########################
    '################################################################################
    '   <<PODGOTOVKA ZA BARAJ>>
    '   Врши под готовка за барање на податоци според бараната ситуација
    '################################################################################
    Private Sub PodgotovkaZaBaraj()

        ' Index 0 searches by key and index 1 by name; any other index keeps the columns from the
        ' previous search.
        If cmbBaraj.SelectedIndex() = 0 Then

            prvclen = "lokKluc"
            vtorclen = "lokIme"
            kojclen = "lokKluc"

        ElseIf cmbBaraj.SelectedIndex() = 1 Then
            prvclen = "lokKluc"
            vtorclen = "lokIme"
            kojclen = "lokIme"

        End If

    End Sub
    '################################################################################
    '   <<BARAJ NIZ BAZA>>
    '   Изврнува податоци во Грид за одредена ситуација.
    '################################################################################
    Private Sub BarajNizBaza()

        Dim sqlKonekcija As New SqlConnection
        sqlKonekcija.ConnectionString = Konekcija

        Dim adapter As SqlDataAdapter
        Dim bindSource = New BindingSource
        Dim dataSet As DataSet
        Dim sqlBaraj As String

        Try

            ' Only the fixed column names set in PodgotovkaZaBaraj are spliced in; the typed text
            ' goes through @baraj and matches as a prefix, so "12" finds keys 12, 120 and 1205.
            sqlBaraj = "SELECT " & prvclen & ", " & vtorclen & " FROM dLokacii " & _
                "WHERE lokKluc >= 1 AND " & kojclen & " LIKE @baraj + '%'"

            sqlPrint = sqlBaraj
            ' Both values are stored before the query runs, so Pecati repeats this search even if
            ' the grid shows it failed.
            sqlPrintBaraj = txtBaraj.Text

            adapter = New SqlDataAdapter(sqlBaraj, sqlKonekcija)
            adapter.SelectCommand.Parameters.AddWithValue("@baraj", txtBaraj.Text)
            dataSet = New DataSet
            gridBazaLizgac.BindingSource = bindSource
            adapter.Fill(dataSet, "dLokacii")

            bindSource.DataSource = dataSet.Tables(0)
            gridBaza.DataSource = Nothing
            gridBaza.DataSource = bindSource

            gridBaza.RowHeadersWidth = 25
            gridBaza.Columns(0).Width = 60
            gridBaza.Columns(0).HeaderText = "Шифра"
            gridBaza.Columns(1).Width = 185
            gridBaza.Columns(1).HeaderText = "Активност"

        Catch ex As Exception

        End Try

    End Sub
    '################################################################################
    '   <<PRIKAZI BARAJ>>
    '
    '################################################################################
    Private Sub PrikaziBaraj()

        PodgotovkaZaBaraj()
        BarajNizBaza()

    End Sub

    '################################################################################
    '   <<BARAJ TEXTCHANGED>>
    '   Ја вчитува (Прикажува) селектираната ситуација - Бараната информација
    '################################################################################
    Private Sub txtBaraj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBaraj.TextChanged
        ' Runs a database query on every keystroke, so the grid filters as the user types.
        PrikaziBaraj()

    End Sub
    '################################################################################
    '   <<BARAJ CLICK>>
    'Ја вчитува (Прикажува) селектираната ситуација - Бараната информација - АКО ЈА НЕМА ДРУГА АКТИВНОСТ
    '################################################################################
    Private Sub btnBaraj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBaraj.Click

        PrikaziBaraj()

    End Sub


    '###############################################################################
    '   PECATI
    '   -----------------
    '
    '###############################################################################
    Private Sub Pecati()

        Dim validFile As Boolean
        Dim daCreated As System.Data.SqlClient.SqlDataAdapter

        Dim conCreated As System.Data.SqlClient.SqlConnection

        Dim dsSource As New System.Data.DataSet

        daCreated = New System.Data.SqlClient.SqlDataAdapter

        conCreated = New System.Data.SqlClient.SqlConnection
        conCreated.ConnectionString = Konekcija

        ' Reruns the last grid or search query; the stored search text is bound as @baraj whether
        ' or not the query uses it.
        daCreated.SelectCommand = New System.Data.SqlClient.SqlCommand(sqlPrint, conCreated)
        daCreated.SelectCommand.Parameters.AddWithValue("@baraj", sqlPrintBaraj)
        daCreated.Fill(dsSource, Tabela)



        Dim filePath As String = "J:\Reports\" & Report

        validFile = System.IO.File.Exists(filePath)

        ' The exception is not caught here or in btnPecati_Click, so a missing report file
        ' surfaces as an unhandled error from the click.
        If Not validFile Then

            Throw New System.Exception("Unable to locate report file:" & Chr(13) & Chr(10) & filePath)

        End If


        Dim oReport As CrystalDecisions.CrystalReports.Engine.ReportDocument

        oReport = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        oReport.Load(filePath)
        ' Points the report's first data connection at the server and credentials held in the
        ' shared connection values before the dataset is attached.
        oReport.DataSourceConnections.Item(0).SetConnection(Server1, Baza, UserBaza, PassBaza)


        oReport.VerifyDatabase()
        ' Supplies the rows loaded above, with the table named as in Tabela, instead of letting
        ' the report query the database itself.
        oReport.SetDataSource(dsSource)

        frmPreglediCr.Text = "Прегледи"
        frmPreglediCr.StartPosition = FormStartPosition.CenterScreen
        frmPreglediCr.CrystalReportViewer1.ShowRefreshButton = False
        frmPreglediCr.CrystalReportViewer1.ShowCloseButton = False
        frmPreglediCr.CrystalReportViewer1.ShowGroupTreeButton = False

        frmPreglediCr.CrystalReportViewer1.ReportSource = oReport
        ' The viewer opens as a child window of frmGlavna, using the shared default instance of
        ' frmPreglediCr.
        frmPreglediCr.MdiParent = frmGlavna

        frmPreglediCr.Show()

    End Sub
End Class
