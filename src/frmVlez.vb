Imports System.Data.SqlClient

''' <summary>
''' Login form: the Login stored procedure checks the typed ID and password, then the user's
''' dKorisnici row fills ModulOpst's shared fields, settings are saved and frmGlavna's menus
''' enabled.
''' </summary>
Public Class frmVlez
    ''' <summary>
    ''' Copy of the PamtiKorisnik setting, read only on load; 1 means an ID was remembered.
    ''' </summary>
    Private Pamti As Integer = 0

#Region " Form Events "

    ''' <summary>
    ''' With a remembered user, the saved ID is filled in and focus skips straight to the password
    ''' box.
    ''' </summary>
    Private Sub frmVlez_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Pamti = My.Settings.PamtiKorisnik
        If Pamti = 1 Then
            cbPamtiKorisnik.Checked = True
            txtKorisnikID.Text = My.Settings.KojKorisnik
            txtKorisnikLozinka.Focus()
        Else
            txtKorisnikID.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter works like Tab, moving forward through tab-stop controls and wrapping from the last to
    ''' the first.
    ''' </summary>
    Private Sub frmVlez_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Unless both boxes are filled, both are cleared, even a filled one, and focus returns to the
    ''' ID box.
    ''' </summary>
    Private Sub btnVlez_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVlez.Click
        If (txtKorisnikID.Text <> "") And (txtKorisnikLozinka.Text <> "") Then
            Vlez()
        Else
            txtKorisnikID.Text = ""
            txtKorisnikLozinka.Text = ""
            txtKorisnikID.Focus()
        End If
    End Sub

    Private Sub btnIzlez_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlez.Click
        Izlez()
    End Sub

#End Region

#Region " Form Funktions "

    Private Sub Vlez()
        ' Receives korLozinka from dKorisnici; if no row is read it stays empty and the form just
        ' closes.
        Dim KorisnikPocetnaLozinka As String = ""
#Region " Login - stored procedure "
        Dim Konekcija As New SqlConnection

        Konekcija.ConnectionString = ModulOpst.Konekcija
        Konekcija.Close()

        Dim LoginSqlCmd As New SqlCommand("Login", Konekcija)
        LoginSqlCmd.CommandType = CommandType.StoredProcedure

        LoginSqlCmd.Parameters.AddWithValue("@username", Me.txtKorisnikID.Text)
        LoginSqlCmd.Parameters.AddWithValue("@password", Me.txtKorisnikLozinka.Text)

        Konekcija.Open()

        Dim LoginSqlDr As SqlDataReader
        LoginSqlDr = LoginSqlCmd.ExecuteReader()

        ' Success depends only on whether Login returned any row; its columns are never read.
        If LoginSqlDr.HasRows Then
#Region " Connect za selektirani ID "
            ' A second connection is used because the first one is still busy with the open
            ' LoginSqlDr reader.
            Dim ConnectsUser As New SqlConnection
            Dim CmdSelUser As New SqlCommand
            Dim CommandString = "SELECT korKluc, korUser, korIme, korPrezime, korEmail, korPrivilegii, korStatus, korFirma, korLozinka, korSektor FROM dKorisnici WHERE korUser = @korUser"
            ConnectsUser.ConnectionString = ModulOpst.Konekcija

            CmdSelUser.CommandText = CommandString
            CmdSelUser.Connection = ConnectsUser
            ConnectsUser.Open()
            CmdSelUser = New SqlCommand(CommandString, ConnectsUser)
            CmdSelUser.Parameters.AddWithValue("@korUser", Me.txtKorisnikID.Text)
            Dim drUser As SqlDataReader = CmdSelUser.ExecuteReader
            If drUser.HasRows = True Then
                ' Ordinals follow the SELECT list; with several matching rows the last wins, and
                ' with none the ModulOpst fields keep earlier values.
                While drUser.Read
                    ModulOpst.KorisnikID = drUser.GetValue(0)
                    ModulOpst.KorisnikUser = drUser.GetValue(1)
                    ModulOpst.KorisnikIme = drUser.GetValue(2)
                    ModulOpst.KorisnikPrezime = drUser.GetValue(3)
                    ModulOpst.KorisnikEmail = drUser.GetValue(4)
                    ModulOpst.KorisnikPrivilegii = drUser.GetValue(5)
                    ModulOpst.KorisnikStatus = drUser.GetValue(6)
                    ModulOpst.FirmaID = drUser.GetValue(7)
                    KorisnikPocetnaLozinka = drUser.GetValue(8)
                    ModulOpst.KorisnikSektor = drUser.GetValue(9)
                End While
            End If
            ConnectsUser.Close()
#End Region
            ' Remember-me is saved only after a successful login; an unchecked box erases any
            ' saved ID.
            If (cbPamtiKorisnik.Checked = True) Then
                My.Settings.KojKorisnik = Me.txtKorisnikID.Text
                My.Settings.PamtiKorisnik = 1
                My.Settings.Save()
            Else
                My.Settings.KojKorisnik = ""
                My.Settings.PamtiKorisnik = 0
                My.Settings.Save()
            End If

            frmGlavna.MeniGore.Enabled = True
            frmGlavna.MeniDole.Enabled = True

            ModulOpst.ZapisiLogTXT()

            ' If the stored korLozinka equals the value checked here, frmPromeniLozinka opens as
            ' an MDI child of frmGlavna; otherwise the Macedonian layout is restored after
            ' closing.
            If KorisnikPocetnaLozinka <> "1234" Then
                Me.Close()
                InputLanguage.CurrentInputLanguage = ModulOpst.MacedonianInput
            Else
                Dim frmPromeniLozinkaForm As frmPromeniLozinka = frmPromeniLozinka
                With frmPromeniLozinkaForm
                    .MdiParent = frmGlavna
                    .WindowState = FormWindowState.Normal
                    .StartPosition = FormStartPosition.CenterScreen
                    .Show()
                End With
                Me.Close()
            End If
        Else
            ' On failure the typed values stay and focus returns to the ID box.
            MsgBox("Погрешни корисничко ID или лозинка", MsgBoxStyle.Information, "Инфотек")
            txtKorisnikID.Focus()
        End If
        Konekcija.Close()
#End Region
    End Sub
    ''' <summary>
    ''' Hides frmGlavna's Ikonce and then End stops the whole process at once, so no FormClosing
    ''' handlers run.
    ''' </summary>
    Private Sub Izlez()
        frmGlavna.Ikonce.Visible = False
        End
    End Sub

#End Region

    ''' <summary>
    ''' Both boxes switch to the English layout on entry; only leaving the password box restores
    ''' Macedonian, so ID-to-password moves keep English.
    ''' </summary>
    Private Sub txtKorisnikLozinka_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKorisnikLozinka.Enter
        InputLanguage.CurrentInputLanguage = ModulOpst.EnglishInput
    End Sub
    Private Sub txtKorisnikLozinka_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKorisnikLozinka.Leave
        InputLanguage.CurrentInputLanguage = ModulOpst.MacedonianInput
    End Sub
    Private Sub txtKorisnikID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKorisnikID.Enter
        InputLanguage.CurrentInputLanguage = ModulOpst.EnglishInput
    End Sub

    Private Sub txtKorisnikID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKorisnikID.Leave

    End Sub

    Private Sub txtKorisnikID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKorisnikID.TextChanged

    End Sub

End Class
