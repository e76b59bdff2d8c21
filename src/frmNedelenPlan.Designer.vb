<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNedelenPlan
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.gbAktivnost = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtOpis = New System.Windows.Forms.TextBox
        Me.txtData = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbCasovi = New System.Windows.Forms.ComboBox
        Me.btnProekt = New System.Windows.Forms.Button
        Me.btnAktivnost = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbProekt = New System.Windows.Forms.ComboBox
        Me.cmbAktivnost = New System.Windows.Forms.ComboBox
        Me.btnOtkazi = New System.Windows.Forms.Button
        Me.btnVnesi = New System.Windows.Forms.Button
        Me.btnPregled = New System.Windows.Forms.Button
        Me.gridBaza = New System.Windows.Forms.DataGridView
        Me.gbZaDen = New System.Windows.Forms.GroupBox
        Me.btnIzlezi = New System.Windows.Forms.Button
        Me.btnNov = New System.Windows.Forms.Button
        Me.btnPotvrda = New System.Windows.Forms.Button
        Me.btnVraboten = New System.Windows.Forms.Button
        Me.cmbVraboten = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtKluc = New System.Windows.Forms.TextBox
        Me.gbAktivnost.SuspendLayout()
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbZaDen.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbAktivnost
        '
        Me.gbAktivnost.Controls.Add(Me.txtKluc)
        Me.gbAktivnost.Controls.Add(Me.Label2)
        Me.gbAktivnost.Controls.Add(Me.txtOpis)
        Me.gbAktivnost.Controls.Add(Me.txtData)
        Me.gbAktivnost.Controls.Add(Me.Label1)
        Me.gbAktivnost.Controls.Add(Me.cmbCasovi)
        Me.gbAktivnost.Controls.Add(Me.btnProekt)
        Me.gbAktivnost.Controls.Add(Me.btnAktivnost)
        Me.gbAktivnost.Controls.Add(Me.Label4)
        Me.gbAktivnost.Controls.Add(Me.Label3)
        Me.gbAktivnost.Controls.Add(Me.cmbProekt)
        Me.gbAktivnost.Controls.Add(Me.cmbAktivnost)
        Me.gbAktivnost.Controls.Add(Me.btnOtkazi)
        Me.gbAktivnost.Controls.Add(Me.btnVnesi)
        Me.gbAktivnost.Location = New System.Drawing.Point(5, 107)
        Me.gbAktivnost.Name = "gbAktivnost"
        Me.gbAktivnost.Size = New System.Drawing.Size(841, 205)
        Me.gbAktivnost.TabIndex = 0
        Me.gbAktivnost.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(29, 133)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 117
        Me.Label2.Text = "Опис:"
        '
        'txtOpis
        '
        Me.txtOpis.AcceptsReturn = True
        Me.txtOpis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtOpis.Location = New System.Drawing.Point(71, 130)
        Me.txtOpis.MaxLength = 30000
        Me.txtOpis.Multiline = True
        Me.txtOpis.Name = "txtOpis"
        Me.txtOpis.Size = New System.Drawing.Size(682, 65)
        Me.txtOpis.TabIndex = 116
        '
        'txtData
        '
        Me.txtData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtData.Location = New System.Drawing.Point(72, 18)
        Me.txtData.Name = "txtData"
        Me.txtData.Size = New System.Drawing.Size(104, 22)
        Me.txtData.TabIndex = 113
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 101)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 26)
        Me.Label1.TabIndex = 115
        Me.Label1.Text = "Планирани" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  саати:"
        '
        'cmbCasovi
        '
        Me.cmbCasovi.FormattingEnabled = True
        Me.cmbCasovi.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08"})
        Me.cmbCasovi.Location = New System.Drawing.Point(72, 103)
        Me.cmbCasovi.Name = "cmbCasovi"
        Me.cmbCasovi.Size = New System.Drawing.Size(47, 21)
        Me.cmbCasovi.TabIndex = 114
        '
        'btnProekt
        '
        Me.btnProekt.Location = New System.Drawing.Point(722, 76)
        Me.btnProekt.Name = "btnProekt"
        Me.btnProekt.Size = New System.Drawing.Size(31, 23)
        Me.btnProekt.TabIndex = 108
        Me.btnProekt.Text = "..."
        Me.btnProekt.UseVisualStyleBackColor = True
        '
        'btnAktivnost
        '
        Me.btnAktivnost.Location = New System.Drawing.Point(722, 47)
        Me.btnAktivnost.Name = "btnAktivnost"
        Me.btnAktivnost.Size = New System.Drawing.Size(31, 23)
        Me.btnAktivnost.TabIndex = 106
        Me.btnAktivnost.Text = "..."
        Me.btnAktivnost.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(19, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 107
        Me.Label4.Text = "Проект:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 105
        Me.Label3.Text = "Активност:"
        '
        'cmbProekt
        '
        Me.cmbProekt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbProekt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbProekt.DropDownHeight = 120
        Me.cmbProekt.DropDownWidth = 800
        Me.cmbProekt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmbProekt.FormattingEnabled = True
        Me.cmbProekt.IntegralHeight = False
        Me.cmbProekt.Location = New System.Drawing.Point(72, 75)
        Me.cmbProekt.MaxDropDownItems = 10
        Me.cmbProekt.Name = "cmbProekt"
        Me.cmbProekt.Size = New System.Drawing.Size(645, 24)
        Me.cmbProekt.TabIndex = 104
        '
        'cmbAktivnost
        '
        Me.cmbAktivnost.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbAktivnost.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAktivnost.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmbAktivnost.FormattingEnabled = True
        Me.cmbAktivnost.Location = New System.Drawing.Point(72, 47)
        Me.cmbAktivnost.Name = "cmbAktivnost"
        Me.cmbAktivnost.Size = New System.Drawing.Size(645, 24)
        Me.cmbAktivnost.TabIndex = 103
        '
        'btnOtkazi
        '
        Me.btnOtkazi.Image = My.Resources.Resources.nov_golemo
        Me.btnOtkazi.Location = New System.Drawing.Point(762, 124)
        Me.btnOtkazi.Name = "btnOtkazi"
        Me.btnOtkazi.Size = New System.Drawing.Size(70, 72)
        Me.btnOtkazi.TabIndex = 7
        Me.btnOtkazi.TabStop = False
        Me.btnOtkazi.Text = "Откажи внес"
        Me.btnOtkazi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOtkazi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnOtkazi.UseVisualStyleBackColor = True
        '
        'btnVnesi
        '
        Me.btnVnesi.Image = My.Resources.Resources.dodadi_golemo
        Me.btnVnesi.Location = New System.Drawing.Point(762, 18)
        Me.btnVnesi.Name = "btnVnesi"
        Me.btnVnesi.Size = New System.Drawing.Size(70, 100)
        Me.btnVnesi.TabIndex = 8
        Me.btnVnesi.Text = "Внес"
        Me.btnVnesi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnVnesi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnVnesi.UseVisualStyleBackColor = True
        '
        'btnPregled
        '
        Me.btnPregled.Image = My.Resources.Resources.pecati_golemo
        Me.btnPregled.Location = New System.Drawing.Point(767, 397)
        Me.btnPregled.Name = "btnPregled"
        Me.btnPregled.Size = New System.Drawing.Size(70, 85)
        Me.btnPregled.TabIndex = 112
        Me.btnPregled.TabStop = False
        Me.btnPregled.Text = "Печати Неделен План"
        Me.btnPregled.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPregled.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPregled.UseVisualStyleBackColor = True
        '
        'gridBaza
        '
        Me.gridBaza.AllowUserToAddRows = False
        Me.gridBaza.AllowUserToDeleteRows = False
        Me.gridBaza.AllowUserToResizeColumns = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Linen
        Me.gridBaza.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.gridBaza.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.gridBaza.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridBaza.GridColor = System.Drawing.SystemColors.ControlLight
        Me.gridBaza.Location = New System.Drawing.Point(5, 318)
        Me.gridBaza.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gridBaza.Name = "gridBaza"
        Me.gridBaza.ReadOnly = True
        Me.gridBaza.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.gridBaza.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridBaza.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.gridBaza.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridBaza.Size = New System.Drawing.Size(753, 164)
        Me.gridBaza.StandardTab = True
        Me.gridBaza.TabIndex = 102
        '
        'gbZaDen
        '
        Me.gbZaDen.Controls.Add(Me.btnIzlezi)
        Me.gbZaDen.Controls.Add(Me.btnNov)
        Me.gbZaDen.Controls.Add(Me.btnPotvrda)
        Me.gbZaDen.Controls.Add(Me.btnVraboten)
        Me.gbZaDen.Controls.Add(Me.cmbVraboten)
        Me.gbZaDen.Controls.Add(Me.Label6)
        Me.gbZaDen.Location = New System.Drawing.Point(3, 10)
        Me.gbZaDen.Name = "gbZaDen"
        Me.gbZaDen.Size = New System.Drawing.Size(841, 99)
        Me.gbZaDen.TabIndex = 1
        Me.gbZaDen.TabStop = False
        '
        'btnIzlezi
        '
        Me.btnIzlezi.Image = My.Resources.Resources.izlezi_golemo
        Me.btnIzlezi.Location = New System.Drawing.Point(762, 17)
        Me.btnIzlezi.Name = "btnIzlezi"
        Me.btnIzlezi.Size = New System.Drawing.Size(70, 68)
        Me.btnIzlezi.TabIndex = 67
        Me.btnIzlezi.TabStop = False
        Me.btnIzlezi.Text = "Излези"
        Me.btnIzlezi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIzlezi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnIzlezi.UseVisualStyleBackColor = True
        '
        'btnNov
        '
        Me.btnNov.Image = My.Resources.Resources.nov_golemo
        Me.btnNov.Location = New System.Drawing.Point(592, 15)
        Me.btnNov.Name = "btnNov"
        Me.btnNov.Size = New System.Drawing.Size(68, 70)
        Me.btnNov.TabIndex = 24
        Me.btnNov.TabStop = False
        Me.btnNov.Text = "Нов План"
        Me.btnNov.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNov.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnNov.UseVisualStyleBackColor = True
        '
        'btnPotvrda
        '
        Me.btnPotvrda.Image = My.Resources.Resources.ok_golemo
        Me.btnPotvrda.Location = New System.Drawing.Point(486, 15)
        Me.btnPotvrda.Name = "btnPotvrda"
        Me.btnPotvrda.Size = New System.Drawing.Size(100, 70)
        Me.btnPotvrda.TabIndex = 23
        Me.btnPotvrda.Text = "Потврдете вработен"
        Me.btnPotvrda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPotvrda.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPotvrda.UseVisualStyleBackColor = True
        '
        'btnVraboten
        '
        Me.btnVraboten.Location = New System.Drawing.Point(438, 15)
        Me.btnVraboten.Name = "btnVraboten"
        Me.btnVraboten.Size = New System.Drawing.Size(42, 23)
        Me.btnVraboten.TabIndex = 22
        Me.btnVraboten.Text = "..."
        Me.btnVraboten.UseVisualStyleBackColor = True
        '
        'cmbVraboten
        '
        Me.cmbVraboten.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbVraboten.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbVraboten.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmbVraboten.FormattingEnabled = True
        Me.cmbVraboten.Location = New System.Drawing.Point(72, 14)
        Me.cmbVraboten.Name = "cmbVraboten"
        Me.cmbVraboten.Size = New System.Drawing.Size(363, 24)
        Me.cmbVraboten.TabIndex = 20
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Вработен:"
        '
        'txtKluc
        '
        Me.txtKluc.Location = New System.Drawing.Point(182, 19)
        Me.txtKluc.Name = "txtKluc"
        Me.txtKluc.ReadOnly = True
        Me.txtKluc.Size = New System.Drawing.Size(42, 20)
        Me.txtKluc.TabIndex = 118
        Me.txtKluc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmNedelenPlan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(851, 515)
        Me.Controls.Add(Me.gbZaDen)
        Me.Controls.Add(Me.gbAktivnost)
        Me.Controls.Add(Me.gridBaza)
        Me.Controls.Add(Me.btnPregled)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmNedelenPlan"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "План на активности"
        Me.gbAktivnost.ResumeLayout(False)
        Me.gbAktivnost.PerformLayout()
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbZaDen.ResumeLayout(False)
        Me.gbZaDen.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbAktivnost As System.Windows.Forms.GroupBox
    Friend WithEvents btnOtkazi As System.Windows.Forms.Button
    Friend WithEvents btnVnesi As System.Windows.Forms.Button
    Friend WithEvents gridBaza As System.Windows.Forms.DataGridView
    Friend WithEvents btnProekt As System.Windows.Forms.Button
    Friend WithEvents btnAktivnost As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbProekt As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAktivnost As System.Windows.Forms.ComboBox
    Friend WithEvents btnPregled As System.Windows.Forms.Button
    Friend WithEvents txtData As System.Windows.Forms.DateTimePicker
    Friend WithEvents gbZaDen As System.Windows.Forms.GroupBox
    Friend WithEvents btnVraboten As System.Windows.Forms.Button
    Friend WithEvents cmbVraboten As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnPotvrda As System.Windows.Forms.Button
    Friend WithEvents btnNov As System.Windows.Forms.Button
    Friend WithEvents btnIzlezi As System.Windows.Forms.Button
    Friend WithEvents cmbCasovi As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtOpis As System.Windows.Forms.TextBox
    Friend WithEvents txtKluc As System.Windows.Forms.TextBox
End Class
