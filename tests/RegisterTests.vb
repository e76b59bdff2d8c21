''' <summary>
''' Drives the employee register and the three code registers (activities, locations, projects)
''' through search, new, change and delete, and checks each save against the database. It also
''' checks that location and business-unit grants made for a level 3 or level 2 user narrow the
''' employees that user sees in the periodic review. It checks as well that a lower level cannot
''' open the employee register. Tests that switch users close every form and call StartAndLogIn
''' again with the other account. The constructor sets up the data and logs in, and Dispose closes
''' all forms.
''' </summary>
Public Class RegisterTests
    Implements IDisposable

    Public Sub New()
        Db.Reset()
        Db.AddEmployee(2, "Ана", "Петрова")
        ' Employee 3 is placed at location 2, which the location-grant test relies on.
        Db.AddEmployee(3, "Иван", "Иванов", location:=2)
        Db.Execute("INSERT INTO dLokacii (lokKluc, lokIme, lokStatus) VALUES (2, N'Скопје', 1); " &
                   "INSERT INTO dProekti (proKluc, proSifra, proIme, proStatus) VALUES (2001, N'P-2001', N'Мост', 1)")
        StartAndLogIn()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    Private Shared Sub Choose(ByVal grid As DataGridView, ByVal first As String)
        ' Selects the first row whose first cell reads the given text; First throws when no row
        ' matches, which fails the test instead of acting on the wrong row.
        grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(0).Value.ToString() = first).Cells(0)
    End Sub

    <Fact>
    Public Sub EmployeesAreSearchedAddedChangedAndDeleted()
        ' Employee 3 is moved to a second firm, so the firm combo has to follow the selected row.
        Db.Execute("INSERT INTO dFirmi (firKluc, firIme) VALUES (2, N'Филијала'); UPDATE dKorisnici SET korFirma = 2 WHERE korKluc = 3")
        Run(Sub()
                Forms.frmGlavna.MeniGoreAdmin.PerformClick()
                Dim register = Forms.frmVraboteni
                ' The administrator row with key 1 is listed too; the rows are sorted before
                ' comparing, so only their set is checked.
                Assert.Equal({"1|Администратор Систем", "2|Ана Петрова", "3|Иван Иванов"}, Cells(register.gridBaza).OrderBy(Function(t) t))
                Choose(register.gridBaza, "3")
                Assert.Equal(2, CInt(register.cmbFirma.SelectedValue))
                ' Search mode 1 matches the first name, mode 2 the surname and shows the surname
                ' first, mode 0 the key; each narrows the grid to one row.
                For Each search In {Tuple.Create(1, "Ив", "3|Иван Иванов"), Tuple.Create(2, "Пет", "2|Петрова Ана"), Tuple.Create(0, "3", "3|Иван Иванов")}
                    register.cmbBaraj.SelectedIndex = search.Item1
                    register.txtBaraj.Text = search.Item2
                    Assert.Equal({search.Item3}, Cells(register.gridBaza))
                Next

                register.txtBaraj.Text = ""
                register.btnNov.PerformClick()
                ' With keys 1 to 3 taken, the new employee gets 4.
                Assert.Equal("4", register.txtKluc.Text)
                register.txtIme.Text = "Марко"
                register.txtPrezime.Text = "Марков"
                register.txtUserId.Text = "marko"
                register.txtLozinka.Text = "m1"
                register.txtEmail.Text = "marko@example.com"
                ' Index 3 is stored as privilege 3, and the new employee is saved active, as the
                ' query after the block shows.
                register.cmbTipKorisnik.SelectedIndex = 3
                register.btnPromeni.PerformClick()
            End Sub)
        ' The database is read outside Run, after the form work has finished.
        Assert.Equal("Марко|Марков|marko|3|1", String.Join("|", Db.Query("SELECT korIme, korPrezime, korUser, korPrivilegii, korStatus FROM dKorisnici WHERE korKluc = 4").Rows(0).ItemArray))

        Run(Sub()
                Dim register = Forms.frmVraboteni
                Choose(register.gridBaza, "4")
                Assert.Equal("Марко", register.txtIme.Text)
                ' The location-grant button is enabled for this level 3 employee.
                Assert.True(register.btnPrivLokacija.Enabled)
                register.txtEmail.Text = "m@example.com"
                register.cbPasiven.Checked = True
                register.btnPromeni.PerformClick()
            End Sub)
        Assert.Equal("m@example.com|0", String.Join("|", Db.Query("SELECT korEmail, korStatus FROM dKorisnici WHERE korKluc = 4").Rows(0).ItemArray))

        Dim asked = Answering(Sub()
                                  Choose(Forms.frmVraboteni.gridBaza, "4")
                                  Forms.frmVraboteni.btnBrisi.PerformClick()
                              End Sub, DialogResult.Yes)
        ' Exactly one question is asked, and the Yes answer lets the delete go through.
        Assert.Single(asked)
        Assert.Equal(0, Db.Query("SELECT korKluc FROM dKorisnici WHERE korKluc = 4").Rows.Count)
    End Sub

    <Fact>
    Public Sub LocationGrantNarrowsTheReviewsOfALevel3User()
        ' A level 3 account with its own login, so the review can later be opened as that user.
        Db.Execute("INSERT INTO dKorisnici (korKluc, korIme, korPrezime, korUser, korLozinka, korPrivilegii, korStatus, korFirma, korSektor) VALUES (4, N'Шеф', N'Шефов', N'sef', N'sef', 3, 1, 1, 1)")
        Run(Sub()
                Forms.frmGlavna.MeniGoreAdmin.PerformClick()
                Choose(Forms.frmVraboteni.gridBaza, "4")
                Forms.frmVraboteni.btnPrivLokacija.PerformClick()
                Dim grants = Forms.frmPrivilegijaLokacija
                grants.cmbLokacija.SelectedValue = 2
                grants.Button1.PerformClick()
                grants.cmbLokacija.SelectedValue = 1
                grants.Button1.PerformClick()
                ' Both grants are listed in the order they were added, with the location key
                ' second.
                Assert.Equal({"0|2", "1|1"}, Cells(grants.gridBaza))
                grants.gridBaza.CurrentCell = grants.gridBaza.Rows(1).Cells(0)
                ' Deleting the selected second row removes the grant for location 1 and keeps
                ' location 2.
                grants.Button2.PerformClick()
                Assert.Equal({"0|2"}, Cells(grants.gridBaza))
            End Sub)
        CloseAll()
        Db.AddEntry(2, Now.Date, 1, "08:00", "12:00")
        ' Employee 2's four hours have no location given and employee 3's two hours are at
        ' location 2, so only the latter fall inside the grant.
        Db.AddEntry(3, Now.Date, 1, "08:00", "10:00", location:=2)
        StartAndLogIn("sef", "sef")
        Run(Sub()
                Forms.frmGlavna.ПериодиченПрегледToolStripMenuItem.PerformClick()
                Dim review = Forms.frmPeriodicenPregled
                Assert.Equal({"Иван Иванов"}, review.cmbVraboten.Items.Cast(Of DataRowView)().Select(Function(r) r("ImePrezime").ToString()))
                ' The footer counts only what the grid shows.
                review.cmbVraboten.SelectedIndex = -1
                review.btnPrikazi.PerformClick()
                ' With no employee chosen the grid still holds only employee 3, and the footer
                ' reports one employee and 2 hours, not 6.
                Assert.Equal({"3"}, Cells(review.gridBaza, 2))
                Assert.Equal({"Број на вработени: 1", "Вкупно изработени: 2 часови и 0 минути"}, {review.lblVraboteni.Text, review.lblvreme.Text})
            End Sub)
    End Sub

    <Fact>
    Public Sub BusinessUnitGrantNarrowsTheReviewsOfALevel2User()
        ' Level 2 user; employee 2 is put in business unit 2, the unit granted below.
        Db.Execute("INSERT INTO dKorisnici (korKluc, korIme, korPrezime, korUser, korLozinka, korPrivilegii, korStatus, korFirma, korSektor) VALUES (4, N'Шеф', N'Шефов', N'sef', N'sef', 2, 1, 1, 1); " &
                   "INSERT INTO dDelEdinica (ediKluc, ediOpis) VALUES (2, N'Лабораторија'); UPDATE dKorisnici SET korDelEdinica = 2 WHERE korKluc = 2")
        ' Without any granted unit the user sees no one.
        CloseAll()
        StartAndLogIn("sef", "sef")
        Run(Sub()
                Forms.frmGlavna.ПериодиченПрегледToolStripMenuItem.PerformClick()
                Assert.Empty(Forms.frmPeriodicenPregled.cmbVraboten.Items)
            End Sub)
        CloseAll()
        StartAndLogIn()
        Run(Sub()
                Forms.frmGlavna.MeniGoreAdmin.PerformClick()
                Choose(Forms.frmVraboteni.gridBaza, "4")
                ' The business-unit button is enabled for this level 2 user.
                Assert.True(Forms.frmVraboteni.btnPrivDelEdinica.Enabled)
                Forms.frmVraboteni.btnPrivDelEdinica.PerformClick()
                Dim grants = Forms.frmPrivilegijaDelEdinica
                ' Delete with no grant listed does nothing.
                grants.Button2.PerformClick()
                grants.cmbDelEdinica.SelectedValue = 2
                grants.Button1.PerformClick()
                ' A single grant, for unit 2, is listed after the earlier delete found nothing to
                ' remove.
                Assert.Equal({"0|2"}, Cells(grants.gridBaza))
            End Sub)
        CloseAll()
        StartAndLogIn("sef", "sef")
        Run(Sub()
                Forms.frmGlavna.ПериодиченПрегледToolStripMenuItem.PerformClick()
                ' After the grant the user sees employee 2, the one in unit 2, and no one else.
                Assert.Equal({"Ана Петрова"}, Forms.frmPeriodicenPregled.cmbVraboten.Items.Cast(Of DataRowView)().Select(Function(r) r("ImePrezime").ToString()))
            End Sub)
    End Sub

    <Fact>
    Public Sub LevelBelow3DoesNotOpenRegisters()
        ' Employee 2's account gets a known password so the test can log in as it.
        Db.Execute("UPDATE dKorisnici SET korLozinka = N'ana' WHERE korKluc = 2")
        CloseAll()
        StartAndLogIn("user2", "ana")
        Run(Sub()
                Forms.frmGlavna.MeniGoreAdmin.PerformClick()
                ' The menu click leaves the register closed for this account.
                Assert.DoesNotContain(Forms.frmGlavna.MdiChildren, Function(f) TypeOf f Is frmVraboteni)
            End Sub)
    End Sub

    <Fact>
    Public Sub EmployeesListKeepsKeyOrderAfterAChange()
        Run(Sub()
                Forms.frmGlavna.MeniGoreAdmin.PerformClick()
                Dim register = Forms.frmVraboteni
                Choose(register.gridBaza, "2")
                register.txtEmail.Text = "ana@example.com"
                register.btnPromeni.PerformClick()
                ' After the save the rows stay in key order 1, 2, 3.
                Assert.Equal({"1", "2", "3"}, Cells(register.gridBaza, 0))
                ' The position the form writes back into its navigator is the changed employee's row.
                Assert.Equal("2", Cells(register.gridBaza, 0)(CInt(register.BindingNavigatorPositionItem.Text) - 1))
            End Sub)
    End Sub

    ' New, change with passive, and delete, as each of the three code registers runs them.
    Private Sub AddChangeDelete(ByVal register As Form, ByVal key As String, ByVal table As String, ByVal keyColumn As String, ByVal nameColumn As String, ByVal statusColumn As String)
        ' The register arrives as a plain Form, so its controls are fetched by name; each caller
        ' has already pressed New and left the key to use in place.
        Dim opis = CType(Member(register, "txtOpis"), TextBox)
        Dim pasiven = CType(Member(register, "cbPasiven"), CheckBox)
        Dim promeni = CType(Member(register, "btnPromeni"), Button)
        Dim grid = CType(Member(register, "gridBaza"), DataGridView)
        Run(Sub()
                opis.Text = "Нов запис"
                ' The first save inserts the record under the key prepared by the caller.
                promeni.PerformClick()
                Choose(grid, key)
                Assert.Equal("Нов запис", opis.Text)
                ' A freshly saved record is not passive.
                Assert.False(pasiven.Checked)
                opis.Text = "Променет запис"
                pasiven.Checked = True
                promeni.PerformClick()
            End Sub)
        ' Projects are found by their text code, so the key is quoted as a Unicode literal; the
        ' other tables compare a number.
        Dim where = " FROM " & table & " WHERE " & keyColumn & " = " & If(table = "dProekti", "N'" & key & "'", key)
        ' Name and status are joined with a bar; passive is stored as 0.
        Assert.Equal("Променет запис|0", String.Join("|", Db.Query("SELECT " & nameColumn & ", " & statusColumn & where).Rows(0).ItemArray))
        Answering(Sub()
                      Choose(grid, key)
                      CType(Member(register, "btnBrisi"), Button).PerformClick()
                  End Sub, DialogResult.Yes)
        ' The Yes answer lets the delete run, so no row with that key is left.
        Assert.Equal(0, Db.Query("SELECT " & nameColumn & where).Rows.Count)
    End Sub

    <Fact>
    Public Sub ActivitiesAreAddedChangedAndDeleted()
        Dim register As frmAktivnosti = Nothing
        Run(Sub()
                Forms.frmGlavna.MeniGoreAdminAktivnosti.PerformClick()
                register = Forms.frmAktivnosti
                register.btnNov.PerformClick()
                Assert.Equal("5501", register.txtKluc.Text)
            End Sub)
        ' The activity is matched on aktSifra, which holds the same 5501 shown in the first grid
        ' column.
        AddChangeDelete(register, "5501", "dAktivnosti", "aktSifra", "aktIme", "aktStatus")
    End Sub

    <Fact>
    Public Sub LocationsAreAddedChangedAndDeleted()
        Dim register As frmLokacii = Nothing
        Run(Sub()
                Forms.frmGlavna.MeniGoreAdminLokacii.PerformClick()
                register = Forms.frmLokacii
                register.btnNov.PerformClick()
                ' With locations 1 and 2 in the data, the next key offered is 3.
                Assert.Equal("3", register.txtKluc.Text)
            End Sub)
        ' A key that is taken is refused with a message, and the entry goes on.
        Dim refused = Answering(Sub()
                                    register.txtKluc.Text = "2"
                                    register.txtOpis.Text = "Битола"
                                    register.btnPromeni.PerformClick()
                                    ' While the refused entry is open, New stays disabled.
                                    Assert.False(register.btnNov.Enabled)
                                    ' The key is set back to 3 so the shared helper saves under
                                    ' the free key.
                                    register.txtKluc.Text = "3"
                                End Sub)
        ' Exactly one message is shown for the refusal.
        Assert.Equal({"Шифрата веќе постои во базата! Пробајте повторно."}, refused)
        ' The taken key keeps its old name.
        Assert.Equal("Скопје", Db.Query("SELECT lokIme FROM dLokacii WHERE lokKluc = 2").Rows(0)(0))
        AddChangeDelete(register, "3", "dLokacii", "lokKluc", "lokIme", "lokStatus")
    End Sub

    <Fact>
    Public Sub LocationsOpenWithNoLocationListed()
        ' Negating the keys leaves no positive location key; the Finally block negates them back
        ' so the data is restored even when an assertion fails.
        Db.Execute("UPDATE dLokacii SET lokKluc = -lokKluc WHERE lokKluc > 0")
        Try
            Run(Sub()
                    Forms.frmGlavna.MeniGoreAdminLokacii.PerformClick()
                    Assert.Empty(Cells(Forms.frmLokacii.gridBaza))
                    ' With nothing listed no key is proposed and the key box stays empty.
                    Assert.Equal("", Forms.frmLokacii.txtKluc.Text)
                End Sub)
        Finally
            Db.Execute("UPDATE dLokacii SET lokKluc = -lokKluc WHERE lokKluc < 0")
        End Try
    End Sub

    <Fact>
    Public Sub ProjectsTakeTheNextKeyOfTheirRangeAndAreChangedAndDeleted()
        Dim register As frmProekti = Nothing
        Run(Sub()
                Forms.frmGlavna.MeniGoreAdminProekti.PerformClick()
                register = Forms.frmProekti
                ' The project shown at opening is changed right away.
                register.txtOpis.Text = "Мост на Вардар"
                register.btnPromeni.PerformClick()
                ' The first project of an empty range takes the range's first key, a second new one the next.
                register.btnNov.PerformClick()
                ' Range index 3 is the 3000 range; it holds no project yet, so the key is 3001.
                register.cmbSifraSto.SelectedIndex = 3
                Assert.Equal("3001", register.txtKluc.Text)
                register.txtSifra.Text = "P-3001"
                register.btnPromeni.PerformClick()
                register.btnNov.PerformClick()
                ' After 3001 is saved, the next new key in the range is 3002.
                Assert.Equal("3002", register.txtKluc.Text)
                register.txtSifra.Text = "P-3002"
            End Sub)
        ' The rename of the project shown at opening, key 2001, was saved.
        Assert.Equal("Мост на Вардар", Db.Query("SELECT proIme FROM dProekti WHERE proKluc = 2001").Rows(0)(0))
        ' The project is chosen and matched by its code P-3002, not its key.
        AddChangeDelete(register, "P-3002", "dProekti", "proSifra", "proIme", "proStatus")
        Run(Sub()
                register.cmbBaraj.SelectedIndex = 0
                register.txtBaraj.Text = "P-2"
                register.btnBaraj.PerformClick()
                ' The code-prefix search leaves only P-2001, because P-3001 does not start with
                ' P-2.
                Assert.Equal({"P-2001|Мост на Вардар"}, Cells(register.gridBaza))
                Choose(register.gridBaza, "P-2001")
                ' Choosing a row fills the key box with the project's numeric key.
                Assert.Equal("2001", register.txtKluc.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub LookupNarrowsByTypingAndEnterPutsTheChoiceIntoTheList()
        Run(Sub()
                Forms.frmGlavna.ПериодиченПрегледToolStripMenuItem.PerformClick()
                Dim review = Forms.frmPeriodicenPregled
                review.btnProekt.PerformClick()
                Dim lookup = Forms.frmPrikazSifrarnik
                lookup.txtPrebaraj.Text = "мо"
                ' Typing narrows the list by name regardless of letter case, so lower-case text
                ' matches the capitalised name.
                Assert.Equal({"2001|P-2001|Мост"}, Cells(lookup.gridBaza))
                lookup.gridBaza.CurrentCell = lookup.gridBaza.Rows(0).Cells(0)
                ' Enter in the search box moves to the list; Enter there picks.
                Raise(lookup, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                Raise(lookup.txtPrebaraj, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                Assert.True(lookup.Visible)
                Raise(lookup, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                ' The pick sets the review's project combo to 2001 and hides the lookup.
                Assert.Equal(2001, CInt(review.cmbProekt.SelectedValue))
                Assert.False(lookup.Visible)

                ' F2 in the employee combo opens the lookup for employees.
                Raise(review.cmbVraboten, "OnKeyDown", New KeyEventArgs(Keys.F2))
                lookup = Forms.frmPrikazSifrarnik
                lookup.txtPrebaraj.Text = "Ив"
                Assert.Equal({"3|Иван Иванов"}, Cells(lookup.gridBaza))
                lookup.gridBaza.CurrentCell = lookup.gridBaza.Rows(0).Cells(0)
                ' The choose button picks the selected row, as Enter does.
                lookup.btnOdberi.PerformClick()
                Assert.Equal(3, CInt(review.cmbVraboten.SelectedValue))
            End Sub)
    End Sub
End Class
