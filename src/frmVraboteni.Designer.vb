<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVraboteni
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVraboteni))
        Me.cmbIzbor = New System.Windows.Forms.ComboBox()
        Me.gridBaza = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnPrivDelEdinica = New System.Windows.Forms.Button()
        Me.btnPrivLokacija = New System.Windows.Forms.Button()
        Me.cbPasiven = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbFirma = New System.Windows.Forms.ComboBox()
        Me.cmbTipKorisnik = New System.Windows.Forms.ComboBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtLozinka = New System.Windows.Forms.TextBox()
        Me.txtUserId = New System.Windows.Forms.TextBox()
        Me.txtPrezime = New System.Windows.Forms.TextBox()
        Me.txtIme = New System.Windows.Forms.TextBox()
        Me.txtKluc = New System.Windows.Forms.TextBox()
        Me.gridBazaLizgac = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtBaraj = New System.Windows.Forms.TextBox()
        Me.cmbBaraj = New System.Windows.Forms.ComboBox()
        Me.btnBaraj = New System.Windows.Forms.Button()
        Me.btnIzlez = New System.Windows.Forms.Button()
        Me.btnPecati = New System.Windows.Forms.Button()
        Me.btnBrisi = New System.Windows.Forms.Button()
        Me.btnPromeni = New System.Windows.Forms.Button()
        Me.btnNov = New System.Windows.Forms.Button()
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.gridBazaLizgac, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gridBazaLizgac.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbIzbor
        '
        Me.cmbIzbor.FormattingEnabled = True
        Me.cmbIzbor.Location = New System.Drawing.Point(6, 6)
        Me.cmbIzbor.Name = "cmbIzbor"
        Me.cmbIzbor.Size = New System.Drawing.Size(278, 21)
        Me.cmbIzbor.TabIndex = 71
        '
        'gridBaza
        '
        Me.gridBaza.AllowUserToAddRows = False
        Me.gridBaza.AllowUserToDeleteRows = False
        Me.gridBaza.AllowUserToResizeColumns = False
        Me.gridBaza.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Linen
        Me.gridBaza.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.gridBaza.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Macedonian Tms", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridBaza.DefaultCellStyle = DataGridViewCellStyle5
        Me.gridBaza.GridColor = System.Drawing.SystemColors.ControlLight
        Me.gridBaza.Location = New System.Drawing.Point(6, 33)
        Me.gridBaza.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gridBaza.MultiSelect = False
        Me.gridBaza.Name = "gridBaza"
        Me.gridBaza.ReadOnly = True
        Me.gridBaza.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.gridBaza.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridBaza.Size = New System.Drawing.Size(280, 370)
        Me.gridBaza.StandardTab = True
        Me.gridBaza.TabIndex = 72
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.btnPrivDelEdinica)
        Me.GroupBox1.Controls.Add(Me.btnPrivLokacija)
        Me.GroupBox1.Controls.Add(Me.cbPasiven)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cmbFirma)
        Me.GroupBox1.Controls.Add(Me.cmbTipKorisnik)
        Me.GroupBox1.Controls.Add(Me.txtEmail)
        Me.GroupBox1.Controls.Add(Me.txtLozinka)
        Me.GroupBox1.Controls.Add(Me.txtUserId)
        Me.GroupBox1.Controls.Add(Me.txtPrezime)
        Me.GroupBox1.Controls.Add(Me.txtIme)
        Me.GroupBox1.Controls.Add(Me.txtKluc)
        Me.GroupBox1.Location = New System.Drawing.Point(290, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(369, 355)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 291)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(70, 13)
        Me.Label9.TabIndex = 93
        Me.Label9.Text = "Дозвола за:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnPrivDelEdinica
        '
        Me.btnPrivDelEdinica.Location = New System.Drawing.Point(192, 274)
        Me.btnPrivDelEdinica.Name = "btnPrivDelEdinica"
        Me.btnPrivDelEdinica.Size = New System.Drawing.Size(106, 38)
        Me.btnPrivDelEdinica.TabIndex = 92
        Me.btnPrivDelEdinica.Text = "организациони единици"
        Me.btnPrivDelEdinica.UseVisualStyleBackColor = True
        '
        'btnPrivLokacija
        '
        Me.btnPrivLokacija.Location = New System.Drawing.Point(82, 274)
        Me.btnPrivLokacija.Name = "btnPrivLokacija"
        Me.btnPrivLokacija.Size = New System.Drawing.Size(104, 38)
        Me.btnPrivLokacija.TabIndex = 91
        Me.btnPrivLokacija.Text = "локации"
        Me.btnPrivLokacija.UseVisualStyleBackColor = True
        '
        'cbPasiven
        '
        Me.cbPasiven.AutoSize = True
        Me.cbPasiven.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbPasiven.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbPasiven.Location = New System.Drawing.Point(274, 329)
        Me.cbPasiven.Name = "cbPasiven"
        Me.cbPasiven.Size = New System.Drawing.Size(87, 20)
        Me.cbPasiven.TabIndex = 8
        Me.cbPasiven.Text = "Пасивен:"
        Me.cbPasiven.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbPasiven.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(29, 253)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 13)
        Me.Label8.TabIndex = 90
        Me.Label8.Text = "Фирма:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(18, 213)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 26)
        Me.Label7.TabIndex = 89
        Me.Label7.Text = "Тип на" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "корисник:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(38, 184)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 88
        Me.Label6.Text = "E-mail:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 149)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 87
        Me.Label5.Text = "Лозинка:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 124)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Корисник ID:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 85
        Me.Label3.Text = "Презиме:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(44, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 84
        Me.Label2.Text = "Име:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(33, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 83
        Me.Label1.Text = "Досие:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbFirma
        '
        Me.cmbFirma.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmbFirma.FormattingEnabled = True
        Me.cmbFirma.Location = New System.Drawing.Point(82, 245)
        Me.cmbFirma.Name = "cmbFirma"
        Me.cmbFirma.Size = New System.Drawing.Size(216, 24)
        Me.cmbFirma.TabIndex = 7
        '
        'cmbTipKorisnik
        '
        Me.cmbTipKorisnik.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmbTipKorisnik.FormattingEnabled = True
        Me.cmbTipKorisnik.Items.AddRange(New Object() {"Одберете:", "Без право на пристап.", "Обичен Корисник", "Администратор", "Супер Администратор"})
        Me.cmbTipKorisnik.Location = New System.Drawing.Point(82, 218)
        Me.cmbTipKorisnik.Name = "cmbTipKorisnik"
        Me.cmbTipKorisnik.Size = New System.Drawing.Size(216, 24)
        Me.cmbTipKorisnik.TabIndex = 6
        '
        'txtEmail
        '
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(82, 179)
        Me.txtEmail.MaxLength = 50
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(216, 22)
        Me.txtEmail.TabIndex = 5
        '
        'txtLozinka
        '
        Me.txtLozinka.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtLozinka.Location = New System.Drawing.Point(82, 149)
        Me.txtLozinka.MaxLength = 50
        Me.txtLozinka.Name = "txtLozinka"
        Me.txtLozinka.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLozinka.ReadOnly = True
        Me.txtLozinka.Size = New System.Drawing.Size(216, 22)
        Me.txtLozinka.TabIndex = 4
        '
        'txtUserId
        '
        Me.txtUserId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtUserId.Location = New System.Drawing.Point(82, 121)
        Me.txtUserId.MaxLength = 50
        Me.txtUserId.Name = "txtUserId"
        Me.txtUserId.Size = New System.Drawing.Size(216, 22)
        Me.txtUserId.TabIndex = 3
        '
        'txtPrezime
        '
        Me.txtPrezime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtPrezime.Location = New System.Drawing.Point(82, 71)
        Me.txtPrezime.MaxLength = 50
        Me.txtPrezime.Name = "txtPrezime"
        Me.txtPrezime.Size = New System.Drawing.Size(137, 22)
        Me.txtPrezime.TabIndex = 2
        '
        'txtIme
        '
        Me.txtIme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtIme.Location = New System.Drawing.Point(82, 45)
        Me.txtIme.MaxLength = 50
        Me.txtIme.Name = "txtIme"
        Me.txtIme.Size = New System.Drawing.Size(137, 22)
        Me.txtIme.TabIndex = 1
        '
        'txtKluc
        '
        Me.txtKluc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtKluc.Location = New System.Drawing.Point(82, 19)
        Me.txtKluc.MaxLength = 5
        Me.txtKluc.Name = "txtKluc"
        Me.txtKluc.Size = New System.Drawing.Size(55, 22)
        Me.txtKluc.TabIndex = 0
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
        Me.gridBazaLizgac.Location = New System.Drawing.Point(6, 406)
        Me.gridBazaLizgac.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.gridBazaLizgac.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.gridBazaLizgac.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.gridBazaLizgac.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.gridBazaLizgac.Name = "gridBazaLizgac"
        Me.gridBazaLizgac.PositionItem = Me.BindingNavigatorPositionItem
        Me.gridBazaLizgac.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.gridBazaLizgac.Size = New System.Drawing.Size(190, 25)
        Me.gridBazaLizgac.TabIndex = 80
        Me.gridBazaLizgac.Text = "Lizgac"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Вкупно податоци"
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
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtBaraj)
        Me.GroupBox2.Controls.Add(Me.cmbBaraj)
        Me.GroupBox2.Location = New System.Drawing.Point(290, 355)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(285, 76)
        Me.GroupBox2.TabIndex = 81
        Me.GroupBox2.TabStop = False
        '
        'txtBaraj
        '
        Me.txtBaraj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtBaraj.Location = New System.Drawing.Point(6, 46)
        Me.txtBaraj.Name = "txtBaraj"
        Me.txtBaraj.Size = New System.Drawing.Size(273, 22)
        Me.txtBaraj.TabIndex = 92
        '
        'cmbBaraj
        '
        Me.cmbBaraj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmbBaraj.FormattingEnabled = True
        Me.cmbBaraj.Items.AddRange(New Object() {"Досие", "Име", "Презиме"})
        Me.cmbBaraj.Location = New System.Drawing.Point(6, 15)
        Me.cmbBaraj.Name = "cmbBaraj"
        Me.cmbBaraj.Size = New System.Drawing.Size(273, 24)
        Me.cmbBaraj.TabIndex = 82
        '
        'btnBaraj
        '
        Me.btnBaraj.Image = My.Resources.Resources.baraj_golemo
        Me.btnBaraj.Location = New System.Drawing.Point(581, 361)
        Me.btnBaraj.Name = "btnBaraj"
        Me.btnBaraj.Size = New System.Drawing.Size(70, 70)
        Me.btnBaraj.TabIndex = 78
        Me.btnBaraj.TabStop = False
        Me.btnBaraj.Text = "Барај"
        Me.btnBaraj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBaraj.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnBaraj.UseVisualStyleBackColor = True
        '
        'btnIzlez
        '
        Me.btnIzlez.Image = My.Resources.Resources.izlezi_golemo
        Me.btnIzlez.Location = New System.Drawing.Point(665, 361)
        Me.btnIzlez.Name = "btnIzlez"
        Me.btnIzlez.Size = New System.Drawing.Size(70, 70)
        Me.btnIzlez.TabIndex = 77
        Me.btnIzlez.TabStop = False
        Me.btnIzlez.Text = "Излез"
        Me.btnIzlez.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIzlez.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnIzlez.UseVisualStyleBackColor = True
        '
        'btnPecati
        '
        Me.btnPecati.Image = My.Resources.Resources.pecati_golemo
        Me.btnPecati.Location = New System.Drawing.Point(665, 234)
        Me.btnPecati.Name = "btnPecati"
        Me.btnPecati.Size = New System.Drawing.Size(70, 70)
        Me.btnPecati.TabIndex = 76
        Me.btnPecati.TabStop = False
        Me.btnPecati.Text = "Печати"
        Me.btnPecati.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPecati.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPecati.UseVisualStyleBackColor = True
        '
        'btnBrisi
        '
        Me.btnBrisi.Image = My.Resources.Resources.brisi_golemo
        Me.btnBrisi.Location = New System.Drawing.Point(665, 158)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(70, 70)
        Me.btnBrisi.TabIndex = 75
        Me.btnBrisi.TabStop = False
        Me.btnBrisi.Text = "Бриши"
        Me.btnBrisi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBrisi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnBrisi.UseVisualStyleBackColor = True
        '
        'btnPromeni
        '
        Me.btnPromeni.Image = My.Resources.Resources.promeni_golemo
        Me.btnPromeni.Location = New System.Drawing.Point(665, 82)
        Me.btnPromeni.Name = "btnPromeni"
        Me.btnPromeni.Size = New System.Drawing.Size(70, 70)
        Me.btnPromeni.TabIndex = 74
        Me.btnPromeni.TabStop = False
        Me.btnPromeni.Text = "Промени"
        Me.btnPromeni.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPromeni.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPromeni.UseVisualStyleBackColor = True
        '
        'btnNov
        '
        Me.btnNov.Image = My.Resources.Resources.dodadi_golemo
        Me.btnNov.Location = New System.Drawing.Point(665, 6)
        Me.btnNov.Name = "btnNov"
        Me.btnNov.Size = New System.Drawing.Size(70, 70)
        Me.btnNov.TabIndex = 1
        Me.btnNov.TabStop = False
        Me.btnNov.Text = "Нов"
        Me.btnNov.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNov.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnNov.UseVisualStyleBackColor = True
        '
        'frmVraboteni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(738, 436)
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
        Me.Controls.Add(Me.cmbIzbor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmVraboteni"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Вработени"
        CType(Me.gridBaza, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.gridBazaLizgac, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gridBazaLizgac.ResumeLayout(False)
        Me.gridBazaLizgac.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbIzbor As System.Windows.Forms.ComboBox
    Friend WithEvents gridBaza As System.Windows.Forms.DataGridView
    Friend WithEvents btnNov As System.Windows.Forms.Button
    Friend WithEvents btnPromeni As System.Windows.Forms.Button
    Friend WithEvents btnBrisi As System.Windows.Forms.Button
    Friend WithEvents btnPecati As System.Windows.Forms.Button
    Friend WithEvents btnIzlez As System.Windows.Forms.Button
    Friend WithEvents btnBaraj As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents gridBazaLizgac As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmbFirma As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTipKorisnik As System.Windows.Forms.ComboBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtLozinka As System.Windows.Forms.TextBox
    Friend WithEvents txtUserId As System.Windows.Forms.TextBox
    Friend WithEvents txtPrezime As System.Windows.Forms.TextBox
    Friend WithEvents txtIme As System.Windows.Forms.TextBox
    Friend WithEvents txtKluc As System.Windows.Forms.TextBox
    Friend WithEvents cbPasiven As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtBaraj As System.Windows.Forms.TextBox
    Friend WithEvents cmbBaraj As System.Windows.Forms.ComboBox
    Friend WithEvents btnPrivLokacija As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnPrivDelEdinica As System.Windows.Forms.Button
End Class
