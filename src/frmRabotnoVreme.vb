Imports System.Data.SqlClient

''' <summary>
''' Entry of working time. An employee is confirmed first, then each entry is numbered per employee
''' and day and written to dRabVreme, still to be approved (vreOdobreno 0).
''' </summary>
Public Class frmRabotnoVreme

    Private Sub frmRabotnoVreme_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        gbAktivnost.Enabled = False

        ModulOpst.ImePrezime()
        cmbVraboten.DataSource = dsImePrezime.Tables(0)
        cmbVraboten.DisplayMember = "ImePrezime"
        cmbVraboten.ValueMember = "korKluc"

        ModulOpst.VidoviProekti()
        cmbProekt.DataSource = dsProekti.Tables(0)
        cmbProekt.DisplayMember = "Proekt"
        cmbProekt.ValueMember = "proKluc"

        ModulOpst.VidoviAktivnosti()
        cmbAktivnost.DataSource = dsAktivnosti.Tables(0)
        cmbAktivnost.DisplayMember = "aktIme"
        cmbAktivnost.ValueMember = "aktKluc"

        ModulOpst.VidoviLokacii()
        cmbLokacija.DataSource = dsLokacii.Tables(0)
        cmbLokacija.DisplayMember = "lokIme"
        cmbLokacija.ValueMember = "lokKluc"

        ' The default entry is today from 8:00 to 16:00, which is 480 minutes.
        txtData.Value = Now.Date
        txtOd.Value = Now.Date.AddHours(8)
        txtDo.Value = Now.Date.AddHours(16)
    End Sub

    Private Sub frmRabotnoVreme_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter moves the focus to the next control in tab order, wrapping at the end. In the
        ' description box the key is left to that box.
        If txtOpis.Focused = True Then Exit Sub
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
    End Sub

    Private Sub Listi_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbVraboten.KeyDown, cmbProekt.KeyDown, cmbAktivnost.KeyDown
        If e.KeyCode = Keys.F2 Then
            ' Code 1 is for employees, 2 for projects and 3 for activities, the same codes the
            ' buttons below use.
            OtvoriSifrarnik(sender, If(sender Is cmbVraboten, 1, If(sender Is cmbProekt, 2, 3)))
        End If
    End Sub

    Private Sub btnVraboten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVraboten.Click
        OtvoriSifrarnik(cmbVraboten, 1)
    End Sub

    Private Sub btnProekt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProekt.Click
        OtvoriSifrarnik(cmbProekt, 2)
    End Sub

    Private Sub btnAktivnost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAktivnost.Click
        OtvoriSifrarnik(cmbAktivnost, 3)
    End Sub

    ' Entries are made only for a confirmed employee: the entry group stays closed until then.
    Private Sub btnPotvrda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPotvrda.Click
        If CInt(cmbVraboten.SelectedValue) = 0 Then
            MsgBox("Одберете вработен", MsgBoxStyle.Information, "Pelvovex-Информација")
            Exit Sub
        End If
        gbAktivnost.Enabled = True
        ' gbZaDen is disabled at the same time, and nothing in this form enables it again.
        gbZaDen.Enabled = False
        MaxSifra()
        PopolniGrid()
    End Sub

    Private Sub txtData_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtData.ValueChanged
        ' Before confirmation there is no employee to read, so a date change reloads only once the
        ' entry group is open.
        If gbAktivnost.Enabled = True Then
            MaxSifra()
            PopolniGrid()
        End If
    End Sub

    Private Sub btnVnesi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVnesi.Click
        ' The number is recomputed right before the insert, so it is MAX + 1 at this moment rather
        ' than the value shown when the day was opened.
        MaxSifra()

        ' Both times are the pickers' time of day on the chosen date: 08:00 to 16:30 gives 510
        ' minutes, stored as 8 hours and 30 minutes. An end before the start gives negative parts,
        ' because VB's \ and Mod truncate toward zero: -90 minutes gives -1 and -30.
        Dim DataOd As Date = txtData.Value.Date + txtOd.Value.TimeOfDay
        Dim DataDo As Date = txtData.Value.Date + txtDo.Value.TimeOfDay
        Dim Minuti As Integer = CInt((DataDo - DataOd).TotalMinutes)

        Dim Cnn As New SqlConnection
        Cnn.ConnectionString = Konekcija
        Dim Sql As String = "INSERT INTO dRabVreme(vreKluc, vreDosie, vreData, vreDataOd, vreDataDo, vreCas, vreMin, vreAktivnost, vreProekt, vreLokacija, vreOpis, vreOdobreno) " & _
                            "values (@kluc, @dosie, @data, @od, @do, @cas, @min, @aktivnost, @proekt, @lokacija, @opis, 0)"
        Dim Cmd As New SqlCommand(Sql, Cnn)
        ' The key comes from txtKluc as MaxSifra set it.
        Cmd.Parameters.AddWithValue("@kluc", CInt(txtKluc.Text))
        Cmd.Parameters.AddWithValue("@dosie", CInt(cmbVraboten.SelectedValue))
        ' vreData is stored as the date at midnight, the value that MaxSifra, PopolniGrid and the
        ' overview filters compare against.
        Cmd.Parameters.AddWithValue("@data", txtData.Value.Date)
        Cmd.Parameters.AddWithValue("@od", DataOd)
        Cmd.Parameters.AddWithValue("@do", DataDo)
        Cmd.Parameters.AddWithValue("@cas", Minuti \ 60)
        Cmd.Parameters.AddWithValue("@min", Minuti Mod 60)
        Cmd.Parameters.AddWithValue("@aktivnost", CInt(cmbAktivnost.SelectedValue))
        Cmd.Parameters.AddWithValue("@proekt", CInt(cmbProekt.SelectedValue))
        Cmd.Parameters.AddWithValue("@lokacija", CInt(cmbLokacija.SelectedValue))
        Cmd.Parameters.AddWithValue("@opis", txtOpis.Text)
        Cnn.Open()
        Cmd.ExecuteNonQuery()
        Cnn.Close()

        ' After saving, the description is cleared and the next number and the day's list are
        ' shown.
        txtOpis.Text = ""
        MaxSifra()
        PopolniGrid()
    End Sub

    Private Sub btnIzlezi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlezi.Click
        Close()
    End Sub

    ' The next entry number of the employee on the chosen day: MAX(vreKluc) + 1, or 1 on a day without entries.
    Private Sub MaxSifra()
        Dim Cnn As New SqlConnection
        Cnn.ConnectionString = Konekcija
        Dim Cmd As New SqlCommand("SELECT MAX(vreKluc) FROM dRabVreme WHERE vreData = @vreData AND vreDosie = @vreDosie", Cnn)
        Cmd.Parameters.AddWithValue("@vreData", txtData.Value.Date)
        Cmd.Parameters.AddWithValue("@vreDosie", CInt(cmbVraboten.SelectedValue))
        Cnn.Open()
        ' MAX over no rows gives DBNull, so the first entry of a day is 1, and entries 1, 2 and 3
        ' give 4. Numbers repeat across employees and days.
        Dim Najgolem As Object = Cmd.ExecuteScalar()
        Cnn.Close()
        txtKluc.Text = If(IsDBNull(Najgolem), 1, CInt(Najgolem) + 1)
    End Sub

    ' The employee's entries of the chosen day, read as frmEdinecen.PopolniGrid1 reads them.
    Private Sub PopolniGrid()
        Dim Cnn As New SqlConnection
        Cnn.ConnectionString = Konekcija
        ' The inner joins with dAktivnosti and dProekti leave out entries whose activity or
        ' project has no row there. The column positions set below follow this select list.
        Dim Sql As String = "SELECT vreKluc, vreDataOd, vreDataDo, vreAktivnost, aktKluc, aktIme, vreProekt, proKluc, proSifra, vreOpis, vreCas, vreMin FROM dRabVreme, dAktivnosti, dProekti " & _
                            "WHERE vreData = @Data AND vreDosie = @Dosie AND proKluc = vreProekt AND vreAktivnost = aktKluc ORDER by vreDataOd"
        Dim da As New SqlDataAdapter(Sql, Cnn)
        da.SelectCommand.Parameters.AddWithValue("@Data", txtData.Value.Date)
        da.SelectCommand.Parameters.AddWithValue("@Dosie", CInt(cmbVraboten.SelectedValue))
        Dim ds As New DataSet
        da.Fill(ds, "dRabVreme")
        gridBaza.DataSource = Nothing
        gridBaza.DataSource = ds.Tables(0)

        gridBaza.Columns(0).HeaderText = "#"
        gridBaza.Columns(1).HeaderText = "Од"
        gridBaza.Columns(1).DefaultCellStyle.Format = "HH:mm"
        gridBaza.Columns(2).HeaderText = "До"
        gridBaza.Columns(2).DefaultCellStyle.Format = "HH:mm"
        gridBaza.Columns(3).Visible = False
        gridBaza.Columns(4).Visible = False
        gridBaza.Columns(5).HeaderText = "Активност"
        gridBaza.Columns(6).Visible = False
        gridBaza.Columns(7).Visible = False
        gridBaza.Columns(8).HeaderText = "Проект"
        gridBaza.Columns(9).HeaderText = "Опис на активност"
        gridBaza.Columns(10).HeaderText = "час"
        gridBaza.Columns(11).HeaderText = "мин"
    End Sub

End Class
