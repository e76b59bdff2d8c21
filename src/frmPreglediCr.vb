''' <summary>
''' Form class whose load and closing handlers are wired to its events but run no code.
''' </summary>
Public Class frmPreglediCr

    Private Sub frmPreglediCr_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frmPreglediCr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
