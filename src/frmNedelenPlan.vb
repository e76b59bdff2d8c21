' Weekly-plan entry form: on load it fills the employee, activity and project combo boxes from
' shared datasets and sets the date to today. F2 or the lookup buttons open the shared lookup form
' for a chosen combo, which is passed through ComboBoxPrenos with a list code in Prebaraj.
' Confirming needs an employee; it then unlocks the activity group, locks the day group, and
' queries dRabVreme for the next free key for that date and employee.
Imports System.Data.SqlClient

Public Class frmNedelenPlan

    Private DataVnes As Date
    ''' <summary>
    ''' Next key for a row in dRabVreme, filled by MaxSifra and shown in txtKluc.
    ''' </summary>
    Private Brojac As Integer
    Private PromenaZa As Integer
    Private NovVnes As Integer

    Private Sub frmNedelenPlan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The activity group stays locked until btnPotvrda_Click picks an employee and computes a
        ' key.
        gbAktivnost.Enabled = False
        PopolniVraboten()
        PopolniAktivnosti()
        PopolniProekti()

        DataVnes = Now.Date
        txtData.Value = DataVnes
    End Sub

    Private Sub frmNedelenPlan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter is left to txtOpis so the description can take new lines; in any other control
        ' Enter moves focus forward like Tab.
        If txtOpis.Focused = True Then Exit Sub
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
    End Sub

    Private Sub PopolniVraboten()
        ModulOpst.ImePrezime()
        cmbVraboten.DataSource = dsImePrezime.Tables(0)
        cmbVraboten.DisplayMember = "ImePrezime"
        cmbVraboten.ValueMember = "korKluc"
        cmbVraboten.AutoCompleteMode = AutoCompleteMode.Suggest
        cmbVraboten.AutoCompleteSource = AutoCompleteSource.ListItems
    End Sub

    Private Sub PopolniAktivnosti()
        ModulOpst.VidoviAktivnosti()
        cmbAktivnost.DataSource = dsAktivnosti.Tables(0)
        cmbAktivnost.DisplayMember = "aktIme"
        cmbAktivnost.ValueMember = "aktKluc"
    End Sub

    Private Sub PopolniProekti()
        ModulOpst.VidoviProekti()
        cmbProekt.DataSource = dsProekti.Tables(0)
        cmbProekt.DisplayMember = "Proekt"
        cmbProekt.ValueMember = "proKluc"
    End Sub

    Private Sub cmbVraboten_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbVraboten.KeyDown
        ' ComboBoxPrenos is set on every key press, not only F2, so it always names the combo the
        ' user last typed in.
        ComboBoxPrenos = cmbVraboten
        If e.KeyCode = Keys.F2 Then
            ' Closing before showing reopens the default lookup form instance, even if it was
            ' already open for another list.
            frmPrikazSifrarnik.Close()
            frmPrikazSifrarnik.MdiParent = frmGlavna
            frmPrikazSifrarnik.Show()
            PopolniGridVraboteni()
            ' The lookup form is sent list code 1 for employees, 2 for projects and 3 for
            ' activities.
            Prebaraj = 1
        End If
    End Sub

    Private Sub cmbProekt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbProekt.KeyDown
        ComboBoxPrenos = cmbProekt
        If e.KeyCode = Keys.F2 Then
            frmPrikazSifrarnik.Close()
            frmPrikazSifrarnik.MdiParent = frmGlavna
            frmPrikazSifrarnik.Show()
            PopolniGridProekti()
            Prebaraj = 2
        End If
    End Sub

    Private Sub cmbAktivnost_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbAktivnost.KeyDown
        ComboBoxPrenos = cmbAktivnost
        If e.KeyCode = Keys.F2 Then
            frmPrikazSifrarnik.Close()
            frmPrikazSifrarnik.MdiParent = frmGlavna
            frmPrikazSifrarnik.Show()
            PopolniGridAktivnosti()
            Prebaraj = 3
        End If
    End Sub

    Private Sub btnVraboten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVraboten.Click
        ComboBoxPrenos = cmbVraboten
        frmPrikazSifrarnik.Close()
        frmPrikazSifrarnik.MdiParent = frmGlavna
        frmPrikazSifrarnik.Show()
        PopolniGridVraboteni()
        Prebaraj = 1
    End Sub

    Private Sub btnProekt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProekt.Click
        ComboBoxPrenos = cmbProekt
        frmPrikazSifrarnik.Close()
        frmPrikazSifrarnik.MdiParent = frmGlavna
        frmPrikazSifrarnik.Show()
        PopolniGridProekti()
        Prebaraj = 2
    End Sub

    Private Sub btnAktivnost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAktivnost.Click
        ComboBoxPrenos = cmbAktivnost
        frmPrikazSifrarnik.Close()
        frmPrikazSifrarnik.MdiParent = frmGlavna
        frmPrikazSifrarnik.Show()
        PopolniGridAktivnosti()
        Prebaraj = 3
    End Sub

    Private Sub btnPotvrda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPotvrda.Click

        ' CInt of an empty SelectedValue (Nothing) is also 0, so having no employee selected is
        ' rejected as well.
        If CInt(cmbVraboten.SelectedValue) = 0 Then
            MsgBox("Одберете вработен", MsgBoxStyle.Information, "Pelvovex-Информација")
            Exit Sub
        End If
        ' NovaAktivnost runs before MaxSifra, and MaxSifra reads the date and employee that the
        ' day group now locks.
        NovaAktivnost()

        MaxSifra()
        NovVnes = 1
    End Sub

    Private Sub btnIzlezi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlezi.Click
        Close()
    End Sub

    Private Sub MaxSifra()
        Dim Sql As String
        Dim Cmd As SqlCommand
        Dim Cnn As SqlConnection
        Dim Reader As SqlDataReader
        Dim ex As Exception

        DataVnes = txtData.Value
        Brojac = 1

        Cnn = New SqlConnection
        Cmd = New SqlCommand
        Cnn.ConnectionString = Konekcija
        Sql = "SELECT MAX(vreKluc) FROM dRabVreme WHERE vreData = @vreData AND vreDosie = @vreDosie"
        Cmd.CommandText = Sql
        Cmd.Connection = Cnn
        Cnn.Open()

        Cmd = New SqlCommand(Sql, Cnn)
        ' The date is sent as a "yyyy/MM/dd" string and the employee key as the string of its
        ' integer value.
        Cmd.Parameters.AddWithValue("@vreData", Format(DataVnes, "yyyy/MM/dd"))
        Cmd.Parameters.AddWithValue("@vreDosie", CStr(CInt(cmbVraboten.SelectedValue)))
        Reader = Cmd.ExecuteReader()

        ' An aggregate without GROUP BY always returns one row, so HasRows is true even for a new
        ' day. For a new day MAX is NULL, CInt on DBNull throws, and the Catch sets 1. If the
        ' largest existing key is 4, the form shows 5.
        If Reader.HasRows = True Then
            Do While Reader.Read
                Try
                    Brojac = CInt(Reader.GetValue(0)) + 1
                Catch ex
                    Brojac = 1
                End Try
            Loop
        Else
            Brojac = 1
        End If
        txtKluc.Text = Brojac
        Cnn.Close()

    End Sub

    Private Sub NovaAktivnost()
        gbAktivnost.Enabled = True
        gbZaDen.Enabled = False

        ' Setting the value to 0 clears the selection unless a list row has key 0.
        cmbAktivnost.SelectedValue = 0
        cmbProekt.SelectedValue = 0
        txtOpis.Text = ""
    End Sub

End Class
