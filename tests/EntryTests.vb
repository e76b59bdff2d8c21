''' <summary>
''' Drives the working-time entry form through its buttons on the UI thread. Each test starts from
''' the seed rows plus one employee and one project, with an administrator logged in. It then checks
''' both the form's grid and the dRabVreme rows the form writes. OpenEntry gives the test the form
''' instance. Enter is called only after btnPotvrda has confirmed an employee. Dispose closes every
''' window so the next test opens fresh forms.
''' </summary>
Public Class EntryTests
    Implements IDisposable

    ''' <summary>
    ''' Reset must come first because it deletes users above key 1 and projects above key 0. Without
    ''' it, the employee and project inserted here could collide with rows left by an earlier test.
    ''' </summary>
    Public Sub New()
        Db.Reset()
        Db.AddEmployee(2, "Ана", "Петрова")
        ' Project 1 must exist before login opens the form, because Enter selects cmbProekt value
        ' 1.
        Db.Execute("INSERT INTO dProekti (proKluc, proSifra, proIme, proStatus) VALUES (1, N'P-1', N'Мост', 1)")
        StartAndLogIn()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>
    ''' The instance is taken inside Run because default form instances are per thread. Outside Run,
    ''' Forms would hand back a different, unopened form.
    ''' </summary>
    Private Function OpenEntry() As frmRabotnoVreme
        Dim entry As frmRabotnoVreme = Nothing
        Run(Sub()
                Forms.frmGlavna.MeniGoreVnesrabotnoVreme.PerformClick()
                entry = Forms.frmRabotnoVreme
            End Sub)
        Return entry
    End Function

    Private Sub Enter(ByVal entry As frmRabotnoVreme, ByVal fromTime As String, ByVal toTime As String)
        ' Only the time of day comes from the strings and the date is always today. This is why
        ' the saved vreData is compared with Now.Date.
        entry.txtOd.Value = Now.Date + TimeSpan.Parse(fromTime)
        entry.txtDo.Value = Now.Date + TimeSpan.Parse(toTime)
        entry.cmbProekt.SelectedValue = 1
        ' Activity 1000 and location 1 both survive Reset, so these selections stay valid in every
        ' test.
        entry.cmbAktivnost.SelectedValue = 1000
        entry.cmbLokacija.SelectedValue = 1
        entry.txtOpis.Text = "Работа " & fromTime
        entry.btnVnesi.PerformClick()
    End Sub

    <Fact>
    Public Sub TwoEntriesAreNumberedShownAndReviewed()
        Dim entry = OpenEntry()
        Run(Sub()
                entry.cmbVraboten.SelectedValue = 2
                entry.btnPotvrda.PerformClick()
                ' An employee with no entries yet is offered key 1.
                Assert.Equal("1", entry.txtKluc.Text)
                Enter(entry, "08:00", "12:30")
                Enter(entry, "13:00", "15:45")
                ' The two entries took keys 1 and 2, so the next one offered is 3.
                Assert.Equal("3", entry.txtKluc.Text)
                Assert.Equal(2, entry.gridBaza.Rows.Count)
                ' Columns 0, 10 and 11 hold the key, hours and minutes. For example, 08:00 to
                ' 12:30 is 270 minutes, which gives 4 and 30, and 13:00 to 15:45 is 165 minutes,
                ' which gives 2 and 45.
                Assert.Equal({1, 4, 30}, {0, 10, 11}.Select(Function(c) CInt(entry.gridBaza.Rows(0).Cells(c).Value)))
                Assert.Equal({2, 2, 45}, {0, 10, 11}.Select(Function(c) CInt(entry.gridBaza.Rows(1).Cells(c).Value)))
            End Sub)
        Dim rows = Db.Query("SELECT vreKluc, vreData, vreOdobreno, vreLokacija FROM dRabVreme WHERE vreDosie = 2 ORDER BY vreKluc")
        Assert.Equal(2, rows.Rows.Count)
        Assert.Equal(Now.Date, CDate(rows.Rows(1)("vreData")))
        ' A freshly entered row is stored with vreOdobreno 0.
        Assert.Equal(0, CInt(rows.Rows(1)("vreOdobreno")))

        Run(Sub()
                Forms.frmGlavna.ПериодиченПрегледToolStripMenuItem.PerformClick()
                Dim review = Forms.frmPeriodicenPregled
                review.btnPrikazi.PerformClick()
                ' Both entries of the one employee show up as a single review row.
                Assert.Equal(1, review.gridBaza.Rows.Count)
                Assert.Equal("Ана Петрова", review.gridBaza.Rows(0).Cells(3).Value.ToString())
                ' The total is 270 + 165 = 435 minutes, shown as 7 hours and 15 minutes.
                Assert.Equal("7 часови и 15 минути", review.gridBaza.Rows(0).Cells(4).Value.ToString())
            End Sub)
    End Sub

    <Fact>
    Public Sub EntryWithoutEmployeeIsRefused()
        Dim entry = OpenEntry()
        ' The two clicks together must raise exactly one message, and no row may reach dRabVreme.
        Dim messages = Answering(Sub()
                                     ' Index -1 clears whatever employee the form preselected.
                                     entry.cmbVraboten.SelectedIndex = -1
                                     entry.btnPotvrda.PerformClick()
                                     entry.btnVnesi.PerformClick()
                                 End Sub)
        Assert.Equal({"Одберете вработен"}, messages)
        Run(Sub() Assert.False(entry.gbAktivnost.Enabled))
        Assert.Equal(0, Db.Query("SELECT vreKluc FROM dRabVreme").Rows.Count)
    End Sub
End Class
