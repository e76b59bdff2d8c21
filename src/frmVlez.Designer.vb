<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVlez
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
        Me.txtKorisnikLozinka = New System.Windows.Forms.TextBox
        Me.txtKorisnikID = New System.Windows.Forms.TextBox
        Me.btnIzlez = New System.Windows.Forms.Button
        Me.btnVlez = New System.Windows.Forms.Button
        Me.lblVlezLozinka = New System.Windows.Forms.Label
        Me.lblVlezId = New System.Windows.Forms.Label
        Me.cbPamtiKorisnik = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'txtKorisnikLozinka
        '
        Me.txtKorisnikLozinka.Location = New System.Drawing.Point(103, 36)
        Me.txtKorisnikLozinka.Name = "txtKorisnikLozinka"
        Me.txtKorisnikLozinka.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtKorisnikLozinka.Size = New System.Drawing.Size(137, 20)
        Me.txtKorisnikLozinka.TabIndex = 7
        '
        'txtKorisnikID
        '
        Me.txtKorisnikID.Location = New System.Drawing.Point(103, 9)
        Me.txtKorisnikID.Name = "txtKorisnikID"
        Me.txtKorisnikID.Size = New System.Drawing.Size(137, 20)
        Me.txtKorisnikID.TabIndex = 4
        '
        'btnIzlez
        '
        Me.btnIzlez.Image = Global.CybeLio.My.Resources.Resources.izlezi_golemo
        Me.btnIzlez.Location = New System.Drawing.Point(181, 87)
        Me.btnIzlez.Name = "btnIzlez"
        Me.btnIzlez.Size = New System.Drawing.Size(100, 60)
        Me.btnIzlez.TabIndex = 9
        Me.btnIzlez.Text = "Излез"
        Me.btnIzlez.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIzlez.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnIzlez.UseVisualStyleBackColor = True
        '
        'btnVlez
        '
        Me.btnVlez.Image = Global.CybeLio.My.Resources.Resources.ok_golemo
        Me.btnVlez.Location = New System.Drawing.Point(6, 87)
        Me.btnVlez.Name = "btnVlez"
        Me.btnVlez.Size = New System.Drawing.Size(175, 60)
        Me.btnVlez.TabIndex = 8
        Me.btnVlez.Text = "Влез"
        Me.btnVlez.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnVlez.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnVlez.UseVisualStyleBackColor = True
        '
        'lblVlezLozinka
        '
        Me.lblVlezLozinka.Location = New System.Drawing.Point(16, 39)
        Me.lblVlezLozinka.Name = "lblVlezLozinka"
        Me.lblVlezLozinka.Size = New System.Drawing.Size(81, 13)
        Me.lblVlezLozinka.TabIndex = 6
        Me.lblVlezLozinka.Text = "Лозинка:"
        Me.lblVlezLozinka.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVlezId
        '
        Me.lblVlezId.Location = New System.Drawing.Point(16, 12)
        Me.lblVlezId.Name = "lblVlezId"
        Me.lblVlezId.Size = New System.Drawing.Size(81, 13)
        Me.lblVlezId.TabIndex = 5
        Me.lblVlezId.Text = "Корисник ID:"
        Me.lblVlezId.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbPamtiKorisnik
        '
        Me.cbPamtiKorisnik.AutoSize = True
        Me.cbPamtiKorisnik.Location = New System.Drawing.Point(6, 64)
        Me.cbPamtiKorisnik.Name = "cbPamtiKorisnik"
        Me.cbPamtiKorisnik.Size = New System.Drawing.Size(147, 17)
        Me.cbPamtiKorisnik.TabIndex = 10
        Me.cbPamtiKorisnik.Text = "Запомни корисничко ID"
        Me.cbPamtiKorisnik.UseVisualStyleBackColor = True
        '
        'frmVlez
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(286, 148)
        Me.ControlBox = False
        Me.Controls.Add(Me.cbPamtiKorisnik)
        Me.Controls.Add(Me.txtKorisnikLozinka)
        Me.Controls.Add(Me.txtKorisnikID)
        Me.Controls.Add(Me.btnIzlez)
        Me.Controls.Add(Me.btnVlez)
        Me.Controls.Add(Me.lblVlezLozinka)
        Me.Controls.Add(Me.lblVlezId)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVlez"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Влез во програмот"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtKorisnikLozinka As System.Windows.Forms.TextBox
    Friend WithEvents txtKorisnikID As System.Windows.Forms.TextBox
    Friend WithEvents btnIzlez As System.Windows.Forms.Button
    Friend WithEvents btnVlez As System.Windows.Forms.Button
    Friend WithEvents lblVlezLozinka As System.Windows.Forms.Label
    Friend WithEvents lblVlezId As System.Windows.Forms.Label
    Friend WithEvents cbPamtiKorisnik As System.Windows.Forms.CheckBox
End Class
