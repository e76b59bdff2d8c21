''' <summary>
''' Lookup dialog in which every edit of txtPrebaraj reruns PrebarajSifrarnik, and choosing an entry
''' by button or by Enter outside the search box stores VratiGo's result in ComboBoxPrenos before
''' closing. Enter inside the search box only moves focus to gridBaza, so picking from the keyboard
''' takes a second Enter. Escape and btnOtkazi close without touching ComboBoxPrenos.
''' </summary>
Public Class frmPrikazSifrarnik

    Private Sub frmPrikazSifrarnik_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' BarajPo is reset on each load so a value from an earlier search does not carry over.
        BarajPo = 0
        txtPrebaraj.Focus()
    End Sub

    Private Sub btnOdberi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdberi.Click
        ComboBoxPrenos.SelectedValue = VratiGo(vrateno)
        Me.Close()
    End Sub

    Private Sub btnOtkazi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOtkazi.Click
        Me.Close()
    End Sub

    Private Sub frmPrikazSifrarnik_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim sifra As Integer = 0

        If e.KeyCode = Keys.Escape Then 'Eskejp
            Me.Close()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter in the search box selects nothing here; txtPrebaraj_KeyDown then moves focus to
            ' the grid, so a second Enter picks the entry.
            If txtPrebaraj.Focused = True Then

            Else
                ComboBoxPrenos.SelectedValue = VratiGo(sifra)
                Me.Close() ' Zatvori ko se pritisne ENTER
            End If
        End If

    End Sub

    Private Sub txtPrebaraj_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPrebaraj.KeyDown
        If e.KeyCode = Keys.Enter Then
            gridBaza.Focus()
        End If
    End Sub


    Private Sub txtPrebaraj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrebaraj.TextChanged
        ' Runs on every keystroke, including when the box is cleared.
        Call PrebarajSifrarnik()


    End Sub

    Private Sub gridBaza_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridBaza.CellContentClick

    End Sub



End Class
