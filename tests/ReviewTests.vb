''' <summary>
''' Builds a month of entries for two employees, then drives the monthly, individual, periodic and
''' activity reviews. The monthly refresh writes per-day rows to the monthly table, and a
''' double-click opens one employee's individual review, which prints and mails its days and
''' periods. Month holds the first day of the previous month, so that month differs from today,
''' where one extra entry lies. OpenMonthly and OpenIndividual chain the menu click, the month entry
''' and the double-click, so tests start from an opened review.
''' </summary>
Public Class ReviewTests
    Implements IDisposable

    ' The first of last month: the reviews are run for a month other than the current one.
    Private ReadOnly Month As Date = New Date(Now.Year, Now.Month, 1).AddMonths(-1)

    Public Sub New()
        Db.Reset()
        Db.AddEmployee(2, "Ана", "Петрова")
        Db.AddEmployee(3, "Иван", "Иванов")
        Db.Execute("INSERT INTO dProekti (proKluc, proSifra, proIme, proStatus) VALUES (1, N'P-1', N'Мост', 1)")
        ' Employee 2 works 4:15 and 3:45 of project time on day 3, with a 30-minute activity 2000
        ' entry between them, 8:30 in all.
        Db.AddEntry(2, Month.AddDays(2), 1, "08:00", "12:15", project:=1)
        Db.AddEntry(2, Month.AddDays(2), 2, "12:15", "12:45", activity:=2000, project:=1)
        Db.AddEntry(2, Month.AddDays(2), 3, "12:45", "16:30", project:=1)
        ' Activity 5100 fills day 4 of employee 2, and activity 5200 fills day 5 of employee 3.
        Db.AddEntry(2, Month.AddDays(3), 1, "08:00", "16:00", activity:=5100)
        Db.AddEntry(3, Month.AddDays(4), 1, "08:00", "16:00", activity:=5200)
        ' Today's entry is the only one outside the reviewed month.
        Db.AddEntry(2, Now.Date, 1, "08:00", "09:00", project:=1)
        StartAndLogIn()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    Private Function OpenMonthly() As frmMesecenPregled
        Dim monthly As frmMesecenPregled = Nothing
        Run(Sub()
                Forms.frmGlavna.PregledMesecen.PerformClick()
                monthly = Forms.frmMesecenPregled
                monthly.txtMesec.Text = CStr(Month.Month)
                monthly.txtGodina.Text = CStr(Month.Year)
                ' The month box's lost-focus handler is run by hand before the refresh.
                Raise(monthly.txtMesec, "OnLostFocus")
                monthly.btnObnovi.PerformClick()
            End Sub)
        Return monthly
    End Function

    ' The monthly review's double-click on the employee's row, which opens frmEdinecen for that month.
    Private Function OpenIndividual(ByVal employee As Integer) As frmEdinecen
        Dim monthly = OpenMonthly()
        Dim individual As frmEdinecen = Nothing
        Run(Sub()
                Dim row = monthly.gridBaza.Rows.Cast(Of DataGridViewRow)().First(Function(r) CInt(r.Cells(0).Value.ToString()) = employee)
                monthly.gridBaza.CurrentCell = row.Cells(0)
                ' The double-click acts on the current row, so the employee's row is made current
                ' first.
                Raise(monthly.gridBaza, "OnDoubleClick")
                individual = Forms.frmEdinecen
            End Sub)
        Return individual
    End Function

    <Fact>
    Public Sub MonthlyRefreshBuildsTheMonthFromEntries()
        Dim monthly = OpenMonthly()
        ' The expected working hours are 8 for each weekday of the month; a month with 22 weekdays
        ' gives 176.
        Dim workdays = Enumerable.Range(0, Date.DaysInMonth(Month.Year, Month.Month)).Select(Function(d) Month.AddDays(d)).Count(Function(d) d.DayOfWeek <> DayOfWeek.Saturday AndAlso d.DayOfWeek <> DayOfWeek.Sunday)
        Run(Sub()
                Assert.Equal(CStr(workdays * 8), monthly.txtRabCasovi.Text)
                Assert.Equal(4, monthly.gridBaza.Rows.Count)
            End Sub)
        Dim ana = Db.Query("SELECT mesDen3, mesDen4, mesVkupno, mesPauza, mesRR, mesGO, mesBol FROM dMesecna WHERE mesKluc = 2 AND mesMesec = " & Month.Month & " AND mesGodina = " & Month.Year).Rows(0)
        ' For employee 2, day 3 holds 8:00 of work with the 30-minute pause kept apart, and day 4
        ' holds 8:00. The total 16:00 adds both days, regular work is 8:00, and there is one day
        ' of activity 5100 and none of 5200.
        Assert.Equal({"08:00", "08:00", "16:00", "00:30", "08:00", "1", "0"}, ana.ItemArray.Select(Function(v) v.ToString()))
        Dim ivan = Db.Query("SELECT mesDen5, mesBol FROM dMesecna WHERE mesKluc = 3 AND mesMesec = " & Month.Month).Rows(0)
        ' Employee 3's day 5 holds 8:00 and counts one day of activity 5200.
        Assert.Equal({"08:00", "1"}, ivan.ItemArray.Select(Function(v) v.ToString()))

        Run(Sub()
                monthly.cmbVraboten.SelectedValue = 3
                monthly.btnPrikazi.PerformClick()
                ' Filtered to employee 3, the row shows the key, the first name and 8:00 in column
                ' 7.
                Assert.Equal({"3|Иван|08:00"}, Cells(monthly.gridBaza, 0, 1, 7))

                ' A double-click on a month with no rows opens nothing.
                monthly.txtGodina.Text = "2000"
                monthly.btnPrikazi.PerformClick()
                Raise(monthly.gridBaza, "OnDoubleClick")
                Assert.DoesNotContain(Forms.frmGlavna.MdiChildren, Function(f) TypeOf f Is frmEdinecen)
            End Sub)
    End Sub

    <Fact>
    Public Sub IndividualShowsTheChosenMonthWithItsSummaries()
        Dim individual = OpenIndividual(2)
        Run(Sub()
                ' Employee 2 worked on two days of the month, day 3 first.
                Assert.Equal(2, individual.gridBaza.Rows.Count)
                Assert.Equal(Month.AddDays(2), CDate(individual.gridBaza.Rows(0).Cells(1).Value.ToString()))
                individual.gridBaza.CurrentCell = individual.gridBaza.Rows(0).Cells(1)
                ' Choosing day 3 lists its three entries.
                Assert.Equal(3, individual.gridBaza1.Rows.Count)
                ' The project totals are 8:00 with no project (shown as 0), from day 4, and 8:30
                ' for P-1, which includes the 30-minute entry.
                Assert.Equal({"0|1|08:00", "P-1|1|08:30"}, Cells(individual.gridProekti, 1, 2, 3).OrderBy(Function(p) p))

                ' In month mode the picker shows the opened month; another month chosen there is shown.
                Assert.Equal(Month, individual.txtDataOd.Value.Date)
                individual.txtDataOd.Value = Now.Date
                individual.btnPrikazi.PerformClick()
                ' Only today's entry of employee 2 falls in the current month.
                Assert.Equal({CStr(Now.Date)}, Cells(individual.gridBaza, 1))
            End Sub)

        ' A second double-click, with the review open, opens it for the other employee.
        Dim second = OpenIndividual(3)
        Run(Sub()
                ' The second individual review heads with employee 3's key and name and lists only
                ' day 5.
                Assert.Equal("3 Иван Иванов", second.Label1.Text)
                Assert.Equal({CStr(Month.AddDays(4))}, Cells(second.gridBaza, 1))
            End Sub)
    End Sub

    ''' <summary>
    ''' Clicks a print button and returns the report file shown in the viewer with its row count, so
    ''' each report is checked by name and size.
    ''' </summary>
    Private Shared Function Printed(ByVal print As Button) As String
        print.PerformClick()
        Dim viewer = Forms.frmPreglediCr.CrystalReportViewer1
        Return viewer.lblReport.Text & " " & viewer.gridRows.Rows.Count
    End Function

    <Fact>
    Public Sub IndividualPrintsDayPeriodsAndSummaries()
        Dim individual = OpenIndividual(2)
        Run(Sub()
                individual.gridBaza.CurrentCell = individual.gridBaza.Rows(0).Cells(1)
                ' The day report has the three entries of day 3, and the monthly one has the four
                ' entries of the month.
                Assert.Equal("crPregledDneven.rpt 3", Printed(individual.btnPregledZbiren))
                Assert.Equal("crPregledMes.rpt 4", Printed(individual.btnPeriodicen))
                ' There are two project rows (P-1 and none) and three activity rows (1000, 2000
                ' and 5100).
                Assert.Equal("crPregledProektiZbiren.rpt 2", Printed(individual.btnZbirenProekti))
                Assert.Equal("crPregledAktivnostiZbiren.rpt 3", Printed(individual.btnZbirenAktivnosti))

                individual.cmbPeriod.SelectedIndex = 0
                individual.txtDataOd.Value = Month.AddDays(2)
                ' Period index 0 spans seven days, so a start on day 3 puts the end on day 9.
                Assert.Equal(Month.AddDays(8), individual.txtDataDo.Value.Date)
                individual.btnPrikazi.PerformClick()
                ' The week of day 3 to day 9 holds the same four entries as the month.
                Assert.Equal("crPregledNedelen.rpt 4", Printed(individual.btnPeriodicen))

                ' A free period after a week that ended before it lists the days of the chosen range.
                individual.txtDataOd.Value = Month.AddDays(-7)
                individual.cmbPeriod.SelectedIndex = 2
                individual.txtDataOd.Value = Month.AddDays(3)
                individual.txtDataDo.Value = Month.AddDays(4)
                individual.btnPrikazi.PerformClick()
                ' The range of days 4 and 5 holds only day 4 for employee 2, because day 5 belongs
                ' to employee 3.
                Assert.Equal({CStr(Month.AddDays(3))}, Cells(individual.gridBaza, 1))
                Assert.Equal("crPregledPeriodicen.rpt 1", Printed(individual.btnPeriodicen))
            End Sub)
    End Sub

    <Fact>
    Public Sub DayAndPeriodAreMailedToTheTypedAddress()
        Dim individual = OpenIndividual(2)
        ' Mails already received by earlier tests are counted first so they can be skipped.
        Dim before = Mail.Received().Count
        Dim day = Month.AddDays(2)
        Dim asked = Answering(Sub()
                                  individual.gridBaza.CurrentCell = individual.gridBaza.Rows(0).Cells(1)
                                  individual.btnEmail.PerformClick()
                              End Sub, input:="sef@example.com")
        ' An empty answer for the period mail keeps the address typed before, which the prompt
        ' offers again as its input.
        asked.AddRange(Answering(Sub() individual.btnEmailPeriod.PerformClick(), input:=""))
        Assert.Equal("input: sef@example.com", asked.Last())

        Dim sent = Mail.Received().Skip(before).ToList()
        Assert.Equal(2, sent.Count)
        ' The day mail's subject is DNIZ_ with the day as dd.MM.yyyy and the employee's name; its
        ' first line lists entry 1 with its 4:15.
        Assert.Equal({"sef@example.com", "DNIZ_" & day.ToString("dd.MM.yyyy") & " Ана Петрова"}, sent(0).Take(2))
        Assert.StartsWith("Дневен извештај за: " & day.ToString("dd.MM.yyyy") & " Ана Петрова" & vbCrLf & vbCrLf & "1. од: 08:00 до: 12:15 проект: P-1 активност:  Редовна работа час: 04:15", sent(0)(2))
        ' The first entry's description follows its line before entry 2 begins.
        Assert.Contains("opis" & vbCrLf & "2. од: 12:15", sent(0)(2))
        Assert.Contains("3. од: 12:45 до: 16:30", sent(0)(2))
        Assert.Equal("sef@example.com", sent(1)(0))
        Assert.StartsWith("Периодичен извештај од: ", sent(1)(1))
        ' The period mail has a section for each worked day, days 3 and 4.
        Assert.Contains("Дневен извештај за ден: " & day.ToString("dd.MM.yyyy"), sent(1)(2))
        Assert.Contains("Дневен извештај за ден: " & day.AddDays(1).ToString("dd.MM.yyyy"), sent(1)(2))

        ' A period with no worked days is mailed too; it has no day to mail.
        Answering(Sub()
                      individual.cmbPeriod.SelectedIndex = 2
                      individual.txtDataOd.Value = Month.AddDays(10)
                      individual.txtDataDo.Value = Month.AddDays(12)
                      individual.btnPrikazi.PerformClick()
                      Assert.Empty(Cells(individual.gridBaza))
                      individual.btnEmail.PerformClick()
                      individual.btnEmailPeriod.PerformClick()
                  End Sub, input:="")
        ' Only the period mail goes out for the empty range, bringing the count to three.
        Assert.Equal(3, Mail.Received().Skip(before).Count())
    End Sub

    <Fact>
    Public Sub PeriodicReviewFiltersSortsCountsAndShowsEntries()
        ' An entry a year earlier, for employee 3, lies outside the reviewed period.
        Db.AddEntry(3, Month.AddYears(-1).AddDays(4), 1, "08:00", "16:00", activity:=5300)
        ' The column of entries counts them, whatever their numbers.
        Db.Execute("UPDATE dRabVreme SET vreKluc = 2 WHERE vreDosie = 3")
        Run(Sub()
                Forms.frmGlavna.ПериодиченПрегледToolStripMenuItem.PerformClick()
                Dim review = Forms.frmPeriodicenPregled
                review.cmbPeriod.SelectedIndex = 3
                review.txtDataOd.Value = Month.AddDays(10)
                review.btnPrikazi.PerformClick()
                Dim d = Function(n As Integer) CStr(Month.AddDays(n))
                ' Rows run newest first, with date, employee, time and entry count; day 3 shows
                ' 8:00 from three entries, without the pause.
                Assert.Equal({d(4) & "|3|8 часови и 0 минути|1", d(3) & "|2|8 часови и 0 минути|1", d(2) & "|2|8 часови и 0 минути|3"}, Cells(review.gridBaza, 1, 2, 4, 5))
                ' The footer counts two employees, four activities, two projects (P-1 and none)
                ' and 24:30, which is the three 8:00 days plus the 30-minute pause.
                Assert.Equal({"Број на вработени: 2", "Број на активности: 4", "Број на проекти: 2", "Вкупно изработени: 24 часови и 30 минути"},
                             {review.lblVraboteni.Text, review.lblAktivnosti.Text, review.lblProekti.Text, review.lblvreme.Text})

                review.rbVraboten.Checked = True
                review.btnPrikazi.PerformClick()
                ' Sorting by employee puts employee 3 first by default and employee 2 first when
                ' ascending.
                Assert.Equal("3", Cells(review.gridBaza, 2).First())
                review.rbAsc.Checked = True
                review.btnPrikazi.PerformClick()
                Assert.Equal("2", Cells(review.gridBaza, 2).First())

                review.cmbAktivnost.SelectedValue = 5100
                review.btnPrikazi.PerformClick()
                ' Activity 5100 leaves only day 4.
                Assert.Equal({d(3)}, Cells(review.gridBaza, 1))
                review.cmbAktivnost.SelectedValue = 0

                ' The end chosen first stays when the start is chosen after it.
                review.cmbPeriod.SelectedIndex = 4
                review.txtDataDo.Value = Month.AddDays(3)
                review.txtDataOd.Value = Month.AddDays(2)
                review.cmbVraboten.SelectedValue = 2
                review.btnPrikazi.PerformClick()
                Assert.Equal({d(2), d(3)}, Cells(review.gridBaza, 1).OrderBy(Function(x) CDate(x)))
                review.gridBaza.CurrentCell = review.gridBaza.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(1).Value.ToString() = d(2)).Cells(1)
                ' Day 3's entries 1 to 3 show 4:15, 0:30 and 3:45 as hours and minutes, padded to
                ' two digits for comparing.
                Assert.Equal({"1|04|15", "2|00|30", "3|03|45"}, Cells(review.gridBaza1, 0, 10, 11).Select(Function(x) String.Join("|", x.Split("|"c).Select(Function(v, i) If(i = 0, v, CInt(v).ToString("00"))))))
            End Sub)
    End Sub

    <Fact>
    Public Sub ActivityReviewListsActivitiesAndDrillsDown()
        Db.AddEntry(3, Month.AddYears(-1).AddDays(4), 1, "08:00", "16:00", activity:=5300)
        Run(Sub()
                Forms.frmGlavna.НеделенПрегледToolStripMenuItem.PerformClick()
                Dim review = Forms.frmPregledAktivnosti
                review.cmbPeriod.SelectedIndex = 3
                review.txtDataOd.Value = Month.AddDays(10)
                review.btnPrikazi.PerformClick()
                ' Regular work 1000 sums 4:15 and 3:45 to 8:00, while the pause 2000 is 0:30.
                Assert.Equal({"1000|Редовна работа|1|1|8 часови и 0 минути", "2000|Пауза|1|1|0 часови и 30 минути", "5100|Годишен одмор|1|1|8 часови и 0 минути", "5200|Боледување|1|1|8 часови и 0 минути"},
                             Cells(review.gridBaza, 1, 2, 3, 4, 5).OrderBy(Function(x) x))
                review.gridBaza.CurrentCell = review.gridBaza.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(1).Value.ToString() = "1000").Cells(1)
                ' Only employee 2 did activity 1000.
                Assert.Equal({"2|Ана Петрова"}, Cells(review.gridBaza1, 1, 2))
                review.gridBaza1.CurrentCell = review.gridBaza1.Rows(0).Cells(0)
                ' Employee 2's activity 1000 entries are numbers 1 and 3, because number 2 is the
                ' pause.
                Assert.Equal({"1", "3"}, Cells(review.GridBaza2, 0))

                ' In a free range the end chosen first stays when the start is chosen after it.
                review.cmbPeriod.SelectedIndex = 4
                review.txtDataDo.Value = Month.AddDays(3)
                review.txtDataOd.Value = Month.AddDays(2)
                review.btnPrikazi.PerformClick()
                ' Days 3 and 4 hold 1000, 2000 and 5100; 5200, on day 5, is left out.
                Assert.Equal({"1000", "2000", "5100"}, Cells(review.gridBaza, 1).OrderBy(Function(x) x))
            End Sub)
    End Sub
End Class
