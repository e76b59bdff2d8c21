<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAktivnosti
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAktivnosti))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.cbPasiven = New System.Windows.Forms.CheckBox
        Me.cmbIzbor = New System.Windows.Forms.ComboBox
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtBaraj = New System.Windows.Forms.TextBox
        Me.cmbBaraj = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.Label1 = New System.Windows.Forms.Label
        Me.gridBazaLizgac = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtOpis = New System.Windows.Forms.TextBox
        Me.txtKluc = New System.Windows.Forms.TextBox
        Me.gridBaza = New System.Windows.Forms.DataGridView
        Me.btnBaraj = New System.Windows.Forms.Button
        Me.btnIzlez = New System.Windows.Forms.Button
        Me.btnPecati = New System.Windows.Forms.Button
        Me.btnBrisi = New System.Windows.Forms.Button
        Me.btnPromeni = New System.Windows.Forms.Button
        Me.btnNov = New System.Windows.Forms.Button
        Me.GroupBox2.SuspendLayout()
        CType(Me.gridBazaLizgac, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gridBazaLizgac.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbPasiven
        '
        Me.cbPasiven.AutoSize = True
        Me.cbPasiven.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbPasiven.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbPasiven.Location = New System.Drawing.Point(314, 278)
        Me.cbPasiven.Name = "cbPasiven"
        Me.cbPasiven.Size = New System.Drawing.Size(87, 20)
        Me.cbPasiven.TabIndex = 2
        Me.cbPasiven.Text = "Пасивен:"
        Me.cbPasiven.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbPasiven.UseVisualStyleBackColor = True
        '
        'cmbIzbor
        '
        Me.cmbIzbor.FormattingEnabled = True
        Me.cmbIzbor.Location = New System.Drawing.Point(5, 8)
        Me.cmbIzbor.Name = "cmbIzbor"
        Me.cmbIzbor.Size = New System.Drawing.Size(278, 21)
        Me.cmbIzbor.TabIndex = 82
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Вкупно податоци"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(40, 23)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.ToolTipText = "Моментален  Податок"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtBaraj)
        Me.GroupBox2.Controls.Add(Me.cmbBaraj)
        Me.GroupBox2.Location = New System.Drawing.Point(414, 306)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 76)
        Me.GroupBox2.TabIndex = 92
        Me.GroupBox2.TabStop = False
        '
        'txtBaraj
        '
        Me.txtBaraj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtBaraj.Location = New System.Drawing.Point(6, 46)
        Me.txtBaraj.Name = "txtBaraj"
        Me.txtBaraj.Size = New System.Drawing.Size(188, 22)
        Me.txtBaraj.TabIndex = 92
        Me.txtBaraj.TabStop = False
        '
        'cmbBaraj
        '
        Me.cmbBaraj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmbBaraj.FormattingEnabled = True
        Me.cmbBaraj.Items.AddRange(New Object() {"Шифра", "Опис"})
        Me.cmbBaraj.Location = New System.Drawing.Point(6, 15)
        Me.cmbBaraj.Name = "cmbBaraj"
        Me.cmbBaraj.Size = New System.Drawing.Size(188, 24)
        Me.cmbBaraj.TabIndex = 82
        Me.cmbBaraj.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 84
        Me.Label2.Text = "Опис:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 83
        Me.Label1.Text = "Шифра:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gridBazaLizgac
        '
        Me.gridBazaLizgac.AddNewItem = Nothing
        Me.gridBazaLizgac.CountItem = Me.BindingNavigatorCountItem
        Me.gridBazaLizgac.DeleteItem = Nothing
        Me.gridBazaLizgac.Dock = System.Windows.Forms.DockStyle.None
        Me.gridBazaLizgac.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridBazaLizgac.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.gridBazaLizgac.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2})
        Me.gridBazaLizgac.Location = New System.Drawing.Point(5, 357)
        Me.gridBazaLizgac.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.gridBazaLizgac.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.gridBazaLizgac.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.gridBazaLizgac.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.gridBazaLizgac.Name = "gridBazaLizgac"
        Me.gridBazaLizgac.PositionItem = Me.BindingNavigatorPositionItem
        Me.gridBazaLizgac.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.gridBazaLizgac.Size = New System.Drawing.Size(190, 25)
        Me.gridBazaLizgac.TabIndex = 91
        Me.gridBazaLizgac.Text = "Lizgac"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Прв"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Претходен"
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Sleden"
        Me.BindingNavigatorMoveNextItem.ToolTipText = "Следен"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Posleden"
        Me.BindingNavigatorMoveLastItem.ToolTipText = "Претходен"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbPasiven)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtOpis)
        Me.GroupBox1.Controls.Add(Me.txtKluc)
        Me.GroupBox1.Location = New System.Drawing.Point(289, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(409, 304)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtOpis
        '
        Me.txtOpis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtOpis.Location = New System.Drawing.Point(57, 45)
        Me.txtOpis.MaxLength = 50
        Me.txtOpis.Name = "txtOpis"
        Me.txtOpis.Size = New System.Drawing.Size(344, 22)
        Me.txtOpis.TabIndex = 1
        '
        'txtKluc
        '
        Me.txtKluc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtKluc.Location = New System.Drawing.Point(57, 19)
        Me.txtKluc.MaxLength = 50
        Me.txtKluc.Name = "txtKluc"
        Me.txtKluc.Size = New System.Drawing.Size(75, 22)
        Me.txtKluc.TabIndex = 0
        Me.txtKluc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'gridBaza
        '
        Me.gridBaza.AllowUserToAddRows = False
        Me.gridBaza.AllowUserToDeleteRows = False
        Me.gridBaza.AllowUserToResizeColumns = False
        Me.gridBaza.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Linen
        Me.gridBaza.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.gridBaza.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Macedonian Tms", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridBaza.DefaultCellStyle = DataGridViewCellStyle2
        Me.gridBaza.GridColor = System.Drawing.SystemColors.ControlLight
        Me.gridBaza.Location = New System.Drawing.Point(5, 35)
        Me.gridBaza.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gridBaza.MultiSelect = False
        Me.gridBaza.Name = "gridBaza"
        Me.gridBaza.ReadOnly = True
        Me.gridBaza.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.gridBaza.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridBaza.Size = New System.Drawing.Size(280, 319)
        Me.gridBaza.StandardTab = True
        Me.gridBaza.TabIndex = 83
        '
        'btnBaraj
        '
        Me.btnBaraj.Image = My.Resources.Resources.baraj_golemo
        Me.btnBaraj.Location = New System.Drawing.Point(620, 312)
        Me.btnBaraj.Name = "btnBaraj"
        Me.btnBaraj.Size = New System.Drawing.Size(70, 70)
        Me.btnBaraj.TabIndex = 89
        Me.btnBaraj.TabStop = False
        Me.btnBaraj.Text = "Барај"
        Me.btnBaraj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBaraj.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnBaraj.UseVisualStyleBackColor = True
        '
        'btnIzlez
        '
        Me.btnIzlez.Image = My.Resources.Resources.izlezi_golemo
        Me.btnIzlez.Location = New System.Drawing.Point(704, 312)
        Me.btnIzlez.Name = "btnIzlez"
        Me.btnIzlez.Size = New System.Drawing.Size(70, 70)
        Me.btnIzlez.TabIndex = 88
        Me.btnIzlez.TabStop = False
        Me.btnIzlez.Text = "Излез"
        Me.btnIzlez.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIzlez.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnIzlez.UseVisualStyleBackColor = True
        '
        'btnPecati
        '
        Me.btnPecati.Image = My.Resources.Resources.pecati_golemo
        Me.btnPecati.Location = New System.Drawing.Point(704, 236)
        Me.btnPecati.Name = "btnPecati"
        Me.btnPecati.Size = New System.Drawing.Size(70, 70)
        Me.btnPecati.TabIndex = 87
        Me.btnPecati.TabStop = False
        Me.btnPecati.Text = "Печати"
        Me.btnPecati.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPecati.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPecati.UseVisualStyleBackColor = True
        '
        'btnBrisi
        '
        Me.btnBrisi.Image = My.Resources.Resources.brisi_golemo
        Me.btnBrisi.Location = New System.Drawing.Point(704, 160)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(70, 70)
        Me.btnBrisi.TabIndex = 86
        Me.btnBrisi.TabStop = False
        Me.btnBrisi.Text = "Бриши"
        Me.btnBrisi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBrisi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnBrisi.UseVisualStyleBackColor = True
        '
        'btnPromeni
        '
        Me.btnPromeni.Image = My.Resources.Resources.promeni_golemo
        Me.btnPromeni.Location = New System.Drawing.Point(704, 84)
        Me.btnPromeni.Name = "btnPromeni"
        Me.btnPromeni.Size = New System.Drawing.Size(70, 70)
        Me.btnPromeni.TabIndex = 85
        Me.btnPromeni.TabStop = False
        Me.btnPromeni.Text = "Промени"
        Me.btnPromeni.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPromeni.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPromeni.UseVisualStyleBackColor = True
        '
        'btnNov
        '
        Me.btnNov.Image = My.Resources.Resources.dodadi_golemo
        Me.btnNov.Location = New System.Drawing.Point(704, 8)
        Me.btnNov.Name = "btnNov"
        Me.btnNov.Size = New System.Drawing.Size(70, 70)
        Me.btnNov.TabIndex = 1
        Me.btnNov.TabStop = False
        Me.btnNov.Text = "Нов"
        Me.btnNov.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNov.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnNov.UseVisualStyleBackColor = True
        '
        'frmAktivnosti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(776, 384)
        Me.Controls.Add(Me.cmbIzbor)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.gridBazaLizgac)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnBaraj)
        Me.Controls.Add(Me.btnIzlez)
        Me.Controls.Add(Me.btnPecati)
        Me.Controls.Add(Me.btnBrisi)
        Me.Controls.Add(Me.btnPromeni)
        Me.Controls.Add(Me.btnNov)
        Me.Controls.Add(Me.gridBaza)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmAktivnosti"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Активности"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.gridBazaLizgac, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gridBazaLizgac.ResumeLayout(False)
        Me.gridBazaLizgac.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbPasiven As System.Windows.Forms.CheckBox
    Friend WithEvents cmbIzbor As System.Windows.Forms.ComboBox
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtBaraj As System.Windows.Forms.TextBox
    Friend WithEvents cmbBaraj As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gridBazaLizgac As System.Windows.Forms.BindingNavigator
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtOpis As System.Windows.Forms.TextBox
    Friend WithEvents txtKluc As System.Windows.Forms.TextBox
    Friend WithEvents btnBaraj As System.Windows.Forms.Button
    Friend WithEvents btnIzlez As System.Windows.Forms.Button
    Friend WithEvents btnPecati As System.Windows.Forms.Button
    Friend WithEvents btnBrisi As System.Windows.Forms.Button
    Friend WithEvents btnPromeni As System.Windows.Forms.Button
    Friend WithEvents btnNov As System.Windows.Forms.Button
    Friend WithEvents gridBaza As System.Windows.Forms.DataGridView
End Class
