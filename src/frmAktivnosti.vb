' Maintains the dAktivnosti table of activities through a form. A grid lists the rows, the
' selected row fills the code and name boxes and a status checkbox, and buttons insert, update,
' delete, search and print. Each database call opens its own SqlConnection from the shared
' Konekcija connection string in ModulOpst. A new entry takes two steps: btnNov clears the fields
' and proposes the next code, then btnPromeni saves. NovVnes and Otkazi hold that mode until it is
' saved or cancelled. The query that last filled the grid is kept in sqlPrint and barajPrint, so
' Pecati feeds the same rows to a Crystal report.
Imports System.Data.SqlClient
Imports System.IO

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms

Public Class frmAktivnosti
    ''' <summary>
    ''' Set to 1 between btnNov and the save or cancel, so btnPromeni inserts instead of updating.
    ''' </summary>
    Dim NovVnes As Integer = 0
    ''' <summary>
    ''' Set to 1 while a new entry is pending, so btnIzlez cancels that entry instead of closing the
    ''' form.
    ''' </summary>
    Dim Otkazi As Integer = 0
    Dim sqlPrint As String
    Dim barajPrint As String = ""
    Dim Tabela As String = "dAktivnosti"
    Dim Report As String = "crAktivnosti.rpt"
    ''' <summary>
    ''' Stored aktStatus value, shared by the database reads and the checkbox. A value of 1 means
    ''' the checkbox is unchecked and 0 means it is checked.
    ''' </summary>
    Dim pasiven As Integer

    Private Sub frmAktivnosti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbIzbor.Enabled = False
        gridBaza.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ' The grid is filled before PopolniPolinja because that method reads the grid's current
        ' row.
        PopolniGrid()
        PopolniPolinja()
        cmbBaraj.SelectedIndex = 0
    End Sub

    Private Sub frmAktivnosti_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus to the next control in tab order, wrapping around at the end.
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub

    Private Sub CistiForma()
        txtKluc.Text = ""
        txtOpis.Text = ""
    End Sub

#Region "POPOLNUVANJE"
    Private Sub PopolniGrid()
        Dim Sqlkon As New SqlClient.SqlConnection
        Sqlkon.ConnectionString = Konekcija
        Dim sql As String = "SELECT aktSifra, aktIme FROM dAktivnosti WHERE aktSifra > 0"
        ' Clearing barajPrint matters because Pecati always adds an @baraj parameter. This query
        ' simply ignores it.
        sqlPrint = sql
        barajPrint = ""
        Dim dar As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sql, Sqlkon)
        Dim bs As New BindingSource
        ' A fresh BindingSource is wired to the gridBazaLizgac navigator on every reload, so
        ' paging follows the new rows.
        gridBazaLizgac.BindingSource = bs
        Dim dset As New DataSet
        dar.Fill(dset, "dAktivnosti")
        bs.DataSource = dset.Tables(0)

        ' Clearing DataSource first makes the grid rebind to the new source. Columns 0 and 1 below
        ' are then aktSifra and aktIme, in the SELECT order.
        gridBaza.DataSource = Nothing
        gridBaza.DataSource = bs
        gridBaza.RowHeadersWidth = 20

        gridBaza.Columns(0).Width = 60
        gridBaza.Columns(0).HeaderText = "Шифра"
        gridBaza.Columns(1).Width = 185
        gridBaza.Columns(1).HeaderText = "Активност"
        gridBaza.Columns(0).DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular)
        gridBaza.Columns(1).DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 9.75, FontStyle.Regular)
    End Sub

    Private Sub PopolniPolinja()
        Dim sql As String
        Try
            ' If the grid has no current row, this throws. The empty Catch then leaves the text
            ' boxes as they were.
            txtKluc.Text = gridBaza.CurrentRow.Cells.Item(0).Value.ToString

            Dim drD As SqlDataReader
            Dim Konekcija As New SqlClient.SqlConnection
            Dim Komanda As New SqlCommand
            Konekcija.ConnectionString = ModulOpst.Konekcija
            sql = "SELECT aktSifra, aktIme, aktStatus FROM dAktivnosti WHERE aktSifra=@sifra"
            With Komanda
                .CommandText = sql
                .Connection = Konekcija
            End With
            Konekcija.Open()
            Komanda = New SqlCommand(sql, Konekcija)
            ' The lookup is by aktSifra, taken from grid column 0. If several rows match, the last
            ' one read wins.
            Komanda.Parameters.AddWithValue("@sifra", txtKluc.Text)

            drD = Komanda.ExecuteReader()
            If drD.HasRows Then
                Do While (drD.Read())
                    txtOpis.Text = drD.GetValue(1)
                    pasiven = drD.GetValue(2)
                Loop
            End If
            Konekcija.Close()
        Catch ex As Exception

        End Try
        ' This runs even when the lookup failed, so the checkbox then shows the previous pasiven
        ' value.
        PopolniCB()
    End Sub

    Private Sub gridBaza_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridBaza.SelectionChanged
        ' This also fires when the grid is rebound after a save, delete or search, so the fields
        ' follow the new current row.
        PopolniPolinja()
    End Sub

    Private Sub gridBaza_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridBaza.DoubleClick
    End Sub
#End Region

#Region "RABOTA SO VLEZ"
    Private Sub ProcitajCB()
        If cbPasiven.Checked = False Then
            ' The mapping is inverted: unchecked stores 1 and checked stores 0. Any other pasiven
            ' value leaves the checkbox unchanged in PopolniCB.
            pasiven = 1
        ElseIf cbPasiven.Checked = True Then
            pasiven = 0
        End If
    End Sub

    Private Sub PopolniCB()
        If pasiven = 1 Then
            cbPasiven.Checked = False
        ElseIf pasiven = 0 Then
            cbPasiven.Checked = True
        End If
    End Sub

    Private Sub NovPodatok()
        ' pasiven must be read from the checkbox before it is bound as @status.
        ProcitajCB()
        Dim sqlk As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand
        Dim sql As String

        sqlk.ConnectionString = Konekcija
        Try
            sql = "INSERT INTO dAktivnosti(aktKluc, aktIme, aktSifra, aktStatus, aktUserAdm, aktUserData, aktFirma) values (" _
            & "@kluc, " _
            & "@ime, " _
            & "@sifra, " _
            & "@status, " _
            & "@userAdm, " _
            & "@userData, " _
            & "@firma)"

            With cmd
                .CommandText = sql
                .Connection = sqlk
            End With
            sqlk.Open()
            cmd = New SqlCommand(sql, sqlk)
            cmd.Parameters.AddWithValue("@kluc", txtKluc.Text)
            cmd.Parameters.AddWithValue("@ime", txtOpis.Text)
            ' The same text goes into both aktKluc and aktSifra, so a new row has equal key and
            ' code.
            cmd.Parameters.AddWithValue("@sifra", txtKluc.Text)
            cmd.Parameters.AddWithValue("@status", CStr(pasiven))
            cmd.Parameters.AddWithValue("@userAdm", CStr(KorisnikID))
            ' The date is sent as an MM/dd/yyyy string, not as a date parameter.
            cmd.Parameters.AddWithValue("@userData", Format(DenesnaData, "MM/dd/yyyy"))
            cmd.Parameters.AddWithValue("@firma", CStr(FirmaID))
            cmd.ExecuteNonQuery()
            sqlk.Close()

            ' The grid is reloaded only after a successful insert. Any failure lands in the Catch
            ' and shows the duplicate-code message, whatever its cause.
            CistiForma()
            txtKluc.Focus()
            PopolniGrid()
        Catch ex As Exception
            sqlk.Close()
            MsgBox("Шифрата веќе постои во базата! Пробајте повторно.", MsgBoxStyle.OkOnly, "Грешка при извршување!")
        End Try
    End Sub

    Private Sub PromeniPodatok()
        ProcitajCB()
        Dim sqlk As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand
        Dim sql As String
        Try
            Try
                ' The row is found by aktKluc, and aktKluc and aktSifra are written back from the
                ' same txtKluc text. An update therefore changes only the name, status, user, date
                ' and firm, never the code.
                sql = "UPDATE dAktivnosti SET " & _
                " aktKluc = @klucBroj, " & _
                "aktIme = @ime, " & _
                "aktSifra = @kluc, " & _
                "aktStatus = @status, " & _
                "aktUserAdm = @userAdm, " & _
                "aktUserData = @userData, " & _
                "aktFirma = @firma " & _
                "WHERE aktKluc = @kluc"

                sqlk.ConnectionString = Konekcija
                With cmd
                    .CommandText = sql
                    .Connection = sqlk
                    ' CDec throws on non-numeric text, for example "12a". That error reaches the
                    ' inner Catch below, which shows the "code cannot change" message.
                    .Parameters.AddWithValue("@klucBroj", CDec(txtKluc.Text))
                    .Parameters.AddWithValue("@ime", txtOpis.Text)
                    .Parameters.AddWithValue("@kluc", txtKluc.Text)
                    .Parameters.AddWithValue("@status", CStr(pasiven))
                    .Parameters.AddWithValue("@userAdm", CStr(KorisnikID))
                    .Parameters.AddWithValue("@userData", Format(DenesnaData, "MM/dd/yyyy"))
                    .Parameters.AddWithValue("@firma", CStr(FirmaID))
                End With

                sqlk.Open()
                cmd.ExecuteNonQuery()
                sqlk.Close()

                Try
                    ' Reloads the boxes for the grid's current row. btnPromeni then reloads the
                    ' grid itself.
                    PopolniPolinja()
                Catch ex As Exception

                End Try
            Catch ex As Exception
                sqlk.Close()
                MsgBox("Шифрата не трпи промени! Ако имате грешка во шифрата, избришете го податокот и внесете го како нов.", MsgBoxStyle.Critical, "Zenvinor - Грешка при извршување!")
            End Try
        Catch ex As Exception
            MsgBox("Имате гршка при внесувањето! ", MsgBoxStyle.Critical, "Zenvinor - Грешка при извршување!")
        End Try
    End Sub

    Private Sub BrisiPodatok()
        Dim dr As DialogResult
        ' Nothing is deleted unless the user answers Yes.
        dr = MsgBox("Дали сте сигурни дека сакате да го избришете селектираниот рекорд?", MsgBoxStyle.YesNo, "Бришење на рекорд од базата")
        If dr = Windows.Forms.DialogResult.Yes Then
            Dim cmd As New SqlClient.SqlCommand
            Dim sqlk As New SqlClient.SqlConnection

            Try
                Dim sql As String
                sql = "DELETE FROM dAktivnosti WHERE aktKluc = @kluc"

                sqlk.ConnectionString = Konekcija
                With cmd
                    .CommandText = sql
                    .Connection = sqlk
                    ' The key is sent as a decimal, so non-numeric text fails before any delete.
                    ' It then shows the same "linked to other tables" message as a database error
                    ' would.
                    .Parameters.AddWithValue("@kluc", CDec(txtKluc.Text))
                End With
                sqlk.Open()
                cmd.ExecuteNonQuery()
                sqlk.Close()

                CistiForma()
                ' After the delete, the grid is reloaded and the fields move to its new current
                ' row.
                PopolniGrid()
                Try
                    PopolniPolinja()
                Catch ex As Exception
                    CistiForma()
                    MsgBox("Базата е празна!", MsgBoxStyle.OkOnly, "Грешка при извршување!")
                End Try
            Catch ex As Exception
                MsgBox("Податокот моментално е врзан со други табели и податоци! ", MsgBoxStyle.OkOnly, "Грешка при извршување!")
            End Try
        End If
    End Sub
#End Region

#Region "BUTTONS"
    Private Sub btnNov_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNov.Click
        btnNov.Enabled = False
        ' The grid is disabled so a selection change cannot overwrite the new entry through
        ' PopolniPolinja.
        gridBaza.Enabled = False
        NovVnes = 1
        Otkazi = 1
        CistiForma()
        ' MaxSifra runs after CistiForma, so the proposed code replaces the cleared key box.
        MaxSifra()
        txtOpis.Focus()
    End Sub

    Private Sub btnPromeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPromeni.Click
        Dim n As Integer
        ' The navigator's position text is saved so the same position can be restored after the
        ' grid reload resets it. Non-numeric text would fail this Integer conversion.
        n = BindingNavigatorPositionItem.Text
        If NovVnes = 1 Then
            ' Insert path: after NovPodatok, the grid is unlocked and both mode flags are reset,
            ' even if the insert failed.
            NovPodatok()
            btnNov.Enabled = True
            gridBaza.Enabled = True
            NovVnes = 0
            Otkazi = 0
        ElseIf NovVnes = 0 Then
            PromeniPodatok()
            gridBaza.Focus()
            PopolniGrid()
            ' Writes the saved position back into the navigator's position box after PopolniGrid
            ' has rebound the grid.
            BindingNavigatorPositionItem.Text = n
            BindingNavigatorPositionItem.Focus()
            gridBaza.Focus()
        End If
    End Sub

    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        BrisiPodatok()
        gridBaza.Focus()
    End Sub

    Private Sub btnPecati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPecati.Click
        Pecati()
    End Sub

    Private Sub btnIzlez_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlez.Click
        ' Cancelling a new entry only leaves the mode. The cleared fields remain until the grid
        ' selection changes.
        If Otkazi = 1 Then
            btnNov.Enabled = True
            gridBaza.Enabled = True
            NovVnes = 0
            Otkazi = 0
        ElseIf Otkazi = 0 Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "Najgolema Sifra"
    Private Sub MaxSifra()
        ' Any failure is ignored here, which leaves the key box empty after CistiForma.
        Try
            Dim sql As String
            Dim Konekcija As New SqlClient.SqlConnection
            Dim Komanda As New SqlCommand
            Konekcija.ConnectionString = ModulOpst.Konekcija
            Dim drD As SqlDataReader
            ' The next code is the largest aktKluc plus one, for example 17 gives 18. On an empty
            ' table MAX returns a single NULL row and the first code is 1.
            sql = "SELECT Max (aktKluc) FROM dAktivnosti"
            Dim max As String
            With Komanda
                .CommandText = sql
                .Connection = Konekcija
            End With
            Konekcija.Open()
            Komanda = New SqlCommand(sql, Konekcija)
            drD = Komanda.ExecuteReader()
            If drD.HasRows Then
                Do While (drD.Read())
                    ' max is a String, so the sum relies on implicit conversion back to a number
                    ' before txtKluc is set.
                    max = If(IsDBNull(drD.GetValue(0)), 0, CDbl(drD.GetValue(0)))
                    txtKluc.Text = max + 1
                Loop
            Else
                Try
                Catch ex As Exception

                End Try
            End If
            Konekcija.Close()
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "BARANJE"
    Private Sub PodgotovkaZaBaraj()
        ' Index 0 searches by code and index 1 by name. Any other index keeps the previous column
        ' choice.
        If cmbBaraj.SelectedIndex = 0 Then
            prvclen = "aktKluc"
            vtorclen = "aktIme"
            kojclen = "aktKluc"
        ElseIf cmbBaraj.SelectedIndex = 1 Then
            prvclen = "aktKluc"
            vtorclen = "aktIme"
            kojclen = "aktIme"
        End If
    End Sub

    Dim prvclen As String = "aktKluc"
    Dim vtorclen As String = "aktIme"
    ''' <summary>
    ''' Its initial value is never queried, because PrikaziBaraj always calls PodgotovkaZaBaraj
    ''' before BarajNizBaza.
    ''' </summary>
    Dim kojclen As String = "prevKluc"
    Private Sub BarajNizBaza()
        Dim Sqlkon As New SqlClient.SqlConnection
        Sqlkon.ConnectionString = Konekcija
        Dim sql As String
        Try
            ' This is a prefix match. Typing 1 in code mode lists codes 1, 10, 15 and so on, and
            ' an empty box lists every row with aktKluc of 1 or more. Only the column names are
            ' concatenated into the SQL; the search text stays a parameter.
            sql = "SELECT " & prvclen & ", " & vtorclen & " FROM dAktivnosti WHERE aktKluc >= 1 AND " & kojclen & " LIKE @baraj + '%'"
            sqlPrint = sql
            ' Saving the query and its text lets Pecati print exactly the filtered rows.
            barajPrint = txtBaraj.Text

            Dim dar As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sql, Sqlkon)
            dar.SelectCommand.Parameters.AddWithValue("@baraj", txtBaraj.Text)
            Dim dset As DataSet = New DataSet
            Dim bs As New BindingSource
            gridBazaLizgac.BindingSource = bs

            dar.Fill(dset, "dAktivnosti")
            bs.DataSource = dset.Tables(0)
            gridBaza.DataSource = Nothing
            gridBaza.DataSource = bs
            gridBaza.RowHeadersWidth = 25
            gridBaza.Columns(0).Width = 60
            gridBaza.Columns(0).HeaderText = "Шифра"
            gridBaza.Columns(1).Width = 185
            gridBaza.Columns(1).HeaderText = "Активност"
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PrikaziBaraj()
        PodgotovkaZaBaraj()
        BarajNizBaza()
    End Sub

    Private Sub txtBaraj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBaraj.TextChanged
        ' The search reruns on every keystroke, so the grid filters while the user types.
        PrikaziBaraj()
    End Sub

    Private Sub btnBaraj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBaraj.Click
        PrikaziBaraj()
    End Sub
#End Region

#Region "Pecati"
    Private Sub Pecati()
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter
        Dim Sqlkon As New SqlClient.SqlConnection
        Sqlkon.ConnectionString = Konekcija
        da.SelectCommand = New SqlClient.SqlCommand(sqlPrint, Sqlkon)
        ' This re-runs the saved grid query with the saved search text, and fills a table named
        ' after Tabela.
        da.SelectCommand.Parameters.AddWithValue("@baraj", barajPrint)
        da.Fill(ds, Tabela)

        Dim cryRpt As New ReportDocument
        Dim ReportPath As String = "J:\Reports\" & Report
        If System.IO.File.Exists(ReportPath) = False Then
            ' This exception is not caught here, so a missing report file surfaces from the print
            ' button's click handler.
            Throw New Exception("Unable to locate report file:" & vbNewLine & ReportPath)
        End If
        cryRpt.Load(ReportPath)

        ' The report's first data connection gets the server, database and login from ModulOpst.
        ' The fetched DataSet then becomes its data through SetDataSource.
        cryRpt.DataSourceConnections.Item(0).SetConnection(ModulOpst.Server1, ModulOpst.Baza, ModulOpst.UserBaza, ModulOpst.PassBaza)
        cryRpt.VerifyDatabase()

        cryRpt.SetDataSource(ds)
        With frmPreglediCr
            .Text = "Прегледи"
            .StartPosition = FormStartPosition.CenterScreen
            .CrystalReportViewer1.ShowRefreshButton = False
            .CrystalReportViewer1.ShowCloseButton = False
            .CrystalReportViewer1.ShowGroupTreeButton = False
            .CrystalReportViewer1.ReportSource = cryRpt

            ' The viewer opens as an MDI child of frmGlavna, with refresh, close and group-tree
            ' buttons hidden.
            .MdiParent = frmGlavna
            .Show()
        End With
    End Sub
#End Region
End Class
