Imports System.Data.SqlClient

''' <summary>
''' Lets the logged-in user change their password: the old password is checked through a stored
''' procedure before the new one is written.
''' </summary>
Public Class frmPromeniLozinka

    Private Sub frmPromeniLozinka_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Checks the old password by calling the Login stored procedure with the current user name,
    ''' and treats any returned row as a match. The new password is saved only when both
    ''' new-password boxes hold the same text. Otherwise a message is shown and nothing is written.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Konekcija As New SqlConnection
        Dim Komanda As New SqlCommand
        Dim Rezultat As SqlDataReader


        Konekcija.ConnectionString = ModulOpst.Konekcija
        Konekcija.Close()
        Komanda.Connection = Konekcija
        Komanda = New SqlCommand("Login", Konekcija)
        Komanda.CommandType = CommandType.StoredProcedure
        Komanda.Parameters.AddWithValue("@username", ModulOpst.KorisnikUser)
        Komanda.Parameters.AddWithValue("@password", txtStaraLozinka.Text)
        Konekcija.Open()
        Rezultat = Komanda.ExecuteReader
        If Rezultat.HasRows Then
            If txtLozinka.Text = txtPotvrda.Text Then
                PromeniLozinka()
                MsgBox("Успешно променета лозинка", MsgBoxStyle.Information, "Zenvinor")
                Me.Close()
                ' After a successful change, the input language is reset to the Macedonian layout
                ' held in ModulOpst.
                InputLanguage.CurrentInputLanguage = ModulOpst.MacedonianInput
            Else
                MsgBox("Лозинките не се совпаѓаат", MsgBoxStyle.Information)
            End If

        Else
            MsgBox("Погрешни корисничко ID или лозинка", MsgBoxStyle.Information, "Zenvinor")
            ' When the old password is rejected, focus moves to the new-password box.
            txtLozinka.Focus()

        End If
        Konekcija.Close()

    End Sub

    ''' <summary>
    ''' Writes txtLozinka to the dKorisnici row whose korKluc equals ModulOpst.KorisnikID, passed as
    ''' a string. It uses its own connection, separate from the one the caller's reader holds open.
    ''' </summary>
    Private Sub PromeniLozinka()
        Dim Konekcija As New SqlConnection
        Dim Komanda As New SqlCommand
        Dim SQLKomanda As String

        SQLKomanda = "UPDATE dKorisnici SET  korLozinka = @lozinka WHERE korKluc = @kluc"
        Konekcija.ConnectionString = ModulOpst.Konekcija
        Komanda.CommandText = SQLKomanda
        Komanda.Parameters.AddWithValue("@lozinka", txtLozinka.Text)
        Komanda.Parameters.AddWithValue("@kluc", CStr(ModulOpst.KorisnikID))
        Komanda.Connection = Konekcija
        Konekcija.Open()
        Komanda.ExecuteNonQuery()
        Konekcija.Close()
    End Sub


End Class
