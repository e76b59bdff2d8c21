Imports System.IO

Public Class LoginTests
    Implements IDisposable

    ''' <summary>
    ''' Only Reset runs here, since each test logs in on its own with the password or first step it
    ''' needs.
    ''' </summary>
    Public Sub New()
        Db.Reset()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub LoginEnablesMenusAndWritesLogLine()
        ' The log name uses the year and an unpadded month. Lines are counted first so the test
        ' also holds when the file already exists.
        Dim log = "C:\Pelvovex\AlteVio\log_" & Now.Year & "_" & Now.Month & ".log"
        Dim before = If(File.Exists(log), File.ReadAllLines(log).Length, 0)
        StartAndLogIn()
        Run(Sub()
                Assert.True(Forms.frmGlavna.MeniGore.Enabled)
                Assert.True(Forms.frmGlavna.MeniDole.Enabled)
                ' The administrator's privilege level, read at login, is 4.
                Assert.Equal(4, ModulOpst.KorisnikPrivilegii)
            End Sub)
        Dim lines = File.ReadAllLines(log)
        ' One successful login appends exactly one line.
        Assert.Equal(before + 1, lines.Length)
        ' The appended line holds the administrator's first name and surname, separated by a tab.
        Assert.Contains("Администратор" & vbTab & "Систем", lines.Last())
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        ' The login runs inside Answering so the error box is answered and its text captured
        ' instead of blocking the UI thread.
        Dim messages = Answering(Sub() StartAndLogIn(password:="pogresna"))
        Assert.Equal({"Погрешни корисничко ID или лозинка"}, messages)
        Run(Sub()
                Assert.False(Forms.frmGlavna.MeniGore.Enabled)
                Assert.True(Forms.frmVlez.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub EmptyFieldIsRefusedAndClearsBoth()
        ' Even though only the password is empty, the ID field is cleared as well.
        StartAndLogIn(password:="")
        Run(Sub()
                Assert.False(Forms.frmGlavna.MeniGore.Enabled)
                Assert.Equal("", Forms.frmVlez.txtKorisnikID.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub FirstLoginChangesPasswordAndNextLoginTakesIt()
        ' Password 1234 makes the login open frmPromeniLozinka, as asserted below.
        Db.Reset(adminPassword:="1234")
        StartAndLogIn(password:="1234")
        Dim messages = Answering(Sub()
                                     Dim promeni = Forms.frmPromeniLozinka
                                     Assert.True(promeni.Visible)
                                     promeni.txtStaraLozinka.Text = "1234"
                                     promeni.txtLozinka.Text = "nova1"
                                     ' A mismatched confirmation comes first. The first click only
                                     ' warns and changes nothing, and the second click with
                                     ' matching text saves.
                                     promeni.txtPotvrda.Text = "nova2"
                                     promeni.Button1.PerformClick()
                                     promeni.txtPotvrda.Text = "nova1"
                                     promeni.Button1.PerformClick()
                                 End Sub)
        Assert.Equal({"Лозинките не се совпаѓаат", "Успешно променета лозинка"}, messages)
        ' The stored password is exactly the new text entered.
        Assert.Equal("nova1", Db.Query("SELECT korLozinka FROM dKorisnici WHERE korKluc = 1").Rows(0)(0))

        CloseAll()
        ' After the change, the new password logs in without reopening the change form.
        StartAndLogIn(password:="nova1")
        Run(Sub()
                Assert.True(Forms.frmGlavna.MeniGore.Enabled)
                Assert.False(Forms.frmPromeniLozinka.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub RememberedUserIsOfferedAtNextStart()
        ' The checkbox is set before logging in so the remember choice takes effect. StartAndLogIn
        ' then shows a window that is already open.
        Run(Sub()
                Forms.frmGlavna.Show()
                Forms.frmVlez.cbPamtiKorisnik.Checked = True
            End Sub)
        StartAndLogIn()
        CloseAll()
        Run(Sub()
                Forms.frmGlavna.Show()
                ' After CloseAll the login form is a new instance, so the user name can only come
                ' from the stored settings.
                Assert.Equal("admin", Forms.frmVlez.txtKorisnikID.Text)
                Assert.True(Forms.frmVlez.cbPamtiKorisnik.Checked)
                Forms.frmVlez.cbPamtiKorisnik.Checked = False
            End Sub)
        StartAndLogIn()
        ' Unchecking at the next login stores 0 in the setting.
        Assert.Equal(0, My.Settings.PamtiKorisnik)
    End Sub
End Class
