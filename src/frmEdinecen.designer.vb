<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEdinecen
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnPrikazi = New System.Windows.Forms.Button()
        Me.lblDo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblOd = New System.Windows.Forms.Label()
        Me.txtDataDo = New System.Windows.Forms.DateTimePicker()
        Me.cmbPeriod = New System.Windows.Forms.ComboBox()
        Me.txtDataOd = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnEmailPeriod = New System.Windows.Forms.Button()
        Me.btnEmail = New System.Windows.Forms.Button()
        Me.btnZbirenAktivnosti = New System.Windows.Forms.Button()
        Me.btnPeriodicen = New System.Windows.Forms.Button()
        Me.btnZbirenProekti = New System.Windows.Forms.Button()
        Me.btnPregledZbiren = New System.Windows.Forms.Button()
        Me.gridAktivnosti = New System.Windows.Forms.DataGridView()
        Me.gridProekti = New System.Windows.Forms.DataGridView()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnIzlezi = New System.Windows.Forms.Button()
        Me.gridBaza1 = New System.Windows.Forms.DataGridView()
        Me.gridBaza = New System.Windows.Forms.DataGridView()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.gridAktivnosti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridProekti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridBaza1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnPrikazi)
        Me.GroupBox1.Controls.Add(Me.lblDo)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblOd)
        Me.GroupBox1.Controls.Add(Me.txtDataDo)
        Me.GroupBox1.Controls.Add(Me.cmbPeriod)
        Me.GroupBox1.Controls.Add(Me.txtDataOd)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(930, 44)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnPrikazi
        '
        Me.btnPrikazi.Location = New System.Drawing.Point(667, 10)
        Me.btnPrikazi.Name = "btnPrikazi"
        Me.btnPrikazi.Size = New System.Drawing.Size(254, 28)
        Me.btnPrikazi.TabIndex = 80
        Me.btnPrikazi.Text = "Обнови преглед"
        Me.btnPrikazi.UseVisualStyleBackColor = True
        '
        'lblDo
        '
        Me.lblDo.AutoSize = True
        Me.lblDo.Location = New System.Drawing.Point(531, 18)
        Me.lblDo.Name = "lblDo"
        Me.lblDo.Size = New System.Drawing.Size(25, 13)
        Me.lblDo.TabIndex = 79
        Me.lblDo.Text = "До:"
        Me.lblDo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(278, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'lblOd
        '
        Me.lblOd.AutoSize = True
        Me.lblOd.Location = New System.Drawing.Point(393, 18)
        Me.lblOd.Name = "lblOd"
        Me.lblOd.Size = New System.Drawing.Size(24, 13)
        Me.lblOd.TabIndex = 78
        Me.lblOd.Text = "Од:"
        Me.lblOd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDataDo
        '
        Me.txtDataDo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataDo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDataDo.Location = New System.Drawing.Point(560, 13)
        Me.txtDataDo.Name = "txtDataDo"
        Me.txtDataDo.Size = New System.Drawing.Size(101, 22)
        Me.txtDataDo.TabIndex = 77
        '
        'cmbPeriod
        '
        Me.cmbPeriod.FormattingEnabled = True
        Me.cmbPeriod.Items.AddRange(New Object() {"Неделен", "Месечен", "Во период"})
        Me.cmbPeriod.Location = New System.Drawing.Point(288, 14)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.Size = New System.Drawing.Size(103, 21)
        Me.cmbPeriod.TabIndex = 75
        '
        'txtDataOd
        '
        Me.txtDataOd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataOd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDataOd.Location = New System.Drawing.Point(423, 13)
        Me.txtDataOd.Name = "txtDataOd"
        Me.txtDataOd.Size = New System.Drawing.Size(102, 22)
        Me.txtDataOd.TabIndex = 76
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnEmailPeriod)
        Me.GroupBox2.Controls.Add(Me.btnEmail)
        Me.GroupBox2.Controls.Add(Me.btnZbirenAktivnosti)
        Me.GroupBox2.Controls.Add(Me.btnPeriodicen)
        Me.GroupBox2.Controls.Add(Me.btnZbirenProekti)
        Me.GroupBox2.Controls.Add(Me.btnPregledZbiren)
        Me.GroupBox2.Controls.Add(Me.gridAktivnosti)
        Me.GroupBox2.Controls.Add(Me.gridProekti)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.btnIzlezi)
        Me.GroupBox2.Controls.Add(Me.gridBaza1)
        Me.GroupBox2.Controls.Add(Me.gridBaza)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 46)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(930, 507)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'btnEmailPeriod
        '
        Me.btnEmailPeriod.Image = My.Resources.Resources.email
        Me.btnEmailPeriod.Location = New System.Drawing.Point(742, 432)
        Me.btnEmailPeriod.Name = "btnEmailPeriod"
        Me.btnEmailPeriod.Size = New System.Drawing.Size(99, 70)
        Me.btnEmailPeriod.TabIndex = 140
        Me.btnEmailPeriod.TabStop = False
        Me.btnEmailPeriod.Text = "Испрати email" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " за период"
        Me.btnEmailPeriod.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEmailPeriod.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnEmailPeriod.UseVisualStyleBackColor = True
        '
        'btnEmail
        '
        Me.btnEmail.Image = My.Resources.Resources.email
        Me.btnEmail.Location = New System.Drawing.Point(637, 432)
        Me.btnEmail.Name = "btnEmail"
        Me.btnEmail.Size = New System.Drawing.Size(99, 70)
        Me.btnEmail.TabIndex = 139
        Me.btnEmail.TabStop = False
        Me.btnEmail.Text = "Испрати email" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " за ден"
        Me.btnEmail.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEmail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnEmail.UseVisualStyleBackColor = True
        '
        'btnZbirenAktivnosti
        '
        Me.btnZbirenAktivnosti.Image = My.Resources.Resources.pecati_golemo
        Me.btnZbirenAktivnosti.Location = New System.Drawing.Point(538, 432)
        Me.btnZbirenAktivnosti.Name = "btnZbirenAktivnosti"
        Me.btnZbirenAktivnosti.Size = New System.Drawing.Size(82, 70)
        Me.btnZbirenAktivnosti.TabIndex = 138
        Me.btnZbirenAktivnosti.TabStop = False
        Me.btnZbirenAktivnosti.Text = "Активности Збирен"
        Me.btnZbirenAktivnosti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnZbirenAktivnosti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnZbirenAktivnosti.UseVisualStyleBackColor = True
        '
        'btnPeriodicen
        '
        Me.btnPeriodicen.Image = My.Resources.Resources.pecati_golemo
        Me.btnPeriodicen.Location = New System.Drawing.Point(848, 328)
        Me.btnPeriodicen.Name = "btnPeriodicen"
        Me.btnPeriodicen.Size = New System.Drawing.Size(82, 101)
        Me.btnPeriodicen.TabIndex = 137
        Me.btnPeriodicen.TabStop = False
        Me.btnPeriodicen.Text = "Периодичен преглед"
        Me.btnPeriodicen.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPeriodicen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPeriodicen.UseVisualStyleBackColor = True
        '
        'btnZbirenProekti
        '
        Me.btnZbirenProekti.Image = My.Resources.Resources.pecati_golemo
        Me.btnZbirenProekti.Location = New System.Drawing.Point(452, 432)
        Me.btnZbirenProekti.Name = "btnZbirenProekti"
        Me.btnZbirenProekti.Size = New System.Drawing.Size(82, 70)
        Me.btnZbirenProekti.TabIndex = 135
        Me.btnZbirenProekti.TabStop = False
        Me.btnZbirenProekti.Text = "Проекти Збирен"
        Me.btnZbirenProekti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnZbirenProekti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnZbirenProekti.UseVisualStyleBackColor = True
        '
        'btnPregledZbiren
        '
        Me.btnPregledZbiren.Image = My.Resources.Resources.pecati_golemo
        Me.btnPregledZbiren.Location = New System.Drawing.Point(848, 218)
        Me.btnPregledZbiren.Name = "btnPregledZbiren"
        Me.btnPregledZbiren.Size = New System.Drawing.Size(82, 101)
        Me.btnPregledZbiren.TabIndex = 134
        Me.btnPregledZbiren.TabStop = False
        Me.btnPregledZbiren.Text = "Дневен преглед"
        Me.btnPregledZbiren.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPregledZbiren.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPregledZbiren.UseVisualStyleBackColor = True
        '
        'gridAktivnosti
        '
        Me.gridAktivnosti.AllowUserToAddRows = False
        Me.gridAktivnosti.AllowUserToDeleteRows = False
        Me.gridAktivnosti.AllowUserToResizeColumns = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Linen
        Me.gridAktivnosti.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.gridAktivnosti.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.gridAktivnosti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridAktivnosti.GridColor = System.Drawing.SystemColors.ControlLight
        Me.gridAktivnosti.Location = New System.Drawing.Point(538, 218)
        Me.gridAktivnosti.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gridAktivnosti.Name = "gridAktivnosti"
        Me.gridAktivnosti.ReadOnly = True
        Me.gridAktivnosti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.gridAktivnosti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridAktivnosti.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.gridAktivnosti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridAktivnosti.Size = New System.Drawing.Size(303, 211)
        Me.gridAktivnosti.StandardTab = True
        Me.gridAktivnosti.TabIndex = 132
        '
        'gridProekti
        '
        Me.gridProekti.AllowUserToAddRows = False
        Me.gridProekti.AllowUserToDeleteRows = False
        Me.gridProekti.AllowUserToResizeColumns = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Linen
        Me.gridProekti.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.gridProekti.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.gridProekti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridProekti.GridColor = System.Drawing.SystemColors.ControlLight
        Me.gridProekti.Location = New System.Drawing.Point(249, 218)
        Me.gridProekti.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gridProekti.Name = "gridProekti"
        Me.gridProekti.ReadOnly = True
        Me.gridProekti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.gridProekti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridProekti.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.gridProekti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridProekti.Size = New System.Drawing.Size(285, 211)
        Me.gridProekti.StandardTab = True
        Me.gridProekti.TabIndex = 131
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(254, 435)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(116, 65)
        Me.Label6.TabIndex = 130
        Me.Label6.Text = "С - статус на ден:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ВО - во изработка" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "НА - на верификац" & _
            "ија" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "НЕ - неприфатен" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ДА - прифатен"
        '
        'btnIzlezi
        '
        Me.btnIzlezi.Image = My.Resources.Resources.izlezi_golemo
        Me.btnIzlezi.Location = New System.Drawing.Point(848, 432)
        Me.btnIzlezi.Name = "btnIzlezi"
        Me.btnIzlezi.Size = New System.Drawing.Size(81, 70)
        Me.btnIzlezi.TabIndex = 71
        Me.btnIzlezi.TabStop = False
        Me.btnIzlezi.Text = "Излези"
        Me.btnIzlezi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIzlezi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnIzlezi.UseVisualStyleBackColor = True
        '
        'gridBaza1
        '
        Me.gridBaza1.AllowUserToAddRows = False
        Me.gridBaza1.AllowUserToDeleteRows = False
        Me.gridBaza1.AllowUserToResizeColumns = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Linen
        Me.gridBaza1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.gridBaza1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.gridBaza1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridBaza1.GridColor = System.Drawing.SystemColors.ControlLight
        Me.gridBaza1.Location = New System.Drawing.Point(248, 14)
        Me.gridBaza1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gridBaza1.Name = "gridBaza1"
        Me.gridBaza1.ReadOnly = True
        Me.gridBaza1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.gridBaza1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridBaza1.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.gridBaza1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridBaza1.Size = New System.Drawing.Size(681, 198)
        Me.gridBaza1.StandardTab = True
        Me.gridBaza1.TabIndex = 128
        '
        'gridBaza
        '
        Me.gridBaza.AllowUserToAddRows = False
        Me.gridBaza.AllowUserToDeleteRows = False
        Me.gridBaza.AllowUserToResizeColumns = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Linen
        Me.gridBaza.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.gridBaza.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.gridBaza.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridBaza.GridColor = System.Drawing.SystemColors.ControlLight
        Me.gridBaza.Location = New System.Drawing.Point(2, 14)
        Me.gridBaza.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gridBaza.Name = "gridBaza"
        Me.gridBaza.ReadOnly = True
        Me.gridBaza.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.gridBaza.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridBaza.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.gridBaza.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridBaza.Size = New System.Drawing.Size(241, 489)
        Me.gridBaza.StandardTab = True
        Me.gridBaza.TabIndex = 127
        '
        'frmEdinecen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(940, 557)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmEdinecen"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Преглед на работни часови"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.gridAktivnosti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridProekti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridBaza1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents gridBaza1 As System.Windows.Forms.DataGridView
    Friend WithEvents gridBaza As System.Windows.Forms.DataGridView
    Friend WithEvents btnIzlezi As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents gridAktivnosti As System.Windows.Forms.DataGridView
    Friend WithEvents gridProekti As System.Windows.Forms.DataGridView
    Friend WithEvents lblDo As System.Windows.Forms.Label
    Friend WithEvents lblOd As System.Windows.Forms.Label
    Friend WithEvents txtDataDo As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents txtDataOd As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnPrikazi As System.Windows.Forms.Button
    Friend WithEvents btnPregledZbiren As System.Windows.Forms.Button
    Friend WithEvents btnZbirenProekti As System.Windows.Forms.Button
    Friend WithEvents btnPeriodicen As System.Windows.Forms.Button
    Friend WithEvents btnZbirenAktivnosti As System.Windows.Forms.Button
    Friend WithEvents btnEmailPeriod As System.Windows.Forms.Button
    Friend WithEvents btnEmail As System.Windows.Forms.Button
End Class
