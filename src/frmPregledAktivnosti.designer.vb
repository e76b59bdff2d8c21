<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPregledAktivnosti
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnVraboten = New System.Windows.Forms.Button
        Me.btnAktivnost = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbVraboten = New System.Windows.Forms.ComboBox
        Me.cmbAktivnost = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbLokacija = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblDo = New System.Windows.Forms.Label
        Me.lblOd = New System.Windows.Forms.Label
        Me.cmbVerifikacija = New System.Windows.Forms.ComboBox
        Me.txtDataDo = New System.Windows.Forms.DateTimePicker
        Me.txtDataOd = New System.Windows.Forms.DateTimePicker
        Me.cmbPeriod = New System.Windows.Forms.ComboBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.rbDesc = New System.Windows.Forms.RadioButton
        Me.rbAsc = New System.Windows.Forms.RadioButton
        Me.btnPrikazi = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.rbData = New System.Windows.Forms.RadioButton
        Me.rbVraboten = New System.Windows.Forms.RadioButton
        Me.gridBaza = New System.Windows.Forms.DataGridView
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.lblProekti = New System.Windows.Forms.Label
        Me.lblvreme = New System.Windows.Forms.Label
        Me.lblAktivnosti = New System.Windows.Forms.Label
        Me.lblVraboteni = New System.Windows.Forms.Label
        Me.gridBaza1 = New System.Windows.Forms.DataGridView
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnIzlezi = New System.Windows.Forms.Button
        Me.btnPregledZbiren = New System.Windows.Forms.Button
        Me.btnPregledEdinecen = New System.Windows.Forms.Button
        Me.GridBaza2 = New System.Windows.Forms.DataGridView
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.gridBaza1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.GridBaza2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnVraboten)
        Me.GroupBox1.Controls.Add(Me.btnAktivnost)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.cmbVraboten)
        Me.GroupBox1.Controls.Add(Me.cmbAktivnost)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbLokacija)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 100)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'btnVraboten
        '
        Me.btnVraboten.Location = New System.Drawing.Point(323, 12)
        Me.btnVraboten.Name = "btnVraboten"
        Me.btnVraboten.Size = New System.Drawing.Size(31, 23)
        Me.btnVraboten.TabIndex = 103
        Me.btnVraboten.Text = "..."
        Me.btnVraboten.UseVisualStyleBackColor = True
        '
        'btnAktivnost
        '
        Me.btnAktivnost.Location = New System.Drawing.Point(323, 41)
        Me.btnAktivnost.Name = "btnAktivnost"
        Me.btnAktivnost.Size = New System.Drawing.Size(31, 23)
        Me.btnAktivnost.TabIndex = 104
        Me.btnAktivnost.Text = "..."
        Me.btnAktivnost.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 75)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 72
        Me.Label8.Text = "Локација:"
        '
        'cmbVraboten
        '
        Me.cmbVraboten.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmbVraboten.FormattingEnabled = True
        Me.cmbVraboten.Location = New System.Drawing.Point(72, 10)
        Me.cmbVraboten.Name = "cmbVraboten"
        Me.cmbVraboten.Size = New System.Drawing.Size(245, 24)
        Me.cmbVraboten.TabIndex = 66
        '
        'cmbAktivnost
        '
        Me.cmbAktivnost.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmbAktivnost.FormattingEnabled = True
        Me.cmbAktivnost.Location = New System.Drawing.Point(72, 40)
        Me.cmbAktivnost.Name = "cmbAktivnost"
        Me.cmbAktivnost.Size = New System.Drawing.Size(245, 24)
        Me.cmbAktivnost.TabIndex = 65
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 70
        Me.Label3.Text = "Активност:"
        '
        'cmbLokacija
        '
        Me.cmbLokacija.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmbLokacija.FormattingEnabled = True
        Me.cmbLokacija.Location = New System.Drawing.Point(72, 70)
        Me.cmbLokacija.Name = "cmbLokacija"
        Me.cmbLokacija.Size = New System.Drawing.Size(245, 24)
        Me.cmbLokacija.TabIndex = 69
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "Вработен:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblDo)
        Me.GroupBox2.Controls.Add(Me.lblOd)
        Me.GroupBox2.Controls.Add(Me.cmbVerifikacija)
        Me.GroupBox2.Controls.Add(Me.txtDataDo)
        Me.GroupBox2.Controls.Add(Me.txtDataOd)
        Me.GroupBox2.Controls.Add(Me.cmbPeriod)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 108)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(179, 129)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'lblDo
        '
        Me.lblDo.AutoSize = True
        Me.lblDo.Location = New System.Drawing.Point(6, 103)
        Me.lblDo.Name = "lblDo"
        Me.lblDo.Size = New System.Drawing.Size(25, 13)
        Me.lblDo.TabIndex = 74
        Me.lblDo.Text = "До:"
        Me.lblDo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOd
        '
        Me.lblOd.AutoSize = True
        Me.lblOd.Location = New System.Drawing.Point(6, 77)
        Me.lblOd.Name = "lblOd"
        Me.lblOd.Size = New System.Drawing.Size(24, 13)
        Me.lblOd.TabIndex = 73
        Me.lblOd.Text = "Од:"
        Me.lblOd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbVerifikacija
        '
        Me.cmbVerifikacija.FormattingEnabled = True
        Me.cmbVerifikacija.Items.AddRange(New Object() {"Сите", "Во изработка", "На верификација", "Неприфатени", "Прифатени"})
        Me.cmbVerifikacija.Location = New System.Drawing.Point(6, 13)
        Me.cmbVerifikacija.Name = "cmbVerifikacija"
        Me.cmbVerifikacija.Size = New System.Drawing.Size(167, 21)
        Me.cmbVerifikacija.TabIndex = 4
        '
        'txtDataDo
        '
        Me.txtDataDo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataDo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDataDo.Location = New System.Drawing.Point(50, 99)
        Me.txtDataDo.Name = "txtDataDo"
        Me.txtDataDo.Size = New System.Drawing.Size(123, 22)
        Me.txtDataDo.TabIndex = 3
        '
        'txtDataOd
        '
        Me.txtDataOd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataOd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDataOd.Location = New System.Drawing.Point(50, 71)
        Me.txtDataOd.Name = "txtDataOd"
        Me.txtDataOd.Size = New System.Drawing.Size(123, 22)
        Me.txtDataOd.TabIndex = 2
        '
        'cmbPeriod
        '
        Me.cmbPeriod.FormattingEnabled = True
        Me.cmbPeriod.Items.AddRange(New Object() {"Тип на преглед", "Дневен", "Неделен", "Месечен", "Во период"})
        Me.cmbPeriod.Location = New System.Drawing.Point(6, 41)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.Size = New System.Drawing.Size(167, 21)
        Me.cmbPeriod.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.rbDesc)
        Me.GroupBox5.Controls.Add(Me.rbAsc)
        Me.GroupBox5.Location = New System.Drawing.Point(188, 182)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(92, 54)
        Me.GroupBox5.TabIndex = 108
        Me.GroupBox5.TabStop = False
        '
        'rbDesc
        '
        Me.rbDesc.AutoSize = True
        Me.rbDesc.Location = New System.Drawing.Point(7, 29)
        Me.rbDesc.Name = "rbDesc"
        Me.rbDesc.Size = New System.Drawing.Size(50, 17)
        Me.rbDesc.TabIndex = 1
        Me.rbDesc.TabStop = True
        Me.rbDesc.Text = "Desc"
        Me.rbDesc.UseVisualStyleBackColor = True
        '
        'rbAsc
        '
        Me.rbAsc.AutoSize = True
        Me.rbAsc.Location = New System.Drawing.Point(7, 12)
        Me.rbAsc.Name = "rbAsc"
        Me.rbAsc.Size = New System.Drawing.Size(43, 17)
        Me.rbAsc.TabIndex = 0
        Me.rbAsc.TabStop = True
        Me.rbAsc.Text = "Аsc"
        Me.rbAsc.UseVisualStyleBackColor = True
        '
        'btnPrikazi
        '
        Me.btnPrikazi.Image = My.Resources.Resources.poveke_golemo
        Me.btnPrikazi.Location = New System.Drawing.Point(286, 112)
        Me.btnPrikazi.Name = "btnPrikazi"
        Me.btnPrikazi.Size = New System.Drawing.Size(77, 124)
        Me.btnPrikazi.TabIndex = 106
        Me.btnPrikazi.TabStop = False
        Me.btnPrikazi.Text = "Прикажи" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.btnPrikazi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPrikazi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPrikazi.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbData)
        Me.GroupBox3.Controls.Add(Me.rbVraboten)
        Me.GroupBox3.Location = New System.Drawing.Point(188, 108)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(92, 73)
        Me.GroupBox3.TabIndex = 107
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Подреди според:"
        '
        'rbData
        '
        Me.rbData.AutoSize = True
        Me.rbData.Location = New System.Drawing.Point(7, 28)
        Me.rbData.Name = "rbData"
        Me.rbData.Size = New System.Drawing.Size(51, 17)
        Me.rbData.TabIndex = 3
        Me.rbData.TabStop = True
        Me.rbData.Text = "Дата"
        Me.rbData.UseVisualStyleBackColor = True
        '
        'rbVraboten
        '
        Me.rbVraboten.AutoSize = True
        Me.rbVraboten.Location = New System.Drawing.Point(7, 51)
        Me.rbVraboten.Name = "rbVraboten"
        Me.rbVraboten.Size = New System.Drawing.Size(79, 17)
        Me.rbVraboten.TabIndex = 0
        Me.rbVraboten.TabStop = True
        Me.rbVraboten.Text = "Вработени"
        Me.rbVraboten.UseVisualStyleBackColor = True
        '
        'gridBaza
        '
        Me.gridBaza.AllowUserToAddRows = False
        Me.gridBaza.AllowUserToDeleteRows = False
        Me.gridBaza.AllowUserToResizeColumns = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Linen
        Me.gridBaza.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.gridBaza.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.gridBaza.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridBaza.GridColor = System.Drawing.SystemColors.ControlLight
        Me.gridBaza.Location = New System.Drawing.Point(370, 8)
        Me.gridBaza.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gridBaza.Name = "gridBaza"
        Me.gridBaza.ReadOnly = True
        Me.gridBaza.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.gridBaza.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridBaza.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.gridBaza.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridBaza.Size = New System.Drawing.Size(594, 229)
        Me.gridBaza.StandardTab = True
        Me.gridBaza.TabIndex = 109
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lblProekti)
        Me.GroupBox6.Controls.Add(Me.lblvreme)
        Me.GroupBox6.Controls.Add(Me.lblAktivnosti)
        Me.GroupBox6.Controls.Add(Me.lblVraboteni)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 243)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(961, 32)
        Me.GroupBox6.TabIndex = 110
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Visible = False
        '
        'lblProekti
        '
        Me.lblProekti.AutoSize = True
        Me.lblProekti.Location = New System.Drawing.Point(612, 13)
        Me.lblProekti.Name = "lblProekti"
        Me.lblProekti.Size = New System.Drawing.Size(0, 13)
        Me.lblProekti.TabIndex = 3
        '
        'lblvreme
        '
        Me.lblvreme.AutoSize = True
        Me.lblvreme.Location = New System.Drawing.Point(729, 13)
        Me.lblvreme.Name = "lblvreme"
        Me.lblvreme.Size = New System.Drawing.Size(0, 13)
        Me.lblvreme.TabIndex = 2
        '
        'lblAktivnosti
        '
        Me.lblAktivnosti.AutoSize = True
        Me.lblAktivnosti.Location = New System.Drawing.Point(489, 13)
        Me.lblAktivnosti.Name = "lblAktivnosti"
        Me.lblAktivnosti.Size = New System.Drawing.Size(0, 13)
        Me.lblAktivnosti.TabIndex = 1
        '
        'lblVraboteni
        '
        Me.lblVraboteni.AutoSize = True
        Me.lblVraboteni.Location = New System.Drawing.Point(370, 13)
        Me.lblVraboteni.Name = "lblVraboteni"
        Me.lblVraboteni.Size = New System.Drawing.Size(0, 13)
        Me.lblVraboteni.TabIndex = 0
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
        Me.gridBaza1.Location = New System.Drawing.Point(3, 281)
        Me.gridBaza1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gridBaza1.Name = "gridBaza1"
        Me.gridBaza1.ReadOnly = True
        Me.gridBaza1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.gridBaza1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridBaza1.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.gridBaza1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridBaza1.Size = New System.Drawing.Size(277, 308)
        Me.gridBaza1.StandardTab = True
        Me.gridBaza1.TabIndex = 111
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnIzlezi)
        Me.GroupBox4.Controls.Add(Me.btnPregledZbiren)
        Me.GroupBox4.Controls.Add(Me.btnPregledEdinecen)
        Me.GroupBox4.Location = New System.Drawing.Point(971, 2)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(84, 273)
        Me.GroupBox4.TabIndex = 112
        Me.GroupBox4.TabStop = False
        '
        'btnIzlezi
        '
        Me.btnIzlezi.Image = My.Resources.Resources.izlezi_golemo
        Me.btnIzlezi.Location = New System.Drawing.Point(8, 10)
        Me.btnIzlezi.Name = "btnIzlezi"
        Me.btnIzlezi.Size = New System.Drawing.Size(70, 70)
        Me.btnIzlezi.TabIndex = 69
        Me.btnIzlezi.TabStop = False
        Me.btnIzlezi.Text = "Излези"
        Me.btnIzlezi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIzlezi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnIzlezi.UseVisualStyleBackColor = True
        '
        'btnPregledZbiren
        '
        Me.btnPregledZbiren.Image = My.Resources.Resources.pecati_golemo
        Me.btnPregledZbiren.Location = New System.Drawing.Point(8, 127)
        Me.btnPregledZbiren.Name = "btnPregledZbiren"
        Me.btnPregledZbiren.Size = New System.Drawing.Size(70, 69)
        Me.btnPregledZbiren.TabIndex = 67
        Me.btnPregledZbiren.TabStop = False
        Me.btnPregledZbiren.Text = "Печати Збирен"
        Me.btnPregledZbiren.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPregledZbiren.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPregledZbiren.UseVisualStyleBackColor = True
        '
        'btnPregledEdinecen
        '
        Me.btnPregledEdinecen.Image = My.Resources.Resources.pecati_golemo
        Me.btnPregledEdinecen.Location = New System.Drawing.Point(8, 198)
        Me.btnPregledEdinecen.Name = "btnPregledEdinecen"
        Me.btnPregledEdinecen.Size = New System.Drawing.Size(70, 69)
        Me.btnPregledEdinecen.TabIndex = 66
        Me.btnPregledEdinecen.TabStop = False
        Me.btnPregledEdinecen.Text = "Печати Единечен"
        Me.btnPregledEdinecen.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPregledEdinecen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPregledEdinecen.UseVisualStyleBackColor = True
        '
        'GridBaza2
        '
        Me.GridBaza2.AllowUserToAddRows = False
        Me.GridBaza2.AllowUserToDeleteRows = False
        Me.GridBaza2.AllowUserToResizeColumns = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Linen
        Me.GridBaza2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.GridBaza2.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.GridBaza2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridBaza2.GridColor = System.Drawing.SystemColors.ControlLight
        Me.GridBaza2.Location = New System.Drawing.Point(288, 281)
        Me.GridBaza2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GridBaza2.Name = "GridBaza2"
        Me.GridBaza2.ReadOnly = True
        Me.GridBaza2.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.GridBaza2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridBaza2.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GridBaza2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridBaza2.Size = New System.Drawing.Size(767, 308)
        Me.GridBaza2.StandardTab = True
        Me.GridBaza2.TabIndex = 113
        '
        'frmPregledAktivnosti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1061, 595)
        Me.Controls.Add(Me.GridBaza2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.gridBaza1)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.gridBaza)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.btnPrikazi)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmPregledAktivnosti"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Преглед на активности"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.gridBaza1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.GridBaza2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbVraboten As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAktivnost As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbLokacija As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDo As System.Windows.Forms.Label
    Friend WithEvents lblOd As System.Windows.Forms.Label
    Friend WithEvents cmbVerifikacija As System.Windows.Forms.ComboBox
    Friend WithEvents txtDataDo As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDataOd As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents rbDesc As System.Windows.Forms.RadioButton
    Friend WithEvents rbAsc As System.Windows.Forms.RadioButton
    Friend WithEvents btnPrikazi As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbData As System.Windows.Forms.RadioButton
    Friend WithEvents rbVraboten As System.Windows.Forms.RadioButton
    Friend WithEvents gridBaza As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents lblProekti As System.Windows.Forms.Label
    Friend WithEvents lblvreme As System.Windows.Forms.Label
    Friend WithEvents lblAktivnosti As System.Windows.Forms.Label
    Friend WithEvents lblVraboteni As System.Windows.Forms.Label
    Friend WithEvents gridBaza1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnIzlezi As System.Windows.Forms.Button
    Friend WithEvents btnPregledZbiren As System.Windows.Forms.Button
    Friend WithEvents btnPregledEdinecen As System.Windows.Forms.Button
    Friend WithEvents GridBaza2 As System.Windows.Forms.DataGridView
    Friend WithEvents btnVraboten As System.Windows.Forms.Button
    Friend WithEvents btnAktivnost As System.Windows.Forms.Button
End Class
