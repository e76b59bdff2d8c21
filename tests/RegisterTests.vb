Public Class RegisterTests
    Implements IDisposable

    Public Sub New()
        Db.Reset()
        Db.AddEmployee(2, "Ана", "Петрова")
        Db.AddEmployee(3, "Иван", "Иванов", location:=2)
        Db.Execute("INSERT INTO dLokacii (lokKluc, lokIme, lokStatus) VALUES (2, N'Скопје', 1); " &
                   "INSERT INTO dProekti (proKluc, proSifra, proIme, proStatus) VALUES (2001, N'P-2001', N'Мост', 1)")
        StartAndLogIn()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    Private Shared Function Texts(ByVal grid As DataGridView) As List(Of String)
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value.ToString()))).ToList()
    End Function

    Private Shared Sub Choose(ByVal grid As DataGridView, ByVal first As String)
        grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(0).Value.ToString() = first).Cells(0)
    End Sub

    <Fact>
    Public Sub EmployeesAreSearchedAddedChangedAndDeleted()
        Run(Sub()
                Forms.frmGlavna.MeniGoreAdmin.PerformClick()
                Dim register = Forms.frmVraboteni
                Assert.Equal({"1|Администратор Систем", "2|Ана Петрова", "3|Иван Иванов"}, Texts(register.gridBaza).OrderBy(Function(t) t))
                For Each search In {Tuple.Create(1, "Ив", "3|Иван Иванов"), Tuple.Create(2, "Пет", "2|Петрова Ана"), Tuple.Create(0, "3", "3|Иван Иванов")}
                    register.cmbBaraj.SelectedIndex = search.Item1
                    register.txtBaraj.Text = search.Item2
                    Assert.Equal({search.Item3}, Texts(register.gridBaza))
                Next

                register.txtBaraj.Text = ""
                register.btnNov.PerformClick()
                Assert.Equal("4", register.txtKluc.Text)
                register.txtIme.Text = "Марко"
                register.txtPrezime.Text = "Марков"
                register.txtUserId.Text = "marko"
                register.txtLozinka.Text = "m1"
                register.txtEmail.Text = "marko@example.com"
                register.cmbTipKorisnik.SelectedIndex = 3
                register.btnPromeni.PerformClick()
            End Sub)
        Assert.Equal("Марко|Марков|marko|3|1", String.Join("|", Db.Query("SELECT korIme, korPrezime, korUser, korPrivilegii, korStatus FROM dKorisnici WHERE korKluc = 4").Rows(0).ItemArray))

        Run(Sub()
                Dim register = Forms.frmVraboteni
                Choose(register.gridBaza, "4")
                Assert.Equal("Марко", register.txtIme.Text)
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
        Assert.Single(asked)
        Assert.Equal(0, Db.Query("SELECT korKluc FROM dKorisnici WHERE korKluc = 4").Rows.Count)
    End Sub

    <Fact>
    Public Sub LocationGrantNarrowsTheReviewsOfALevel3User()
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
                Assert.Equal({"0|2", "1|1"}, Texts(grants.gridBaza))
                grants.gridBaza.CurrentCell = grants.gridBaza.Rows(1).Cells(0)
                grants.Button2.PerformClick()
                Assert.Equal({"0|2"}, Texts(grants.gridBaza))
            End Sub)
        CloseAll()
        StartAndLogIn("sef", "sef")
        Run(Sub()
                Forms.frmGlavna.ПериодиченПрегледToolStripMenuItem.PerformClick()
                Assert.Equal({"Иван Иванов"}, Forms.frmPeriodicenPregled.cmbVraboten.Items.Cast(Of DataRowView)().Select(Function(r) r("ImePrezime").ToString()))
            End Sub)
    End Sub

    <Fact>
    Public Sub BusinessUnitGrantNarrowsTheReviewsOfALevel2User()
        Db.Execute("INSERT INTO dKorisnici (korKluc, korIme, korPrezime, korUser, korLozinka, korPrivilegii, korStatus, korFirma, korSektor) VALUES (4, N'Шеф', N'Шефов', N'sef', N'sef', 2, 1, 1, 1); " &
                   "INSERT INTO dDelEdinica (ediKluc, ediOpis) VALUES (2, N'Лабораторија'); UPDATE dKorisnici SET korDelEdinica = 2 WHERE korKluc = 2")
        Run(Sub()
                Forms.frmGlavna.MeniGoreAdmin.PerformClick()
                Choose(Forms.frmVraboteni.gridBaza, "4")
                Assert.True(Forms.frmVraboteni.btnPrivDelEdinica.Enabled)
                Forms.frmVraboteni.btnPrivDelEdinica.PerformClick()
                Dim grants = Forms.frmPrivilegijaDelEdinica
                grants.cmbDelEdinica.SelectedValue = 2
                grants.Button1.PerformClick()
                Assert.Equal({"0|2"}, Texts(grants.gridBaza))
            End Sub)
        CloseAll()
        StartAndLogIn("sef", "sef")
        Run(Sub()
                Forms.frmGlavna.ПериодиченПрегледToolStripMenuItem.PerformClick()
                Assert.Equal({"Ана Петрова"}, Forms.frmPeriodicenPregled.cmbVraboten.Items.Cast(Of DataRowView)().Select(Function(r) r("ImePrezime").ToString()))
            End Sub)
    End Sub

    <Fact>
    Public Sub LevelBelow3DoesNotOpenRegisters()
        Db.Execute("UPDATE dKorisnici SET korLozinka = N'ana' WHERE korKluc = 2")
        CloseAll()
        StartAndLogIn("user2", "ana")
        Run(Sub()
                Forms.frmGlavna.MeniGoreAdmin.PerformClick()
                Assert.DoesNotContain(Forms.frmGlavna.MdiChildren, Function(f) TypeOf f Is frmVraboteni)
            End Sub)
    End Sub
End Class
