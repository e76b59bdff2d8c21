''' <summary>
''' Checks the weekly plan form opened from the main menu. Each test starts from the seed rows plus
''' one employee and a logged-in administrator, and opens the form through OpenPlan. It then
''' confirms an employee, picked either from the combo or from the lookup form, and checks the key
''' offered next. A confirmed employee enables the activity group, while confirming none raises a
''' single message and leaves the group disabled.
''' </summary>
Public Class PlanTests
    Implements IDisposable

    Public Sub New()
        Db.Reset()
        Db.AddEmployee(2, "Ана", "Петрова")
        StartAndLogIn()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>
    ''' The form is captured inside Run because default instances are per thread.
    ''' </summary>
    Private Function OpenPlan() As frmNedelenPlan
        Dim plan As frmNedelenPlan = Nothing
        Run(Sub()
                Forms.frmGlavna.VnesNaPLanToolStripMenuItem.PerformClick()
                plan = Forms.frmNedelenPlan
            End Sub)
        Return plan
    End Function

    <Fact>
    Public Sub MenuOpensPlanAndConfirmedEmployeeGetsFirstNumber()
        Dim plan = OpenPlan()
        Run(Sub()
                Assert.True(plan.Visible)
                Assert.Same(Forms.frmGlavna, plan.MdiParent)
                Assert.Equal(2, plan.cmbVraboten.Items.Count)
                Assert.True(plan.cmbProekt.Items.Count > 0)
                Assert.True(plan.cmbAktivnost.Items.Count > 0)
                plan.cmbVraboten.SelectedValue = 2
                plan.btnPotvrda.PerformClick()
                Assert.True(plan.gbAktivnost.Enabled)
                Assert.Equal("1", plan.txtKluc.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub EmployeeFromLookupGetsNumberAfterLastEntry()
        ' Employee 2 already has an entry with key 3, and no lower keys exist. The expected 4 is
        ' one past the highest key, whereas counting the rows would give 2.
        Db.AddEntry(2, Now.Date, 3, "08:00", "10:00")
        Dim plan = OpenPlan()
        Run(Sub()
                plan.btnVraboten.PerformClick()
                Dim lookup = Forms.frmPrikazSifrarnik
                Assert.Equal(2, CInt(lookup.gridBaza.Rows(0).Cells(0).Value))
                ' The current cell marks the row that btnOdberi copies back into the plan's combo.
                lookup.gridBaza.CurrentCell = lookup.gridBaza.Rows(0).Cells(0)
                lookup.btnOdberi.PerformClick()
                Assert.Equal(2, CInt(plan.cmbVraboten.SelectedValue))
                plan.btnPotvrda.PerformClick()
                Assert.Equal("4", plan.txtKluc.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub NoEmployeeIsRefused()
        Dim plan = OpenPlan()
        Dim messages = Answering(Sub()
                                     plan.cmbVraboten.SelectedIndex = -1
                                     plan.btnPotvrda.PerformClick()
                                 End Sub)
        Assert.Equal({"Одберете вработен"}, messages)
        Run(Sub() Assert.False(plan.gbAktivnost.Enabled))
    End Sub
End Class
