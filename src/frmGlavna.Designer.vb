<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlavna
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGlavna))
        Me.MeniGore = New System.Windows.Forms.MenuStrip
        Me.MgRabotnoVreme = New System.Windows.Forms.ToolStripMenuItem
        Me.MeniGoreVnesrabotnoVreme = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ПериодиченПрегледToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ДневенToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.НеделенПрегледToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.PregledMesecen = New System.Windows.Forms.ToolStripMenuItem
        Me.MgOtsustvo = New System.Windows.Forms.ToolStripMenuItem
        Me.БарањеЗаОтсуствоToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.СтатусToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.СтатусToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ПрегледНаБарањаToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PlaniranjeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VnesNaPLanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PregledNaPlanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.SporedbaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MgAdministracija = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.РаботноВремеToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MeniGoreObrabotkaRabotnoVreme = New System.Windows.Forms.ToolStripMenuItem
        Me.ОтсуствоToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ОбработкаНаПодатоциToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ШифрарнициToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MeniGoreAdmin = New System.Windows.Forms.ToolStripMenuItem
        Me.MeniGoreAdminAktivnosti = New System.Windows.Forms.ToolStripMenuItem
        Me.MeniGoreAdminProekti = New System.Windows.Forms.ToolStripMenuItem
        Me.MeniGoreAdminLokacii = New System.Windows.Forms.ToolStripMenuItem
        Me.mgIzlez = New System.Windows.Forms.ToolStripMenuItem
        Me.MeniDole = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.MeniDoleVerzija = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.MeniDoleVreme = New System.Windows.Forms.ToolStripStatusLabel
        Me.Ikonce = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Vreme = New System.Windows.Forms.Timer(Me.components)
        Me.MeniGore.SuspendLayout()
        Me.MeniDole.SuspendLayout()
        Me.SuspendLayout()
        '
        'MeniGore
        '
        Me.MeniGore.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MgRabotnoVreme, Me.MgOtsustvo, Me.PlaniranjeToolStripMenuItem, Me.MgAdministracija, Me.mgIzlez})
        Me.MeniGore.Location = New System.Drawing.Point(0, 0)
        Me.MeniGore.Name = "MeniGore"
        Me.MeniGore.Size = New System.Drawing.Size(1071, 24)
        Me.MeniGore.TabIndex = 1
        Me.MeniGore.Text = "MenuStrip1"
        '
        'MgRabotnoVreme
        '
        Me.MgRabotnoVreme.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MeniGoreVnesrabotnoVreme, Me.ToolStripSeparator1, Me.ПериодиченПрегледToolStripMenuItem, Me.ДневенToolStripMenuItem, Me.НеделенПрегледToolStripMenuItem, Me.ToolStripSeparator6, Me.PregledMesecen})
        Me.MgRabotnoVreme.Name = "MgRabotnoVreme"
        Me.MgRabotnoVreme.Size = New System.Drawing.Size(102, 20)
        Me.MgRabotnoVreme.Text = "Работно време"
        '
        'MeniGoreVnesrabotnoVreme
        '
        Me.MeniGoreVnesrabotnoVreme.Name = "MeniGoreVnesrabotnoVreme"
        Me.MeniGoreVnesrabotnoVreme.Size = New System.Drawing.Size(202, 22)
        Me.MeniGoreVnesrabotnoVreme.Text = "Внес на работно време"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(199, 6)
        '
        'ПериодиченПрегледToolStripMenuItem
        '
        Me.ПериодиченПрегледToolStripMenuItem.Name = "ПериодиченПрегледToolStripMenuItem"
        Me.ПериодиченПрегледToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.ПериодиченПрегледToolStripMenuItem.Text = "Периодичен преглед"
        '
        'ДневенToolStripMenuItem
        '
        Me.ДневенToolStripMenuItem.Name = "ДневенToolStripMenuItem"
        Me.ДневенToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.ДневенToolStripMenuItem.Text = "Преглед по проекти"
        '
        'НеделенПрегледToolStripMenuItem
        '
        Me.НеделенПрегледToolStripMenuItem.Name = "НеделенПрегледToolStripMenuItem"
        Me.НеделенПрегледToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.НеделенПрегледToolStripMenuItem.Text = "Преглед по активности"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(199, 6)
        '
        'PregledMesecen
        '
        Me.PregledMesecen.Name = "PregledMesecen"
        Me.PregledMesecen.Size = New System.Drawing.Size(202, 22)
        Me.PregledMesecen.Text = "Преглед месечен"
        '
        'MgOtsustvo
        '
        Me.MgOtsustvo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.БарањеЗаОтсуствоToolStripMenuItem, Me.СтатусToolStripMenuItem1, Me.СтатусToolStripMenuItem2, Me.ToolStripSeparator3, Me.ПрегледНаБарањаToolStripMenuItem})
        Me.MgOtsustvo.Enabled = False
        Me.MgOtsustvo.Name = "MgOtsustvo"
        Me.MgOtsustvo.Size = New System.Drawing.Size(69, 20)
        Me.MgOtsustvo.Text = "Отсуство"
        '
        'БарањеЗаОтсуствоToolStripMenuItem
        '
        Me.БарањеЗаОтсуствоToolStripMenuItem.Name = "БарањеЗаОтсуствоToolStripMenuItem"
        Me.БарањеЗаОтсуствоToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.БарањеЗаОтсуствоToolStripMenuItem.Text = "Барање за отсуство"
        '
        'СтатусToolStripMenuItem1
        '
        Me.СтатусToolStripMenuItem1.Name = "СтатусToolStripMenuItem1"
        Me.СтатусToolStripMenuItem1.Size = New System.Drawing.Size(193, 22)
        Me.СтатусToolStripMenuItem1.Text = "Преглед и корекции"
        '
        'СтатусToolStripMenuItem2
        '
        Me.СтатусToolStripMenuItem2.Name = "СтатусToolStripMenuItem2"
        Me.СтатусToolStripMenuItem2.Size = New System.Drawing.Size(193, 22)
        Me.СтатусToolStripMenuItem2.Text = "Статус"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(190, 6)
        '
        'ПрегледНаБарањаToolStripMenuItem
        '
        Me.ПрегледНаБарањаToolStripMenuItem.Name = "ПрегледНаБарањаToolStripMenuItem"
        Me.ПрегледНаБарањаToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.ПрегледНаБарањаToolStripMenuItem.Text = "Периодичен преглед "
        '
        'PlaniranjeToolStripMenuItem
        '
        Me.PlaniranjeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VnesNaPLanToolStripMenuItem, Me.PregledNaPlanToolStripMenuItem, Me.ToolStripSeparator4, Me.SporedbaToolStripMenuItem})
        Me.PlaniranjeToolStripMenuItem.Name = "PlaniranjeToolStripMenuItem"
        Me.PlaniranjeToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.PlaniranjeToolStripMenuItem.Text = "Planiranje"
        Me.PlaniranjeToolStripMenuItem.Visible = False
        '
        'VnesNaPLanToolStripMenuItem
        '
        Me.VnesNaPLanToolStripMenuItem.Name = "VnesNaPLanToolStripMenuItem"
        Me.VnesNaPLanToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.VnesNaPLanToolStripMenuItem.Text = "Vnes na Plan"
        '
        'PregledNaPlanToolStripMenuItem
        '
        Me.PregledNaPlanToolStripMenuItem.Name = "PregledNaPlanToolStripMenuItem"
        Me.PregledNaPlanToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.PregledNaPlanToolStripMenuItem.Text = "Pregled na Plan"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(153, 6)
        '
        'SporedbaToolStripMenuItem
        '
        Me.SporedbaToolStripMenuItem.Name = "SporedbaToolStripMenuItem"
        Me.SporedbaToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.SporedbaToolStripMenuItem.Text = "Sporedba"
        '
        'MgAdministracija
        '
        Me.MgAdministracija.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.РаботноВремеToolStripMenuItem1, Me.ОтсуствоToolStripMenuItem1, Me.ШифрарнициToolStripMenuItem1})
        Me.MgAdministracija.Name = "MgAdministracija"
        Me.MgAdministracija.Size = New System.Drawing.Size(110, 20)
        Me.MgAdministracija.Text = "Администрација"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(154, 6)
        '
        'РаботноВремеToolStripMenuItem1
        '
        Me.РаботноВремеToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MeniGoreObrabotkaRabotnoVreme})
        Me.РаботноВремеToolStripMenuItem1.Name = "РаботноВремеToolStripMenuItem1"
        Me.РаботноВремеToolStripMenuItem1.Size = New System.Drawing.Size(157, 22)
        Me.РаботноВремеToolStripMenuItem1.Text = "Работно време"
        '
        'MeniGoreObrabotkaRabotnoVreme
        '
        Me.MeniGoreObrabotkaRabotnoVreme.Name = "MeniGoreObrabotkaRabotnoVreme"
        Me.MeniGoreObrabotkaRabotnoVreme.Size = New System.Drawing.Size(205, 22)
        Me.MeniGoreObrabotkaRabotnoVreme.Text = "Обработка на податоци"
        '
        'ОтсуствоToolStripMenuItem1
        '
        Me.ОтсуствоToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ОбработкаНаПодатоциToolStripMenuItem1})
        Me.ОтсуствоToolStripMenuItem1.Name = "ОтсуствоToolStripMenuItem1"
        Me.ОтсуствоToolStripMenuItem1.Size = New System.Drawing.Size(157, 22)
        Me.ОтсуствоToolStripMenuItem1.Text = "Отсуство"
        '
        'ОбработкаНаПодатоциToolStripMenuItem1
        '
        Me.ОбработкаНаПодатоциToolStripMenuItem1.Name = "ОбработкаНаПодатоциToolStripMenuItem1"
        Me.ОбработкаНаПодатоциToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.ОбработкаНаПодатоциToolStripMenuItem1.Text = "Обработка на податоци"
        '
        'ШифрарнициToolStripMenuItem1
        '
        Me.ШифрарнициToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MeniGoreAdmin, Me.MeniGoreAdminAktivnosti, Me.MeniGoreAdminProekti, Me.MeniGoreAdminLokacii})
        Me.ШифрарнициToolStripMenuItem1.Name = "ШифрарнициToolStripMenuItem1"
        Me.ШифрарнициToolStripMenuItem1.Size = New System.Drawing.Size(157, 22)
        Me.ШифрарнициToolStripMenuItem1.Text = "Шифрарници"
        '
        'MeniGoreAdmin
        '
        Me.MeniGoreAdmin.Name = "MeniGoreAdmin"
        Me.MeniGoreAdmin.Size = New System.Drawing.Size(245, 22)
        Me.MeniGoreAdmin.Text = "Вработени"
        '
        'MeniGoreAdminAktivnosti
        '
        Me.MeniGoreAdminAktivnosti.Name = "MeniGoreAdminAktivnosti"
        Me.MeniGoreAdminAktivnosti.Size = New System.Drawing.Size(245, 22)
        Me.MeniGoreAdminAktivnosti.Text = "Активности"
        '
        'MeniGoreAdminProekti
        '
        Me.MeniGoreAdminProekti.Name = "MeniGoreAdminProekti"
        Me.MeniGoreAdminProekti.Size = New System.Drawing.Size(245, 22)
        Me.MeniGoreAdminProekti.Text = "Проекти"
        '
        'MeniGoreAdminLokacii
        '
        Me.MeniGoreAdminLokacii.Name = "MeniGoreAdminLokacii"
        Me.MeniGoreAdminLokacii.Size = New System.Drawing.Size(245, 22)
        Me.MeniGoreAdminLokacii.Text = "Локации / Организациони Еди."
        '
        'mgIzlez
        '
        Me.mgIzlez.Name = "mgIzlez"
        Me.mgIzlez.Size = New System.Drawing.Size(51, 20)
        Me.mgIzlez.Text = "Излез"
        '
        'MeniDole
        '
        Me.MeniDole.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.MeniDoleVerzija, Me.ToolStripStatusLabel2, Me.MeniDoleVreme})
        Me.MeniDole.Location = New System.Drawing.Point(0, 551)
        Me.MeniDole.Name = "MeniDole"
        Me.MeniDole.Size = New System.Drawing.Size(1071, 22)
        Me.MeniDole.TabIndex = 3
        Me.MeniDole.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(50, 17)
        Me.ToolStripStatusLabel1.Text = "верзија:"
        '
        'MeniDoleVerzija
        '
        Me.MeniDoleVerzija.AutoSize = False
        Me.MeniDoleVerzija.Name = "MeniDoleVerzija"
        Me.MeniDoleVerzija.Size = New System.Drawing.Size(131, 17)
        Me.MeniDoleVerzija.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(500, 17)
        '
        'MeniDoleVreme
        '
        Me.MeniDoleVreme.AutoSize = False
        Me.MeniDoleVreme.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MeniDoleVreme.Name = "MeniDoleVreme"
        Me.MeniDoleVreme.Size = New System.Drawing.Size(375, 17)
        Me.MeniDoleVreme.Spring = True
        Me.MeniDoleVreme.Text = " "
        Me.MeniDoleVreme.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Ikonce
        '
        Me.Ikonce.Icon = CType(resources.GetObject("Ikonce.Icon"), System.Drawing.Icon)
        Me.Ikonce.Text = "Работно Време"
        Me.Ikonce.Visible = True
        '
        'Vreme
        '
        '
        'frmGlavna
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1071, 573)
        Me.Controls.Add(Me.MeniDole)
        Me.Controls.Add(Me.MeniGore)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MeniGore
        Me.MinimumSize = New System.Drawing.Size(900, 600)
        Me.Name = "frmGlavna"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pelvovex -Програм за евиденција на работно време"
        Me.MeniGore.ResumeLayout(False)
        Me.MeniGore.PerformLayout()
        Me.MeniDole.ResumeLayout(False)
        Me.MeniDole.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MeniGore As System.Windows.Forms.MenuStrip
    Friend WithEvents MgRabotnoVreme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MeniGoreVnesrabotnoVreme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ДневенToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents НеделенПрегледToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ПериодиченПрегледToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MgOtsustvo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MgAdministracija As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MeniDole As System.Windows.Forms.StatusStrip
    Friend WithEvents БарањеЗаОтсуствоToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents СтатусToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mgIzlez As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ПрегледНаБарањаToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents СтатусToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents РаботноВремеToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MeniGoreObrabotkaRabotnoVreme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ОтсуствоToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ОбработкаНаПодатоциToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ШифрарнициToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MeniGoreAdmin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MeniGoreAdminProekti As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MeniGoreAdminAktivnosti As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MeniGoreAdminLokacii As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Ikonce As System.Windows.Forms.NotifyIcon
    Friend WithEvents Vreme As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PregledMesecen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MeniDoleVerzija As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MeniDoleVreme As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PlaniranjeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VnesNaPLanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PregledNaPlanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SporedbaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
