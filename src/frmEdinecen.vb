' Shows, prints and mails the logged work time of one person, EdinecenDosie, for a week, a month
' or a free date range chosen in cmbPeriod. The load handler and btnPrikazi_Click fill three
' grids: gridBaza gets one row per worked day, gridProekti gets per-project totals and
' gridAktivnosti gets per-activity totals, and selecting a day fills gridBaza1 with that day's
' entries. Each total comes from a pair of SUM queries whose results pass through the shared
' fields VkCasovi, VkMinuti and VkVreme, so a caller must copy VkVreme before the next pair runs.
' The summary fillers and SpremiNedelen rewrite the dPrintSQL table and set Report, Tabela and
' PrintSQL, which Pecati then reads to show a Crystal report, so a preparing call must come right
' before Pecati. Two mail buttons turn the selected day, or every day in the period, into plain
' text and send it over SMTP.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Public Class frmEdinecen
    ''' <summary>
    ''' Day whose total PrikaziVkVreme computes. PopolniGrid and SpremiNedelen set it from each row
    ''' before that call, because PrvCas and PosledenCas read this field and take no parameter.
    ''' </summary>
    Private Den As Date
    ''' <summary>
    ''' Record number read together with Den. PrvCas and PosledenCas filter on this field, not on
    ''' EdinecenDosie.
    ''' </summary>
    Private ZaDosie As Integer = 0
    ''' <summary>
    ''' Name joined from dKorisnici in SpremiNedelen and written to printTxt2.
    ''' </summary>
    Private DosieImePrezime As String = ""
    ''' <summary>
    ''' Hour and minute sums from the last SUM pair. Every PrikaziVkVreme variant sets both to 0
    ''' first. A SUM over no rows comes back as DBNull, so the assignment throws, the empty Catch
    ''' runs and the 0 is kept.
    ''' </summary>
    Private VkCasovi As Integer = 0
    Private VkMinuti As Integer = 0
    ''' <summary>
    ''' Total in hh:mm text built from VkCasovi and VkMinuti. Each grid row and print row copies it
    ''' right after the total is computed, because the next computation overwrites it.
    ''' </summary>
    Private VkVreme As String = ""
    ''' <summary>
    ''' vreOdobreno of the current day row, read as a number and turned into a two-letter label in
    ''' OdobrenoStr for the last gridBaza column.
    ''' </summary>
    Private Odobreno As Integer = 0
    Private OdobrenoStr As String = ""
    ''' <summary>
    ''' Day of the selected gridBaza row, parsed back from the cell text. PopolniGrid1, SpremiDneven
    ''' and tekstEmail all query by this field, so they use the day that was last selected.
    ''' </summary>
    Private OdGridData As Date
    Private OdGridDosie As Integer = 0
    ''' <summary>
    ''' Key and proSifra of the project in the current summary row. BrojDenoviEdenProekt,
    ''' PrvCasProekt and PosledenCasProekt filter on NajdeProekt.
    ''' </summary>
    Private NajdeProekt As Integer
    Private NajdeProektIme As String
    ''' <summary>
    ''' Number of distinct days in the period that have entries for NajdeProekt, counted by
    ''' BrojDenoviEdenProekt.
    ''' </summary>
    Private BrDenEdenProekt As Integer = 0
    ''' <summary>
    ''' Activity key and name for the current gridAktivnosti row. BrojDenoviEdnaAktivnost and the
    ''' activity sum methods filter on NajdeAktivnost.
    ''' </summary>
    Private NajdeAktivnost As Integer
    Private NajdeAktivnostIme As String
    Private BrDenEdnaAktivnost As Integer = 0
    ''' <summary>
    ''' Start and end of the period. The week and free-range queries read these fields, while the
    ''' month queries use EdinecenDataMesec and EdinecenDataGodina instead. Several helpers reload
    ''' both from the pickers before querying.
    ''' </summary>
    Private DataOd As Date
    Private DataDo As Date
    Private SQLSelekcija As String = ""
    Private SQLPodredi As String = ""
    ''' <summary>
    ''' File name, table name and select text left for Pecati by the last preparing method. Which
    ''' report they name depends on that method: PopolniGridProekti sets the project report,
    ''' PopolniGridAktivnosti the activity report, SpremiNedelen a weekly, monthly or periodic
    ''' report, and SpremiDneven the daily report.
    ''' </summary>
    Private Report As String
    Private Tabela As String
    Private PrintSQL As String
    ''' <summary>
    ''' Mail body for one day, built by tekstEmail or tekstZaEmailPeriod. TekstEmailPeriod appends
    ''' it, day by day, into TekstVoEmailPeriod.
    ''' </summary>
    Private TekstVoEmail As String
    Private TekstVoEmailPeriod As String
    Private EdnaAktivnostVoEmail As String
    Private ZaKojaData As Date



    Private Sub frmEdinecen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both dates get a value before SelectedIndex is set, because setting it raises
        ' cmbPeriod_SelectedIndexChanged, which reads DataOd. They start at the month the review
        ' was opened for, which the month picker then shows.
        DataOd = DateSerial(EdinecenDataGodina, EdinecenDataMesec, 1)
        DataDo = DataOd
        ' The caption combines the record number and the name that were set before the form
        ' opened.
        Label1.Text = EdinecenDosie & " " & EdinecenIme
        ' Index 1 is month mode, so the first fill queries the month held in EdinecenDataMesec and
        ' EdinecenDataGodina.
        cmbPeriod.SelectedIndex = 1
        txtDataOd.Value = DataOd
        ' Load fills the day list, then the project totals, then the activity totals. Each summary
        ' fill clears dPrintSQL first. So when activity rows exist, the table ends up holding only
        ' those rows and Report names the activity report.
        PopolniGrid()
        PopolniGridProekti()
        PopolniGridAktivnosti()
    End Sub

    ''' <summary>
    ''' This handler only switches pickers and labels for the chosen mode; no grid is refilled until
    ''' btnPrikazi_Click. Index 0 is a seven-day week with the end picker locked to start plus 6.
    ''' Index 1 is a month shown by name. Any other index is a free range with both pickers open.
    ''' </summary>
    Private Sub cmbPeriod_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPeriod.SelectedIndexChanged
        If cmbPeriod.SelectedIndex = 0 Then
            With txtDataOd
                .Visible = True
                .Enabled = True
                .Format = DateTimePickerFormat.Short
                .Value = DataOd
            End With

            With txtDataDo
                .Visible = True
                .Enabled = False
                ' Example: a start on the 10th gives an end on the 16th. The range queries compare
                ' with >= and <=, so all seven days are included.
                .Value = DateAdd(DateInterval.Day, 6, DataOd)
            End With

            With lblOd
                .Visible = True
                .Text = "Од:"
                .Refresh()
            End With


            With lblDo
                .Visible = True
            End With
        ElseIf cmbPeriod.SelectedIndex = 1 Then
            With txtDataOd
                .Visible = True
                .Enabled = True
                ' The MMMM format shows only the month name. The day and year stay in the value,
                ' and btnPrikazi_Click takes Month and Year from it.
                .Format = DateTimePickerFormat.Custom
                .CustomFormat = "MMMM"

            End With

            With txtDataDo
                ' The end picker is hidden but keeps its value. The helpers still copy it into
                ' DataDo, but the month queries never read DataDo.
                .Visible = False
                .Enabled = False
            End With


            With lblOd
                .Visible = True
                .Text = "Во:"
                .Refresh()
            End With

            With lblDo
                .Visible = False
            End With
        Else

            ' In free-range mode the end picker keeps whatever value it already had, including a
            ' start-plus-6 left over from week mode, until the user changes it.
            With txtDataOd
                .Visible = True
                .Enabled = True
                .Format = DateTimePickerFormat.Short
            End With


            With txtDataDo
                .Visible = True
                .Enabled = True
            End With

            With lblOd
                .Visible = True
                .Text = "Од:"
                .Refresh()
            End With


            With lblDo
                .Visible = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Keeps DataOd in step with the start picker. Only week mode (index 0) moves the end
    ''' date to start + 6. In the other modes txtDataDo keeps the end date the user chose.
    ''' </summary>
    Private Sub txtDataOd_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataOd.ValueChanged
        DataOd = txtDataOd.Value

        If cmbPeriod.SelectedIndex = 0 Then

            ' txtDataDo has no change handler. An end date typed by the user reaches DataDo when
            ' btnPrikazi_Click copies txtDataDo.Value.
            DataDo = DateAdd(DateInterval.Day, 6, DataOd)
            txtDataDo.Value = DataDo
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds gridBaza with one row per day that has entries for EdinecenDosie in the period.
    ''' Each row shows the weekday, the day total and the approval label. Columns are removed and
    ''' added again on each call, so the width settings at the end are applied afresh every time.
    ''' </summary>
    Private Sub PopolniGrid()

        Dim BrojGrid As Integer = 1
        Dim SQLQueryGrid As String = ""
        Dim myCommand As SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection
        myCommand = New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim Den1 As String
        Try
            ' Any error while clearing is ignored, and the columns are added again below in either
            ' case.
            gridBaza.Rows.Clear()
            gridBaza.Columns.Clear()
        Catch ex As Exception
        End Try

        myConnection.ConnectionString = Konekcija

        gridBaza.Columns.Add(0, "#")
        gridBaza.Columns.Add(1, "Ден")
        gridBaza.Columns.Add(2, " ")
        gridBaza.Columns.Add(3, "Време")
        gridBaza.Columns.Add(4, "С")

        ' Month mode filters by MONTH and YEAR against EdinecenDataMesec and EdinecenDataGodina.
        ' The other modes use the inclusive range DataOd to DataDo.
        If cmbPeriod.SelectedIndex = 1 Then
            ' DISTINCT with GROUP BY on date, record and vreOdobreno yields one row per pair of
            ' day and approval value. A day whose entries carry two different vreOdobreno values
            ' therefore appears twice.
            SQLQueryGrid = "SELECT DISTINCT vreData, vreDosie, vreOdobreno  FROM dRabVreme WHERE vreDosie = @Dosie " & _
            "AND MONTH(vreData) = @Mesec " & _
            "AND YEAR(vreData) =  @Godina " & _
            "GROUP BY vreData, vreDosie, vreOdobreno ORDER by vreData ASC"

        Else
            SQLQueryGrid = "SELECT DISTINCT vreData, vreDosie, vreOdobreno  FROM dRabVreme WHERE vreDosie = @Dosie " & _
            "AND vreData >= @DataOd " & _
            "AND vreData <= @DataDo " & _
            "GROUP BY vreData, vreDosie, vreOdobreno ORDER by vreData ASC"

        End If

        myCommand.CommandText = SQLQueryGrid
        myCommand.Connection = myConnection
        myConnection.Open()
        myCommand = New SqlCommand(SQLQueryGrid, myConnection)
        ' All five parameters are added in every mode; the query text refers only to the ones it
        ' needs.
        myCommand.Parameters.AddWithValue("@Dosie", EdinecenDosie)
        myCommand.Parameters.AddWithValue("@Mesec", EdinecenDataMesec)
        myCommand.Parameters.AddWithValue("@Godina", EdinecenDataGodina)
        ' Dates are sent as yyyy/MM/dd text, and SQL Server converts them when comparing with
        ' vreData.
        myCommand.Parameters.AddWithValue("@DataOd", Format(DataOd, "yyyy/MM/dd"))
        myCommand.Parameters.AddWithValue("@DataDo", Format(DataDo, "yyyy/MM/dd"))
        reader = myCommand.ExecuteReader()

        If reader.HasRows = True Then

            While reader.Read


                Den = reader.GetValue(0)
                ZaDosie = reader.GetValue(1)

                Den1 = Den.ToString("ddd")

                Odobreno = reader.GetValue(2)

                ' Values 0 to 3 map to the four labels. Any other value leaves OdobrenoStr as it
                ' was before this row.
                If Odobreno = 0 Then
                    OdobrenoStr = "ВО"
                ElseIf Odobreno = 1 Then
                    OdobrenoStr = "НА"
                ElseIf Odobreno = 2 Then
                    OdobrenoStr = "НЕ"
                ElseIf Odobreno = 3 Then
                    OdobrenoStr = "ДА"

                End If

                ' PrikaziVkVreme reads the Den and ZaDosie set just above and leaves its result in
                ' VkVreme. It opens two more connections while this reader's connection is still
                ' open.
                PrikaziVkVreme()

                ' Each cell holds the shown text.
                ' Cells(1).Value.ToString later returns that date text, and it is turned back into
                ' a Date in OdGridData, so the date goes through the current culture's format in
                ' both directions.
                gridBaza.Rows.Add(BrojGrid, CStr(Den), Den1, _
                 VkVreme, OdobrenoStr)
                BrojGrid = BrojGrid + 1


            End While
        End If

        myConnection.Close()

        gridBaza.RowHeadersWidth = 20
        gridBaza.RowHeadersVisible = False
        gridBaza.ColumnHeadersVisible = True

        gridBaza.Columns(0).Width = 30
        gridBaza.Columns(1).Width = 60
        gridBaza.Columns(2).Width = 30
        gridBaza.Columns(3).Width = 50
        gridBaza.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        gridBaza.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridBaza.Columns(4).Width = 60


    End Sub

    ''' <summary>
    ''' Each change of the selected day reloads gridBaza1. While PopolniGrid clears and refills
    ''' gridBaza, CurrentRow can be Nothing; the resulting exception is caught here and ignored.
    ''' </summary>
    Private Sub gridBaza_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridBaza.SelectionChanged
        Try
            PopolniGrid1()
        Catch EX As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Binds gridBaza1 to every entry of the selected day, ordered by start time. The column
    ''' indexes below follow the SELECT list: 0 is vreKluc, 1 and 2 are start and end, 5 is aktIme,
    ''' 8 is proSifra, 9 is vreOpis, and 10 and 11 are hours and minutes.
    ''' </summary>
    Protected Sub PopolniGrid1()

        ' This throws when no row is current, and gridBaza_SelectionChanged catches the exception.
        OdGridData = gridBaza.CurrentRow.Cells(1).Value.ToString

        Dim myConnection As New SqlConnection
        myConnection.ConnectionString = Konekcija
        ' The joins are written in the WHERE clause, so an entry whose project or activity key has
        ' no match in dProekti or dAktivnosti is left out.
        Dim SQLQuery As String = "SELECT vreKluc, vreDataOd, vreDataDo, vreAktivnost, aktKluc, aktIme, vreProekt, proKluc, proSifra, vreOpis, vreCas, vreMin FROM dRabVreme, dAktivnosti, dProekti " & _
                "WHERE vreData = @Data " & _
                "AND vreDosie = @Dosie AND proKluc = vreProekt AND vreAktivnost = aktKluc ORDER by vreDataOd"
        Dim myData As New SqlDataAdapter(SQLQuery, myConnection)
        myData.SelectCommand.Parameters.AddWithValue("@Data", Format(OdGridData, "yyyy/MM/dd"))
        myData.SelectCommand.Parameters.AddWithValue("@Dosie", CStr(EdinecenDosie))
        Dim myBindingSource As New BindingSource
        Dim DsData As DataSet = New DataSet
        myData.Fill(DsData, "dRabVreme")
        myBindingSource.DataSource = DsData.Tables(0)
        ' Setting DataSource to Nothing first makes the grid regenerate its columns from the new
        ' table. The index-based settings below then apply to the fresh columns.
        gridBaza1.DataSource = Nothing
        gridBaza1.DataSource = myBindingSource


        gridBaza1.RowHeadersWidth = 20

        gridBaza1.Columns(0).Width = 20
        gridBaza1.Columns(0).HeaderText = "#"
        gridBaza1.Columns(1).Width = 40
        gridBaza1.Columns(1).HeaderText = "Од"
        gridBaza1.Columns(1).DefaultCellStyle.Format = "HH:mm"
        gridBaza1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridBaza1.Columns(2).Width = 40
        gridBaza1.Columns(2).HeaderText = "До"
        gridBaza1.Columns(2).DefaultCellStyle.Format = "HH:mm"
        gridBaza1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' Columns 3, 4, 6 and 7 hold the join keys vreAktivnost, aktKluc, vreProekt and proKluc,
        ' and are hidden.
        gridBaza1.Columns(3).Visible = False
        gridBaza1.Columns(4).Visible = False
        gridBaza1.Columns(5).Width = 120
        gridBaza1.Columns(5).HeaderText = "Активност"
        gridBaza1.Columns(5).DefaultCellStyle.WrapMode = DataGridViewTriState.True
        gridBaza1.Columns(6).Visible = False
        gridBaza1.Columns(7).Visible = False
        gridBaza1.Columns(8).Width = 120
        gridBaza1.Columns(8).HeaderText = "Проект"
        gridBaza1.Columns(8).DefaultCellStyle.WrapMode = DataGridViewTriState.True
        gridBaza1.Columns(9).Width = 600
        gridBaza1.Columns(9).HeaderText = "Опис на активност"
        gridBaza1.Columns(9).DefaultCellStyle.WrapMode = DataGridViewTriState.True
        gridBaza1.Columns(10).Width = 40
        gridBaza1.Columns(10).HeaderText = "час"
        gridBaza1.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridBaza1.Columns(11).Width = 40
        gridBaza1.Columns(11).HeaderText = "мин"
        gridBaza1.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' Freezing up to column 3 keeps the number, start and end in view while the wide
        ' description column scrolls. Column 3 itself is hidden.
        gridBaza1.Columns(0).Frozen = True
        gridBaza1.Columns(1).Frozen = True
        gridBaza1.Columns(2).Frozen = True
        gridBaza1.Columns(3).Frozen = True

    End Sub


    ''' <summary>
    ''' Sums vreCas for ZaDosie on day Den into VkCasovi, leaving out rows whose vreAktivnost is
    ''' 2000. Den is sent as MM-dd-yyyy text, unlike the yyyy/MM/dd used by the other queries. SUM
    ''' returns one row even when nothing matches; its value is then DBNull, so the assignment
    ''' throws and the 0 set by PrikaziVkVreme stays.
    ''' </summary>
    Private Sub PrvCas()
        Dim myCommand As SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection

        myCommand = New SqlClient.SqlCommand

        Dim VkVremeQuery As String
        myConnection.ConnectionString = Konekcija
        Dim reader As SqlClient.SqlDataReader
        VkVremeQuery = "SELECT SUM(vreCas) FROM dRabVreme where vreDosie =@Dosie AND vreData = @Den AND vreAktivnost <> 2000"
        myCommand.CommandText = VkVremeQuery
        myCommand.Connection = myConnection
        myConnection.Open()
        myCommand = New SqlCommand(VkVremeQuery, myConnection)
        myCommand.Parameters.AddWithValue("@Dosie", ZaDosie)
        myCommand.Parameters.AddWithValue("@Den", Format(Den, "MM-dd-yyyy"))
        reader = myCommand.ExecuteReader()

        If reader.HasRows = True Then

            While reader.Read
                Try
                    VkCasovi = reader.GetValue(0)
                Catch ex As Exception

                End Try


            End While
        End If

        myConnection.Close()
    End Sub

    ''' <summary>
    ''' Minutes counterpart of PrvCas. It sums vreMin into VkMinuti with the same filter, so hours
    ''' and minutes come from the same set of rows.
    ''' </summary>
    Private Sub PosledenCas()
        Dim myCommand As SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection

        myCommand = New SqlClient.SqlCommand

        Dim VkVremeQuery As String
        myConnection.ConnectionString = Konekcija
        Dim reader As SqlClient.SqlDataReader
        VkVremeQuery = "SELECT SUM(vreMin) FROM dRabVreme where vreDosie =@Dosie AND vreData = @Den AND vreAktivnost <> 2000"
        myCommand.CommandText = VkVremeQuery
        myCommand.Connection = myConnection
        myConnection.Open()
        myCommand = New SqlCommand(VkVremeQuery, myConnection)
        myCommand.Parameters.AddWithValue("@Dosie", ZaDosie)
        myCommand.Parameters.AddWithValue("@Den", Format(Den, "MM-dd-yyyy"))
        reader = myCommand.ExecuteReader()

        If reader.HasRows = True Then

            While reader.Read
                Try
                    VkMinuti = reader.GetValue(0)
                Catch ex As Exception

                End Try


            End While
        End If

        myConnection.Close()
    End Sub

    ''' <summary>
    ''' Builds the day total as hh:mm, carrying minutes above 59 into hours. Example: 7 hours and
    ''' 135 minutes give Delitel = Int(2.25) = 2, VkCasovi = 9 and OstatanMinuti = 135 - 120 = 15,
    ''' so VkVreme is 09:15. Format 00 pads to two digits but does not cut longer numbers, so 120
    ''' hours show as 120:00.
    ''' </summary>
    Private Sub PrikaziVkVreme()
        VkCasovi = 0
        VkMinuti = 0
        PrvCas()
        PosledenCas()


        If VkMinuti >= 60 Then
            Dim Delitel As Integer = Int(VkMinuti / 60)
            VkCasovi = VkCasovi + Delitel
            Dim OstatanMinuti As Integer = Int(VkMinuti - (Delitel * 60))
            VkVreme = Format(VkCasovi, "00") & ":" & Format(OstatanMinuti, "00") & ""
        Else
            VkVreme = Format(VkCasovi, "00") & ":" & Format(VkMinuti, "00") & ""
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds gridProekti with one row per project that has entries in the period. Each row shows
    ''' proSifra, the number of distinct worked days and the total time. The same row is written
    ''' into dPrintSQL for crPregledProektiZbiren.rpt.
    ''' </summary>
    Private Sub PopolniGridProekti()

        ' BrisiPrintSql empties the whole of dPrintSQL, not just this record's rows, so anything
        ' an earlier preparation wrote is gone.
        BrisiPrintSql()

        Dim BrojGrid As Integer = 1
        Dim SQLQueryGrid As String = ""
        Dim myCommand As SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection
        myCommand = New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader

        Try
            gridProekti.Rows.Clear()
            gridProekti.Columns.Clear()
        Catch ex As Exception
        End Try

        myConnection.ConnectionString = Konekcija

        gridProekti.Columns.Add(0, "#")
        gridProekti.Columns.Add(1, "Тех. бр на проект")
        gridProekti.Columns.Add(2, "Број на денови")
        gridProekti.Columns.Add(3, "Вкупно време")

        If cmbPeriod.SelectedIndex = 1 Then
            ' The join to dProekti and DISTINCT give one row per project key. Column 1 (proKluc)
            ' feeds NajdeProekt and column 2 (proSifra) is the text shown.
            SQLQueryGrid = "SELECT DISTINCT vreProekt, proKluc, proSifra, proIme  FROM dRabVreme, dProekti WHERE vreProekt = proKluc AND vreDosie = @Dosie " & _
            "AND MONTH(vreData) = @Mesec " & _
            "AND YEAR(vreData) = @Godina " & _
            "GROUP BY vreProekt,proKluc, proSifra, proIme"
        Else
            SQLQueryGrid = "SELECT DISTINCT vreProekt, proKluc, proSifra, proIme  FROM dRabVreme, dProekti WHERE vreProekt = proKluc AND vreDosie = @Dosie " & _
            "AND vreData >= @DataOd " & _
            "AND vreData <= @DataDo " & _
            "GROUP BY vreProekt,proKluc, proSifra, proIme"
        End If


        myCommand.CommandText = SQLQueryGrid
        myCommand.Connection = myConnection
        myConnection.Open()
        myCommand = New SqlCommand(SQLQueryGrid, myConnection)
        myCommand.Parameters.AddWithValue("@Dosie", CStr(EdinecenDosie))
        myCommand.Parameters.AddWithValue("@Mesec", CStr(EdinecenDataMesec))
        myCommand.Parameters.AddWithValue("@Godina", CStr(EdinecenDataGodina))
        myCommand.Parameters.AddWithValue("@DataOd", Format(DataOd, "yyyy/MM/dd"))
        myCommand.Parameters.AddWithValue("@DataDo", Format(DataDo, "yyyy/MM/dd"))
        reader = myCommand.ExecuteReader()

        If reader.HasRows = True Then

            While reader.Read

                NajdeProekt = reader.GetValue(1)
                NajdeProektIme = reader.GetValue(2)

                ' Both helpers first reload DataOd and DataDo from the pickers and then query with
                ' NajdeProekt. The grid row takes their results from BrDenEdenProekt and VkVreme.
                BrojDenoviEdenProekt()
                PrikaziVkVremeProekt()


                gridProekti.Rows.Add(BrojGrid, NajdeProektIme, BrDenEdenProekt, _
                 VkVreme)
                BrojGrid = BrojGrid + 1


                ' A second connection is used because the outer reader keeps myConnection busy. A
                ' connection with an open SqlDataReader cannot run another command unless multiple
                ' active result sets are enabled.
                Dim myConnectionPrint As New SqlClient.SqlConnection
                Dim myCommandPrint As New SqlClient.SqlCommand
                myConnectionPrint.ConnectionString = Konekcija

                Dim SQLInsert As String = "INSERT INTO dPrintSQL(printKluc, printTxt1, printTxt2, printTxt3, printTxt4) values (@printKluc, @printTxt1, @printTxt2, @printTxt3, @printTxt4)"

                ' Tabela, PrintSQL and Report are set only inside this loop. With no project rows
                ' they keep the values from the last preparation.
                Tabela = "dPrintSQL"
                Dim SQLprint As String = "SELECT printKluc, printTxt1, printTxt2, printTxt3, printTxt4 FROM dPrintSQL"

                PrintSQL = SQLprint
                Report = "crPregledProektiZbiren.rpt"

                myCommandPrint.CommandText = SQLInsert
                myCommandPrint.Connection = myConnectionPrint

                myConnectionPrint.Open()
                myCommandPrint = New SqlClient.SqlCommand(SQLInsert, myConnectionPrint)
                myCommandPrint.Parameters.AddWithValue("@printKluc", CStr(BrojGrid))
                myCommandPrint.Parameters.AddWithValue("@printTxt1", CStr(NajdeProekt))
                myCommandPrint.Parameters.AddWithValue("@printTxt2", NajdeProektIme)
                myCommandPrint.Parameters.AddWithValue("@printTxt3", CStr(BrDenEdenProekt))
                myCommandPrint.Parameters.AddWithValue("@printTxt4", VkVreme)
                myCommandPrint.ExecuteNonQuery()
                myConnectionPrint.Close()


            End While
        End If

        myConnection.Close()

        gridProekti.RowHeadersWidth = 20
        gridProekti.RowHeadersVisible = False
        gridProekti.ColumnHeadersVisible = True

        gridProekti.Columns(0).Width = 30
        gridProekti.Columns(1).Width = 150
        gridProekti.Columns(2).Width = 50
        gridProekti.Columns(3).Width = 50

    End Sub

    ''' <summary>
    ''' Counts the rows of SELECT DISTINCT vreData, so each day with any entry for the project
    ''' counts once. Example: three entries on the 3rd and one on the 5th give 2.
    ''' </summary>
    Private Sub BrojDenoviEdenProekt()
        ' Reloads the range from the pickers. In month mode the hidden end picker's value is
        ' copied, but the month query does not use it.
        DataOd = txtDataOd.Value
        DataDo = txtDataDo.Value
        BrDenEdenProekt = 0
        Dim myCommand As SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection

        myCommand = New SqlClient.SqlCommand

        Dim VkVremeQuery As String = ""
        myConnection.ConnectionString = Konekcija
        Dim reader As SqlClient.SqlDataReader
        If cmbPeriod.SelectedIndex = 1 Then
            VkVremeQuery = "SELECT DISTINCT(vreData) FROM dRabVreme WHERE vreDosie = @Dosie AND vreProekt = @Proekt AND MONTH(vreData) = @Mesec AND YEAR(vreData) = @Godina"
        Else
            VkVremeQuery = "SELECT DISTINCT(vreData) FROM dRabVreme WHERE vreDosie = @Dosie AND vreProekt = @Proekt AND vreData >= @DataOd AND vreData <= @DataDo"
        End If

        myCommand.CommandText = VkVremeQuery
        myCommand.Connection = myConnection
        myConnection.Open()
        myCommand = New SqlCommand(VkVremeQuery, myConnection)
        myCommand.Parameters.AddWithValue("@Dosie", CStr(EdinecenDosie))
        myCommand.Parameters.AddWithValue("@Proekt", CStr(NajdeProekt))
        myCommand.Parameters.AddWithValue("@Mesec", CStr(EdinecenDataMesec))
        myCommand.Parameters.AddWithValue("@Godina", CStr(EdinecenDataGodina))
        myCommand.Parameters.AddWithValue("@DataOd", Format(DataOd, "yyyy/MM/dd"))
        myCommand.Parameters.AddWithValue("@DataDo", Format(DataDo, "yyyy/MM/dd"))
        reader = myCommand.ExecuteReader()

        If reader.HasRows = True Then

            While reader.Read
                Try
                    BrDenEdenProekt = BrDenEdenProekt + 1
                Catch ex As Exception

                End Try


            End While
        End If

        myConnection.Close()
    End Sub

    ''' <summary>
    ''' Sums hours for NajdeProekt over the whole period into VkCasovi. Unlike PrvCas it has no
    ''' vreAktivnost filter, so every activity counts.
    ''' </summary>
    Private Sub PrvCasProekt()
        Dim myCommand As SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection

        myCommand = New SqlClient.SqlCommand

        Dim VkVremeQuery As String
        myConnection.ConnectionString = Konekcija

        Dim reader As SqlClient.SqlDataReader

        If cmbPeriod.SelectedIndex = 1 Then
            VkVremeQuery = "SELECT SUM(vreCas) FROM dRabVreme WHERE vreDosie = @Dosie AND vreProekt = @Proekt AND MONTH(vreData) = @Mesec AND YEAR(vreData) = @Godina"
        Else
            VkVremeQuery = "SELECT SUM(vreCas) FROM dRabVreme WHERE vreDosie = @Dosie AND vreProekt = @Proekt AND vreData >= @DataOd AND vreData <= @DataDo"
        End If

        myCommand.CommandText = VkVremeQuery
        myCommand.Connection = myConnection
        myConnection.Open()
        myCommand = New SqlCommand(VkVremeQuery, myConnection)
        myCommand.Parameters.AddWithValue("@Dosie", CStr(EdinecenDosie))
        myCommand.Parameters.AddWithValue("@Proekt", CStr(NajdeProekt))
        myCommand.Parameters.AddWithValue("@Mesec", CStr(EdinecenDataMesec))
        myCommand.Parameters.AddWithValue("@Godina", CStr(EdinecenDataGodina))
        myCommand.Parameters.AddWithValue("@DataOd", Format(DataOd, "yyyy/MM/dd"))
        myCommand.Parameters.AddWithValue("@DataDo", Format(DataDo, "yyyy/MM/dd"))
        reader = myCommand.ExecuteReader()

        If reader.HasRows = True Then

            While reader.Read
                Try
                    VkCasovi = reader.GetValue(0)
                Catch ex As Exception

                End Try


            End While
        End If

        myConnection.Close()
    End Sub

    ''' <summary>
    ''' Minutes counterpart of PrvCasProekt. It uses the same filters and writes into VkMinuti.
    ''' </summary>
    Private Sub PosledenCasProekt()
        Dim myCommand As SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection

        myCommand = New SqlClient.SqlCommand

        Dim VkVremeQuery As String
        myConnection.ConnectionString = Konekcija
        Dim reader As SqlClient.SqlDataReader
        If cmbPeriod.SelectedIndex = 1 Then
            VkVremeQuery = "SELECT SUM(vreMin) FROM dRabVreme WHERE vreDosie = @Dosie AND vreProekt = @Proekt AND MONTH(vreData) = @Mesec AND YEAR(vreData) = @Godina"
        Else
            VkVremeQuery = "SELECT SUM(vreMin) FROM dRabVreme WHERE vreDosie = @Dosie AND vreProekt = @Proekt AND vreData >= @DataOd AND vreData <= @DataDo"
        End If
        myCommand.CommandText = VkVremeQuery
        myCommand.Connection = myConnection
        myConnection.Open()
        myCommand = New SqlCommand(VkVremeQuery, myConnection)
        myCommand.Parameters.AddWithValue("@Dosie", CStr(EdinecenDosie))
        myCommand.Parameters.AddWithValue("@Proekt", CStr(NajdeProekt))
        myCommand.Parameters.AddWithValue("@Mesec", CStr(EdinecenDataMesec))
        myCommand.Parameters.AddWithValue("@Godina", CStr(EdinecenDataGodina))
        myCommand.Parameters.AddWithValue("@DataOd", Format(DataOd, "yyyy/MM/dd"))
        myCommand.Parameters.AddWithValue("@DataDo", Format(DataDo, "yyyy/MM/dd"))
        reader = myCommand.ExecuteReader()

        If reader.HasRows = True Then

            While reader.Read
                Try
                    VkMinuti = reader.GetValue(0)
                Catch ex As Exception

                End Try


            End While
        End If

        myConnection.Close()
    End Sub

    ''' <summary>
    ''' Builds the project total for the period as hh:mm, using the same minute carry as
    ''' PrikaziVkVreme. The range is reloaded from the pickers first, so it reflects the pickers
    ''' even if the fields were changed elsewhere.
    ''' </summary>
    Private Sub PrikaziVkVremeProekt()
        DataOd = txtDataOd.Value
        DataDo = txtDataDo.Value
        VkCasovi = 0
        VkMinuti = 0
        PrvCasProekt()
        PosledenCasProekt()


        If VkMinuti >= 60 Then
            Dim Delitel As Integer = Int(VkMinuti / 60)
            VkCasovi = VkCasovi + Delitel
            Dim OstatanMinuti As Integer = Int(VkMinuti - (Delitel * 60))
            VkVreme = Format(VkCasovi, "00") & ":" & Format(OstatanMinuti, "00") & ""
        Else
            VkVreme = Format(VkCasovi, "00") & ":" & Format(VkMinuti, "00") & ""
        End If

    End Sub

    ''' <summary>
    ''' Deletes every row of dPrintSQL. PopolniGridProekti, PopolniGridAktivnosti and SpremiNedelen
    ''' each call it first, so the table holds only the output of whichever of them ran last.
    ''' </summary>
    Private Sub BrisiPrintSql()
        Dim myCommand As SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection
        myCommand = New SqlClient.SqlCommand

        Dim SQLDelete As String = "DELETE FROM dPrintSQL"
        myConnection.ConnectionString = Konekcija
        myCommand.CommandText = SQLDelete
        myCommand.Connection = myConnection
        myConnection.Open()
        myCommand.ExecuteNonQuery()
        myConnection.Close()

    End Sub

    ''' <summary>
    ''' Shows the report named by Report, fed from a DataSet filled by PrintSQL into a table named
    ''' Tabela. It must follow a preparing call that set all three and, for the dPrintSQL reports,
    ''' wrote the rows.
    ''' </summary>
    Private Sub Pecati()

        Dim myDataSet As New DataSet
        Dim myDataAdapter As New SqlDataAdapter
        Dim myConnection As New SqlConnection
        myConnection.ConnectionString = Konekcija
        myDataAdapter.SelectCommand = New SqlCommand(PrintSQL, myConnection)
        myDataAdapter.Fill(myDataSet, Tabela)


        Dim sourcePath As String = PatekaPrint
        Dim reportPath As String = sourcePath + "\" + Report

        ' A missing .rpt file under PatekaPrint raises an exception that carries the full path.
        ' Neither this method nor the buttons that call it catch that exception.
        If Not System.IO.File.Exists(reportPath) Then
            Throw New System.Exception("Unable to locate report file:" + ControlChars.NewLine + reportPath)
        End If
        Dim myReportDocument As New ReportDocument
        myReportDocument.Load(reportPath)
        ' The report's first data source connection is pointed at the configured server and
        ' database. VerifyDatabase then checks the report against it, and SetDataSource supplies
        ' the prefilled DataSet.
        myReportDocument.DataSourceConnections(0).SetConnection(Server1, Baza, UserBaza, PassBaza)
        myReportDocument.VerifyDatabase()
        myReportDocument.SetDataSource(myDataSet)
        frmPreglediCr.Text = "Прегледи"
        frmPreglediCr.StartPosition = FormStartPosition.CenterScreen
        frmPreglediCr.CrystalReportViewer1.ShowRefreshButton = False
        frmPreglediCr.CrystalReportViewer1.ShowCloseButton = False
        frmPreglediCr.CrystalReportViewer1.ShowGroupTreeButton = False
        frmPreglediCr.CrystalReportViewer1.ReportSource = myReportDocument
        ' frmPreglediCr is used through its default instance as an MDI child of frmGlavna, so each
        ' print replaces the report in the same viewer form.
        frmPreglediCr.MdiParent = frmGlavna
        frmPreglediCr.Show()

    End Sub

    ''' <summary>
    ''' Both pickers are first copied into DataOd and DataDo; in month mode the month picker also
    ''' sets the month and year (EdinecenDataMesec, EdinecenDataGodina) that the day list, the
    ''' summaries and the month print use. PopolniGrid runs again at the end.
    ''' </summary>
    Private Sub btnPrikazi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrikazi.Click
        DataOd = txtDataOd.Value
        DataDo = txtDataDo.Value
        If cmbPeriod.SelectedIndex = 1 Then
            EdinecenDataMesec = DataOd.Month
            EdinecenDataGodina = DataOd.Year
        End If
        PopolniGrid()
        PopolniGridProekti()
        PopolniGridAktivnosti()
        PopolniGrid()
    End Sub

    Private Sub btnIzlezi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIzlezi.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' SpremiDneven already shows the daily report. Pecati then reads PrintSQL, Tabela and Report,
    ''' which SpremiDneven set to the same values, and shows that report again in the same viewer.
    ''' </summary>
    Private Sub btnPregledZbiren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPregledZbiren.Click
        SpremiDneven()
        Pecati()
    End Sub

    ''' <summary>
    ''' SpremiNedelen writes dPrintSQL and picks the report by period mode; Pecati then shows it.
    ''' </summary>
    Private Sub btnPeriodicen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPeriodicen.Click
        SpremiNedelen()
        Pecati()
    End Sub

    ''' <summary>
    ''' Daily report for the day in OdGridData, which is the day last selected in gridBaza. It joins
    ''' time entries with activities, projects, users and locations. It loads crPregledDneven.rpt
    ''' directly from that query rather than from dPrintSQL.
    ''' </summary>
    Private Sub SpremiDneven()
        Report = "crPregledDneven.rpt"
        Tabela = "drabVreme"
        ' The date and record number are part of the SQL text itself, and Pecati later runs this
        ' same text without parameters.
        PrintSQL = "SELECT vreKluc, vreData, vreDataOd, vreDataDo, vreAktivnost, aktKluc, aktIme, vreProekt, proKluc, proSifra, vreOpis, vreCas, vreMin, korKluc, vreDosie, korIme, korPrezime, vreLokacija, lokKluc, lokIme, vreOdobreno FROM  dRabVreme, dAktivnosti, dProekti, dKorisnici, dLokacii " & _
        "WHERE vreData = '" & Format(OdGridData, "yyyy/MM/dd") & "' AND vreDosie = '" & EdinecenDosie & "' AND  vreProekt = proKluc AND vreAktivnost = aktKluc AND vreDosie = korKluc AND vreLokacija = lokKluc ORDER by vreDataOd"
        Dim myDataSet As New DataSet
        Dim myDataAdapter As New SqlDataAdapter
        Dim myConnection As New SqlConnection
        myConnection.ConnectionString = Konekcija
        myDataAdapter.SelectCommand = New SqlCommand(PrintSQL, myConnection)
        myDataAdapter.Fill(myDataSet, Tabela)

        Dim sourcePath As String = PatekaPrint
        Dim reportPath As String = sourcePath + "\" + Report

        If Not System.IO.File.Exists(reportPath) Then
            Throw New System.Exception("Unable to locate report file:" + ControlChars.NewLine + reportPath)
        End If
        Dim myReportDocument As New ReportDocument
        myReportDocument.Load(reportPath)
        myReportDocument.DataSourceConnections(0).SetConnection(Server1, Baza, UserBaza, PassBaza)
        myReportDocument.VerifyDatabase()
        myReportDocument.SetDataSource(myDataSet)
        frmPreglediCr.Text = "Прегледи"
        frmPreglediCr.StartPosition = FormStartPosition.CenterScreen
        frmPreglediCr.CrystalReportViewer1.ShowRefreshButton = False
        frmPreglediCr.CrystalReportViewer1.ShowCloseButton = False
        frmPreglediCr.CrystalReportViewer1.ShowGroupTreeButton = False
        frmPreglediCr.CrystalReportViewer1.ReportSource = myReportDocument
        frmPreglediCr.MdiParent = frmGlavna
        frmPreglediCr.Show()

    End Sub

    ''' <summary>
    ''' Writes one dPrintSQL row per time entry in DataOd..DataDo, together with the employee, the
    ''' printed range and that day's total. Month mode takes the whole month that the day list shows
    ''' (EdinecenDataMesec, EdinecenDataGodina).
    ''' </summary>
    Private Sub SpremiNedelen()
        BrisiPrintSql()
        Dim NazivAktivnost As String
        Dim BrojGrid As Integer = 1
        Dim SQLQuerySpremi As String = ""
        Dim myCommand As SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection
        myCommand = New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim vreCas As Decimal
        Dim vreMin As Decimal
        Dim DataDen As String
        Dim Lokacija As String
        myConnection.ConnectionString = Konekcija

        SQLQuerySpremi = "SELECT vreData, vreDosie, korIme + ' ' + korPrezime AS ImePrezime, vreDataOd, vreDataDo, vreAktivnost, aktKluc, aktIme, vreProekt, proKluc, proSifra, vreOpis, vreCas, vreMin, vreLokacija, lokKluc, lokIme FROM dRabVreme, dKorisnici, dAktivnosti, dProekti, dLokacii " & _
                    "WHERE vreDosie = korKluc AND proKluc = vreProekt AND vreAktivnost = aktKluc AND vreLokacija = lokKluc AND  vreDosie = @Dosie " & _
              "AND vreData >= @DataOd AND vreData <= @DataDo ORDER by vreDataOd"

        myCommand.CommandText = SQLQuerySpremi
        myCommand.Connection = myConnection
        myConnection.Open()


        myCommand = New SqlCommand(SQLQuerySpremi, myConnection)
        myCommand.Parameters.AddWithValue("@Dosie", CStr(EdinecenDosie))
        ' In month mode the range runs from day 1 to DateSerial(year, month + 1, 0), which is the
        ' last day of the month. Month 2 of a leap year gives day 29. Month 12 gives month 13 day
        ' 0, which DateSerial rolls back to the 31st of December.
        myCommand.Parameters.AddWithValue("@DataOd", Format(If(cmbPeriod.SelectedIndex = 1, DateSerial(EdinecenDataGodina, EdinecenDataMesec, 1), DataOd), "yyyy/MM/dd"))
        myCommand.Parameters.AddWithValue("@DataDo", Format(If(cmbPeriod.SelectedIndex = 1, DateSerial(EdinecenDataGodina, EdinecenDataMesec + 1, 0), DataDo), "yyyy/MM/dd"))
        reader = myCommand.ExecuteReader()

        If reader.HasRows = True Then

            While reader.Read

                ' Den and ZaDosie are set from each row so that PrikaziVkVreme below computes that
                ' entry's day total. Entries from the same day therefore repeat the same total in
                ' printTxt5.
                Den = reader.GetValue(0)
                ZaDosie = reader.GetValue(1)
                DosieImePrezime = reader.GetValue(2).ToString
                ' Start and end pass through ToString and back to Date, so they depend on the
                ' current culture parsing its own output.
                Dim OdData As Date = reader.GetValue(3).ToString
                Dim DoData As Date = reader.GetValue(4).ToString
                NazivAktivnost = reader.GetValue(7).ToString
                Dim OpisAktivnost As String = reader.GetValue(10).ToString
                DataDen = reader.GetValue(11).ToString
                ' Hours and minutes are read as text and converted to Decimal. Str writes them
                ' back with a dot as the decimal separator and a leading space for non-negative
                ' numbers.
                vreCas = reader.GetValue(12).ToString
                vreMin = reader.GetValue(13).ToString
                Lokacija = reader.GetValue(16).ToString
                PrikaziVkVreme()

                Dim ZaDataOd As Date = txtDataOd.Value
                Dim ZaDataDo As Date = txtDataDo.Value

                ' Each insert gets its own connection, because the reader keeps myConnection busy.
                Dim myConnectionPrint As New SqlClient.SqlConnection
                Dim myCommandPrint As New SqlClient.SqlCommand
                myConnectionPrint.ConnectionString = Konekcija

                Dim SQLInsert As String = "INSERT INTO dPrintSQL(printKluc, printTxt1, printTxt2, PrintData1, PrintData2, PrintData3, PrintData4, PrintData5, PrintDec1, PrintDec2, PrintText1, PrintText2, PrintText3, PrintText4, printTxt5) values (@printKluc, @printTxt1, @printTxt2, " & _
                                            "@PrintData1, @PrintData2, @PrintData3, @PrintData4, " & _
                                            "@PrintData5, @PrintDec1, @PrintDec2, @PrintText1, @PrintText2, @PrintText3, @PrintText4, @printTxt5)"

                Tabela = "dPrintSQL"
                Dim SQLprint As String = "SELECT printKluc, printTxt1, printTxt2, PrintData1, PrintData2, PrintData3, PrintData4, PrintData5, PrintDec1, PrintDec2, PrintText1, PrintText2, PrintText3, PrintText4, printTxt5 FROM dPrintSQL"

                PrintSQL = SQLprint
                ' Index 0 picks crPregledNedelen.rpt, index 1 picks crPregledMes.rpt, and any
                ' other index picks crPregledPeriodicen.rpt. With no entries Report keeps its
                ' earlier value.
                If cmbPeriod.SelectedIndex = 0 Then
                    Report = "crPregledNedelen.rpt"
                ElseIf cmbPeriod.SelectedIndex = 1 Then


                    Report = "crPregledMes.rpt"
                Else
                    Report = "crPregledPeriodicen.rpt"
                End If

                myCommandPrint.CommandText = SQLInsert
                myCommandPrint.Connection = myConnectionPrint

                myConnectionPrint.Open()

                myCommandPrint = New SqlClient.SqlCommand(SQLInsert, myConnectionPrint)
                ' printKluc numbers the entries from 1 in order of start time.
                myCommandPrint.Parameters.AddWithValue("@printKluc", CStr(BrojGrid))
                myCommandPrint.Parameters.AddWithValue("@printTxt1", CStr(ZaDosie))
                myCommandPrint.Parameters.AddWithValue("@printTxt2", DosieImePrezime)
                myCommandPrint.Parameters.AddWithValue("@PrintData1", Format(Den, "yyyy/MM/dd"))
                myCommandPrint.Parameters.AddWithValue("@PrintData2", Format(OdData, "yyyy/MM/dd HH:mm:ss"))
                myCommandPrint.Parameters.AddWithValue("@PrintData3", Format(DoData, "yyyy/MM/dd HH:mm:ss"))
                ' PrintData4 and PrintData5 take the range straight from the two pickers.
                myCommandPrint.Parameters.AddWithValue("@PrintData4", Format(ZaDataOd, "yyyy/MM/dd"))
                myCommandPrint.Parameters.AddWithValue("@PrintData5", Format(ZaDataDo, "MM/dd/yyyy"))
                myCommandPrint.Parameters.AddWithValue("@PrintDec1", Str(vreCas))
                myCommandPrint.Parameters.AddWithValue("@PrintDec2", Str(vreMin))
                myCommandPrint.Parameters.AddWithValue("@PrintText1", Lokacija)
                myCommandPrint.Parameters.AddWithValue("@PrintText2", NazivAktivnost)
                myCommandPrint.Parameters.AddWithValue("@PrintText3", OpisAktivnost)
                myCommandPrint.Parameters.AddWithValue("@PrintText4", DataDen)
                myCommandPrint.Parameters.AddWithValue("@printTxt5", VkVreme)
                myCommandPrint.ExecuteNonQuery()

                myConnectionPrint.Close()

                BrojGrid = BrojGrid + 1

            End While
        End If

        myConnection.Close()

    End Sub

    ''' <summary>
    ''' Activity counterpart of PopolniGridProekti. It shows one row per activity with aktIme, the
    ''' distinct worked days and the total time, and mirrors each row into dPrintSQL for
    ''' crPregledAktivnostiZbiren.rpt. On load and in btnPrikazi_Click it runs after
    ''' PopolniGridProekti, so dPrintSQL ends up holding the activity rows.
    ''' </summary>
    Private Sub PopolniGridAktivnosti()

        BrisiPrintSql()

        Dim BrojGrid As Integer = 1
        Dim SQLQueryGrid As String = ""
        Dim myCommand As SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection
        myCommand = New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader

        Try
            gridAktivnosti.Rows.Clear()
            gridAktivnosti.Columns.Clear()
        Catch ex As Exception
        End Try

        myConnection.ConnectionString = Konekcija

        gridAktivnosti.Columns.Add(0, "#")
        gridAktivnosti.Columns.Add(1, "Активност")
        gridAktivnosti.Columns.Add(2, "Број на денови")
        gridAktivnosti.Columns.Add(3, "Вкупно време")

        If cmbPeriod.SelectedIndex = 1 Then
            SQLQueryGrid = "SELECT DISTINCT vreAktivnost, aktKluc, aktSifra, aktIme  FROM dRabVreme, dAktivnosti WHERE vreAktivnost = aktKluc AND vreDosie = @Dosie " & _
            "AND MONTH(vreData) = @Mesec " & _
            "AND YEAR(vreData) = @Godina " & _
            "GROUP BY vreAktivnost, aktKluc, aktSifra, aktIme"
        Else
            SQLQueryGrid = "SELECT DISTINCT vreAktivnost, aktKluc, aktSifra, aktIme  FROM dRabVreme, dAktivnosti WHERE vreAktivnost = aktKluc AND vreDosie = @Dosie " & _
             "AND vreData >= @DataOd " & _
             "AND vreData <= @DataDo " & _
             "GROUP BY vreAktivnost, aktKluc, aktSifra, aktIme"
        End If


        myCommand.CommandText = SQLQueryGrid
        myCommand.Connection = myConnection
        myConnection.Open()
        myCommand = New SqlCommand(SQLQueryGrid, myConnection)
        myCommand.Parameters.AddWithValue("@Dosie", CStr(EdinecenDosie))
        myCommand.Parameters.AddWithValue("@Mesec", CStr(EdinecenDataMesec))
        myCommand.Parameters.AddWithValue("@Godina", CStr(EdinecenDataGodina))
        myCommand.Parameters.AddWithValue("@DataOd", Format(DataOd, "yyyy/MM/dd"))
        myCommand.Parameters.AddWithValue("@DataDo", Format(DataDo, "yyyy/MM/dd"))
        reader = myCommand.ExecuteReader()

        If reader.HasRows = True Then

            While reader.Read

                ' Column 1 (aktKluc) is the key for the day count and the sums, and column 3
                ' (aktIme) is the text shown. aktSifra in column 2 is not read.
                NajdeAktivnost = reader.GetValue(1)
                NajdeAktivnostIme = reader.GetValue(3)

                BrojDenoviEdnaAktivnost()
                PrikaziVkVremeAktivnost()

                gridAktivnosti.Rows.Add(BrojGrid, NajdeAktivnostIme, BrDenEdnaAktivnost, VkVreme)
                BrojGrid = BrojGrid + 1


                Dim myConnectionPrint As New SqlClient.SqlConnection
                Dim myCommandPrint As New SqlClient.SqlCommand
                myConnectionPrint.ConnectionString = Konekcija

                Dim SQLInsert As String = "INSERT INTO dPrintSQL(printKluc, printTxt1, printTxt2, printTxt3, printTxt4) values (@printKluc, @printTxt1, @printTxt2, @printTxt3, @printTxt4)"

                Tabela = "dPrintSQL"
                Dim SQLprint As String = "SELECT printKluc, printTxt1, printTxt2, printTxt3, printTxt4 FROM dPrintSQL"

                PrintSQL = SQLprint
                Report = "crPregledAktivnostiZbiren.rpt"

                myCommandPrint.CommandText = SQLInsert
                myCommandPrint.Connection = myConnectionPrint

                myConnectionPrint.Open()
                myCommandPrint = New SqlClient.SqlCommand(SQLInsert, myConnectionPrint)
                myCommandPrint.Parameters.AddWithValue("@printKluc", CStr(BrojGrid))
                myCommandPrint.Parameters.AddWithValue("@printTxt1", CStr(NajdeAktivnost))
                myCommandPrint.Parameters.AddWithValue("@printTxt2", NajdeAktivnostIme)
                myCommandPrint.Parameters.AddWithValue("@printTxt3", CStr(BrDenEdnaAktivnost))
                myCommandPrint.Parameters.AddWithValue("@printTxt4", VkVreme)
                myCommandPrint.ExecuteNonQuery()
                myConnectionPrint.Close()


            End While
        End If

        myConnection.Close()

        gridAktivnosti.RowHeadersWidth = 20
        gridAktivnosti.RowHeadersVisible = False
        gridAktivnosti.ColumnHeadersVisible = True

        gridAktivnosti.Columns(0).Width = 30
        gridAktivnosti.Columns(1).Width = 165
        gridAktivnosti.Columns(2).Width = 50
        gridAktivnosti.Columns(3).Width = 50

    End Sub

    ''' <summary>
    ''' Counts the distinct days in the period with entries for NajdeAktivnost, one per reader row.
    ''' </summary>
    Private Sub BrojDenoviEdnaAktivnost()
        DataOd = txtDataOd.Value
        DataDo = txtDataDo.Value

        BrDenEdnaAktivnost = 0
        Dim myCommand As SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection

        myCommand = New SqlClient.SqlCommand

        Dim VkVremeQuery As String = ""
        myConnection.ConnectionString = Konekcija
        Dim reader As SqlClient.SqlDataReader
        If cmbPeriod.SelectedIndex = 1 Then
            VkVremeQuery = "SELECT DISTINCT(vreData) FROM dRabVreme WHERE vreDosie = @Dosie AND vreAktivnost = @Aktivnost AND MONTH(vreData) = @Mesec AND YEAR(vreData) = @Godina"
        Else
            VkVremeQuery = "SELECT DISTINCT(vreData) FROM dRabVreme WHERE vreDosie = @Dosie AND vreAktivnost = @Aktivnost AND vreData >= @DataOd AND vreData <= @DataDo"
        End If


        myCommand.CommandText = VkVremeQuery
        myCommand.Connection = myConnection
        myConnection.Open()
        myCommand = New SqlCommand(VkVremeQuery, myConnection)
        myCommand.Parameters.AddWithValue("@Dosie", CStr(EdinecenDosie))
        myCommand.Parameters.AddWithValue("@Aktivnost", CStr(NajdeAktivnost))
        myCommand.Parameters.AddWithValue("@Mesec", CStr(EdinecenDataMesec))
        myCommand.Parameters.AddWithValue("@Godina", CStr(EdinecenDataGodina))
        myCommand.Parameters.AddWithValue("@DataOd", Format(DataOd, "yyyy/MM/dd"))
        myCommand.Parameters.AddWithValue("@DataDo", Format(DataDo, "yyyy/MM/dd"))
        reader = myCommand.ExecuteReader()

        If reader.HasRows = True Then

            While reader.Read
                Try
                    BrDenEdnaAktivnost = BrDenEdnaAktivnost + 1
                Catch ex As Exception

                End Try


            End While
        End If

        myConnection.Close()
    End Sub

    ''' <summary>
    ''' Sums hours for NajdeAktivnost into VkCasovi. A SUM over no rows keeps the 0 set by
    ''' PrikaziVkVremeAktivnost.
    ''' </summary>
    Private Sub PrvCasAktivnost()
        Dim myCommand As SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection

        myCommand = New SqlClient.SqlCommand

        Dim VkVremeQuery As String
        myConnection.ConnectionString = Konekcija
        Dim reader As SqlClient.SqlDataReader
        If cmbPeriod.SelectedIndex = 1 Then
            VkVremeQuery = "SELECT SUM(vreCas)FROM dRabVreme WHERE vreDosie = @Dosie AND vreAktivnost = @Aktivnost AND MONTH(vreData) = @Mesec AND YEAR(vreData) = @Godina"
        Else
            VkVremeQuery = "SELECT SUM(vreCas) FROM dRabVreme WHERE vreDosie = @Dosie AND vreAktivnost = @Aktivnost AND vreData >= @DataOd AND vreData <= @DataDo"
        End If

        myCommand.CommandText = VkVremeQuery
        myCommand.Connection = myConnection
        myConnection.Open()
        myCommand = New SqlCommand(VkVremeQuery, myConnection)
        myCommand.Parameters.AddWithValue("@Dosie", CStr(EdinecenDosie))
        myCommand.Parameters.AddWithValue("@Aktivnost", CStr(NajdeAktivnost))
        myCommand.Parameters.AddWithValue("@Mesec", CStr(EdinecenDataMesec))
        myCommand.Parameters.AddWithValue("@Godina", CStr(EdinecenDataGodina))
        myCommand.Parameters.AddWithValue("@DataOd", Format(DataOd, "yyyy/MM/dd"))
        myCommand.Parameters.AddWithValue("@DataDo", Format(DataDo, "yyyy/MM/dd"))
        reader = myCommand.ExecuteReader()

        If reader.HasRows = True Then

            While reader.Read
                Try
                    VkCasovi = reader.GetValue(0)
                Catch ex As Exception

                End Try


            End While
        End If

        myConnection.Close()
    End Sub

    ''' <summary>
    ''' Minutes counterpart of PrvCasAktivnost, with the same filters, writing into VkMinuti.
    ''' </summary>
    Private Sub PosledenCasAktivnost()
        Dim myCommand As SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection

        myCommand = New SqlClient.SqlCommand

        Dim VkVremeQuery As String
        myConnection.ConnectionString = Konekcija
        Dim reader As SqlClient.SqlDataReader
        If cmbPeriod.SelectedIndex = 1 Then
            VkVremeQuery = "SELECT SUM(vreMin) FROM dRabVreme WHERE vreDosie = @Dosie AND vreAktivnost = @Aktivnost AND MONTH(vreData) = @Mesec AND YEAR(vreData) = @Godina"
        Else
            VkVremeQuery = "SELECT SUM(vreMin) FROM dRabVreme WHERE vreDosie = @Dosie AND vreAktivnost = @Aktivnost AND vreData >= @DataOd AND vreData <= @DataDo"
        End If
        myCommand.CommandText = VkVremeQuery
        myCommand.Connection = myConnection
        myConnection.Open()
        myCommand = New SqlCommand(VkVremeQuery, myConnection)
        myCommand.Parameters.AddWithValue("@Dosie", CStr(EdinecenDosie))
        myCommand.Parameters.AddWithValue("@Aktivnost", CStr(NajdeAktivnost))
        myCommand.Parameters.AddWithValue("@Mesec", CStr(EdinecenDataMesec))
        myCommand.Parameters.AddWithValue("@Godina", CStr(EdinecenDataGodina))
        myCommand.Parameters.AddWithValue("@DataOd", Format(DataOd, "yyyy/MM/dd"))
        myCommand.Parameters.AddWithValue("@DataDo", Format(DataDo, "yyyy/MM/dd"))
        reader = myCommand.ExecuteReader()

        If reader.HasRows = True Then

            While reader.Read
                Try
                    VkMinuti = reader.GetValue(0)
                Catch ex As Exception

                End Try


            End While
        End If

        myConnection.Close()
    End Sub

    ''' <summary>
    ''' Builds the activity total as hh:mm with the same minute carry. For example, 3 hours and 75
    ''' minutes become 04:15.
    ''' </summary>
    Private Sub PrikaziVkVremeAktivnost()
        DataOd = txtDataOd.Value
        DataDo = txtDataDo.Value
        VkCasovi = 0
        VkMinuti = 0
        PrvCasAktivnost()
        PosledenCasAktivnost()


        If VkMinuti >= 60 Then
            Dim Delitel As Integer = Int(VkMinuti / 60)
            VkCasovi = VkCasovi + Delitel
            Dim OstatanMinuti As Integer = Int(VkMinuti - (Delitel * 60))
            VkVreme = Format(VkCasovi, "00") & ":" & Format(OstatanMinuti, "00") & ""
        Else
            VkVreme = Format(VkCasovi, "00") & ":" & Format(VkMinuti, "00") & ""
        End If

    End Sub

    ''' <summary>
    ''' PopolniGridProekti runs again first because the activity fill that follows it, on load and
    ''' in btnPrikazi_Click, replaces dPrintSQL and Report. Refilling puts the project rows and
    ''' report back before Pecati.
    ''' </summary>
    Private Sub btnZbiren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZbirenProekti.Click
        PopolniGridProekti()
        Pecati()
    End Sub

    Private Sub btnZbirenAktivnosti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZbirenAktivnosti.Click
        ' Refilling the activity rows and report means Pecati prints them even if another
        ' preparation ran in between.
        PopolniGridAktivnosti()
        Pecati()
    End Sub

    ''' <summary>
    ''' Asks for a recipient and stores it as the next default. It then mails the entries of the
    ''' selected day as plain text through an authenticated SMTP client.
    ''' </summary>
    Private Sub btnEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmail.Click
        Dim Promenliva As Object

        Dim podrazbira As String = My.Settings.NaKojMail
        Dim prashanje As String = "Email адреса на која се праќаат податоците"
        Dim naslov As String = "Zenvinor"


        Promenliva = InputBox(prashanje, naslov, podrazbira)

        If Promenliva Is "" Then
            Promenliva = (podrazbira)
        End If
        ' The address is saved before the row check, so it is kept even when no mail is sent.
        My.Settings.NaKojMail = Promenliva.ToString()
        My.Settings.Save()

        ' This needs a selected row in gridBaza. An empty day list has no day to mail.
        If gridBaza.CurrentRow Is Nothing Then Exit Sub
        OdGridData = gridBaza.CurrentRow.Cells(1).Value.ToString

        Dim Prakjac As New System.Net.Mail.SmtpClient
        Prakjac.Host = "smtp.gmail.com"
        ' Port 587 with EnableSsl sets up an encrypted session before the credentials are sent.
        ' The password is read from My.Settings.PassMail.
        Prakjac.Port = 587

        Dim Sifra As New System.Net.NetworkCredential("worktime@company.example", My.Settings.PassMail)
        Prakjac.Credentials = Sifra

        Prakjac.EnableSsl = True

        ' tekstEmail assigns TekstVoEmail only when the day has entries. Otherwise the body is
        ' whatever text was built last.
        tekstEmail()


        ' The subject is DNIZ_ followed by the day as dd.MM.yyyy and the name.
        Dim Poraka As New System.Net.Mail.MailMessage("worktime@company.example", Promenliva.ToString, "DNIZ_" & Format(OdGridData, "dd.MM.yyyy") & " " & EdinecenIme, TekstVoEmail)

        ' A send error is shown to the user.
        Try
            Prakjac.Send(Poraka)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, naslov)
        End Try


    End Sub

    ''' <summary>
    ''' Builds TekstVoEmail for OdGridData: a header line, an empty line, then two lines per entry
    ''' in start order. Example: entry 1 from 08:00 to 10:30 with vreCas 2 and vreMin 30 produces a
    ''' line starting "1. од: 08:00 до: 10:30" and ending "час: 02:30", followed by a line with the
    ''' description.
    ''' </summary>
    Private Sub tekstEmail()
        Dim Aktivnost As String
        Dim sat As Integer
        Dim min As Integer
        Dim myCommand As New SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection
        ' Local DataOd and DataDo hide the fields of the same name, so reading entry times here
        ' leaves the chosen period untouched.
        Dim DataOd As Date
        Dim DataDo As Date
        Dim reader As SqlClient.SqlDataReader
        Dim NazivProekt As String
        Dim OpisNaAktivnost As String
        Dim ZaglavjeEmail As String = "Дневен извештај за: " & Format(OdGridData, "dd.MM.yyyy") & " " & EdinecenIme
        Dim Tekst As String = ""
        Dim SQLQuery As String = ""
        Dim BrojEmail As Integer = 1
        myConnection.ConnectionString = Konekcija

        SQLQuery = "SELECT vreKluc, vreDataOd, vreDataDo, vreAktivnost, aktKluc, aktIme, vreProekt, proKluc, proSifra, vreOpis, vreCas, vreMin FROM dRabVreme, dAktivnosti, dProekti " & _
        "WHERE vreData = @Data AND vreDosie = @Dosie AND proKluc = vreProekt AND vreAktivnost = aktKluc ORDER by vreDataOd"
        myCommand.CommandText = SQLQuery
        myCommand.Connection = myConnection
        myConnection.Open()
        myCommand = New SqlCommand(SQLQuery, myConnection)
        myCommand.Parameters.AddWithValue("@Data", Format(OdGridData, "yyyy/MM/dd"))
        myCommand.Parameters.AddWithValue("@Dosie", CStr(EdinecenDosie))
        reader = myCommand.ExecuteReader()

        If reader.HasRows = True Then

            While reader.Read
                DataOd = reader.GetValue(1)
                DataDo = reader.GetValue(2)

                Aktivnost = reader.GetValue(5)
                NazivProekt = reader.GetValue(8)
                OpisNaAktivnost = reader.GetValue(9)
                ' Hours and minutes are shown as stored, with no carry of minutes above 59.
                sat = reader.GetValue(10)
                min = reader.GetValue(11)

                EdnaAktivnostVoEmail = CStr(BrojEmail) & ". од: " & Format(DataOd, "HH:mm") & " до: " & Format(DataDo, "HH:mm") & " проект: " & NazivProekt & " активност:  " & Aktivnost & " час: " & Format(sat, "00") & ":" & Format(min, "00") & "" & Chr(13) & Chr(10) & "   опис:  " & OpisNaAktivnost & "" & Chr(13) & Chr(10)

                Tekst = Tekst & EdnaAktivnostVoEmail
                BrojEmail = BrojEmail + 1
            End While
            TekstVoEmail = ZaglavjeEmail & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Tekst
        End If
        myConnection.Close()


    End Sub

    ''' <summary>
    ''' Mails every worked day of the period as one block per day. The subject takes both dates from
    ''' the two pickers, even in month mode.
    ''' </summary>
    Private Sub btnEmailPeriod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmailPeriod.Click
        Dim Promenliva As Object

        Dim podrazbira As String = My.Settings.NaKojMail
        Dim prashanje As String = "Email адреса на која се праќаат податоците"
        Dim naslov As String = "Zenvinor"


        Promenliva = InputBox(prashanje, naslov, podrazbira)

        If Promenliva Is "" Then
            Promenliva = (podrazbira)
        End If
        My.Settings.NaKojMail = Promenliva.ToString()
        My.Settings.Save()

        ' The period mail does not need a selected day; a period with no worked days has none.
        If gridBaza.CurrentRow IsNot Nothing Then OdGridData = gridBaza.CurrentRow.Cells(1).Value.ToString

        Dim Prakjac As New System.Net.Mail.SmtpClient
        Prakjac.Host = "smtp.gmail.com"
        Prakjac.Port = 587

        Dim Sifra As New System.Net.NetworkCredential("worktime@company.example", My.Settings.PassMail)
        Prakjac.Credentials = Sifra

        Prakjac.EnableSsl = True

        TekstEmailPeriod()


        Dim Poraka As New System.Net.Mail.MailMessage("worktime@company.example", Promenliva.ToString, "Периодичен извештај од: " & Format(txtDataOd.Value, "dd.MM.yyyy") & "  до: " & Format(txtDataDo.Value, "dd.MM.yyyy") & " " & EdinecenIme, TekstVoEmailPeriod)

        Try
            Prakjac.Send(Poraka)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, naslov)
        End Try

    End Sub

    ''' <summary>
    ''' Walks the same day list as PopolniGrid. In week and range mode it takes the dates from the
    ''' pickers directly, not from DataOd and DataDo. For each day it calls tekstZaEmailPeriod and
    ''' appends the resulting TekstVoEmail. It starts from an empty TekstVoEmailPeriod, so a period
    ''' with no days gives an empty body.
    ''' </summary>
    Private Sub TekstEmailPeriod()
        TekstVoEmailPeriod = ""
        Dim myCommand As New SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection
        Dim reader As SqlClient.SqlDataReader
        Dim ZaglavjeEmailPeriod As String = "Дневен извештај за: " & Format(OdGridData, "dd.MM.yyyy") & " " & EdinecenIme
        Dim SQLQuery As String = ""
        Dim BrojEmail As Integer = 1
        Dim ZaglavjeEmail As String = "Дневен извештај за: " & Format(OdGridData, "dd.MM.yyyy") & " " & EdinecenIme

        myConnection.ConnectionString = Konekcija

        If cmbPeriod.SelectedIndex = 1 Then

            ' A day with two different vreOdobreno values is returned twice, so its block appears
            ' twice in the mail.
            SQLQuery = "SELECT DISTINCT vreData, vreDosie, vreOdobreno  FROM dRabVreme WHERE vreDosie = @Dosie " & _
            "AND MONTH(vreData) = @Mesec " & _
            "AND YEAR(vreData) =  @Godina " & _
            "GROUP BY vreData, vreDosie, vreOdobreno ORDER by vreData ASC"

        Else

            SQLQuery = "SELECT DISTINCT vreData, vreDosie, vreOdobreno  FROM dRabVreme WHERE vreDosie = @Dosie " & _
            "AND vreData >= @DataOd AND vreData <=  @DataDo " & _
            "GROUP BY vreData, vreDosie, vreOdobreno ORDER by vreData ASC"
        End If

        myCommand.CommandText = SQLQuery
        myCommand.Connection = myConnection
        myConnection.Open()
        myCommand = New SqlCommand(SQLQuery, myConnection)
        myCommand.Parameters.AddWithValue("@Dosie", EdinecenDosie)
        myCommand.Parameters.AddWithValue("@Mesec", EdinecenDataMesec)
        myCommand.Parameters.AddWithValue("@Godina", EdinecenDataGodina)
        myCommand.Parameters.AddWithValue("@DataOd", Format(txtDataOd.Value, "yyyy/MM/dd"))
        myCommand.Parameters.AddWithValue("@DataDo", Format(txtDataDo.Value, "yyyy/MM/dd"))
        reader = myCommand.ExecuteReader()

        If reader.HasRows = True Then
            While reader.Read

                ' ZaKojaData passes the day to tekstZaEmailPeriod through a field.
                ZaKojaData = reader.GetValue(0)
                tekstZaEmailPeriod()

                ' Each day block is separated from the previous one by a line break.
                TekstVoEmailPeriod = TekstVoEmailPeriod & Chr(13) & Chr(10) & TekstVoEmail

            End While

        End If

        myConnection.Close()


    End Sub

    ''' <summary>
    ''' Produces the same entry lines as tekstEmail, but for ZaKojaData. It adds a day header, a
    ''' line break before every entry and a dashed line after the block, and the result replaces
    ''' TekstVoEmail.
    ''' </summary>
    Private Sub tekstZaEmailPeriod()
        Dim Aktivnost As String
        Dim sat As Integer
        Dim min As Integer
        Dim myCommand As New SqlClient.SqlCommand
        Dim myConnection As New SqlClient.SqlConnection
        ' Local DataOd and DataDo hide the period fields, so building each day's text does not
        ' change the range PopolniGrid and the summaries use.
        Dim DataOd As Date
        Dim DataDo As Date
        Dim reader As SqlClient.SqlDataReader
        Dim NazivProekt As String
        Dim OpisNaAktivnost As String
        Dim ZaglavjeEmail As String = "  Дневен извештај за ден: " & Format(ZaKojaData, "dd.MM.yyyy")
        Dim Tekst As String = ""
        Dim SQLQuery As String = ""
        Dim BrojEmail As Integer = 1


        myConnection.ConnectionString = Konekcija

        SQLQuery = "SELECT vreKluc, vreDataOd, vreDataDo, vreAktivnost, aktKluc, aktIme, vreProekt, proKluc, proSifra, vreOpis, vreCas, vreMin FROM dRabVreme, dAktivnosti, dProekti " & _
        "WHERE vreData = @Data AND vreDosie = @Dosie AND proKluc = vreProekt AND vreAktivnost = aktKluc ORDER by vreDataOd"
        myCommand.CommandText = SQLQuery
        myCommand.Connection = myConnection
        myConnection.Open()
        myCommand = New SqlCommand(SQLQuery, myConnection)
        myCommand.Parameters.AddWithValue("@Data", Format(ZaKojaData, "yyyy/MM/dd"))
        myCommand.Parameters.AddWithValue("@Dosie", CStr(EdinecenDosie))
        reader = myCommand.ExecuteReader()

        If reader.HasRows = True Then

            While reader.Read
                DataOd = reader.GetValue(1)
                DataDo = reader.GetValue(2)

                Aktivnost = reader.GetValue(5)
                NazivProekt = reader.GetValue(8)
                OpisNaAktivnost = reader.GetValue(9)
                sat = reader.GetValue(10)
                min = reader.GetValue(11)

                EdnaAktivnostVoEmail = CStr(BrojEmail) & ". од: " & Format(DataOd, "HH:mm") & " до: " & Format(DataDo, "HH:mm") & " проект: " & NazivProekt & " активност:  " & Aktivnost & " час: " & Format(sat, "00") & ":" & Format(min, "00") & "" & Chr(13) & Chr(10) & "  опис:  " & OpisNaAktivnost & "" & Chr(13) & Chr(10) & ""

                ' The leading line break puts a blank line between entries and under the header.
                Tekst = Tekst & Chr(13) & Chr(10) & EdnaAktivnostVoEmail
                BrojEmail = BrojEmail + 1
            End While
            TekstVoEmail = ZaglavjeEmail & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Tekst & "---------------------------------------------------------------------------------"
        End If
        myConnection.Close()
    End Sub

End Class
