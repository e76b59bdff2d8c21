<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrikazSifrarnik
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnOdberi = New System.Windows.Forms.Button()
        Me.btnOtkazi = New System.Windows.Forms.Button()
        Me.gridBaza = New System.Windows.Forms.DataGridView()
        Me.txtPrebaraj = New System.Windows.Forms.TextBox()
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOdberi
        '
        Me.btnOdberi.Location = New System.Drawing.Point(-1, 310)
        Me.btnOdberi.Name = "btnOdberi"
        Me.btnOdberi.Size = New System.Drawing.Size(349, 28)
        Me.btnOdberi.TabIndex = 2
        Me.btnOdberi.Text = "Одбери"
        Me.btnOdberi.UseVisualStyleBackColor = True
        '
        'btnOtkazi
        '
        Me.btnOtkazi.Location = New System.Drawing.Point(354, 310)
        Me.btnOtkazi.Name = "btnOtkazi"
        Me.btnOtkazi.Size = New System.Drawing.Size(143, 28)
        Me.btnOtkazi.TabIndex = 3
        Me.btnOtkazi.Text = "Откажи"
        Me.btnOtkazi.UseVisualStyleBackColor = True
        '
        'gridBaza
        '
        Me.gridBaza.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridBaza.DefaultCellStyle = DataGridViewCellStyle1
        Me.gridBaza.Location = New System.Drawing.Point(-1, 26)
        Me.gridBaza.Name = "gridBaza"
        Me.gridBaza.ReadOnly = True
        Me.gridBaza.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridBaza.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridBaza.Size = New System.Drawing.Size(502, 283)
        Me.gridBaza.TabIndex = 1
        '
        'txtPrebaraj
        '
        Me.txtPrebaraj.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtPrebaraj.Location = New System.Drawing.Point(-1, -1)
        Me.txtPrebaraj.Name = "txtPrebaraj"
        Me.txtPrebaraj.Size = New System.Drawing.Size(502, 26)
        Me.txtPrebaraj.TabIndex = 0
        '
        'frmPrikazSifrarnik
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(498, 340)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtPrebaraj)
        Me.Controls.Add(Me.gridBaza)
        Me.Controls.Add(Me.btnOtkazi)
        Me.Controls.Add(Me.btnOdberi)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frmPrikazSifrarnik"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " "
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOdberi As System.Windows.Forms.Button
    Friend WithEvents btnOtkazi As System.Windows.Forms.Button
    Friend WithEvents gridBaza As System.Windows.Forms.DataGridView
    Friend WithEvents txtPrebaraj As System.Windows.Forms.TextBox
End Class
