''' <summary>
''' Builds two employees, two projects and five timed entries, then drives the project review from
''' the main menu. It shows the default period, checks the per-project totals, drills from a project
''' to its entries and from an entry to its hours and minutes, and prints the summary report. Each
''' test gets its data and a logged-in program from the constructor, and Dispose closes everything
''' afterwards.
''' </summary>
Public Class ProjectReviewTests
    Implements IDisposable

    Public Sub New()
        Db.Reset()
        Db.AddEmployee(2, "Ана", "Петрова")
        Db.AddEmployee(3, "Иван", "Иванов")
        Db.Execute("INSERT INTO dProekti (proKluc, proSifra, proIme, proStatus) VALUES (1, N'P-1', N'Мост', 1); " &
                   "INSERT INTO dProekti (proKluc, proSifra, proIme, proStatus) VALUES (2, N'P-2', N'Пат', 1)")
        Dim monday = Now.Date
        Db.AddEntry(2, monday, 1, "08:00", "12:30", project:=1)
        Db.AddEntry(2, monday, 2, "13:00", "14:45", project:=2)
        Db.AddEntry(3, monday.AddDays(1), 1, "08:00", "09:50", project:=1)
        Db.AddEntry(3, monday.AddDays(2), 1, "08:00", "09:30", project:=1)
        Db.AddEntry(2, monday.AddDays(9), 1, "08:00", "16:00", project:=1)
        StartAndLogIn()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub WeekListsProjectsDrillsDownAndPrints()
        Run(Sub()
                Forms.frmGlavna.ДневенToolStripMenuItem.PerformClick()
                Dim review = Forms.frmPregledProekti
                Assert.Equal(2, review.cmbPeriod.SelectedIndex)
                review.btnPrikazi.PerformClick()

                ' P-1 adds 4:30 from employee 2 to 1:50 and 1:30 from employee 3, giving 7:50 over
                ' two employees and three entries; the entry nine days on lies outside the default
                ' period.
                Assert.Equal({"P-1|Мост|2|3|7 часови и 50 минути", "P-2|Пат|1|1|1 часови и 45 минути"}, Cells(review.gridBaza, 2, 3, 4, 5, 6))

                review.gridBaza.CurrentCell = review.gridBaza.Rows(0).Cells(2)
                Assert.Equal(3, review.gridBaza1.Rows.Count)
                Assert.Equal("Ана Петрова", review.gridBaza1.Rows(2).Cells(2).Value.ToString())

                ' Employee 2's 08:00 to 12:30 entry is the third row, so its detail splits 4:30
                ' into 4 and 30.
                review.gridBaza1.CurrentCell = review.gridBaza1.Rows(2).Cells(0)
                Assert.Equal(1, review.GridBaza2.Rows.Count)
                Assert.Equal(4, CInt(review.GridBaza2.Rows(0).Cells(10).Value))
                Assert.Equal(30, CInt(review.GridBaza2.Rows(0).Cells(11).Value))

                review.btnPregledZbiren.PerformClick()
                Dim viewer = Forms.frmPreglediCr.CrystalReportViewer1
                Assert.True(Forms.frmPreglediCr.Visible)
                Assert.Equal("crPregledProektiZbiren.rpt", viewer.lblReport.Text)
                Assert.Equal(2, viewer.gridRows.Rows.Count)
                Assert.Equal("Мост", viewer.gridRows.Rows(0).Cells("printTxt2").Value.ToString())
            End Sub)
    End Sub
End Class
