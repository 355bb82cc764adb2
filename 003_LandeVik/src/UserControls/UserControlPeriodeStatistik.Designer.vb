Namespace UserControls
Partial Class UserControlPeriodeStatistik
    Inherits System.Windows.Forms.UserControl

    'UserControl reference to override Dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the UserControl Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ContextMenuListView As ContextMenu
    Friend WithEvents MenuItemGemListView As MenuItem
    Friend WithEvents MenuItemKopierListView As MenuItem
    Friend WithEvents MenuItem1 As MenuItem
    Friend WithEvents MenuItemUdskrivListView As MenuItem
    Friend WithEvents MenuItemIndstillingerUdskrift As MenuItem
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents PanelBottom As Panel
    Friend WithEvents DateTimePickerTilDato As DateTimePicker
    Friend WithEvents ButtonUpdate As Button
    Friend WithEvents LabelFraDato As Label
    Friend WithEvents LabelTilDato As Label
    Friend WithEvents DateTimePickerFraDato As DateTimePicker
    Friend WithEvents PanelTop As Panel
    Friend WithEvents PictureBoxClose As PictureBox
    Friend WithEvents LabelCount As Label
    Friend WithEvents GroupBoxPeriodeStatistik As GroupBox
    Friend WithEvents ListViewPeriodeStatistik As ListView
    Friend WithEvents MenuItem2 As MenuItem
    Friend WithEvents MenuItemGruppe As MenuItem
    Friend WithEvents MenuItemGruppeMedlemmer As MenuItem
    Friend WithEvents TextBoxAmountCountTotal As TextBox
    Friend WithEvents ComboBoxAmountCount As ComboBox

    'Bemærk! Følgende procedure kræves af Windows Form-designeren
    'Den kan modificeres ved hjælp af Windows Form-designeren.
    'Brug ikke kodeeditoren til at modificere den.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UserControlPeriodeStatistik))
        Me.ContextMenuListView = New System.Windows.Forms.ContextMenu()
        Me.MenuItemGemListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemKopierListView = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItemUdskrivListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemIndstillingerUdskrift = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItemGruppe = New System.Windows.Forms.MenuItem()
        Me.MenuItemGruppeMedlemmer = New System.Windows.Forms.MenuItem()
        Me.GroupBoxPeriodeStatistik = New System.Windows.Forms.GroupBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ListViewPeriodeStatistik = New System.Windows.Forms.ListView()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.ComboBoxAmountCount = New System.Windows.Forms.ComboBox()
        Me.DateTimePickerTilDato = New System.Windows.Forms.DateTimePicker()
        Me.TextBoxAmountCountTotal = New System.Windows.Forms.TextBox()
        Me.ButtonUpdate = New System.Windows.Forms.Button()
        Me.LabelFraDato = New System.Windows.Forms.Label()
        Me.LabelTilDato = New System.Windows.Forms.Label()
        Me.DateTimePickerFraDato = New System.Windows.Forms.DateTimePicker()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.GroupBoxPeriodeStatistik.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuListView
        '
        Me.ContextMenuListView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemGemListView, Me.MenuItemKopierListView, Me.MenuItem1, Me.MenuItemUdskrivListView, Me.MenuItemIndstillingerUdskrift, Me.MenuItem2, Me.MenuItemGruppe, Me.MenuItemGruppeMedlemmer})
        '
        'MenuItemGemListView
        '
        Me.MenuItemGemListView.Index = 0
        Me.MenuItemGemListView.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.MenuItemGemListView.Text = "Gem"
        '
        'MenuItemKopierListView
        '
        Me.MenuItemKopierListView.Index = 1
        Me.MenuItemKopierListView.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.MenuItemKopierListView.Text = "Kopier"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "-"
        '
        'MenuItemUdskrivListView
        '
        Me.MenuItemUdskrivListView.Index = 3
        Me.MenuItemUdskrivListView.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.MenuItemUdskrivListView.Text = "Udskriv"
        '
        'MenuItemIndstillingerUdskrift
        '
        Me.MenuItemIndstillingerUdskrift.Index = 4
        Me.MenuItemIndstillingerUdskrift.Text = "Indstillinger udskrift"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 5
        Me.MenuItem2.Text = "-"
        '
        'MenuItemGruppe
        '
        Me.MenuItemGruppe.Index = 6
        Me.MenuItemGruppe.Text = "Gruppe"
        '
        'MenuItemGruppeMedlemmer
        '
        Me.MenuItemGruppeMedlemmer.Index = 7
        Me.MenuItemGruppeMedlemmer.Text = "Gruppe medlemmer"
        '
        'GroupBoxPeriodeStatistik
        '
        Me.GroupBoxPeriodeStatistik.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBoxPeriodeStatistik.Controls.Add(Me.ProgressBar1)
        Me.GroupBoxPeriodeStatistik.Controls.Add(Me.ListViewPeriodeStatistik)
        Me.GroupBoxPeriodeStatistik.Controls.Add(Me.PanelBottom)
        Me.GroupBoxPeriodeStatistik.Controls.Add(Me.PanelTop)
        Me.GroupBoxPeriodeStatistik.Location = New System.Drawing.Point(5, 3)
        Me.GroupBoxPeriodeStatistik.Name = "GroupBoxPeriodeStatistik"
        Me.GroupBoxPeriodeStatistik.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxPeriodeStatistik.TabIndex = 37
        Me.GroupBoxPeriodeStatistik.TabStop = False
        Me.GroupBoxPeriodeStatistik.Tag = "Periode statistik"
        Me.GroupBoxPeriodeStatistik.Text = "Periode statistik"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 40)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(704, 10)
        Me.ProgressBar1.TabIndex = 68
        Me.ProgressBar1.Visible = False
        '
        'ListViewPeriodeStatistik
        '
        Me.ListViewPeriodeStatistik.ContextMenu = Me.ContextMenuListView
        Me.ListViewPeriodeStatistik.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewPeriodeStatistik.Location = New System.Drawing.Point(3, 40)
        Me.ListViewPeriodeStatistik.Name = "ListViewPeriodeStatistik"
        Me.ListViewPeriodeStatistik.Size = New System.Drawing.Size(704, 282)
        Me.ListViewPeriodeStatistik.TabIndex = 67
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.ComboBoxAmountCount)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerTilDato)
        Me.PanelBottom.Controls.Add(Me.TextBoxAmountCountTotal)
        Me.PanelBottom.Controls.Add(Me.ButtonUpdate)
        Me.PanelBottom.Controls.Add(Me.LabelFraDato)
        Me.PanelBottom.Controls.Add(Me.LabelTilDato)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerFraDato)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(3, 322)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(704, 40)
        Me.PanelBottom.TabIndex = 66
        '
        'ComboBoxAmountCount
        '
        Me.ComboBoxAmountCount.Items.AddRange(New Object() {"Beløb", "Antal"})
        Me.ComboBoxAmountCount.Location = New System.Drawing.Point(450, 10)
        Me.ComboBoxAmountCount.Name = "ComboBoxAmountCount"
        Me.ComboBoxAmountCount.Size = New System.Drawing.Size(70, 21)
        Me.ComboBoxAmountCount.TabIndex = 51
        '
        'DateTimePickerTilDato
        '
        Me.DateTimePickerTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerTilDato.Location = New System.Drawing.Point(270, 10)
        Me.DateTimePickerTilDato.Name = "DateTimePickerTilDato"
        Me.DateTimePickerTilDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerTilDato.TabIndex = 44
        '
        'TextBoxAmountCountTotal
        '
        Me.TextBoxAmountCountTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxAmountCountTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxAmountCountTotal.Location = New System.Drawing.Point(524, 10)
        Me.TextBoxAmountCountTotal.Name = "TextBoxAmountCountTotal"
        Me.TextBoxAmountCountTotal.ReadOnly = True
        Me.TextBoxAmountCountTotal.Size = New System.Drawing.Size(80, 21)
        Me.TextBoxAmountCountTotal.TabIndex = 50
        Me.TextBoxAmountCountTotal.Text = ""
        Me.TextBoxAmountCountTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ButtonUpdate
        '
        Me.ButtonUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonUpdate.Location = New System.Drawing.Point(614, 10)
        Me.ButtonUpdate.Name = "ButtonUpdate"
        Me.ButtonUpdate.Size = New System.Drawing.Size(80, 23)
        Me.ButtonUpdate.TabIndex = 32
        Me.ButtonUpdate.Tag = ""
        Me.ButtonUpdate.Text = "Opdater"
        '
        'LabelFraDato
        '
        Me.LabelFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFraDato.Location = New System.Drawing.Point(10, 10)
        Me.LabelFraDato.Name = "LabelFraDato"
        Me.LabelFraDato.Size = New System.Drawing.Size(36, 23)
        Me.LabelFraDato.TabIndex = 37
        Me.LabelFraDato.Text = "Fra"
        Me.LabelFraDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelTilDato
        '
        Me.LabelTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTilDato.Location = New System.Drawing.Point(230, 10)
        Me.LabelTilDato.Name = "LabelTilDato"
        Me.LabelTilDato.Size = New System.Drawing.Size(36, 23)
        Me.LabelTilDato.TabIndex = 41
        Me.LabelTilDato.Text = "Til"
        Me.LabelTilDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateTimePickerFraDato
        '
        Me.DateTimePickerFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerFraDato.Location = New System.Drawing.Point(50, 10)
        Me.DateTimePickerFraDato.Name = "DateTimePickerFraDato"
        Me.DateTimePickerFraDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerFraDato.TabIndex = 43
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 17)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(704, 23)
        Me.PanelTop.TabIndex = 65
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxClose.Image = CType(resources.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(685, 0)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxClose.TabIndex = 29
        Me.PictureBoxClose.TabStop = False
        '
        'LabelCount
        '
        Me.LabelCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCount.Location = New System.Drawing.Point(565, 5)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(100, 20)
        Me.LabelCount.TabIndex = 63
        Me.LabelCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'UserControlPeriodeStatistik
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxPeriodeStatistik)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlPeriodeStatistik"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxPeriodeStatistik.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
