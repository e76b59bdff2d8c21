Imports System.Data.SqlClient

Public Class frmPromeniLozinka

    Private Sub frmPromeniLozinka_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim user As Object = ModulOpst.KorisnikID
        Dim pass As Object = txtLozinka.Text
        Dim KonekcionString As New SqlConnection
        Dim Komanda As New SqlCommand
        Dim Rezultat As SqlDataReader


        KonekcionString.ConnectionString = ModulOpst.Konekcija
        KonekcionString.Close()
        Komanda.Connection = KonekcionString
        Komanda = New SqlCommand("Login", KonekcionString)
        Komanda.CommandType = CommandType.StoredProcedure
        Komanda.Parameters.AddWithValue("@username", ModulOpst.KorisnikUser)
        Komanda.Parameters.AddWithValue("@password", txtStaraLozinka.Text)
        KonekcionString.Open()
        Rezultat = Komanda.ExecuteReader
        If Rezultat.HasRows Then
            If txtLozinka.Text = txtPotvrda.Text Then
                PromeniLozinka()
                MsgBox("Успешно променета лозинка", MsgBoxStyle.Information, "Zenvinor")
                Me.Close()
                InputLanguage.CurrentInputLanguage = ModulOpst.MacedonianInput
            Else
                MsgBox("Лозинките не се совпаѓаат", MsgBoxStyle.Information)
            End If

        Else
            MsgBox("Погрешни корисничко ID или лозинка", MsgBoxStyle.Information, "Zenvinor")
            txtLozinka.Focus()

        End If
        KonekcionString.Close()

    End Sub

    Private Sub PromeniLozinka()
        Dim KonekcionString As New SqlConnection
        Dim Komanda As New SqlCommand
        Dim SQLKomanda As String

        SQLKomanda = "UPDATE dKorisnici SET  korLozinka = @lozinka WHERE korKluc = @kluc"
        KonekcionString.ConnectionString = ModulOpst.Konekcija
        Komanda.CommandText = SQLKomanda
        Komanda.Parameters.AddWithValue("@lozinka", txtLozinka.Text)
        Komanda.Parameters.AddWithValue("@kluc", CStr(ModulOpst.KorisnikID))
        Komanda.Connection = KonekcionString
        KonekcionString.Open()
        Komanda.ExecuteNonQuery()
        KonekcionString.Close()
    End Sub


End Class
