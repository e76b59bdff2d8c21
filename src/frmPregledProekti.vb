Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Project overview screen, the counterpart of frmPregledAktivnosti by project. It lists per-project
''' totals in gridBaza, the dates and employees of the selected project in gridBaza1, their entries in
''' GridBaza2, and copies the totals to dPrintSQL for the summary report.
''' </summary>
Public Class frmPregledProekti
    ''' <summary>
    ''' The chosen range, kept apart from the pickers so that a change of period can set the pickers
    ''' back from it; txtDataOd_ValueChanged and txtDataDo_ValueChanged keep it current.
    ''' </summary>
    Dim DataOd As Date
    Dim DataDo As Date
    ''' <summary>
    ''' Key of the project in the current gridBaza row, read from its hidden column 1 and used again
    ''' by gridBaza1_SelectionChanged, so the entries shown stay with that project.
    ''' </summary>
    Dim OdGrid1Proekt As Integer = 0

    ''' <summary>
    ''' The summary report file, the name of the data set table it is filled under, and the query
    ''' that reads back the rows PopolniGrid writes to dPrintSQL.
    ''' </summary>
    Dim Report As String = "crPregledProektiZbiren.rpt"
    Dim Tabela As String = "dPrintSQL"
    Dim PrintSQL As String = "SELECT printKluc, printTxt1, printTxt2, printTxt3, printTxt4 FROM dPrintSQL"

    Private Sub frmPregledProekti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataOd = Now.Date
        DataDo = Now.Date

        ' Each list is bound right after the call that fills its data set, so the call has to come
        ' first.
        ImePrezimePregled()
        cmbVraboten.DataSource = dsImePrezimePregled.Tables(0)
        cmbVraboten.DisplayMember = "ImePrezime"
        cmbVraboten.ValueMember = "korKluc"
        VidoviProekti()
        cmbProekt.DataSource = dsProekti.Tables(0)
        cmbProekt.DisplayMember = "Proekt"
        cmbProekt.ValueMember = "proKluc"
        VidoviLokacii()
        cmbLokacija.DataSource = dsLokacii.Tables(0)
        cmbLokacija.DisplayMember = "lokIme"
        cmbLokacija.ValueMember = "lokKluc"

        cmbVerifikacija.SelectedIndex = 0
        ' Index 2 is the week. When the index changes, cmbPeriod_SelectedIndexChanged sets the
        ' pickers from today, giving a range from today to today plus 6 days.
        cmbPeriod.SelectedIndex = 2
    End Sub

    ' The pickers follow the period as in frmPregledAktivnosti: 1 day, 2 week (end = start + 6 days),
    ' 3 month (month name only), 4 and 0 a free range.
    Private Sub cmbPeriod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPeriod.SelectedIndexChanged
        Dim Perioda As Integer = cmbPeriod.SelectedIndex
        txtDataOd.Format = If(Perioda = 3, DateTimePickerFormat.Custom, DateTimePickerFormat.Short)
        txtDataOd.CustomFormat = "MMMM"
        txtDataDo.Visible = Perioda <> 1 AndAlso Perioda <> 3
        txtDataDo.Enabled = Perioda = 0 OrElse Perioda = 4
        lblDo.Visible = txtDataDo.Visible
        lblOd.Text = If(Perioda = 1, "За:", If(Perioda = 3, "Во:", "Од:"))
        ' Writing the start picker raises txtDataOd_ValueChanged when the value differs, which
        ' recomputes DataDo in week mode. The next line sets the end picker either way: a week
        ' starting on the 10th ends on the 16th.
        txtDataOd.Value = DataOd
        txtDataDo.Value = If(Perioda = 2, DateAdd(DateInterval.Day, 6, DataOd), DataDo)
    End Sub

    Private Sub txtDataOd_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataOd.ValueChanged
        DataOd = txtDataOd.Value
        ' In week mode the end follows the start, so a start on the 3rd gives the 9th. In other
        ' modes DataDo keeps its last value and is only written back to the picker.
        If cmbPeriod.SelectedIndex = 2 Then DataDo = DateAdd(DateInterval.Day, 6, DataOd)
        txtDataDo.Value = DataDo
    End Sub

    Private Sub txtDataDo_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataDo.ValueChanged
        DataDo = txtDataDo.Value
    End Sub

    ' The filter of every query of the form, with its values added to the command as parameters.
    ' A list value of 0 means all; the approval index 0 means all, 1 to 4 the codes 0 to 3.
    Private Function Selekcija(ByVal Cmd As SqlCommand) As String
        Dim Tekst As String = "vreDosie BETWEEN @korOd AND @korDo AND vreProekt BETWEEN @proOd AND @proDo AND vreLokacija BETWEEN @lokOd AND @lokDo AND vreOdobreno BETWEEN @verOd AND @verDo"
        Dim Lista As ComboBox() = {cmbVraboten, cmbProekt, cmbLokacija}
        Dim Ime As String() = {"kor", "pro", "lok"}
        For i As Integer = 0 To 2
            ' For a chosen key both bounds get that key, so BETWEEN matches only that key. For 0
            ' (all) the range is 0 to 9999. Project 12 gives @proOd = @proDo = 12.
            Cmd.Parameters.AddWithValue("@" & Ime(i) & "Od", If(CInt(Lista(i).SelectedValue) = 0, 0, CInt(Lista(i).SelectedValue)))
            Cmd.Parameters.AddWithValue("@" & Ime(i) & "Do", If(CInt(Lista(i).SelectedValue) = 0, 9999, CInt(Lista(i).SelectedValue)))
        Next
        ' Index 0 gives 0 to 3, which covers every approval code; index 3 gives 2 to 2.
        Cmd.Parameters.AddWithValue("@verOd", If(cmbVerifikacija.SelectedIndex = 0, 0, cmbVerifikacija.SelectedIndex - 1))
        Cmd.Parameters.AddWithValue("@verDo", If(cmbVerifikacija.SelectedIndex = 0, 3, cmbVerifikacija.SelectedIndex - 1))

        ' Month mode matches the calendar month and year of DataOd, so the day in the picker and
        ' txtDataDo are both ignored.
        If cmbPeriod.SelectedIndex = 3 Then
            Tekst = Tekst & " AND MONTH(vreData) = @mesec AND YEAR(vreData) = @godina"
            Cmd.Parameters.AddWithValue("@mesec", DataOd.Month)
            Cmd.Parameters.AddWithValue("@godina", DataOd.Year)
        Else
            Tekst = Tekst & " AND vreData >= @dataOd AND vreData <= @dataDo"
            Cmd.Parameters.AddWithValue("@dataOd", txtDataOd.Value.Date)
            ' In day mode the end picker is hidden, so the start date is used for both bounds.
            ' Both bounds are midnight values, matching the date-only vreData that frmRabotnoVreme
            ' writes, so the end day is included.
            Cmd.Parameters.AddWithValue("@dataDo", If(cmbPeriod.SelectedIndex = 1, txtDataOd.Value.Date, txtDataDo.Value.Date))
        End If

        ' Users with privilege 2 or 3 see only employees that match a condition text, taken as it
        ' stands from PrivilegiiDelEdinicaCelTekst or PrivilegiiLokaciiCelTekst. Other privilege
        ' values add no restriction.
        If KorisnikPrivilegii = 2 Then
            Tekst = Tekst & " AND vreDosie IN (SELECT korKluc FROM dKorisnici WHERE " & PrivilegiiDelEdinicaCelTekst & ")"
        ElseIf KorisnikPrivilegii = 3 Then
            Tekst = Tekst & " AND vreDosie IN (SELECT korKluc FROM dKorisnici WHERE " & PrivilegiiLokaciiCelTekst & ")"
        End If
        Return Tekst
    End Function

    Private Function Citaj(ByVal Sql As String, Optional ByVal Proekt As Integer = -1) As DataTable
        Dim Cnn As New SqlConnection
        Cnn.ConnectionString = Konekcija
        Dim Cmd As New SqlCommand("", Cnn)
        Cmd.CommandText = Sql.Replace("{uslov}", Selekcija(Cmd))
        If Proekt >= 0 Then Cmd.Parameters.AddWithValue("@proekt", Proekt)
        Dim da As New SqlDataAdapter(Cmd)
        Dim Tabela As New DataTable
        da.Fill(Tabela)
        Return Tabela
    End Function

    Private Sub btnPrikazi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrikazi.Click
        PopolniGrid()
    End Sub

    ' One row per project: employees, days and the time, whose minutes are carried into hours.
    Private Sub PopolniGrid()
        ' Result columns by index: 0 project key, 1 code, 2 name, 3 distinct employees, 4 distinct
        ' days, 5 hours, 6 minutes. The loop below reads them by these positions.
        Dim Proekti As DataTable = Citaj("SELECT vreProekt, proSifra, proIme, COUNT(DISTINCT vreDosie), COUNT(DISTINCT vreData), SUM(vreCas), SUM(vreMin) " & _
                                         "FROM dRabVreme, dProekti WHERE vreProekt = proKluc AND {uslov} GROUP BY vreProekt, proSifra, proIme ORDER BY proSifra")
        Dim Cnn As New SqlConnection
        Cnn.ConnectionString = Konekcija
        Cnn.Open()
        ' dPrintSQL is emptied on each display, so the report holds only the rows of the latest
        ' one.
        Dim Brisi As New SqlCommand("DELETE FROM dPrintSQL", Cnn)
        Brisi.ExecuteNonQuery()

        gridBaza.Rows.Clear()
        gridBaza.Columns.Clear()
        gridBaza.Columns.Add("Broj", "#")
        gridBaza.Columns.Add("Proekt", "Проект")
        gridBaza.Columns.Add("Sifra", "Шифра на проект")
        gridBaza.Columns.Add("Ime", "Проект")
        gridBaza.Columns.Add("Vraboteni", "Број на вработени")
        gridBaza.Columns.Add("Denovi", "Број на денови")
        gridBaza.Columns.Add("Vreme", "Вкупно време")
        gridBaza.Columns(1).Visible = False

        Dim RedBroj As Integer = 1
        For Each Red As DataRow In Proekti.Rows
            Dim Minuti As Integer = CInt(Red(6))
            ' The minutes are carried into hours: 5 hours and 130 minutes give 7 часови и 10
            ' минути.
            Dim VkVreme As String = CStr(CInt(Red(5)) + Minuti \ 60) & " часови и " & CStr(Minuti Mod 60) & " минути"
            gridBaza.Rows.Add(RedBroj, Red(0), Red(1), Red(2), Red(3), Red(4), VkVreme)

            ' Each report row gets the running number as its key, the project key (not its code),
            ' the name, the day count and the time text. The employee count is not copied.
            Dim Vnesi As New SqlCommand("INSERT INTO dPrintSQL(printKluc, printTxt1, printTxt2, printTxt3, printTxt4) values (@printKluc, @printTxt1, @printTxt2, @printTxt3, @printTxt4)", Cnn)
            Vnesi.Parameters.AddWithValue("@printKluc", RedBroj)
            Vnesi.Parameters.AddWithValue("@printTxt1", CStr(Red(0)))
            Vnesi.Parameters.AddWithValue("@printTxt2", CStr(Red(2)))
            Vnesi.Parameters.AddWithValue("@printTxt3", CStr(Red(4)))
            Vnesi.Parameters.AddWithValue("@printTxt4", VkVreme)
            Vnesi.ExecuteNonQuery()
            RedBroj = RedBroj + 1
        Next
        Cnn.Close()
    End Sub

    Private Sub gridBaza_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridBaza.SelectionChanged
        If gridBaza.CurrentRow Is Nothing OrElse gridBaza.Columns.Count < 2 Then Exit Sub
        OdGrid1Proekt = CInt(gridBaza.CurrentRow.Cells(1).Value)
        ' Distinct date and employee pairs of the project under the same filter, newest first. The
        ' employee key column is hidden but is read by gridBaza1_SelectionChanged.
        gridBaza1.DataSource = Citaj("SELECT DISTINCT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime FROM dRabVreme, dKorisnici " & _
                                     "WHERE vreDosie = korKluc AND vreProekt = @proekt AND {uslov} ORDER BY vreData DESC", OdGrid1Proekt)
        gridBaza1.Columns(0).HeaderText = "Дата"
        gridBaza1.Columns(1).Visible = False
        gridBaza1.Columns(2).HeaderText = "Име и презиме"
    End Sub

    Private Sub gridBaza1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridBaza1.SelectionChanged
        If gridBaza1.CurrentRow Is Nothing Then Exit Sub
        Dim Cnn As New SqlConnection
        Cnn.ConnectionString = Konekcija
        ' Unlike the other queries, this one does not use Selekcija. It shows every entry of that
        ' employee, day and project, whatever the location or approval filter.
        Dim da As New SqlDataAdapter("SELECT vreKluc, vreDataOd, vreDataDo, vreAktivnost, aktKluc, aktIme, vreProekt, proKluc, proSifra, vreOpis, vreCas, vreMin FROM dRabVreme, dAktivnosti, dProekti " & _
                                     "WHERE vreData = @data AND vreDosie = @dosie AND vreProekt = @proekt AND proKluc = vreProekt AND vreAktivnost = aktKluc ORDER by vreDataOd", Cnn)
        da.SelectCommand.Parameters.AddWithValue("@data", CDate(gridBaza1.CurrentRow.Cells(0).Value))
        da.SelectCommand.Parameters.AddWithValue("@dosie", CInt(gridBaza1.CurrentRow.Cells(1).Value))
        da.SelectCommand.Parameters.AddWithValue("@proekt", OdGrid1Proekt)
        Dim Vnesovi As New DataTable
        da.Fill(Vnesovi)
        GridBaza2.DataSource = Vnesovi
        GridBaza2.Columns(0).HeaderText = "#"
        GridBaza2.Columns(1).HeaderText = "Од"
        GridBaza2.Columns(1).DefaultCellStyle.Format = "HH:mm"
        GridBaza2.Columns(2).HeaderText = "До"
        GridBaza2.Columns(2).DefaultCellStyle.Format = "HH:mm"
        ' Hides the key columns and the project code, leaving the number, times, activity name,
        ' description, hours and minutes.
        For Each Skrien As Integer In {3, 4, 6, 7, 8}
            GridBaza2.Columns(Skrien).Visible = False
        Next
        GridBaza2.Columns(5).HeaderText = "Активност"
        GridBaza2.Columns(9).HeaderText = "Опис на активност"
        GridBaza2.Columns(10).HeaderText = "час"
        GridBaza2.Columns(11).HeaderText = "мин"
    End Sub

    ''' <summary>
    ''' The report reads dPrintSQL as the last PopolniGrid left it, so its totals are those of the
    ''' last display.
    ''' </summary>
    Private Sub btnPregledZbiren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPregledZbiren.Click
        Dim dsPrint As New DataSet
        Dim ConnPrint As New SqlConnection
        ConnPrint.ConnectionString = Konekcija
        Dim daPrint As New SqlDataAdapter(PrintSQL, ConnPrint)
        daPrint.Fill(dsPrint, Tabela)

        Dim reportPath As String = PatekaPrint & "\" & Report
        If Not File.Exists(reportPath) Then
            Throw New Exception("Unable to locate report file:" & Chr(13) & Chr(10) & reportPath)
        End If
        Dim rptReport As New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        rptReport.Load(reportPath)
        ' The report's first connection is given the shared server, database and login values
        ' before VerifyDatabase and SetDataSource run.
        rptReport.DataSourceConnections.Item(0).SetConnection(Server1, Baza, UserBaza, PassBaza)
        rptReport.VerifyDatabase()
        rptReport.SetDataSource(dsPrint)
        frmPreglediCr.Text = "Прегледи"
        frmPreglediCr.CrystalReportViewer1.ShowRefreshButton = False
        frmPreglediCr.CrystalReportViewer1.ShowCloseButton = False
        frmPreglediCr.CrystalReportViewer1.ShowGroupTreeButton = False
        frmPreglediCr.CrystalReportViewer1.ReportSource = rptReport
        frmPreglediCr.MdiParent = frmGlavna
        frmPreglediCr.Show()
    End Sub

    Private Sub Listi_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbVraboten.KeyDown, cmbProekt.KeyDown
        ' F2 on either list does what the button beside it does: code 1 for employees, 2 for
        ' projects.
        If e.KeyCode = Keys.F2 Then OtvoriSifrarnik(sender, If(sender Is cmbVraboten, 1, 2))
    End Sub

    Private Sub btnVraboten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVraboten.Click
        OtvoriSifrarnik(cmbVraboten, 1)
    End Sub

    Private Sub btnProekt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProekt.Click
        OtvoriSifrarnik(cmbProekt, 2)
    End Sub

    Private Sub btnIzlezi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlezi.Click
        Me.Close()
    End Sub
End Class
