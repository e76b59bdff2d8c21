' Maintains project records in the dProekti SQL Server table. A grid lists the projects, text
' boxes and a check box show the selected one, and buttons insert, update, delete, search and
' print. Selecting a grid row runs PopolniPolinja, which reloads the key, description and status
' from the database and mirrors the status into the check box. The NovVnes and Otkazi flags switch
' the form between editing the current row and entering a new one. In new-entry mode the grid is
' disabled and MaxSifra proposes the next key from the range picked in cmbSifraSto. Both grid
' fills store their query in sqlPrint, so printing reproduces the rows on screen.
Imports System.Data.SqlClient

Public Class frmProekti

    ''' <summary>
    ''' When this is 1, btnPromeni inserts a new row instead of updating the current one.
    ''' </summary>
    Dim NovVnes As Integer = 0 '0 = Nikoj vo ova polinje ne e vo Nov Vnes; 1 = Nekoj od ovie polinja e vo Nov Vnes;
    ''' <summary>
    ''' Set and cleared together with NovVnes. When it is 1, btnIzlez cancels the new entry instead
    ''' of closing the form.
    ''' </summary>
    Dim Otkazi As Integer = 0
    ''' <summary>
    ''' Holds the last SELECT used to fill the grid. Pecati runs it again to build the report data.
    ''' </summary>
    Dim sqlPrint As String
    ''' <summary>
    ''' Name of the DataSet table that Pecati fills and hands to the report.
    ''' </summary>
    Dim Tabela As String = "dProekti"
    Dim Report As String = "crProekti.rpt"
    ''' <summary>
    ''' SifraOd and SifraDo are exclusive bounds for MaxSifra's key search. They are set only by
    ''' cmbSifraSto_SelectedIndexChanged.
    ''' </summary>
    Dim SifraOd As Integer = 0
    Dim SifraDo As Integer = 0
    ''' <summary>
    ''' ProcitajCB and PopolniCB convert this to and from cbPasiven. Checked maps to 0 and unchecked
    ''' maps to 1.
    ''' </summary>
    Dim pasiven As Integer    '1=pasiven; 0=aktiven;


    Private Sub frmProekti_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        cmbIzbor.Enabled = False
        gridBaza.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        ' Setting the index raises SelectedIndexChanged, so MaxSifra runs once at load with the
        ' 1000–9000 range; PopolniPolinja then fills txtKluc with the key of the project shown.
        cmbSifraSto.SelectedIndex = 0
        PopolniGrid()
        PopolniPolinja()

        cmbBaraj.SelectedIndex = 0
        ' The range combo stays locked until btnNov enables it for a new entry.
        cmbSifraSto.Enabled = False
    End Sub


    'Vrakjanje na razmakot kaj site polinja i postavuvanje na fokus.
    Private Sub frmProekti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' With wrap and nested set to True, Enter moves focus through the tab-stop controls like
        ' Tab and returns to the first after the last.
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub


#Region "Procedura za cistenje na formata"


    Private Sub CistiForma()

        ' txtKluc is not cleared. It still holds the key of the last selected row or the key
        ' proposed by MaxSifra.
        txtSifra.Text = ""
        txtOpis.Text = ""
    End Sub


#End Region


#Region "Popolnuvanje na GridBaza"


    Private Sub PopolniGrid()


        Dim MyConnection As New SqlConnection
        MyConnection.ConnectionString = ModulOpst.Konekcija


        Dim mybs As New BindingSource

        ' Only rows with a positive key are listed. The same text goes to sqlPrint so the printed
        ' report matches this list.
        Dim sqlSelect As String = "SELECT proSifra, proIme FROM dProekti WHERE proKluc > 0"
        sqlPrint = sqlSelect

        ' The navigator and the grid share one BindingSource, so moving in either one moves the
        ' other.
        gridBazaLizgac.BindingSource = mybs

        Dim MyDataAdapter As New SqlDataAdapter(sqlSelect, MyConnection)
        Dim MyData As New DataSet
        MyDataAdapter.Fill(MyData, "dProekti")
        mybs.DataSource = MyData.Tables(0)
        ' The grid is unbound first so that its columns are rebuilt from the new table before
        ' widths and headers are set by index.
        gridBaza.DataSource = Nothing
        gridBaza.DataSource = mybs

        gridBaza.RowHeadersWidth = 20

        gridBaza.Columns(0).Width = 150
        gridBaza.Columns(0).HeaderText = "Шифра"

        gridBaza.Columns(1).Width = 400
        gridBaza.Columns(1).HeaderText = "Проект"

        gridBaza.Columns(0).DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular)
        gridBaza.Columns(1).DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular)

    End Sub


#End Region


#Region "Popolnuvanje na polinjata"


    Private Sub PopolniPolinja()

        Try
            ' This reads the code from the grid's current row. On an empty grid CurrentRow is
            ' Nothing, the Catch below swallows the error, and the fields keep their old values.
            txtSifra.Text = gridBaza.CurrentRow.Cells(0).Value.ToString

            Dim Connection As New SqlConnection
            Dim Command As New SqlCommand

            Connection.ConnectionString = ModulOpst.Konekcija

            Dim SqlString = "SELECT proKluc, proSifra, proIme, proStatus FROM dProekti WHERE proSifra=@sifra"


            Command.CommandText = SqlString
            Command.Connection = Connection

            Connection.Open()

            Command = New SqlCommand(SqlString, Connection)
            ' The row is found by code, not key. If several rows share a code, the loop below
            ' leaves the values of the last one read.
            Command.Parameters.AddWithValue("@sifra", txtSifra.Text)

            Dim myReader As SqlDataReader = Command.ExecuteReader()

            If myReader.HasRows = True Then
                While myReader.Read()
                    txtKluc.Text = myReader.GetValue(0)
                    txtOpis.Text = myReader.GetValue(2)
                    ' proStatus is assigned directly to the Integer field, relying on implicit
                    ' conversion.
                    pasiven = myReader.GetValue(3)
                End While
            End If

            Connection.Close()
        Catch ex As Exception
        End Try

        ' This runs even when the lookup failed, so the check box then reflects the previous value
        ' of pasiven.
        Call PopolniCB()

    End Sub

    Private Sub gridBaza_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridBaza.SelectionChanged

        ' Every selection change triggers a database lookup. That is why btnNov disables the grid,
        ' which keeps the new-entry fields from being overwritten.
        Call PopolniPolinja()

    End Sub


    Private Sub gridBaza_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridBaza.DoubleClick

    End Sub

#End Region


#Region "CHeck BOX"

    'cita vrednost od Checkboksot
    Private Sub ProcitajCB()

        ' The mapping is inverted: an unchecked box stores 1 and a checked box stores 0. PopolniCB
        ' applies the reverse.
        If cbPasiven.Checked = False Then
            pasiven = 1
        ElseIf cbPasiven.Checked = True Then
            pasiven = 0
        End If


    End Sub

    Private Sub PopolniCB()


        ' Any value other than 0 or 1 leaves the check box as it was.
        If pasiven = 1 Then
            cbPasiven.Checked = False
        ElseIf pasiven = 0 Then
            cbPasiven.Checked = True
        End If

    End Sub


#End Region


#Region "Nov Podatok"
    Private Sub NovPodatok()

        'citaj vo Pasiven
        Call ProcitajCB()

        Dim MyConnection As New SqlConnection
        Dim MyCommand As New SqlCommand

        MyConnection.ConnectionString = ModulOpst.Konekcija

        Dim SqlString = "INSERT INTO dProekti(proKluc, proIme, proSifra, proStatus, proUserAdm, proUserData, proFirma) values (@kluc, @ime, @sifra, @status, @userAdm, @userData, @firma)"

        MyCommand.CommandText = SqlString
        MyCommand.Connection = MyConnection


        MyConnection.Open()
        MyCommand = New SqlCommand(SqlString, MyConnection)
        ' The key comes from txtKluc as filled by MaxSifra, or as edited by the user, and is
        ' passed as text for the server to convert.
        MyCommand.Parameters.AddWithValue("@kluc", txtKluc.Text)
        MyCommand.Parameters.AddWithValue("@ime", txtOpis.Text)
        MyCommand.Parameters.AddWithValue("@sifra", txtSifra.Text)
        MyCommand.Parameters.AddWithValue("@status", CStr(pasiven))
        MyCommand.Parameters.AddWithValue("@userAdm", CStr(ModulOpst.KorisnikID))
        ' The date is sent as text in month/day/year form, for example 03/15 for March 15, so the
        ' server must read it in that order.
        MyCommand.Parameters.AddWithValue("@userData", Format(ModulOpst.DenesnaData, "MM/dd/yyyy"))
        MyCommand.Parameters.AddWithValue("@firma", CStr(ModulOpst.FirmaID))

        Try
            ' An insert error, for example a duplicate key, is not caught here. The Finally closes
            ' the connection and the exception reaches btnPromeni_Click, which skips the form
            ' reset below.
            MyCommand.ExecuteNonQuery()
        Finally
            MyConnection.Close()
        End Try

        ' Only after a successful insert are the fields cleared and the grid reloaded to include
        ' the new row.
        CistiForma()
        txtSifra.Focus()
        PopolniGrid()

    End Sub

#End Region


#Region "Promeni podatok"
    Private Sub PromeniPodatok()

        'citaj vo Pasiven
        Call ProcitajCB()

        Dim MyConnection As New SqlConnection
        Dim MyCommand As New SqlCommand

        Try

            Try

                ' The row is matched on the key from txtKluc, which PopolniPolinja loaded. The key
                ' is written back unchanged, so only name, code, status and audit columns actually
                ' change.
                Dim SqlString = "UPDATE dProekti SET  proKluc = @kluc, proIme = @ime, proSifra = @sifra, proStatus = @status, proUserAdm = @userAdm, proUserData = @userData, proFirma = @firma WHERE proKluc = @kluc"

                MyConnection.ConnectionString = ModulOpst.Konekcija

                MyCommand.CommandText = SqlString
                MyCommand.Connection = MyConnection
                MyCommand.Parameters.AddWithValue("@kluc", txtKluc.Text)
                MyCommand.Parameters.AddWithValue("@ime", txtOpis.Text)
                MyCommand.Parameters.AddWithValue("@sifra", txtSifra.Text)
                MyCommand.Parameters.AddWithValue("@status", CStr(pasiven))
                MyCommand.Parameters.AddWithValue("@userAdm", CStr(ModulOpst.KorisnikID))
                MyCommand.Parameters.AddWithValue("@userData", Format(ModulOpst.DenesnaData, "MM/dd/yyyy"))
                MyCommand.Parameters.AddWithValue("@firma", CStr(ModulOpst.FirmaID))

                MyConnection.Open()
                MyCommand.ExecuteNonQuery()
                MyConnection.Close()

                Try
                    ' This reloads the fields from the grid's current row so they show what the
                    ' database now holds.
                    PopolniPolinja()

                Catch ex As Exception
                End Try

            Catch ex As Exception
                ' Any failure of the update, not only a code conflict, ends here with the
                ' connection closed and the same message.
                MyConnection.Close()
                MsgBox("Шифрата не трпи промени! Ако имате грешка во шифрата, избришете го податокот и внесете го како нов.", MsgBoxStyle.Critical, "Демоинфо - Грешка при извршување!")
            End Try

        Catch ex As Exception
            MsgBox("Имате гршка при внесувањето! ", MsgBoxStyle.Critical, "Демоинфо - Грешка при извршување!")
        End Try

    End Sub
#End Region


#Region "Brisi podatok"
    Private Sub BrisiPodatok()

        Dim result As DialogResult

        result = MsgBox("Дали сте сигурни дека сакате да го избришете селектираниот рекорд?", MsgBoxStyle.YesNo, "Бришење на рекорд од базата")

        If result = DialogResult.Yes Then

            Dim MyConnection As New SqlConnection
            Dim MyCommand As New SqlCommand

            Try

                Dim SqlString = "DELETE FROM dProekti WHERE proKluc = @kluc"

                MyConnection.ConnectionString = ModulOpst.Konekcija

                MyCommand.CommandText = SqlString
                MyCommand.Connection = MyConnection
                ' The row to delete is the one whose key is in txtKluc, which is the last row
                ' loaded by PopolniPolinja.
                MyCommand.Parameters.AddWithValue("@kluc", txtKluc.Text)

                MyConnection.Open()
                MyCommand.ExecuteNonQuery()
                MyConnection.Close()

                CistiForma()

                ' The grid is reloaded before the fields, so PopolniPolinja reads the row that
                ' becomes current after the delete.
                PopolniGrid()

                Try
                    PopolniPolinja()

                Catch ex As Exception
                    CistiForma()
                    MsgBox("Базата е празна!", MsgBoxStyle.OkOnly, "Грешка при извршување!")
                End Try

            Catch ex As Exception
                MyConnection.Close()
                ' Any failure of the delete, for example a foreign-key conflict, ends here with
                ' this message.
                MsgBox("Податокот моментално е врзан со други табели и податоци! ", MsgBoxStyle.OkOnly, "Грешка при извршување!")
            End Try

        End If
    End Sub
#End Region


#Region "btnNov_Click"
    Private Sub btnNov_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNov.Click

        ' The grid and the Nov button are locked until the entry is saved or cancelled. Otherwise
        ' a row selection would overwrite txtKluc and the other fields.
        btnNov.Enabled = False
        gridBaza.Enabled = False

        NovVnes = 1
        Otkazi = 1

        ' CistiForma leaves txtKluc alone. The new key is the next one of the chosen range
        ' (MaxSifra), and choosing another range takes that range's next key.
        CistiForma()
        MaxSifra()
        txtSifra.Focus()

        cmbSifraSto.Enabled = True

        ' The Promeni button becomes the save button and the Izlez button becomes cancel while
        ' NovVnes is 1.
        btnPromeni.Text = "Внеси проект"
        btnIzlez.Text = "Откажи внес"

    End Sub
#End Region


#Region "btnPromeni_Click"
    Private Sub btnPromeni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPromeni.Click

        ' This saves the navigator's position text (1-based) so that the same row position can be
        ' selected again after the grid is refilled.
        Dim pozicija As Integer = BindingNavigatorPositionItem.Text

        If NovVnes = 1 Then

            ' If the insert fails, for example on a duplicate key, the user is told and the form
            ' stays in new-entry mode.
            Try
                Call NovPodatok()
            Catch ex As Exception
                MsgBox("Шифрата веќе постои во базата! Пробајте повторно.", MsgBoxStyle.OkOnly, "Грешка при извршување!")
                Exit Sub
            End Try
            ' These lines run only when the insert succeeded. They return the form to edit mode.
            btnNov.Enabled = True
            gridBaza.Enabled = True
            NovVnes = 0
            Otkazi = 0
            btnPromeni.Text = "Промени"
            btnIzlez.Text = "Излез"

        ElseIf NovVnes = 0 Then

            Call PromeniPodatok()
            gridBaza.Focus()

            Call PopolniGrid()
            ' Writing the saved position back into the navigator moves the shared BindingSource to
            ' that row, which reselects it in the grid.
            BindingNavigatorPositionItem.Text = pozicija
            BindingNavigatorPositionItem.Focus()
            gridBaza.Focus()

            btnPromeni.Text = "Промени"
            btnIzlez.Text = "Излез"

        End If


    End Sub
#End Region


#Region "btnBrisi_Click"
    Private Sub btnBrisi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrisi.Click

        BrisiPodatok()
        gridBaza.Focus()

    End Sub
#End Region


#Region "btnPecati_Click"
    Private Sub btnPecati_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPecati.Click

        Call Pecati()

    End Sub
#End Region


#Region "btnIzlez_Click"
    Private Sub btnIzlez_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlez.Click

        ' In new-entry mode this cancels the entry and restores the buttons without touching the
        ' database. The fields keep whatever was typed until a row is selected again.
        If Otkazi = 1 Then
            btnNov.Enabled = True
            gridBaza.Enabled = True
            NovVnes = 0
            Otkazi = 0
            btnPromeni.Text = "Промени"
            btnIzlez.Text = "Излез"

        ElseIf Otkazi = 0 Then
            Me.Close()

        End If


    End Sub
#End Region


#Region "Max Sifra"
    Private Sub MaxSifra()
        Try

            Dim MyConnection As New SqlConnection
            Dim MyCommand As New SqlCommand

            MyConnection.ConnectionString = ModulOpst.Konekcija

            ' The bounds are exclusive. With SifraOd 1000 and SifraDo 2000, only keys 1001 to 1999
            ' are considered.
            Dim SqlString As String = "SELECT Max (proKluc) FROM dProekti WHERE proKluc > " & SifraOd & " AND proKluc < " & SifraDo & ""

            MyCommand.CommandText = SqlString
            MyCommand.Connection = MyConnection

            MyConnection.Open()

            MyCommand = New SqlCommand(SqlString, MyConnection)

            Dim MyReader As SqlDataReader = MyCommand.ExecuteReader()

            Dim sifra As String

            If MyReader.HasRows = True Then

                While MyReader.Read()
                    ' An aggregate always returns exactly one row, so HasRows is always True here.
                    ' When no key lies in the range, the value is DBNull and the key is the range's
                    ' first, SifraOd + 1. Example: keys 2001..2045 in range 2000–3000 give 2046.
                    sifra = If(IsDBNull(MyReader.GetValue(0)), SifraOd, CDbl(MyReader.GetValue(0)))
                    ' sifra is a String, so the + 1 is a numeric addition after conversion; "2045"
                    ' becomes 2046. If the range already holds SifraDo − 1, the result equals
                    ' SifraDo.
                    txtKluc.Text = sifra + 1
                End While
            Else

                Try

                Catch ex As Exception

                End Try

            End If

            ' A failed query is swallowed by the outer Catch, and txtKluc keeps its previous
            ' value.
            MyConnection.Close()

        Catch ex As Exception

        End Try


    End Sub
#End Region


#Region "Procedura za Baraj po Sifra i Opis"
    ''' <summary>
    ''' These three fields are the columns BarajNizBaza selects and filters on. PodgotovkaZaBaraj
    ''' sets them from cmbBaraj before every search.
    ''' </summary>
    Dim prvclen As String = "proSifra"
    Dim vtorclen As String = "proIme"
    Dim kojclen As String = "prevKluc"


    Private Sub PodgotovkaZaBaraj()

        ' Index 0 searches by the code the grid shows and index 1 by description. Any other index
        ' keeps the previous column names.
        If cmbBaraj.SelectedIndex = 0 Then
            prvclen = "proSifra"
            vtorclen = "proIme"
            kojclen = "proSifra"
        ElseIf cmbBaraj.SelectedIndex = 1 Then
            prvclen = "proSifra"
            vtorclen = "proIme"
            kojclen = "proIme"
        End If

    End Sub

    Private Sub BarajNizBaza()

        Dim MyConnection As New SqlConnection
        MyConnection.ConnectionString = ModulOpst.Konekcija
        Dim mybs As New BindingSource

        Try

            Dim sqlSelect As String
            ' This is a prefix search. Single quotes in the text are doubled, so O'B becomes LIKE
            ' 'O''B%'. The characters % and _ typed by the user still act as LIKE wildcards.
            sqlSelect = "SELECT " & prvclen & ", " & vtorclen & " FROM dProekti WHERE proKluc >= 1 AND " & kojclen & " LIKE '" & txtBaraj.Text.Replace("'", "''") & "%'"
            ' Storing the query here makes Pecati print the filtered list, not the full one.
            sqlPrint = sqlSelect

            Dim MyDataAdapter As New SqlDataAdapter(sqlSelect, MyConnection)
            Dim MyData As New DataSet

            gridBazaLizgac.BindingSource = mybs
            MyDataAdapter.Fill(MyData, "dProekti")
            mybs.DataSource = MyData.Tables(0)
            gridBaza.DataSource = Nothing
            gridBaza.DataSource = mybs

            gridBaza.RowHeadersWidth = 25
            ' The column widths differ from PopolniGrid's, so the grid layout changes once a
            ' search has run.
            gridBaza.Columns(0).Width = 60
            gridBaza.Columns(0).HeaderText = "Шифра"
            gridBaza.Columns(1).Width = 255
            gridBaza.Columns(1).HeaderText = "Проект"

        Catch ex As Exception

        End Try


    End Sub

    Private Sub PrikaziBaraj()

        Call PodgotovkaZaBaraj()

        Call BarajNizBaza()

    End Sub

    Private Sub txtBaraj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBaraj.TextChanged
        ' The search runs again on each keystroke, so the grid follows the text as it is typed.
        Call PrikaziBaraj()

    End Sub
    Private Sub btnBaraj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBaraj.Click
        Call PrikaziBaraj()
    End Sub

#End Region


#Region "Procedura za Pecati"
    Private Sub Pecati()

        'Create a dataset into which you will put your data from the DB
        Dim myds As New DataSet()
        'Create and fill the DB data adapter  
        Dim myda As New SqlDataAdapter()
        'Note that you pass the SQL to the SqlDataAdapter
        Dim myConnection As New SqlConnection()

        myConnection.ConnectionString = ModulOpst.Konekcija
        ' The report data comes from rerunning the last grid query, either the full list or the
        ' last search.
        myda.SelectCommand = New SqlCommand(sqlPrint, myConnection)
        myda.Fill(myds, Tabela)

        '==========================================================================
        'Print data contained in the datasource provided to the DB
        '==========================================================================
        Dim repFolder As String = "J:\Reports\"
        Dim filename As String = repFolder + Me.Report
        If Not System.IO.File.Exists(filename) Then
            ' A missing report file raises an exception, which btnPecati_Click does not catch.
            Throw New Exception("Unable to locate report file:" & ControlChars.NewLine & filename)
        End If

        'Now that we certified we have a correct report file then
        'create an instance of the report and pass to it the datasource 
        'and tell it to put the output in the viewer and show the results.
        Dim report As New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        report.Load(filename)
        ' The report's stored connection is redirected to the server and database named in
        ' ModulOpst before the schema check.
        report.DataSourceConnections(0).SetConnection(ModulOpst.Server1, ModulOpst.Baza, "<db_user>", "<db_password>") 'za server, ime na baza, login, lozinka 
        report.VerifyDatabase()

        'Set the DB as the data source of this report
        report.SetDataSource(myds)
        '==========================================================================
        'The report is pointed towards the DB and we are ready to 
        'create it anytime you are ready.
        '==========================================================================
        'Show the report to the user
        frmPreglediCr.Text = "Прегледи"
        frmPreglediCr.StartPosition = FormStartPosition.CenterScreen
        frmPreglediCr.CrystalReportViewer1.ShowRefreshButton = False
        frmPreglediCr.CrystalReportViewer1.ShowCloseButton = False
        frmPreglediCr.CrystalReportViewer1.ShowGroupTreeButton = False
        frmPreglediCr.CrystalReportViewer1.ReportSource = report
        ' The shared viewer form opens as a child window of the main MDI form.
        frmPreglediCr.MdiParent = frmGlavna
        frmPreglediCr.Show()
    End Sub
#End Region

#Region "cmbSifraSto_SelectedIndexChanged"
    Private Sub cmbSifraSto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSifraSto.SelectedIndexChanged

        ' Index 0 covers the whole 1000–9000 span, and indexes 1 to 4 each cover one thousand. Any
        ' other index leaves the bounds and txtKluc unchanged.
        If cmbSifraSto.SelectedIndex = 0 Then
            SifraOd = 1000
            SifraDo = 9000
            Call MaxSifra()
        ElseIf cmbSifraSto.SelectedIndex = 1 Then
            SifraOd = 1000
            SifraDo = 2000
            Call MaxSifra()
        ElseIf cmbSifraSto.SelectedIndex = 2 Then
            SifraOd = 2000
            SifraDo = 3000
            Call MaxSifra()
        ElseIf cmbSifraSto.SelectedIndex = 3 Then
            SifraOd = 3000
            SifraDo = 4000
            Call MaxSifra()
        ElseIf cmbSifraSto.SelectedIndex = 4 Then
            SifraOd = 4000
            SifraDo = 5000
            Call MaxSifra()
        End If

    End Sub

#End Region


End Class
