<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRabotnoVreme
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbZaDen = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbVraboten = New System.Windows.Forms.ComboBox
        Me.btnVraboten = New System.Windows.Forms.Button
        Me.btnPotvrda = New System.Windows.Forms.Button
        Me.btnIzlezi = New System.Windows.Forms.Button
        Me.gbAktivnost = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtData = New System.Windows.Forms.DateTimePicker
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtOd = New System.Windows.Forms.DateTimePicker
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtDo = New System.Windows.Forms.DateTimePicker
        Me.txtKluc = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbProekt = New System.Windows.Forms.ComboBox
        Me.btnProekt = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbAktivnost = New System.Windows.Forms.ComboBox
        Me.btnAktivnost = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbLokacija = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtOpis = New System.Windows.Forms.TextBox
        Me.btnVnesi = New System.Windows.Forms.Button
        Me.gridBaza = New System.Windows.Forms.DataGridView
        Me.gbZaDen.SuspendLayout()
        Me.gbAktivnost.SuspendLayout()
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbZaDen
        '
        Me.gbZaDen.Controls.Add(Me.Label6)
        Me.gbZaDen.Controls.Add(Me.cmbVraboten)
        Me.gbZaDen.Controls.Add(Me.btnVraboten)
        Me.gbZaDen.Controls.Add(Me.btnPotvrda)
        Me.gbZaDen.Controls.Add(Me.btnIzlezi)
        Me.gbZaDen.Location = New System.Drawing.Point(5, 3)
        Me.gbZaDen.Size = New System.Drawing.Size(841, 98)
        Me.gbZaDen.TabStop = False
        Me.gbZaDen.Name = "gbZaDen"
        Me.gbZaDen.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 38)
        Me.Label6.Text = "Вработен:"
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 1
        '
        'cmbVraboten
        '
        Me.cmbVraboten.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbVraboten.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbVraboten.FormattingEnabled = True
        Me.cmbVraboten.Location = New System.Drawing.Point(72, 35)
        Me.cmbVraboten.Size = New System.Drawing.Size(300, 21)
        Me.cmbVraboten.Name = "cmbVraboten"
        Me.cmbVraboten.TabIndex = 2
        '
        'btnVraboten
        '
        Me.btnVraboten.Location = New System.Drawing.Point(378, 34)
        Me.btnVraboten.Size = New System.Drawing.Size(30, 23)
        Me.btnVraboten.Text = "..."
        Me.btnVraboten.Name = "btnVraboten"
        Me.btnVraboten.TabIndex = 3
        '
        'btnPotvrda
        '
        Me.btnPotvrda.Image = My.Resources.Resources.ok_golemo
        Me.btnPotvrda.Location = New System.Drawing.Point(420, 12)
        Me.btnPotvrda.Size = New System.Drawing.Size(130, 80)
        Me.btnPotvrda.Text = "Потврдете вработен"
        Me.btnPotvrda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPotvrda.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPotvrda.Name = "btnPotvrda"
        Me.btnPotvrda.TabIndex = 4
        '
        'btnIzlezi
        '
        Me.btnIzlezi.Image = My.Resources.Resources.izlezi_golemo
        Me.btnIzlezi.Location = New System.Drawing.Point(705, 12)
        Me.btnIzlezi.Size = New System.Drawing.Size(130, 80)
        Me.btnIzlezi.TabStop = False
        Me.btnIzlezi.Text = "Излези"
        Me.btnIzlezi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIzlezi.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnIzlezi.Name = "btnIzlezi"
        Me.btnIzlezi.TabIndex = 5
        '
        'gbAktivnost
        '
        Me.gbAktivnost.Controls.Add(Me.Label7)
        Me.gbAktivnost.Controls.Add(Me.txtData)
        Me.gbAktivnost.Controls.Add(Me.Label8)
        Me.gbAktivnost.Controls.Add(Me.txtOd)
        Me.gbAktivnost.Controls.Add(Me.Label9)
        Me.gbAktivnost.Controls.Add(Me.txtDo)
        Me.gbAktivnost.Controls.Add(Me.txtKluc)
        Me.gbAktivnost.Controls.Add(Me.Label4)
        Me.gbAktivnost.Controls.Add(Me.cmbProekt)
        Me.gbAktivnost.Controls.Add(Me.btnProekt)
        Me.gbAktivnost.Controls.Add(Me.Label3)
        Me.gbAktivnost.Controls.Add(Me.cmbAktivnost)
        Me.gbAktivnost.Controls.Add(Me.btnAktivnost)
        Me.gbAktivnost.Controls.Add(Me.Label5)
        Me.gbAktivnost.Controls.Add(Me.cmbLokacija)
        Me.gbAktivnost.Controls.Add(Me.Label2)
        Me.gbAktivnost.Controls.Add(Me.txtOpis)
        Me.gbAktivnost.Controls.Add(Me.btnVnesi)
        Me.gbAktivnost.Location = New System.Drawing.Point(5, 107)
        Me.gbAktivnost.Size = New System.Drawing.Size(841, 205)
        Me.gbAktivnost.TabStop = False
        Me.gbAktivnost.Name = "gbAktivnost"
        Me.gbAktivnost.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 22)
        Me.Label7.Text = "Датум:"
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 7
        '
        'txtData
        '
        Me.txtData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtData.Location = New System.Drawing.Point(72, 18)
        Me.txtData.Size = New System.Drawing.Size(104, 20)
        Me.txtData.Name = "txtData"
        Me.txtData.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(190, 22)
        Me.Label8.Text = "Од:"
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 9
        '
        'txtOd
        '
        Me.txtOd.CustomFormat = "HH:mm"
        Me.txtOd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtOd.ShowUpDown = True
        Me.txtOd.Location = New System.Drawing.Point(220, 18)
        Me.txtOd.Size = New System.Drawing.Size(70, 20)
        Me.txtOd.Name = "txtOd"
        Me.txtOd.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(300, 22)
        Me.Label9.Text = "До:"
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 11
        '
        'txtDo
        '
        Me.txtDo.CustomFormat = "HH:mm"
        Me.txtDo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtDo.ShowUpDown = True
        Me.txtDo.Location = New System.Drawing.Point(330, 18)
        Me.txtDo.Size = New System.Drawing.Size(70, 20)
        Me.txtDo.Name = "txtDo"
        Me.txtDo.TabIndex = 12
        '
        'txtKluc
        '
        Me.txtKluc.Location = New System.Drawing.Point(420, 18)
        Me.txtKluc.ReadOnly = True
        Me.txtKluc.Size = New System.Drawing.Size(40, 20)
        Me.txtKluc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKluc.Name = "txtKluc"
        Me.txtKluc.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 49)
        Me.Label4.Text = "Проект:"
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 14
        '
        'cmbProekt
        '
        Me.cmbProekt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbProekt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbProekt.FormattingEnabled = True
        Me.cmbProekt.Location = New System.Drawing.Point(72, 46)
        Me.cmbProekt.Size = New System.Drawing.Size(500, 21)
        Me.cmbProekt.Name = "cmbProekt"
        Me.cmbProekt.TabIndex = 15
        '
        'btnProekt
        '
        Me.btnProekt.Location = New System.Drawing.Point(578, 45)
        Me.btnProekt.Size = New System.Drawing.Size(30, 23)
        Me.btnProekt.Text = "..."
        Me.btnProekt.Name = "btnProekt"
        Me.btnProekt.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 76)
        Me.Label3.Text = "Активност:"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 17
        '
        'cmbAktivnost
        '
        Me.cmbAktivnost.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbAktivnost.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAktivnost.FormattingEnabled = True
        Me.cmbAktivnost.Location = New System.Drawing.Point(72, 73)
        Me.cmbAktivnost.Size = New System.Drawing.Size(500, 21)
        Me.cmbAktivnost.Name = "cmbAktivnost"
        Me.cmbAktivnost.TabIndex = 18
        '
        'btnAktivnost
        '
        Me.btnAktivnost.Location = New System.Drawing.Point(578, 72)
        Me.btnAktivnost.Size = New System.Drawing.Size(30, 23)
        Me.btnAktivnost.Text = "..."
        Me.btnAktivnost.Name = "btnAktivnost"
        Me.btnAktivnost.TabIndex = 19
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 103)
        Me.Label5.Text = "Локација:"
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 20
        '
        'cmbLokacija
        '
        Me.cmbLokacija.FormattingEnabled = True
        Me.cmbLokacija.Location = New System.Drawing.Point(72, 100)
        Me.cmbLokacija.Size = New System.Drawing.Size(300, 21)
        Me.cmbLokacija.Name = "cmbLokacija"
        Me.cmbLokacija.TabIndex = 21
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(29, 133)
        Me.Label2.Text = "Опис:"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 22
        '
        'txtOpis
        '
        Me.txtOpis.AcceptsReturn = True
        Me.txtOpis.Location = New System.Drawing.Point(71, 130)
        Me.txtOpis.MaxLength = 500
        Me.txtOpis.Multiline = True
        Me.txtOpis.Size = New System.Drawing.Size(600, 65)
        Me.txtOpis.Name = "txtOpis"
        Me.txtOpis.TabIndex = 23
        '
        'btnVnesi
        '
        Me.btnVnesi.Image = My.Resources.Resources.dodadi_golemo
        Me.btnVnesi.Location = New System.Drawing.Point(705, 115)
        Me.btnVnesi.Size = New System.Drawing.Size(130, 80)
        Me.btnVnesi.Text = "Внес"
        Me.btnVnesi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnVnesi.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnVnesi.Name = "btnVnesi"
        Me.btnVnesi.TabIndex = 24
        '
        'gridBaza
        '
        Me.gridBaza.AllowUserToAddRows = False
        Me.gridBaza.AllowUserToDeleteRows = False
        Me.gridBaza.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridBaza.Location = New System.Drawing.Point(5, 318)
        Me.gridBaza.ReadOnly = True
        Me.gridBaza.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridBaza.Size = New System.Drawing.Size(841, 250)
        Me.gridBaza.Name = "gridBaza"
        Me.gridBaza.TabIndex = 25
        '
        'frmRabotnoVreme
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(851, 574)
        Me.Controls.Add(Me.gbZaDen)
        Me.Controls.Add(Me.gbAktivnost)
        Me.Controls.Add(Me.gridBaza)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmRabotnoVreme"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Внес на работно време"
        Me.gbZaDen.ResumeLayout(False)
        Me.gbZaDen.PerformLayout()
        Me.gbAktivnost.ResumeLayout(False)
        Me.gbAktivnost.PerformLayout()
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbZaDen As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbVraboten As System.Windows.Forms.ComboBox
    Friend WithEvents btnVraboten As System.Windows.Forms.Button
    Friend WithEvents btnPotvrda As System.Windows.Forms.Button
    Friend WithEvents btnIzlezi As System.Windows.Forms.Button
    Friend WithEvents gbAktivnost As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtData As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtOd As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDo As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtKluc As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbProekt As System.Windows.Forms.ComboBox
    Friend WithEvents btnProekt As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbAktivnost As System.Windows.Forms.ComboBox
    Friend WithEvents btnAktivnost As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbLokacija As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtOpis As System.Windows.Forms.TextBox
    Friend WithEvents btnVnesi As System.Windows.Forms.Button
    Friend WithEvents gridBaza As System.Windows.Forms.DataGridView
End Class
