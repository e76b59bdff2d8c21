' Builds a monthly per-employee table of daily time totals and summary columns from dRabVreme,
' stores it in dMesecna, shows it in gridBaza and can export it to an Excel workbook. A refresh
' first turns the employee and location choices into the shared filter SQLSelekcija. It then
' inserts a row of '00:00' values in dMesecna for each matching active employee and recalculates
' every dMesecna row of the chosen month before reloading the grid. The recalculation steps pass
' data through form-level fields: ZaDosie names the current employee, and each PrikaziVkupnoVreme*
' method fills fields that its Presmetaj* partner then writes. Month and year are parsed from
' txtMesec and txtGodina on nearly every call, so both must hold integers.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel._Application
Public Class frmMesecenPregled
    ''' <summary>
    ''' Filled once at load from the current date and copied into the text boxes; the queries and
    ''' calculations read the text boxes instead.
    ''' </summary>
    Dim ZaMesec As Integer
    Dim zaGodina As Integer
    Dim mesecPregled As Integer
    Dim godinaPregled As Integer
    ''' <summary>
    ''' The text boxes are filled before PopolniRabotniCasovi runs, because that method parses
    ''' txtMesec and txtGodina to count the month's working hours.
    ''' </summary>
    Private Sub frmMesecenPregled_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ZaMesec = Now.Month()
        zaGodina = Year(Now)
        ' The month goes in unpadded, for example March as "3". It becomes "03" only after
        ' txtMesec loses focus, and that text later feeds date strings and the export file name.
        txtMesec.Text = ZaMesec
        txtGodina.Text = zaGodina

        ' The combo boxes have to be bound before any filter is built, because
        ' PoponiPodatociKorisnik and PopolniPodatociLokacija read their SelectedValue.
        PopolniVraboten()
        PopolniLokacii()
        PopolniRabotniCasovi()

    End Sub
    Private Sub PopolniVraboten()

        ' The combo is bound to the first table of dsImePrezimePregled right after this call, so
        ' the call has to leave that table filled with ImePrezime and korKluc columns.
        ModulOpst.ImePrezimePregled()

        cmbVraboten.DataSource = dsImePrezimePregled.Tables(0)
        cmbVraboten.DisplayMember = "ImePrezime"
        cmbVraboten.ValueMember = "korKluc"

    End Sub

    Private Sub PopolniLokacii()

        ' Same pattern as for employees: dsLokacii.Tables(0) must hold lokIme and lokKluc once
        ' ModulOpst.VidoviLokacii returns.
        ModulOpst.VidoviLokacii()

        cmbLokacija.DataSource = dsLokacii.Tables(0)
        cmbLokacija.DisplayMember = "lokIme"
        cmbLokacija.ValueMember = "lokKluc"

    End Sub

    Dim OdbranKorisnikOd As Integer = 0
    Dim OdbranKorisnikDo As Integer = 0
    ''' <summary>
    ''' Turns the employee choice into a closed key range in BarajKorisnikOd and BarajKorisnikDo. A
    ''' selected value of 0 gives 0 to 9999, which covers every korKluc in that span. Any other key
    ''' K gives K to K; choosing key 17, for example, yields the filter korKluc &gt;= '17' AND
    ''' korKluc &lt;= '17'.
    ''' </summary>
    Private Sub PoponiPodatociKorisnik()

        ' CInt of an empty selection (Nothing) is 0, so having no employee selected behaves the
        ' same as the 0 entry and selects the full range.
        If CInt(cmbVraboten.SelectedValue) = 0 Then
            BarajKorisnikOd = 0
            BarajKorisnikDo = 9999
        Else
            BarajKorisnikOd = cmbVraboten.SelectedValue
            BarajKorisnikDo = cmbVraboten.SelectedValue
        End If

    End Sub

    Dim OdbranaLokacijaOd As Integer = 0
    Dim OdbranaLokacijaDo As Integer = 0
    ''' <summary>
    ''' Same range rule as for employees, but for the location combo; the bounds are later compared
    ''' with korSektor, not with a location key column.
    ''' </summary>
    Private Sub PopolniPodatociLokacija()

        If CInt(cmbLokacija.SelectedValue) = 0 Then
            BarajLokacijaOd = 0
            BarajLokacijaDo = 9999
        Else
            BarajLokacijaOd = cmbLokacija.SelectedValue
            BarajLokacijaDo = cmbLokacija.SelectedValue
        End If

    End Sub

    Dim SQLSelekcija As String = ""
    ''' <summary>
    ''' Refreshes both ranges from the combos and then builds SQLSelekcija. With both combos at 0 it
    ''' reads: korKluc &gt;= '0' AND korKluc &lt;='9999' AND korSektor &gt;= '0' AND korSektor
    ''' &lt;='9999'. BrNavraboteni uses SQLSelekcija without rebuilding it, so this has to run
    ''' before any recalculation.
    ''' </summary>
    Private Sub PopolniSqlSelekcija()
        PoponiPodatociKorisnik()
        PopolniPodatociLokacija()
        SQLSelekcija = "korKluc >= '" & BarajKorisnikOd & "' AND korKluc <='" & BarajKorisnikDo & "' AND " & _
        "korSektor >= '" & BarajLokacijaOd & "' AND korSektor <='" & BarajLokacijaDo & "'"

    End Sub

    ''' <summary>
    ''' Rebuilds gridBaza from nothing. It unbinds the grid, drops its rows and columns, adds 43
    ''' unbound columns, then adds one row per dMesecna record of the chosen month, joined to
    ''' dKorisnici and filtered by SQLSelekcija and the privilege clause.
    ''' </summary>
    Private Sub PopolniGrid()
        PopolniSqlSelekcija()

        ' The grid is unbound before Rows.Clear, because a DataGridView refuses to clear rows
        ' while bound; any remaining failure of the clear is swallowed by the empty Catch.
        gridBaza.DataSource = Nothing
        ' The month and year text boxes are parsed here, so non-numeric text throws before any
        ' query is sent.
        Dim Mesec As Integer = txtMesec.Text
        Dim Godina As Integer = txtGodina.Text

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        Try
            gridBaza.Rows.Clear()
            gridBaza.Columns.Clear()

        Catch ex As Exception

        End Try


        vrska.ConnectionString = Konekcija

        Dim SqlSel2 As String = ""

        ' Level 2 adds PrivilegiiDelEdinicaCelTekst, level 3 adds PrivilegiiLokaciiCelTekst, and
        ' any other level gets no extra clause. The parentheses keep an OR inside those texts from
        ' escaping the AND chain.
        If KorisnikPrivilegii = 2 Then
            ' Field order sets the reader indices used below: 0 to 2 are key and names, 3 to 5 are
            ' mesKluc, mesMesec and mesGodina, 6 to 36 are the 31 days, and 37 to 45 are the nine
            ' summary fields.
            SqlSel2 = "SELECT korKluc, korIme, korPrezime, mesKluc, mesMesec, mesGodina," & _
                    "mesDen1, mesDen2, mesDen3, mesDen4, mesDen5, mesDen6, mesDen7, mesDen8, mesDen9, mesDen10, " & _
                    "mesDen11, mesDen12, mesDen13, mesDen14, mesDen15, mesDen16, mesDen17, mesDen18, mesDen19, mesDen20, " & _
                    "mesDen21, mesDen22, mesDen23, mesDen24, mesDen25, mesDen26, mesDen27, mesDen28, mesDen29, mesDen30, " & _
                    "mesDen31, mesVkupno, mesPreku, mesPauza, mesRR, mesGO, mesPraznik, mesSD, mesBol, MesOstOt " & _
                    "FROM dKorisnici, dMesecna " & _
                    "WHERE korKluc = mesKluc AND  mesMesec = '" & Mesec & "' AND mesGodina = '" & Godina & "' AND " & SQLSelekcija & _
                    " AND (" & PrivilegiiDelEdinicaCelTekst & ")"

        ElseIf KorisnikPrivilegii = 3 Then
            SqlSel2 = "SELECT korKluc, korIme, korPrezime, mesKluc, mesMesec, mesGodina," & _
                    "mesDen1, mesDen2, mesDen3, mesDen4, mesDen5, mesDen6, mesDen7, mesDen8, mesDen9, mesDen10, " & _
                    "mesDen11, mesDen12, mesDen13, mesDen14, mesDen15, mesDen16, mesDen17, mesDen18, mesDen19, mesDen20, " & _
                    "mesDen21, mesDen22, mesDen23, mesDen24, mesDen25, mesDen26, mesDen27, mesDen28, mesDen29, mesDen30, " & _
                    "mesDen31, mesVkupno, mesPreku, mesPauza, mesRR, mesGO, mesPraznik, mesSD, mesBol, MesOstOt " & _
                    "FROM dKorisnici, dMesecna " & _
                    "WHERE korKluc = mesKluc AND  mesMesec = '" & Mesec & "' AND mesGodina = '" & Godina & "' AND " & SQLSelekcija & _
                    " AND (" & PrivilegiiLokaciiCelTekst & ")"
        Else
            SqlSel2 = "SELECT korKluc, korIme, korPrezime, mesKluc, mesMesec, mesGodina," & _
                    "mesDen1, mesDen2, mesDen3, mesDen4, mesDen5, mesDen6, mesDen7, mesDen8, mesDen9, mesDen10, " & _
                    "mesDen11, mesDen12, mesDen13, mesDen14, mesDen15, mesDen16, mesDen17, mesDen18, mesDen19, mesDen20, " & _
                    "mesDen21, mesDen22, mesDen23, mesDen24, mesDen25, mesDen26, mesDen27, mesDen28, mesDen29, mesDen30, " & _
                    "mesDen31, mesVkupno, mesPreku, mesPauza, mesRR, mesGO, mesPraznik, mesSD, mesBol, MesOstOt " & _
                    "FROM dKorisnici, dMesecna " & _
                    "WHERE korKluc = mesKluc AND  mesMesec = '" & Mesec & "' AND mesGodina = '" & Godina & "' AND " & SQLSelekcija
        End If

        komanda.CommandText = SqlSel2
        komanda.Connection = vrska
        vrska.Open()

        ' The command is rebuilt with the same text and connection, replacing the settings made
        ' just above; the reader runs on the open connection vrska.
        komanda = New SqlCommand(SqlSel2, vrska)
        Dim cita As SqlDataReader = komanda.ExecuteReader()

        ' The column index order here must match the argument order of row.Add below. Cells 0, 1
        ' and 2 are also what gridBaza_DoubleClick reads as key, first name and last name.
        gridBaza.Columns.Add(0, "Досие")
        gridBaza.Columns.Add(1, "Име")
        gridBaza.Columns.Add(2, "Презиме")
        gridBaza.Columns.Add(3, "1")
        gridBaza.Columns.Add(4, "2")
        gridBaza.Columns.Add(5, "3")
        gridBaza.Columns.Add(6, "4")
        gridBaza.Columns.Add(7, "5")
        gridBaza.Columns.Add(8, "6")
        gridBaza.Columns.Add(9, "7")
        gridBaza.Columns.Add(10, "8")
        gridBaza.Columns.Add(11, "9")
        gridBaza.Columns.Add(12, "10")
        gridBaza.Columns.Add(13, "11")
        gridBaza.Columns.Add(14, "12")
        gridBaza.Columns.Add(15, "13")
        gridBaza.Columns.Add(16, "14")
        gridBaza.Columns.Add(17, "15")
        gridBaza.Columns.Add(18, "16")
        gridBaza.Columns.Add(19, "17")
        gridBaza.Columns.Add(20, "18")
        gridBaza.Columns.Add(21, "19")
        gridBaza.Columns.Add(22, "20")
        gridBaza.Columns.Add(23, "21")
        gridBaza.Columns.Add(24, "22")
        gridBaza.Columns.Add(25, "23")
        gridBaza.Columns.Add(26, "24")
        gridBaza.Columns.Add(27, "25")
        gridBaza.Columns.Add(28, "26")
        gridBaza.Columns.Add(29, "27")
        gridBaza.Columns.Add(30, "28")
        gridBaza.Columns.Add(31, "29")
        gridBaza.Columns.Add(32, "30")
        gridBaza.Columns.Add(33, "31")
        gridBaza.Columns.Add(34, "Вкупно")
        gridBaza.Columns.Add(35, "Прекувремени")
        gridBaza.Columns.Add(36, "Преку. Пауза")
        gridBaza.Columns.Add(37, "Редовна Р.")
        gridBaza.Columns.Add(38, "Годишен О.")
        gridBaza.Columns.Add(39, "Празник")
        gridBaza.Columns.Add(40, "Слободен Ден")
        gridBaza.Columns.Add(41, "Боледување")
        gridBaza.Columns.Add(42, "Ост. Отсуство")


        ' With no matching rows, the grid keeps only its headers; the widths and colours below are
        ' still applied.
        If cita.HasRows Then

            While cita.Read

                ' Each value is converted implicitly to Integer or String, so a DBNull in any of
                ' these fields raises a conversion error and stops the load.
                Dim Dosie As Integer = cita.GetValue(0)
                Dim Ime As String = cita.GetValue(1)
                Dim Prezime As String = cita.GetValue(2)
                ' Den1 to Den31 read indices 6 to 36, skipping mesKluc, mesMesec and mesGodina at
                ' 3 to 5, so every day lands in the grid column whose header is its day number.
                Dim Den1 As String = cita.GetValue(6)
                Dim Den2 As String = cita.GetValue(7)
                Dim Den3 As String = cita.GetValue(8)
                Dim Den4 As String = cita.GetValue(9)
                Dim Den5 As String = cita.GetValue(10)
                Dim Den6 As String = cita.GetValue(11)
                Dim Den7 As String = cita.GetValue(12)
                Dim Den8 As String = cita.GetValue(13)
                Dim Den9 As String = cita.GetValue(14)
                Dim Den10 As String = cita.GetValue(15)
                Dim Den11 As String = cita.GetValue(16)
                Dim Den12 As String = cita.GetValue(17)
                Dim Den13 As String = cita.GetValue(18)
                Dim Den14 As String = cita.GetValue(19)
                Dim Den15 As String = cita.GetValue(20)
                Dim Den16 As String = cita.GetValue(21)
                Dim Den17 As String = cita.GetValue(22)
                Dim Den18 As String = cita.GetValue(23)
                Dim Den19 As String = cita.GetValue(24)
                Dim Den20 As String = cita.GetValue(25)
                Dim Den21 As String = cita.GetValue(26)
                Dim Den22 As String = cita.GetValue(27)
                Dim Den23 As String = cita.GetValue(28)
                Dim Den24 As String = cita.GetValue(29)
                Dim Den25 As String = cita.GetValue(30)
                Dim Den26 As String = cita.GetValue(31)
                Dim Den27 As String = cita.GetValue(32)
                Dim Den28 As String = cita.GetValue(33)
                Dim Den29 As String = cita.GetValue(34)
                Dim Den30 As String = cita.GetValue(35)
                Dim Den31 As String = cita.GetValue(36)
                ' Den32 to Den40 are not days: they take indices 37 to 45, the summary fields in
                ' SELECT order from mesVkupno to MesOstOt, matching the headers from Вкупно on.
                Dim Den32 As String = cita.GetValue(37)
                Dim Den33 As String = cita.GetValue(38)
                Dim Den34 As String = cita.GetValue(39)
                Dim Den35 As String = cita.GetValue(40)
                Dim Den36 As String = cita.GetValue(41)
                Dim Den37 As String = cita.GetValue(42)
                Dim Den38 As String = cita.GetValue(43)
                Dim Den39 As String = cita.GetValue(44)
                Dim Den40 As String = cita.GetValue(45)


                Dim row As DataGridViewRowCollection = gridBaza.Rows
                ' Each cell holds the value, so the grid shows its text.
                ' Cells(i).Value.ToString returns it too, and gridBaza_DoubleClick relies on that.
                row.Add(Dosie, Ime, Prezime, _
                        Den1, Den2, Den3, Den4, Den5, Den6, _
                        Den7, Den8, Den9, Den10, Den11, Den12, Den13, _
                        Den14, Den15, Den16, Den17, Den18, Den19, Den20, _
                        Den21, Den22, Den23, Den24, Den25, Den26, Den27, _
                        Den28, Den29, Den30, Den31, Den32, Den33, Den34, _
                        Den35, Den36, Den37, Den38, Den39, Den40)

            End While
        End If
        ' Closing the connection also ends the open reader.
        vrska.Close()

        gridBaza.RowHeadersWidth = 25

        gridBaza.Columns(0).Width = 50
        gridBaza.Columns(1).Width = 120
        gridBaza.Columns(2).Width = 120

        ' Freezing the key and name columns keeps them in view while scrolling sideways through
        ' the 31 day columns.
        gridBaza.Columns(0).Frozen = True
        gridBaza.Columns(1).Frozen = True
        gridBaza.Columns(2).Frozen = True

        gridBaza.Columns(3).Width = 40
        gridBaza.Columns(4).Width = 40
        gridBaza.Columns(5).Width = 40
        gridBaza.Columns(6).Width = 40
        gridBaza.Columns(7).Width = 40
        gridBaza.Columns(8).Width = 40
        gridBaza.Columns(9).Width = 40
        gridBaza.Columns(10).Width = 40
        gridBaza.Columns(11).Width = 40
        gridBaza.Columns(12).Width = 40
        gridBaza.Columns(13).Width = 40
        gridBaza.Columns(14).Width = 40
        gridBaza.Columns(15).Width = 40
        gridBaza.Columns(16).Width = 40
        gridBaza.Columns(17).Width = 40
        gridBaza.Columns(18).Width = 40
        gridBaza.Columns(19).Width = 40
        gridBaza.Columns(20).Width = 40
        gridBaza.Columns(21).Width = 40
        gridBaza.Columns(22).Width = 40
        gridBaza.Columns(23).Width = 40
        gridBaza.Columns(24).Width = 40
        gridBaza.Columns(25).Width = 40
        gridBaza.Columns(26).Width = 40
        gridBaza.Columns(27).Width = 40
        gridBaza.Columns(28).Width = 40
        gridBaza.Columns(29).Width = 40
        gridBaza.Columns(30).Width = 40
        gridBaza.Columns(31).Width = 40
        gridBaza.Columns(32).Width = 40
        gridBaza.Columns(33).Width = 40

        ' Summary columns 34 to 42 are wider and centred, and each gets its own text colour below;
        ' the Excel export uses its own RGB values for the same nine fields.
        gridBaza.Columns(34).Width = 85
        gridBaza.Columns(34).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridBaza.Columns(35).Width = 85
        gridBaza.Columns(35).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridBaza.Columns(36).Width = 85
        gridBaza.Columns(36).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridBaza.Columns(37).Width = 85
        gridBaza.Columns(37).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridBaza.Columns(38).Width = 85
        gridBaza.Columns(38).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridBaza.Columns(39).Width = 85
        gridBaza.Columns(39).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridBaza.Columns(40).Width = 85
        gridBaza.Columns(40).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridBaza.Columns(41).Width = 85
        gridBaza.Columns(41).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridBaza.Columns(42).Width = 85
        gridBaza.Columns(42).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        gridBaza.Columns(34).DefaultCellStyle.ForeColor = Color.DarkBlue
        gridBaza.Columns(35).DefaultCellStyle.ForeColor = Color.DarkViolet
        gridBaza.Columns(36).DefaultCellStyle.ForeColor = Color.DeepSkyBlue
        gridBaza.Columns(37).DefaultCellStyle.ForeColor = Color.Blue
        gridBaza.Columns(38).DefaultCellStyle.ForeColor = Color.Green
        gridBaza.Columns(39).DefaultCellStyle.ForeColor = Color.DarkMagenta
        gridBaza.Columns(40).DefaultCellStyle.ForeColor = Color.Red
        gridBaza.Columns(41).DefaultCellStyle.ForeColor = Color.Orange
        gridBaza.Columns(42).DefaultCellStyle.ForeColor = Color.Gray


    End Sub


    ''' <summary>
    ''' Working hours of the chosen month, set by PopolniRabotniCasovi and read by
    ''' PrikaziVkupnoVremePreku. The overtime calculation therefore uses the value from the most
    ''' recent load or focus loss of the month or year box.
    ''' </summary>
    Dim RabotniCasoviVoMesecot As Integer
    ''' <summary>
    ''' Counts Monday to Friday dates of the month and gives each one 8 hours. For example, a 30-day
    ''' month starting on a Monday has 22 weekdays, so txtRabCasovi shows 176 and txtRabDenovi shows
    ''' 22. Holidays are not subtracted here.
    ''' </summary>
    Private Sub PopolniRabotniCasovi()
        Dim Mesec As Integer = txtMesec.Text
        Dim Godina As Integer = txtGodina.Text

        Dim PočetenDatum As DateTime
        Dim ZavršenDatum As DateTime

        Dim BrDaniVoMesec As Integer

        ' Default of 30 days, raised to 31 for the listed months and set to 28 or 29 for February;
        ' month 2 of 2024 gives 29 because Date.IsLeapYear(2024) is true.
        BrDaniVoMesec = 30

        If Mesec = 1 Or Mesec = 3 Or Mesec = 5 Or Mesec = 7 Or Mesec = 8 Or Mesec = 8 Or Mesec = 10 Or Mesec = 12 Then
            BrDaniVoMesec = 31
        End If

        If Mesec = 2 Then
            BrDaniVoMesec = 28
        End If

        If Date.IsLeapYear(Godina) Then
            If Mesec = 2 Then
                BrDaniVoMesec = 29
            End If
        End If

        RabotniCasoviVoMesecot = 0

        ' The day-month-year string is turned into a DateTime through VB's implicit conversion,
        ' which parses with the thread's current culture. For example, "01-03-2024" is read as 1
        ' March only under a day-first culture.
        PočetenDatum = Format("01-" & txtMesec.Text & "-" & txtGodina.Text, "")
        ZavršenDatum = Format(BrDaniVoMesec & "-" & txtMesec.Text & "-" & txtGodina.Text, "")


        ' The comparison is inclusive, so the last day of the month is counted too.
        Do While PočetenDatum <= ZavršenDatum

            If PočetenDatum.DayOfWeek = DayOfWeek.Sunday Or PočetenDatum.DayOfWeek = DayOfWeek.Saturday Then

                ' Saturdays and Sundays add no hours.
                RabotniCasoviVoMesecot = RabotniCasoviVoMesecot

            ElseIf PočetenDatum.DayOfWeek = DayOfWeek.Monday Or PočetenDatum.DayOfWeek = DayOfWeek.Tuesday _
                Or PočetenDatum.DayOfWeek = DayOfWeek.Wednesday Or PočetenDatum.DayOfWeek = DayOfWeek.Thursday _
                Or PočetenDatum.DayOfWeek = DayOfWeek.Friday Then

                ' Each weekday adds a fixed 8 hours.
                RabotniCasoviVoMesecot = RabotniCasoviVoMesecot + 8

            End If

            PočetenDatum = DateAdd(DateInterval.Day, 1, PočetenDatum)

        Loop

        txtRabCasovi.Text = RabotniCasoviVoMesecot
        ' Integer division by 8 turns the hours back into the weekday count; 176 \ 8 = 22.
        txtRabDenovi.Text = RabotniCasoviVoMesecot \ 8
    End Sub

    Private Sub txtMesec_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMesec.LostFocus
        ' Pads the month to two digits ("3" becomes "03") before recounting; CInt throws if the
        ' box holds non-numeric text.
        txtMesec.Text = Format(CInt(txtMesec.Text), "00")
        PopolniRabotniCasovi()
    End Sub

    Private Sub txtGodina_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGodina.LostFocus
        ' The year is not padded, only used to recount the working hours.
        PopolniRabotniCasovi()
    End Sub

    ''' <summary>
    ''' The order matters. The filter is built first because BrNavraboteni reads SQLSelekcija
    ''' without rebuilding it. DodadiMesec runs before Presmetka because the recalculation only
    ''' visits rows already in dMesecna for the month. PopolniGrid runs last so it shows the freshly
    ''' written values.
    ''' </summary>
    Private Sub btnObnovi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnObnovi.Click

        PopolniSqlSelekcija()
        DodadiMesec()
        Presmetka()
        PopolniGrid()

    End Sub

    Private Sub btnPrikazi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrikazi.Click

        ' Only reloads what dMesecna already holds; nothing is recalculated or inserted.
        PopolniGrid()

    End Sub

    ''' <summary>
    ''' Key of the employee being processed, shared by every recalculation method. DodadiMesec and
    ''' BrNavraboteni each set it inside their read loops before the per-employee work.
    ''' </summary>
    Dim ZaDosie As Integer = 0
    Dim Lokacija As Integer = 0
    ''' <summary>
    ''' Inserts one dMesecna row for the month, with every time field '00:00', for each active
    ''' dKorisnici record inside the employee and location ranges. Unlike the grid query, this one
    ''' applies no privilege clause; privilege filtering happens later in BrNavraboteni.
    ''' </summary>
    Private Sub DodadiMesec()
        PoponiPodatociKorisnik()
        PopolniPodatociLokacija()

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        vrska.ConnectionString = Konekcija

        ' The numbers are unquoted here, and korStatus = 1 limits the inserts to employees with
        ' that status.
        Dim Sql As String = "SELECT korKluc, korSektor FROM dKorisnici " & _
                            "WHERE korKluc >= " & BarajKorisnikOd & " AND korKluc <= " & BarajKorisnikDo & " AND " & _
                            "korSektor >= " & BarajLokacijaOd & " AND korSektor <= " & BarajLokacijaDo & " AND korStatus = 1 "

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda = New SqlCommand(Sql, vrska)
        Dim cita As SqlDataReader = komanda.ExecuteReader()

        If cita.HasRows Then
            While cita.Read

                ZaDosie = cita.GetValue(0)
                ' A separate connection is opened for each insert because vrska is still busy with
                ' the open reader, and a SqlConnection cannot run a second command while a reader
                ' is open on it.
                Dim konekcija1 As New SqlConnection
                Dim komanda1 As New SqlCommand

                konekcija1.ConnectionString = Konekcija

                ' Lists 40 fields after the three keys (31 days plus nine summary fields) and 40
                ' '00:00' literals. The summary order differs from the grid query, which is
                ' harmless because all values are equal.
                Dim Sqldodadi As String = "INSERT INTO dMesecna(mesKluc, mesMesec, mesGodina," & _
                "mesDen1, mesDen2, mesDen3, mesDen4, mesDen5, mesDen6, mesDen7, mesDen8, mesDen9, mesDen10, " & _
                "mesDen11, mesDen12, mesDen13, mesDen14, mesDen15, mesDen16, mesDen17, mesDen18, mesDen19, mesDen20, " & _
                "mesDen21, mesDen22, mesDen23, mesDen24, mesDen25, mesDen26, mesDen27, mesDen28, mesDen29, mesDen30, " & _
                "mesDen31, mesVkupno, mesPreku, mesPraznik, mesRR, mesGO, mesSD, mesBol, mesOstOt, mesPauza) values (" & _
                ZaDosie & ", " & CInt(txtMesec.Text) & "," & CInt(txtGodina.Text) & _
                ",'00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00', " & _
                "'00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00', " & _
                "'00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00', " & _
                "'00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00', '00:00')"

                komanda1.CommandText = Sqldodadi
                komanda1.Connection = konekcija1
                konekcija1.Open()

                komanda1 = New SqlCommand(Sqldodadi, konekcija1)

                ' Any exception from the insert is swallowed, so the loop goes on to the next
                ' employee.
                Try
                    komanda1.ExecuteNonQuery()
                Catch ex As Exception
                End Try

                konekcija1.Close()

            End While
        End If
        vrska.Close()

    End Sub

    Private Sub Presmetka()
        ' The whole recalculation is delegated to BrNavraboteni.
        BrNavraboteni()

    End Sub

    ''' <summary>
    ''' For each dMesecna row of the month that passes SQLSelekcija and the privilege clause, this
    ''' sets ZaDosie and rewrites all day and summary fields of that row. The privilege texts are
    ''' read only after the two ModulOpst.ProveriPrivilegii* calls.
    ''' </summary>
    Private Sub BrNavraboteni()
        ModulOpst.ProveriPrivilegiiDelEdinica()
        ModulOpst.ProveriPrivilegiiLokacija()

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        vrska.ConnectionString = Konekcija


        ' This default query is replaced in every branch below, so only the branch versions ever
        ' run.
        Dim Sql As String = "SELECT mesKluc, korKluc, korSektor FROM dMesecna, dKorisnici " & _
                            "WHERE mesKluc = korKluc AND mesMesec = " & CInt(txtMesec.Text) & " AND mesGodina = " & CInt(txtGodina.Text) & _
                            " AND " & SQLSelekcija


        If KorisnikPrivilegii = 2 Then
            Sql = "SELECT mesKluc, korKluc, korSektor FROM dMesecna, dKorisnici " & _
                  "WHERE mesKluc = korKluc AND mesMesec = " & CInt(txtMesec.Text) & " AND mesGodina = " & CInt(txtGodina.Text) & _
                  " AND " & SQLSelekcija & " AND (" & PrivilegiiDelEdinicaCelTekst & ")"

        ElseIf KorisnikPrivilegii = 3 Then
            Sql = "SELECT mesKluc, korKluc, korSektor FROM dMesecna, dKorisnici " & _
                 "WHERE mesKluc = korKluc AND mesMesec = " & CInt(txtMesec.Text) & " AND mesGodina = " & CInt(txtGodina.Text) & _
                 " AND " & SQLSelekcija & " AND (" & PrivilegiiLokaciiCelTekst & ")"
        Else
            Sql = "SELECT mesKluc, korKluc, korSektor FROM dMesecna, dKorisnici " & _
                 "WHERE mesKluc = korKluc AND mesMesec = " & CInt(txtMesec.Text) & " AND mesGodina = " & CInt(txtGodina.Text) & _
                 " AND " & SQLSelekcija
        End If

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda = New SqlCommand(Sql, vrska)
        Dim cita As SqlDataReader = komanda.ExecuteReader()

        If cita.HasRows Then
            While cita.Read
                ' A failure in any step abandons the remaining steps for that employee only. For
                ' example, if PresmetajGO throws, mesSD and the later fields keep their old
                ' values, and the loop moves on.
                Try
                    ZaDosie = cita.GetValue(0)

                    ' Each step opens its own connection, because vrska is held by the reader of
                    ' this loop.
                    PresmetajDenovi()
                    PresmetajRR()
                    PresmetajPauza()
                    PresmetajGO()
                    PresmetajSD()
                    PresmetajBOL()
                    PresmetajPraz()
                    PresmetajOstOt()
                    ' PresmetajMesec must run before PresmetajPrekuvremeni, because the overtime
                    ' step reads VkCasoviPrenos and VkMinutiPrenos, which the month total leaves
                    ' behind.
                    PresmetajMesec()
                    PresmetajPrekuvremeni()

                Catch ex As Exception

                End Try

            End While
        End If
        vrska.Close()

    End Sub

    ''' <summary>
    ''' Day number shared with PrikaziVkupnoVremeDen, which builds its query date from it; reset to
    ''' 1 on each call.
    ''' </summary>
    Dim KojDen As Integer = 1
    ''' <summary>
    ''' Writes the day total of ZaDosie into mesDen1 up to the last day of the month, one UPDATE and
    ''' connection per day. Day fields past the month end keep their values; for February 2023,
    ''' mesDen29 to mesDen31 stay as inserted.
    ''' </summary>
    Private Function PresmetajDenovi() As Integer

        Dim Mesec As Integer = txtMesec.Text
        Dim Godina As Integer = txtGodina.Text

        Dim BrDaniVoMesec As Integer

        KojDen = 1
        BrDaniVoMesec = 30

        ' Days in the month are 31 for the listed months, 28 for February, and 29 for February
        ' of a leap year. Every other month has 30. This is the same logic as
        ' in PopolniRabotniCasovi.
        If Mesec = 1 Or Mesec = 3 Or Mesec = 5 Or Mesec = 7 Or Mesec = 8 Or Mesec = 8 Or Mesec = 10 Or Mesec = 12 Then
            BrDaniVoMesec = 31
        End If

        If Mesec = 2 Then
            BrDaniVoMesec = 28
        End If

        If Date.IsLeapYear(Godina) Then
            If Mesec = 2 Then
                BrDaniVoMesec = 29
            End If
        End If

        Do While KojDen <= BrDaniVoMesec

            ' Fills VkVremeDen for the current KojDen, which is then written below.
            PrikaziVkupnoVremeDen()

            Dim vrska As New SqlConnection
            Dim komanda As New SqlCommand

            ' The column name is built from the counter, so KojDen 5 gives mesDen5.
            Dim Sql As String = "UPDATE dMesecna SET  mesDen" & KojDen & " = '" & VkVremeDen & "' WHERE mesKluc = " & ZaDosie & _
                                " AND mesMesec = " & CInt(txtMesec.Text) & " AND mesGodina = " & CInt(txtGodina.Text) & ""

            vrska.ConnectionString = Konekcija

            komanda.CommandText = Sql
            komanda.Connection = vrska
            vrska.Open()

            komanda.ExecuteNonQuery()
            vrska.Close()
            ' Advancing the counter here is the only way the loop ends.
            KojDen = KojDen + 1

        Loop

    End Function

    Dim VkCasoviDen As Integer = 0
    Dim VkMinutiDen As Integer = 0
    Dim VkVremeDen As String
    ''' <summary>
    ''' Sums hours and minutes of every dRabVreme entry of ZaDosie on day KojDen with an activity
    ''' code other than 2000, then formats the result as hours:minutes in VkVremeDen.
    ''' </summary>
    Private Sub PrikaziVkupnoVremeDen()

        ' Builds a day/month/year string such as "05/03/2024" and converts it with the current
        ' culture; it is then reformatted as "2024/03/05" for the query.
        Dim KojDenDaNajdam As Date = Format(KojDen, "00") & "/" & txtMesec.Text & "/" & txtGodina.Text

        VkCasoviDen = 0
        VkMinutiDen = 0

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        vrska.ConnectionString = Konekcija

        Dim Sql As String = "SELECT SUM(vreCas), SUM(vreMin) FROM dRabVreme WHERE  vreDosie = " & ZaDosie & " AND vreData = '" & Format(KojDenDaNajdam, "yyyy/MM/dd") & "' AND vreAktivnost <> 2000"


        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda = New SqlCommand(Sql, vrska)
        Dim cita As SqlDataReader = komanda.ExecuteReader()

        ' A SUM without GROUP BY always returns exactly one row, so this branch always runs and
        ' VkVremeDen is set for every day.
        If cita.HasRows Then

            While cita.Read
                Try
                    ' On a day without entries both sums are NULL. Assigning DBNull to an Integer
                    ' throws, the empty Catch swallows it, both fields keep the 0 set above, and
                    ' the day becomes "00:00".
                    VkCasoviDen = cita.GetValue(0)
                    VkMinutiDen = cita.GetValue(1)

                Catch ex As Exception

                End Try
            End While

            ' Minutes of 60 or more are carried into hours. For 7 hours and 135 minutes: Int(135 /
            ' 60) = 2, hours become 9, minutes 135 - 120 = 15, giving "09:15".
            If VkMinutiDen >= 60 Then
                Dim VkPomCasovi As Integer = Int(VkMinutiDen / 60)
                VkCasoviDen = VkCasoviDen + VkPomCasovi

                Dim VkPomMinuti As Integer = Int(VkMinutiDen - (VkPomCasovi * 60))
                VkVremeDen = Format(VkCasoviDen, "00") & ":" & Format(VkPomMinuti, "00") & ""

            Else
                VkVremeDen = Format(VkCasoviDen, "00") & ":" & Format(VkMinutiDen, "00") & ""
            End If

        End If

        vrska.Close()

    End Sub


    Dim VkCasoviRR As Integer = 0
    Dim VkMinutiRR As Integer = 0
    Dim VkVremeRR As String
    ''' <summary>
    ''' Same sum and hours:minutes formatting as the day total, but over the whole month and only
    ''' for activity codes below 2000; the day and month totals use &lt;&gt; 2000 instead.
    ''' </summary>
    Private Sub PrikaziVkupnoVremeRR()
        VkCasoviRR = 0
        VkMinutiRR = 0

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        vrska.ConnectionString = Konekcija

        Dim Sql As String = "SELECT SUM(vreCas), SUM(vreMin) FROM dRabVreme WHERE  vreDosie = " & ZaDosie & " AND MONTH(vreData) = '" & CInt(txtMesec.Text) & "' AND YEAR(vreData) = '" & CInt(txtGodina.Text) & "' AND vreAktivnost < 2000"

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda = New SqlCommand(Sql, vrska)
        Dim cita As SqlDataReader = komanda.ExecuteReader()

        If cita.HasRows Then

            While cita.Read
                Try
                    VkCasoviRR = cita.GetValue(0)
                    VkMinutiRR = cita.GetValue(1)

                Catch ex As Exception

                End Try
            End While

            If VkMinutiRR >= 60 Then
                Dim VkPomCasovi As Integer = Int(VkMinutiRR / 60)
                VkCasoviRR = VkCasoviRR + VkPomCasovi

                Dim VkPomMinuti As Integer = Int(VkMinutiRR - (VkPomCasovi * 60))
                VkVremeRR = Format(VkCasoviRR, "00") & ":" & Format(VkPomMinuti, "00") & ""

            Else
                VkVremeRR = Format(VkCasoviRR, "00") & ":" & Format(VkMinutiRR, "00") & ""
            End If

        End If

        vrska.Close()

    End Sub

    Private Sub PresmetajRR()
        ' VkVremeRR must be refreshed for the current ZaDosie before the update below writes it to
        ' mesRR.
        PrikaziVkupnoVremeRR()

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        Dim Sql As String = "UPDATE dMesecna SET  mesRR = '" & VkVremeRR & "' WHERE mesKluc = " & ZaDosie & _
                            " AND mesMesec = " & CInt(txtMesec.Text) & " AND mesGodina = " & CInt(txtGodina.Text) & ""

        vrska.ConnectionString = Konekcija

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda.ExecuteNonQuery()
        vrska.Close()

    End Sub

    Dim VkCasoviGO As Integer = 0
    Dim VkMinutiGO As Integer = 0
    Dim VkVremeGO As String
    ''' <summary>
    ''' Counts the month's dRabVreme rows of ZaDosie with activity code 5100 into VkGodisen. It is a
    ''' row count, not a time sum, so two entries on one date count as 2. COUNT always returns one
    ''' integer row, 0 when nothing matches.
    ''' </summary>
    Private Sub PrikaziVkupnoVremeGO()
        VkCasoviGO = 0
        VkMinutiGO = 0

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        vrska.ConnectionString = Konekcija

        Dim Sql As String = "SELECT COUNT(vreData) FROM dRabVreme WHERE  vreDosie = " & ZaDosie & " AND MONTH(vreData) = '" & CInt(txtMesec.Text) & "' AND YEAR(vreData) = '" & CInt(txtGodina.Text) & "' AND vreAktivnost = 5100"

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda = New SqlCommand(Sql, vrska)
        Dim cita As SqlDataReader = komanda.ExecuteReader()

        If cita.HasRows Then

            While cita.Read
                Try
                    VkGodisen = cita.GetValue(0)

                Catch ex As Exception

                End Try
            End While

        End If

        vrska.Close()

    End Sub

    Dim VkGodisen As Integer

    ''' <summary>
    ''' Writes the row count into mesGO as text; three matching entries store '3'.
    ''' </summary>
    Private Sub PresmetajGO()
        PrikaziVkupnoVremeGO()

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        Dim Sql As String = "UPDATE dMesecna SET  mesGO = '" & VkGodisen & "' WHERE mesKluc = " & ZaDosie & _
                            " AND mesMesec = " & CInt(txtMesec.Text) & " AND mesGodina = " & CInt(txtGodina.Text) & ""

        vrska.ConnectionString = Konekcija

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda.ExecuteNonQuery()
        vrska.Close()

    End Sub

    Dim VkCasoviSD As Integer = 0
    Dim VkMinutiSD As Integer = 0
    Dim VkVremeSD As String
    ''' <summary>
    ''' Same counting pattern as for code 5100, but for activity code 5400, into VkSlobodenDen.
    ''' </summary>
    Private Sub PrikaziVkupnoVremeSD()
        VkCasoviSD = 0
        VkMinutiSD = 0

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        vrska.ConnectionString = Konekcija

        Dim Sql As String = "SELECT  COUNT(vreData) FROM dRabVreme WHERE  vreDosie = " & ZaDosie & " AND MONTH(vreData) = '" & CInt(txtMesec.Text) & "' AND YEAR(vreData) = '" & CInt(txtGodina.Text) & "' AND vreAktivnost = 5400"

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda = New SqlCommand(Sql, vrska)
        Dim cita As SqlDataReader = komanda.ExecuteReader()

        If cita.HasRows Then

            While cita.Read
                Try
                    VkSlobodenDen = cita.GetValue(0)

                Catch ex As Exception

                End Try
            End While

        End If

        vrska.Close()

    End Sub

    Dim VkSlobodenDen As Integer

    Private Sub PresmetajSD()
        ' VkSlobodenDen from the count above is written to mesSD.
        PrikaziVkupnoVremeSD()

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        Dim Sql As String = "UPDATE dMesecna SET  mesSD = '" & VkSlobodenDen & "' WHERE mesKluc = " & ZaDosie & _
                            " AND mesMesec = " & CInt(txtMesec.Text) & " AND mesGodina = " & CInt(txtGodina.Text) & ""

        vrska.ConnectionString = Konekcija

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda.ExecuteNonQuery()
        vrska.Close()

    End Sub


    Dim VkCasoviBOL As Integer = 0
    Dim VkMinutiBOL As Integer = 0
    Dim VkVremeBOL As String
    ''' <summary>
    ''' Same counting pattern for activity code 5200, into VkBoleduvanje.
    ''' </summary>
    Private Sub PrikaziVkupnoVremeBOL()
        VkCasoviBOL = 0
        VkMinutiBOL = 0

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        vrska.ConnectionString = Konekcija

        Dim Sql As String = "SELECT COUNT(vreData) FROM dRabVreme WHERE  vreDosie = " & ZaDosie & " AND MONTH(vreData) = '" & CInt(txtMesec.Text) & "' AND YEAR(vreData) = '" & CInt(txtGodina.Text) & "' AND vreAktivnost = 5200"

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda = New SqlCommand(Sql, vrska)
        Dim cita As SqlDataReader = komanda.ExecuteReader()

        If cita.HasRows Then

            While cita.Read
                Try
                    VkBoleduvanje = cita.GetValue(0)

                Catch ex As Exception

                End Try
            End While

        End If

        vrska.Close()

    End Sub

    Dim VkBoleduvanje As Integer

    Private Sub PresmetajBOL()
        ' VkBoleduvanje from the count above is written to mesBol.
        PrikaziVkupnoVremeBOL()

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        Dim Sql As String = "UPDATE dMesecna SET  mesBol = '" & VkBoleduvanje & "' WHERE mesKluc = " & ZaDosie & _
                            " AND mesMesec = " & CInt(txtMesec.Text) & " AND mesGodina = " & CInt(txtGodina.Text) & ""

        vrska.ConnectionString = Konekcija

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda.ExecuteNonQuery()
        vrska.Close()

    End Sub


    Dim VkCasoviPraz As Integer = 0
    Dim VkMinutiPraz As Integer = 0
    Dim VkVremePraz As String

    ''' <summary>
    ''' Same counting pattern for activity code 5300, into VkPraznik.
    ''' </summary>
    Private Sub PrikaziVkupnoVremePraz()
        VkCasoviPraz = 0
        VkMinutiPraz = 0

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        vrska.ConnectionString = Konekcija

        Dim Sql As String = "SELECT COUNT(vreData) FROM dRabVreme WHERE  vreDosie = " & ZaDosie & " AND MONTH(vreData) = '" & CInt(txtMesec.Text) & "' AND YEAR(vreData) = '" & CInt(txtGodina.Text) & "' AND vreAktivnost = 5300"

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda = New SqlCommand(Sql, vrska)
        Dim cita As SqlDataReader = komanda.ExecuteReader()

        If cita.HasRows Then

            While cita.Read
                Try
                    VkPraznik = cita.GetValue(0)

                Catch ex As Exception

                End Try
            End While
        End If

        vrska.Close()

    End Sub

    Dim VkPraznik As Integer

    Private Sub PresmetajPraz()
        ' VkPraznik from the count above is written to mesPraznik.
        PrikaziVkupnoVremePraz()

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        Dim Sql As String = "UPDATE dMesecna SET  mesPraznik = '" & VkPraznik & "' WHERE mesKluc = " & ZaDosie & _
                            " AND mesMesec = " & CInt(txtMesec.Text) & " AND mesGodina = " & CInt(txtGodina.Text) & ""

        vrska.ConnectionString = Konekcija

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda.ExecuteNonQuery()
        vrska.Close()

    End Sub


    Dim VkCasoviOstOt As Integer = 0
    Dim VkMinutiOstOt As Integer = 0
    Dim VkVremeOstOt As String

    ''' <summary>
    ''' Same counting pattern for activity code 5500, into VkOstOt.
    ''' </summary>
    Private Sub PrikaziVkupnoVremeOstOt()
        VkCasoviOstOt = 0
        VkMinutiOstOt = 0

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        vrska.ConnectionString = Konekcija

        Dim Sql As String = "SELECT COUNT(vreData) FROM dRabVreme WHERE  vreDosie = " & ZaDosie & " AND MONTH(vreData) = '" & CInt(txtMesec.Text) & "' AND YEAR(vreData) = '" & CInt(txtGodina.Text) & "' AND vreAktivnost = 5500"

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda = New SqlCommand(Sql, vrska)
        Dim cita As SqlDataReader = komanda.ExecuteReader()

        If cita.HasRows Then

            While cita.Read
                Try
                    VkOstOt = cita.GetValue(0)

                Catch ex As Exception

                End Try
            End While
        Else
            VkOstOt = 0
        End If

        vrska.Close()

    End Sub

    Dim VkOstOt As Integer

    Private Sub PresmetajOstOt()
        ' VkOstOt from the count above is written to mesOstOt.
        PrikaziVkupnoVremeOstOt()

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        Dim Sql As String = "UPDATE dMesecna SET  mesOstOt = '" & VkOstOt & "' WHERE mesKluc = " & ZaDosie & _
                            " AND mesMesec = " & CInt(txtMesec.Text) & " AND mesGodina = " & CInt(txtGodina.Text) & ""

        vrska.ConnectionString = Konekcija

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda.ExecuteNonQuery()
        vrska.Close()

    End Sub

    Dim VkCasoviPauza As Integer = 0
    Dim VkMinutiPauza As Integer = 0
    Dim VkVremePauza As String
    ''' <summary>
    ''' Sums only the entries with activity code 2000, exactly the ones the day and month totals
    ''' leave out, and formats them as hours:minutes in VkVremePauza.
    ''' </summary>
    Private Sub PrikaziVkupnoVremePauza()
        VkCasoviPauza = 0
        VkMinutiPauza = 0

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        vrska.ConnectionString = Konekcija

        Dim Sql As String = "SELECT SUM(vreCas), SUM(vreMin) FROM dRabVreme WHERE  vreDosie = " & ZaDosie & " AND MONTH(vreData) = '" & CInt(txtMesec.Text) & "' AND YEAR(vreData) = '" & CInt(txtGodina.Text) & "' AND vreAktivnost = 2000"

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda = New SqlCommand(Sql, vrska)

        Dim cita As SqlDataReader = komanda.ExecuteReader()

        If cita.HasRows Then

            While cita.Read
                Try
                    VkCasoviPauza = cita.GetValue(0)
                    VkMinutiPauza = cita.GetValue(1)

                Catch ex As Exception

                End Try
            End While

            ' Minutes are carried into hours as in the day total; 0 hours and 75 minutes become
            ' "01:15".
            If VkMinutiPauza >= 60 Then
                Dim VkPomCasovi As Integer = Int(VkMinutiPauza / 60)
                VkCasoviPauza = VkCasoviPauza + VkPomCasovi

                Dim VkPomMinuti As Integer = Int(VkMinutiPauza - (VkPomCasovi * 60))
                VkVremePauza = Format(VkCasoviPauza, "00") & ":" & Format(VkPomMinuti, "00") & ""

            Else
                VkVremePauza = Format(VkCasoviPauza, "00") & ":" & Format(VkMinutiPauza, "00") & ""
            End If

        End If
        vrska.Close()

    End Sub

    Private Sub PresmetajPauza()
        ' VkVremePauza is written to mesPauza for the current employee, month and year.
        PrikaziVkupnoVremePauza()

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        Dim Sql As String = "UPDATE dMesecna SET  mesPauza = '" & VkVremePauza & "' WHERE mesKluc = " & ZaDosie & _
                            " AND mesMesec = " & CInt(txtMesec.Text) & " AND mesGodina = " & CInt(txtGodina.Text) & ""

        vrska.ConnectionString = Konekcija

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda.ExecuteNonQuery()
        vrska.Close()
    End Sub

    Dim VkCasoviMesec As Integer = 0
    Dim VkMinutiMesec As Integer = 0
    Dim VkVremeMesec As String

    ''' <summary>
    ''' The normalized month total, split into whole hours and leftover minutes (0 to 59), handed to
    ''' PrikaziVkupnoVremePreku.
    ''' </summary>
    Dim VkCasoviPrenos As Integer
    Dim VkMinutiPrenos As Integer

    ''' <summary>
    ''' Sums the month's entries of ZaDosie with any activity code except 2000 and formats them as
    ''' VkVremeMesec. It also leaves the normalized hours and minutes in VkCasoviPrenos and
    ''' VkMinutiPrenos for the overtime step.
    ''' </summary>
    Private Sub PrikaziVkupnoVremeMesec()
        VkCasoviMesec = 0
        VkMinutiMesec = 0

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        vrska.ConnectionString = Konekcija

        Dim Sql As String = "SELECT SUM(vreCas), SUM(vreMin) FROM dRabVreme WHERE  vreDosie = " & ZaDosie & " AND MONTH(vreData) = '" & CInt(txtMesec.Text) & "' AND YEAR(vreData) = '" & CInt(txtGodina.Text) & "' AND vreAktivnost <> 2000"

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()


        komanda = New SqlCommand(Sql, vrska)

        Dim cita As SqlDataReader = komanda.ExecuteReader()


        If cita.HasRows Then

            While cita.Read
                Try
                    ' Without entries in the month both sums are NULL, the conversion throws and
                    ' is swallowed, and everything stays 0, giving "00:00" and zero carry-over
                    ' values.
                    VkCasoviMesec = cita.GetValue(0)
                    VkMinutiMesec = cita.GetValue(1)

                Catch ex As Exception

                End Try
            End While


            If VkMinutiMesec >= 60 Then


                Dim VkPomCasovi As Integer = Int(VkMinutiMesec / 60)


                VkCasoviMesec = VkCasoviMesec + VkPomCasovi

                Dim VkPomMinuti As Integer = Int(VkMinutiMesec - (VkPomCasovi * 60))

                VkVremeMesec = Format(VkCasoviMesec, "00") & ":" & Format(VkPomMinuti, "00") & ""
                ' Both branches set VkCasoviPrenos to VkCasoviMesec after the carry, so the two
                ' hold the same hours; the overtime step relies on that in its equality test.
                VkCasoviPrenos = VkCasoviMesec
                VkMinutiPrenos = VkPomMinuti


            Else
                VkVremeMesec = Format(VkCasoviMesec, "00") & ":" & Format(VkMinutiMesec, "00") & ""
                VkCasoviPrenos = VkCasoviMesec
                VkMinutiPrenos = VkMinutiMesec
            End If

        End If

        vrska.Close()


    End Sub

    Private Sub PresmetajMesec()
        ' The month total must be computed before the update below writes it to mesVkupno.
        PrikaziVkupnoVremeMesec()

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        Dim Sql As String = "UPDATE dMesecna SET  mesVkupno = '" & VkVremeMesec & "' WHERE mesKluc = " & ZaDosie & _
                            " AND mesMesec = " & CInt(txtMesec.Text) & " AND mesGodina = " & CInt(txtGodina.Text) & ""

        vrska.ConnectionString = Konekcija

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda.ExecuteNonQuery()
        vrska.Close()


    End Sub

    Dim VkCasoviPreku As Integer = 0
    Dim VkMinutiPreku As Integer = 0
    Dim VkVremePreku As String

    ''' <summary>
    ''' Compares the month total with RabotniCasoviVoMesecot and formats the difference as
    ''' hours:minutes, with a leading minus when the month falls short.
    ''' </summary>
    Private Sub PrikaziVkupnoVremePreku()
        Dim Razlika As Integer = 0
        VkCasoviPreku = 0
        VkMinutiPreku = 0


        ' Razlika is used only to spot a shortfall of less than one hour after the minute borrow
        ' below.
        Razlika = RabotniCasoviVoMesecot - VkCasoviPrenos

        ' More hours than required: the extra hours and the leftover minutes are reported. For 176
        ' required and 180:30 worked, this gives "04:30".
        If RabotniCasoviVoMesecot < VkCasoviPrenos Then

            VkCasoviPreku = VkCasoviPrenos - RabotniCasoviVoMesecot
            VkMinutiPreku = VkMinutiPrenos
            VkVremePreku = Format(VkCasoviPreku, "00") & ":" & Format(VkMinutiPreku, "00") & ""

        ElseIf RabotniCasoviVoMesecot = VkCasoviMesec Then
            VkCasoviPreku = 0
            VkMinutiPreku = VkMinutiPrenos
            VkVremePreku = Format(VkCasoviPreku, "00") & ":" & Format(VkMinutiPreku, "00") & ""

        Else
            ' Fewer hours than required, so this difference is negative. For 176 required and
            ' 170:00 worked it is -6, and Format gives "-06:00".
            VkCasoviPreku = VkCasoviPrenos - RabotniCasoviVoMesecot


            ' Leftover minutes are borrowed from the negative hour count. For 170:15 against 176:
            ' -6 + 1 = -5 hours and 60 - 15 = 45 minutes, giving "-05:45".
            If VkMinutiPrenos > 0 Then

                VkCasoviPreku = VkCasoviPreku + 1

                VkMinutiPreku = 60 - VkMinutiPrenos

                ' When the shortfall is under an hour the hour part becomes 0 and Format would
                ' drop the sign. For 175:15 against 176, Razlika is 1, hours become 0 and minutes
                ' 45, so the minus is added by hand: "-00:45".
                If Razlika = 1 Then
                    VkVremePreku = "-" & Format(VkCasoviPreku, "00") & ":" & Format(VkMinutiPreku, "00") & ""
                Else
                    VkVremePreku = "" & Format(VkCasoviPreku, "00") & ":" & Format(VkMinutiPreku, "00") & ""
                End If

            Else
                VkMinutiPreku = VkMinutiPrenos
                VkVremePreku = "" & Format(VkCasoviPreku, "00") & ":" & Format(VkMinutiPreku, "00") & ""

            End If

        End If

    End Sub

    Private Sub PresmetajPrekuvremeni()

        ' VkVremePreku is built from the values PresmetajMesec left for this same employee, and is
        ' then written to mesPreku.
        PrikaziVkupnoVremePreku()

        Dim vrska As New SqlConnection
        Dim komanda As New SqlCommand

        Dim Sql As String = "UPDATE dMesecna SET  mesPreku = '" & VkVremePreku & "' WHERE mesKluc = " & ZaDosie & _
                            " AND mesMesec = " & CInt(txtMesec.Text) & " AND mesGodina = " & CInt(txtGodina.Text) & ""


        vrska.ConnectionString = Konekcija

        komanda.CommandText = Sql
        komanda.Connection = vrska
        vrska.Open()

        komanda.ExecuteNonQuery()
        vrska.Close()

    End Sub

    ''' <summary>
    ''' Only after the user picks a folder does this start Excel, write the month's rows to a new
    ''' workbook, save it in that folder and quit Excel. Row 1 holds a title, row 2 the headers, and
    ''' each record goes on its own row from row 3.
    ''' </summary>
    Private Sub btnEksel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEksel.Click

        Dim FldDlg As New FolderBrowserDialog

        If FldDlg.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim red As Integer = 0
            Dim koloni As Integer = 0
            Dim RedenBroj As Integer = 1

            ' A new Excel instance is started for each export, and APP.Quit below ends it.
            APP = New Microsoft.Office.Interop.Excel.ApplicationClass
            ' Excel interop calls are known to fail under some non-English thread cultures, so
            ' en-US is set before the first workbook call. The user's culture is set back after
            ' the export, because the day dates of the recalculation are read in it.
            Dim Kultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en-US")

            workbook = APP.Workbooks.Add()
            ' The sheet is looked up by its name in the new workbook, so a sheet with that name
            ' has to exist there.
            worksheet = workbook.Worksheets("sheet1")

            worksheet.Cells(1, 1).Value = "Месечен преглед за месец " & txtMesec.Text & "/" & txtGodina.Text & " година"

            ' Headers sit one column to the right of the grid layout, because column 1 holds the
            ' running number.
            worksheet.Cells(2, 1).Value = "#"
            worksheet.Cells(2, 2).Value = "Досие"
            worksheet.Cells(2, 3).Value = "Име"
            worksheet.Cells(2, 4).Value = "Презиме"
            worksheet.Cells(2, 5).Value = "1"
            worksheet.Cells(2, 6).Value = "2"
            worksheet.Cells(2, 7).Value = "3"
            worksheet.Cells(2, 8).Value = "4"
            worksheet.Cells(2, 9).Value = "5"
            worksheet.Cells(2, 10).Value = "6"
            worksheet.Cells(2, 11).Value = "7"
            worksheet.Cells(2, 12).Value = "8"
            worksheet.Cells(2, 13).Value = "9"
            worksheet.Cells(2, 14).Value = "10"
            worksheet.Cells(2, 15).Value = "11"
            worksheet.Cells(2, 16).Value = "12"
            worksheet.Cells(2, 17).Value = "13"
            worksheet.Cells(2, 18).Value = "14"
            worksheet.Cells(2, 19).Value = "15"
            worksheet.Cells(2, 20).Value = "16"
            worksheet.Cells(2, 21).Value = "17"
            worksheet.Cells(2, 22).Value = "18"
            worksheet.Cells(2, 23).Value = "19"
            worksheet.Cells(2, 24).Value = "20"
            worksheet.Cells(2, 25).Value = "21"
            worksheet.Cells(2, 26).Value = "22"
            worksheet.Cells(2, 27).Value = "23"
            worksheet.Cells(2, 28).Value = "24"
            worksheet.Cells(2, 29).Value = "25"
            worksheet.Cells(2, 30).Value = "26"
            worksheet.Cells(2, 31).Value = "27"
            worksheet.Cells(2, 32).Value = "28"
            worksheet.Cells(2, 33).Value = "29"
            worksheet.Cells(2, 34).Value = "30"
            worksheet.Cells(2, 35).Value = "31"
            worksheet.Cells(2, 36).Value = "Вкупно"
            worksheet.Cells(2, 37).Value = "Прекувремени"
            worksheet.Cells(2, 38).Value = "Преку. Пауза"
            worksheet.Cells(2, 39).Value = "Редовна Р."
            worksheet.Cells(2, 40).Value = "Годишен О."
            worksheet.Cells(2, 41).Value = "Празник"
            worksheet.Cells(2, 42).Value = "Слободен Ден"
            worksheet.Cells(2, 43).Value = "Боледување"
            worksheet.Cells(2, 44).Value = "Ост. Отсуство"

            red = 3
            koloni = 2

            ' The filter is rebuilt from the current combo choices, so the export follows the
            ' present selection, not necessarily what the grid last showed.
            PopolniSqlSelekcija()
            Dim Mesec As Integer = txtMesec.Text
            Dim Godina As Integer = txtGodina.Text

            Dim vrska As New SqlConnection
            Dim komanda As New SqlCommand

            vrska.ConnectionString = Konekcija

            ' This query selects only the shown fields, so reader indices 0 to 42 map straight
            ' onto sheet columns. Levels 2 and 3 get the same privilege clause as in PopolniGrid.
            Dim SqlSel2 As String = "SELECT korKluc, korIme, korPrezime,mesDen1, mesDen2, mesDen3, mesDen4, mesDen5, mesDen6, mesDen7, mesDen8, mesDen9, mesDen10, " & _
                    "mesDen11, mesDen12, mesDen13, mesDen14, mesDen15, mesDen16, mesDen17, mesDen18, mesDen19, mesDen20, " & _
                    "mesDen21, mesDen22, mesDen23, mesDen24, mesDen25, mesDen26, mesDen27, mesDen28, mesDen29, mesDen30, " & _
                    "mesDen31, mesVkupno, mesPreku, mesPauza, mesRR, mesGO, mesPraznik, mesSD, mesBol, MesOstOt " & _
                    "FROM dKorisnici, dMesecna " & _
                    "WHERE korKluc = mesKluc AND  mesMesec = '" & Mesec & "' AND mesGodina = '" & Godina & "' AND " & SQLSelekcija
            If KorisnikPrivilegii = 2 Then
                SqlSel2 = SqlSel2 & " AND (" & PrivilegiiDelEdinicaCelTekst & ")"
            ElseIf KorisnikPrivilegii = 3 Then
                SqlSel2 = SqlSel2 & " AND (" & PrivilegiiLokaciiCelTekst & ")"
            End If

            komanda.CommandText = SqlSel2
            komanda.Connection = vrska
            vrska.Open()

            komanda = New SqlCommand(SqlSel2, vrska)
            Dim cita As SqlDataReader = komanda.ExecuteReader()

            If cita.HasRows Then

                While cita.Read

                    koloni = 0

                    ' Reader field k goes to sheet column k + 2; for example, field 34 (mesVkupno)
                    ' lands in column 36 under "Вкупно".
                    Do While koloni < 43
                        worksheet.Cells(red, 1).Value = RedenBroj ' Broen
                        worksheet.Cells(red, koloni + 2).Value = CStr(cita.GetValue(koloni))

                        ' Only the nine summary fields, reader indices 34 to 42, get a font
                        ' colour. VB's RGB packs the value as red + green×256 + blue×65536, the
                        ' layout Excel's Font.Color expects.
                        If koloni = 34 Then
                            worksheet.Cells(red, koloni + 2).font.color = RGB(22, 54, 92)
                        ElseIf koloni = 35 Then
                            worksheet.Cells(red, koloni + 2).font.color = RGB(96, 73, 112)
                        ElseIf koloni = 36 Then
                            worksheet.Cells(red, koloni + 2).font.color = RGB(0, 176, 240)
                        ElseIf koloni = 37 Then
                            worksheet.Cells(red, koloni + 2).font.color = RGB(0, 112, 192)
                        ElseIf koloni = 38 Then
                            worksheet.Cells(red, koloni + 2).font.color = RGB(0, 176, 80)
                        ElseIf koloni = 39 Then
                            worksheet.Cells(red, koloni + 2).font.color = RGB(218, 150, 148)
                        ElseIf koloni = 40 Then
                            worksheet.Cells(red, koloni + 2).font.color = RGB(255, 0, 0)
                        ElseIf koloni = 41 Then
                            worksheet.Cells(red, koloni + 2).font.color = RGB(247, 150, 70)
                        ElseIf koloni = 42 Then
                            worksheet.Cells(red, koloni + 2).font.color = RGB(128, 128, 128)
                        End If

                        koloni = koloni + 1
                    Loop

                    ' Each record moves to the next sheet row and increments the running number
                    ' shown in column 1.
                    red = red + 1
                    RedenBroj = RedenBroj + 1

                End While

            End If

            vrska.Close()
            ' The file name is the month then the year from the text boxes, e.g. "PrirezoMesecen
            ' 032024.xlsx" for 03/2024.
            workbook.SaveAs(FldDlg.SelectedPath & "\PrirezoMesecen " & txtMesec.Text & txtGodina.Text & ".xlsx")
            ' The workbook is closed before Excel is told to quit.
            workbook.Close()

            APP.Quit()
            Threading.Thread.CurrentThread.CurrentCulture = Kultura

        End If


    End Sub

    ''' <summary>
    ''' Key and sector ranges shared by the filter methods. They are filled by
    ''' PoponiPodatociKorisnik and PopolniPodatociLokacija, and read by PopolniSqlSelekcija and
    ''' DodadiMesec.
    ''' </summary>
    Dim BarajKorisnikOd As Integer = 0
    Dim BarajKorisnikDo As Integer = 0
    Dim BarajLokacijaOd As Integer = 0
    Dim BarajLokacijaDo As Integer = 0
    Dim Report As String
    Dim Tabela As String
    Dim PrintSQL As String

    ''' <summary>
    ''' Excel objects held at form level but created, used and closed only within btnEksel_Click.
    ''' </summary>
    Dim APP As Microsoft.Office.Interop.Excel.Application
    Dim worksheet As Microsoft.Office.Interop.Excel.Worksheet
    Dim workbook As Microsoft.Office.Interop.Excel.Workbook

    Private Sub btnIzlezi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlezi.Click
        Close()
    End Sub

    Private Sub gridBaza_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridBaza.CellContentClick

    End Sub

    Private Sub gridBaza_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridBaza.DoubleClick

        ' Month and year are copied as text before the row check, so txtMesec is passed padded
        ' only if it has already lost focus.
        EdinecenDataMesec = txtMesec.Text
        EdinecenDataGodina = txtGodina.Text
        ' An empty grid has no current row, so a double-click there opens nothing.
        If gridBaza.CurrentRow Is Nothing Then Exit Sub
        EdinecenDosie = gridBaza.CurrentRow.Cells(0).Value.ToString
        EdinecenIme = gridBaza.CurrentRow.Cells(1).Value.ToString & " " & gridBaza.CurrentRow.Cells(2).Value.ToString

        ' An open review is closed first, so each double-click opens a new frmEdinecen for the
        ' chosen employee and month.
        My.Forms.frmEdinecen.Close()
        With My.Forms.frmEdinecen
            ' The review form opens as an MDI child of frmGlavna in normal window state.
            .MdiParent = My.Forms.frmGlavna
            .WindowState = FormWindowState.Normal
            .Show()
        End With

    End Sub

    ''' <summary>
    ''' Turns autocomplete off while the drop-down list is open and back to Suggest once it is
    ''' closed, so suggestions appear only while typing with the list shut. The check avoids
    ''' resetting the mode when it is already Suggest.
    ''' </summary>
    Private Sub cmbVraboten_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVraboten.TextChanged
        If Me.cmbVraboten.DroppedDown = True Then
            Me.cmbVraboten.AutoCompleteMode = AutoCompleteMode.None
        Else
            If Not Me.cmbVraboten.AutoCompleteMode = AutoCompleteMode.Suggest Then
                Me.cmbVraboten.AutoCompleteMode = AutoCompleteMode.Suggest
            End If
        End If
    End Sub

    Private Sub btnPregled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPregled.Click

    End Sub
End Class
