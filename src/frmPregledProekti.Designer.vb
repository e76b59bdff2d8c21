<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPregledProekti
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbVraboten = New System.Windows.Forms.ComboBox
        Me.btnVraboten = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbProekt = New System.Windows.Forms.ComboBox
        Me.btnProekt = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbLokacija = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmbVerifikacija = New System.Windows.Forms.ComboBox
        Me.cmbPeriod = New System.Windows.Forms.ComboBox
        Me.lblOd = New System.Windows.Forms.Label
        Me.txtDataOd = New System.Windows.Forms.DateTimePicker
        Me.lblDo = New System.Windows.Forms.Label
        Me.txtDataDo = New System.Windows.Forms.DateTimePicker
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnPrikazi = New System.Windows.Forms.Button
        Me.btnPregledZbiren = New System.Windows.Forms.Button
        Me.btnIzlezi = New System.Windows.Forms.Button
        Me.gridBaza = New System.Windows.Forms.DataGridView
        Me.gridBaza1 = New System.Windows.Forms.DataGridView
        Me.GridBaza2 = New System.Windows.Forms.DataGridView
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridBaza1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridBaza2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.cmbVraboten)
        Me.GroupBox1.Controls.Add(Me.btnVraboten)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbProekt)
        Me.GroupBox1.Controls.Add(Me.btnProekt)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cmbLokacija)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(520, 110)
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 20)
        Me.Label8.Text = "Вработен:"
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 1
        '
        'cmbVraboten
        '
        Me.cmbVraboten.FormattingEnabled = True
        Me.cmbVraboten.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbVraboten.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbVraboten.Location = New System.Drawing.Point(80, 17)
        Me.cmbVraboten.Size = New System.Drawing.Size(380, 21)
        Me.cmbVraboten.Name = "cmbVraboten"
        Me.cmbVraboten.TabIndex = 2
        '
        'btnVraboten
        '
        Me.btnVraboten.Location = New System.Drawing.Point(466, 16)
        Me.btnVraboten.Size = New System.Drawing.Size(30, 23)
        Me.btnVraboten.Text = "..."
        Me.btnVraboten.Name = "btnVraboten"
        Me.btnVraboten.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 48)
        Me.Label3.Text = "Проект:"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        '
        'cmbProekt
        '
        Me.cmbProekt.FormattingEnabled = True
        Me.cmbProekt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbProekt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbProekt.Location = New System.Drawing.Point(80, 45)
        Me.cmbProekt.Size = New System.Drawing.Size(380, 21)
        Me.cmbProekt.Name = "cmbProekt"
        Me.cmbProekt.TabIndex = 5
        '
        'btnProekt
        '
        Me.btnProekt.Location = New System.Drawing.Point(466, 44)
        Me.btnProekt.Size = New System.Drawing.Size(30, 23)
        Me.btnProekt.Text = "..."
        Me.btnProekt.Name = "btnProekt"
        Me.btnProekt.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 76)
        Me.Label1.Text = "Локација:"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 7
        '
        'cmbLokacija
        '
        Me.cmbLokacija.FormattingEnabled = True
        Me.cmbLokacija.Location = New System.Drawing.Point(80, 73)
        Me.cmbLokacija.Size = New System.Drawing.Size(380, 21)
        Me.cmbLokacija.Name = "cmbLokacija"
        Me.cmbLokacija.TabIndex = 8
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmbVerifikacija)
        Me.GroupBox2.Controls.Add(Me.cmbPeriod)
        Me.GroupBox2.Controls.Add(Me.lblOd)
        Me.GroupBox2.Controls.Add(Me.txtDataOd)
        Me.GroupBox2.Controls.Add(Me.lblDo)
        Me.GroupBox2.Controls.Add(Me.txtDataDo)
        Me.GroupBox2.Location = New System.Drawing.Point(530, 3)
        Me.GroupBox2.Size = New System.Drawing.Size(330, 110)
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabIndex = 9
        '
        'cmbVerifikacija
        '
        Me.cmbVerifikacija.FormattingEnabled = True
        Me.cmbVerifikacija.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVerifikacija.Items.AddRange(New Object() {"Сите", "Во изработка", "На верификација", "Неприфатени", "Прифатени"})
        Me.cmbVerifikacija.Location = New System.Drawing.Point(10, 17)
        Me.cmbVerifikacija.Size = New System.Drawing.Size(150, 21)
        Me.cmbVerifikacija.Name = "cmbVerifikacija"
        Me.cmbVerifikacija.TabIndex = 10
        '
        'cmbPeriod
        '
        Me.cmbPeriod.FormattingEnabled = True
        Me.cmbPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPeriod.Items.AddRange(New Object() {"Тип на преглед", "Дневен", "Неделен", "Месечен", "Во период"})
        Me.cmbPeriod.Location = New System.Drawing.Point(170, 17)
        Me.cmbPeriod.Size = New System.Drawing.Size(150, 21)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.TabIndex = 11
        '
        'lblOd
        '
        Me.lblOd.AutoSize = True
        Me.lblOd.Location = New System.Drawing.Point(10, 52)
        Me.lblOd.Text = "Од:"
        Me.lblOd.Name = "lblOd"
        Me.lblOd.TabIndex = 12
        '
        'txtDataOd
        '
        Me.txtDataOd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDataOd.Location = New System.Drawing.Point(45, 48)
        Me.txtDataOd.Size = New System.Drawing.Size(110, 20)
        Me.txtDataOd.Name = "txtDataOd"
        Me.txtDataOd.TabIndex = 13
        '
        'lblDo
        '
        Me.lblDo.AutoSize = True
        Me.lblDo.Location = New System.Drawing.Point(170, 52)
        Me.lblDo.Text = "До:"
        Me.lblDo.Name = "lblDo"
        Me.lblDo.TabIndex = 14
        '
        'txtDataDo
        '
        Me.txtDataDo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDataDo.Location = New System.Drawing.Point(205, 48)
        Me.txtDataDo.Size = New System.Drawing.Size(110, 20)
        Me.txtDataDo.Name = "txtDataDo"
        Me.txtDataDo.TabIndex = 15
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnPrikazi)
        Me.GroupBox4.Controls.Add(Me.btnPregledZbiren)
        Me.GroupBox4.Controls.Add(Me.btnIzlezi)
        Me.GroupBox4.Location = New System.Drawing.Point(865, 3)
        Me.GroupBox4.Size = New System.Drawing.Size(300, 110)
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabIndex = 16
        '
        'btnPrikazi
        '
        Me.btnPrikazi.Image = My.Resources.Resources.poveke_golemo
        Me.btnPrikazi.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPrikazi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPrikazi.Location = New System.Drawing.Point(6, 14)
        Me.btnPrikazi.Size = New System.Drawing.Size(90, 90)
        Me.btnPrikazi.Text = "Прикажи"
        Me.btnPrikazi.Name = "btnPrikazi"
        Me.btnPrikazi.TabIndex = 17
        '
        'btnPregledZbiren
        '
        Me.btnPregledZbiren.Image = My.Resources.Resources.pecati_golemo
        Me.btnPregledZbiren.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPregledZbiren.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPregledZbiren.Location = New System.Drawing.Point(104, 14)
        Me.btnPregledZbiren.Size = New System.Drawing.Size(90, 90)
        Me.btnPregledZbiren.Text = "Збирен преглед"
        Me.btnPregledZbiren.Name = "btnPregledZbiren"
        Me.btnPregledZbiren.TabIndex = 18
        '
        'btnIzlezi
        '
        Me.btnIzlezi.Image = My.Resources.Resources.izlezi_golemo
        Me.btnIzlezi.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnIzlezi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIzlezi.Location = New System.Drawing.Point(202, 14)
        Me.btnIzlezi.Size = New System.Drawing.Size(90, 90)
        Me.btnIzlezi.Text = "Излези"
        Me.btnIzlezi.Name = "btnIzlezi"
        Me.btnIzlezi.TabIndex = 19
        '
        'gridBaza
        '
        Me.gridBaza.AllowUserToAddRows = False
        Me.gridBaza.AllowUserToDeleteRows = False
        Me.gridBaza.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridBaza.ReadOnly = True
        Me.gridBaza.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridBaza.Location = New System.Drawing.Point(5, 120)
        Me.gridBaza.Size = New System.Drawing.Size(700, 250)
        Me.gridBaza.Name = "gridBaza"
        Me.gridBaza.TabIndex = 20
        '
        'gridBaza1
        '
        Me.gridBaza1.AllowUserToAddRows = False
        Me.gridBaza1.AllowUserToDeleteRows = False
        Me.gridBaza1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridBaza1.ReadOnly = True
        Me.gridBaza1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridBaza1.Location = New System.Drawing.Point(710, 120)
        Me.gridBaza1.Size = New System.Drawing.Size(455, 250)
        Me.gridBaza1.Name = "gridBaza1"
        Me.gridBaza1.TabIndex = 21
        '
        'GridBaza2
        '
        Me.GridBaza2.AllowUserToAddRows = False
        Me.GridBaza2.AllowUserToDeleteRows = False
        Me.GridBaza2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridBaza2.ReadOnly = True
        Me.GridBaza2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridBaza2.Location = New System.Drawing.Point(5, 376)
        Me.GridBaza2.Size = New System.Drawing.Size(1160, 220)
        Me.GridBaza2.Name = "GridBaza2"
        Me.GridBaza2.TabIndex = 22
        '
        'frmPregledProekti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1170, 602)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.gridBaza)
        Me.Controls.Add(Me.gridBaza1)
        Me.Controls.Add(Me.GridBaza2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmPregledProekti"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Преглед по проекти"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridBaza1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridBaza2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbVraboten As System.Windows.Forms.ComboBox
    Friend WithEvents btnVraboten As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbProekt As System.Windows.Forms.ComboBox
    Friend WithEvents btnProekt As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbLokacija As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbVerifikacija As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents lblOd As System.Windows.Forms.Label
    Friend WithEvents txtDataOd As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDo As System.Windows.Forms.Label
    Friend WithEvents txtDataDo As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPrikazi As System.Windows.Forms.Button
    Friend WithEvents btnPregledZbiren As System.Windows.Forms.Button
    Friend WithEvents btnIzlezi As System.Windows.Forms.Button
    Friend WithEvents gridBaza As System.Windows.Forms.DataGridView
    Friend WithEvents gridBaza1 As System.Windows.Forms.DataGridView
    Friend WithEvents GridBaza2 As System.Windows.Forms.DataGridView
End Class
