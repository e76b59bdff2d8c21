<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMesecenPregled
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
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.btnEksel = New System.Windows.Forms.Button
        Me.btnPrikazi = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.rbLok = New System.Windows.Forms.RadioButton
        Me.rbVraboten = New System.Windows.Forms.RadioButton
        Me.btnIzlezi = New System.Windows.Forms.Button
        Me.btnPregled = New System.Windows.Forms.Button
        Me.btnObnovi = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtRabDenovi = New System.Windows.Forms.TextBox
        Me.txtMesec = New System.Windows.Forms.TextBox
        Me.txtGodina = New System.Windows.Forms.TextBox
        Me.txtRabCasovi = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbLokacija = New System.Windows.Forms.ComboBox
        Me.cmbVraboten = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.gridBaza = New System.Windows.Forms.DataGridView
        Me.Label3 = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnEksel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnPrikazi)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnIzlezi)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnPregled)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnObnovi)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.StatusStrip1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1066, 585)
        Me.SplitContainer1.SplitterDistance = 85
        Me.SplitContainer1.TabIndex = 0
        '
        'btnEksel
        '
        Me.btnEksel.Image = My.Resources.Resources.poveke_golemo
        Me.btnEksel.Location = New System.Drawing.Point(831, 12)
        Me.btnEksel.Name = "btnEksel"
        Me.btnEksel.Size = New System.Drawing.Size(77, 71)
        Me.btnEksel.TabIndex = 73
        Me.btnEksel.TabStop = False
        Me.btnEksel.Text = "Експорт" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "во Excel"
        Me.btnEksel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEksel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnEksel.UseVisualStyleBackColor = True
        '
        'btnPrikazi
        '
        Me.btnPrikazi.Image = My.Resources.Resources.prikazi_golemo
        Me.btnPrikazi.Location = New System.Drawing.Point(605, 12)
        Me.btnPrikazi.Name = "btnPrikazi"
        Me.btnPrikazi.Size = New System.Drawing.Size(96, 71)
        Me.btnPrikazi.TabIndex = 72
        Me.btnPrikazi.TabStop = False
        Me.btnPrikazi.Text = "Прикажи" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.btnPrikazi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPrikazi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPrikazi.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbLok)
        Me.GroupBox3.Controls.Add(Me.rbVraboten)
        Me.GroupBox3.Location = New System.Drawing.Point(491, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(108, 71)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Подреди според:"
        '
        'rbLok
        '
        Me.rbLok.AutoSize = True
        Me.rbLok.Location = New System.Drawing.Point(7, 17)
        Me.rbLok.Name = "rbLok"
        Me.rbLok.Size = New System.Drawing.Size(71, 17)
        Me.rbLok.TabIndex = 3
        Me.rbLok.TabStop = True
        Me.rbLok.Text = "Локација"
        Me.rbLok.UseVisualStyleBackColor = True
        '
        'rbVraboten
        '
        Me.rbVraboten.AutoSize = True
        Me.rbVraboten.Location = New System.Drawing.Point(6, 39)
        Me.rbVraboten.Name = "rbVraboten"
        Me.rbVraboten.Size = New System.Drawing.Size(79, 17)
        Me.rbVraboten.TabIndex = 0
        Me.rbVraboten.TabStop = True
        Me.rbVraboten.Text = "Вработени"
        Me.rbVraboten.UseVisualStyleBackColor = True
        '
        'btnIzlezi
        '
        Me.btnIzlezi.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIzlezi.Image = My.Resources.Resources.izlezi_golemo
        Me.btnIzlezi.Location = New System.Drawing.Point(993, 12)
        Me.btnIzlezi.Name = "btnIzlezi"
        Me.btnIzlezi.Size = New System.Drawing.Size(70, 71)
        Me.btnIzlezi.TabIndex = 71
        Me.btnIzlezi.TabStop = False
        Me.btnIzlezi.Text = "Излези"
        Me.btnIzlezi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIzlezi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnIzlezi.UseVisualStyleBackColor = True
        '
        'btnPregled
        '
        Me.btnPregled.Image = My.Resources.Resources.pecati_golemo
        Me.btnPregled.Location = New System.Drawing.Point(912, 12)
        Me.btnPregled.Name = "btnPregled"
        Me.btnPregled.Size = New System.Drawing.Size(77, 71)
        Me.btnPregled.TabIndex = 70
        Me.btnPregled.TabStop = False
        Me.btnPregled.Text = "Печати"
        Me.btnPregled.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPregled.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPregled.UseVisualStyleBackColor = True
        '
        'btnObnovi
        '
        Me.btnObnovi.Image = My.Resources.Resources.izvrsi_golemo
        Me.btnObnovi.Location = New System.Drawing.Point(704, 12)
        Me.btnObnovi.Name = "btnObnovi"
        Me.btnObnovi.Size = New System.Drawing.Size(123, 71)
        Me.btnObnovi.TabIndex = 2
        Me.btnObnovi.TabStop = False
        Me.btnObnovi.Text = "Обнови преглед"
        Me.btnObnovi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnObnovi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnObnovi.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtRabDenovi)
        Me.GroupBox2.Controls.Add(Me.txtMesec)
        Me.GroupBox2.Controls.Add(Me.txtGodina)
        Me.GroupBox2.Controls.Add(Me.txtRabCasovi)
        Me.GroupBox2.Location = New System.Drawing.Point(341, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(144, 71)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "Месец:"
        '
        'txtRabDenovi
        '
        Me.txtRabDenovi.Location = New System.Drawing.Point(55, 47)
        Me.txtRabDenovi.Name = "txtRabDenovi"
        Me.txtRabDenovi.ReadOnly = True
        Me.txtRabDenovi.Size = New System.Drawing.Size(28, 20)
        Me.txtRabDenovi.TabIndex = 110
        Me.txtRabDenovi.TabStop = False
        Me.txtRabDenovi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMesec
        '
        Me.txtMesec.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtMesec.Location = New System.Drawing.Point(55, 14)
        Me.txtMesec.Name = "txtMesec"
        Me.txtMesec.Size = New System.Drawing.Size(28, 29)
        Me.txtMesec.TabIndex = 0
        Me.txtMesec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtGodina
        '
        Me.txtGodina.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtGodina.Location = New System.Drawing.Point(89, 14)
        Me.txtGodina.Name = "txtGodina"
        Me.txtGodina.Size = New System.Drawing.Size(47, 29)
        Me.txtGodina.TabIndex = 1
        Me.txtGodina.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRabCasovi
        '
        Me.txtRabCasovi.Location = New System.Drawing.Point(89, 47)
        Me.txtRabCasovi.Name = "txtRabCasovi"
        Me.txtRabCasovi.ReadOnly = True
        Me.txtRabCasovi.Size = New System.Drawing.Size(47, 20)
        Me.txtRabCasovi.TabIndex = 108
        Me.txtRabCasovi.TabStop = False
        Me.txtRabCasovi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.cmbLokacija)
        Me.GroupBox1.Controls.Add(Me.cmbVraboten)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(328, 71)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 74
        Me.Label8.Text = "Локација:"
        '
        'cmbLokacija
        '
        Me.cmbLokacija.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbLokacija.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbLokacija.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmbLokacija.FormattingEnabled = True
        Me.cmbLokacija.Location = New System.Drawing.Point(72, 37)
        Me.cmbLokacija.Name = "cmbLokacija"
        Me.cmbLokacija.Size = New System.Drawing.Size(250, 24)
        Me.cmbLokacija.TabIndex = 1
        '
        'cmbVraboten
        '
        Me.cmbVraboten.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbVraboten.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbVraboten.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmbVraboten.FormattingEnabled = True
        Me.cmbVraboten.Location = New System.Drawing.Point(72, 10)
        Me.cmbVraboten.Name = "cmbVraboten"
        Me.cmbVraboten.Size = New System.Drawing.Size(250, 24)
        Me.cmbVraboten.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "Вработен:"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.gridBaza)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer2.Size = New System.Drawing.Size(1066, 474)
        Me.SplitContainer2.SplitterDistance = 433
        Me.SplitContainer2.TabIndex = 1
        '
        'gridBaza
        '
        Me.gridBaza.AllowUserToAddRows = False
        Me.gridBaza.AllowUserToDeleteRows = False
        Me.gridBaza.AllowUserToResizeColumns = False
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.Linen
        Me.gridBaza.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        Me.gridBaza.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.gridBaza.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridBaza.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridBaza.GridColor = System.Drawing.SystemColors.ControlLight
        Me.gridBaza.Location = New System.Drawing.Point(0, 0)
        Me.gridBaza.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gridBaza.Name = "gridBaza"
        Me.gridBaza.ReadOnly = True
        Me.gridBaza.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.gridBaza.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridBaza.RowsDefaultCellStyle = DataGridViewCellStyle12
        Me.gridBaza.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridBaza.Size = New System.Drawing.Size(1066, 433)
        Me.gridBaza.StandardTab = True
        Me.gridBaza.TabIndex = 105
        Me.gridBaza.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(409, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "!!! Со двоен клик на одбраниот вработен се отвора единечен месечен преглед "
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 474)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1066, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'frmMesecenPregled
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1066, 585)
        Me.Controls.Add(Me.SplitContainer1)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(1067, 623)
        Me.Name = "frmMesecenPregled"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Месечен преглед"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbVraboten As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnObnovi As System.Windows.Forms.Button
    Friend WithEvents btnPregled As System.Windows.Forms.Button
    Friend WithEvents btnIzlezi As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbLok As System.Windows.Forms.RadioButton
    Friend WithEvents rbVraboten As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMesec As System.Windows.Forms.TextBox
    Friend WithEvents txtGodina As System.Windows.Forms.TextBox
    Friend WithEvents txtRabDenovi As System.Windows.Forms.TextBox
    Friend WithEvents txtRabCasovi As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbLokacija As System.Windows.Forms.ComboBox
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents gridBaza As System.Windows.Forms.DataGridView
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents btnPrikazi As System.Windows.Forms.Button
    Friend WithEvents btnEksel As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
