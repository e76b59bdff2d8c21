''' <summary>
''' Checks that printing sends the right report file and row set to the report viewer form. The four
''' register forms are reached by name through reflection and printed both as listed and after a
''' search. The periodic and activity reviews are printed after their displays. Setup adds two
''' employees, two projects and a second location, so each register lists more than one row and a
''' search can narrow it to one. Printed and Viewer read lblReport and gridRows of frmPreglediCr's
''' viewer.
''' </summary>
Public Class PrintTests
    Implements IDisposable

    Public Sub New()
        Db.Reset()
        Db.AddEmployee(2, "Ана", "Петрова")
        Db.AddEmployee(3, "Иван", "Иванов")
        Db.Execute("INSERT INTO dProekti (proKluc, proSifra, proIme, proStatus) VALUES (1, N'P-1', N'Мост', 1); " &
                   "INSERT INTO dProekti (proKluc, proSifra, proIme, proStatus) VALUES (2, N'P-2', N'Пат', 1); " &
                   "INSERT INTO dLokacii (lokKluc, lokIme, lokStatus) VALUES (2, N'Скопје', 1)")
        StartAndLogIn()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ' Rows the viewer of frmPreglediCr shows after the register's print button.
    Private Shared Function Printed(ByVal register As Object, ByVal report As String) As Integer
        ' Printed is called only inside Run, so the button and the viewer are on the UI thread.
        CType(Member(register, "btnPecati"), Button).PerformClick()
        Dim viewer = Forms.frmPreglediCr.CrystalReportViewer1
        Assert.Equal(report, viewer.lblReport.Text)
        Return viewer.gridRows.Rows.Count
    End Function

    ''' <summary>
    ''' Each row gives the menu item, form, report, listed row count, search column index and search
    ''' text. The search text must match exactly one row.
    ''' </summary>
    <Theory>
    <InlineData("MeniGoreAdmin", "frmVraboteni", "crVraboteni.rpt", 3, 1, "Ан")>
    <InlineData("MeniGoreAdminAktivnosti", "frmAktivnosti", "crAktivnosti.rpt", 7, 1, "Пра")>
    <InlineData("MeniGoreAdminProekti", "frmProekti", "crProekti.rpt", 2, 1, "Мо")>
    <InlineData("MeniGoreAdminLokacii", "frmLokacii", "crLokacii.rpt", 2, 1, "Ско")>
    Public Sub RegisterPrintsItsListAndItsSearch(ByVal menu As String, ByVal form As String, ByVal report As String, ByVal listed As Integer, ByVal searchBy As Integer, ByVal text As String)
        Run(Sub()
                CType(Member(Forms.frmGlavna, menu), ToolStripMenuItem).PerformClick()
                ' Member is used because the forms' controls are Friend and late binding does not
                ' reach them.
                Dim register As Object = Member(Forms, form)
                Dim grid = CType(Member(register, "gridBaza"), DataGridView)
                Assert.Equal(listed, grid.Rows.Count)
                Assert.Equal(listed, Printed(register, report))

                CType(Member(register, "cmbBaraj"), ComboBox).SelectedIndex = searchBy
                CType(Member(register, "txtBaraj"), TextBox).Text = text
                CType(Member(register, "btnBaraj"), Button).PerformClick()
                Assert.Equal(1, grid.Rows.Count)
                ' The print follows the filtered grid, not the full register.
                Assert.Equal(1, Printed(register, report))
            End Sub)
    End Sub

    Private Shared Function Viewer() As CrystalDecisions.Windows.Forms.CrystalReportViewer
        Return Forms.frmPreglediCr.CrystalReportViewer1
    End Function

    <Fact>
    Public Sub PeriodicReviewPrintsTheSelectedDayAndTheWeek()
        ' Employee 2 has two entries today, on projects 1 and 2. Employee 3 has one entry
        ' tomorrow.
        Db.AddEntry(2, Now.Date, 1, "08:00", "12:00", project:=1)
        Db.AddEntry(2, Now.Date, 2, "12:30", "16:00", project:=2)
        Db.AddEntry(3, Now.Date.AddDays(1), 1, "08:00", "10:00", project:=1)
        Run(Sub()
                Forms.frmGlavna.ПериодиченПрегледToolStripMenuItem.PerformClick()
                Dim review = Forms.frmPeriodicenPregled
                review.btnPrikazi.PerformClick()
                review.btnPregledEdinecen.PerformClick()
                Assert.Equal("crPregledNedelen.rpt", Viewer().lblReport.Text)
                ' The first display prints the weekly report with all three entries.
                Assert.Equal(3, Viewer().gridRows.Rows.Count)

                ' Period index 1 gives the daily view. The selected first row's day is then
                ' printed and yields two rows.
                review.cmbPeriod.SelectedIndex = 1
                review.btnPrikazi.PerformClick()
                review.gridBaza.CurrentCell = review.gridBaza.Rows(0).Cells(1)
                review.btnPregledEdinecen.PerformClick()
                Assert.Equal("crPregledDneven.rpt", Viewer().lblReport.Text)
                Assert.Equal(2, Viewer().gridRows.Rows.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub ActivityReviewPrintsItsSummary()
        ' The four hours fall under activity 1000 and the half hour under activity 2000.
        Db.AddEntry(2, Now.Date, 1, "08:00", "12:00", activity:=1000)
        Db.AddEntry(2, Now.Date, 2, "12:00", "12:30", activity:=2000)
        Run(Sub()
                Forms.frmGlavna.НеделенПрегледToolStripMenuItem.PerformClick()
                Dim review = Forms.frmPregledAktivnosti
                ' Before any display the summary prints with nothing in it.
                review.btnPregledZbiren.PerformClick()
                Assert.Equal("crPregledAktivnostiZbiren.rpt", Viewer().lblReport.Text)
                Assert.Equal(0, Viewer().gridRows.Rows.Count)
                review.btnPrikazi.PerformClick()
                Assert.Equal(2, review.gridBaza.Rows.Count)
                review.btnPregledZbiren.PerformClick()
                Assert.Equal("crPregledAktivnostiZbiren.rpt", Viewer().lblReport.Text)
                ' After the display, the summary prints the two grid rows.
                Assert.Equal(2, Viewer().gridRows.Rows.Count)
            End Sub)
    End Sub
End Class
