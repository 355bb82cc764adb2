Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlTømmeStatistik
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuItemIndstillingerUdskrift As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemUdskrivListView As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuListView As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemGemListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemKopierListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents ButtonFind As System.Windows.Forms.Button
    Friend WithEvents LabelTilDato As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerFraDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents ComboBoxFelt As System.Windows.Forms.ComboBox
    Friend WithEvents LabelFraDato As System.Windows.Forms.Label
    Friend WithEvents TextBoxFind As System.Windows.Forms.TextBox
    Friend WithEvents LabelFind As System.Windows.Forms.Label
    Friend WithEvents LabelFelt As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonReset As System.Windows.Forms.Button
    Friend WithEvents DateTimePickerTilDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents LabelAutomater As System.Windows.Forms.Label
    Friend WithEvents TextBoxAfMax As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxCount As System.Windows.Forms.TextBox
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBoxTømmeStatistik As System.Windows.Forms.GroupBox
    Friend WithEvents UserControlCheckedListBoxAutomater1 As UserControlCheckedListBoxAutomater
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ListViewTømmeStatistik As System.Windows.Forms.ListView
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemDeleteRows As System.Windows.Forms.MenuItem
    Friend WithEvents LabelDevice As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UserControlTømmeStatistik))
        Me.MenuItemIndstillingerUdskrift = New System.Windows.Forms.MenuItem
        Me.MenuItemUdskrivListView = New System.Windows.Forms.MenuItem
        Me.ContextMenuListView = New System.Windows.Forms.ContextMenu
        Me.MenuItemGemListView = New System.Windows.Forms.MenuItem
        Me.MenuItemKopierListView = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItemDeleteRows = New System.Windows.Forms.MenuItem
        Me.GroupBoxTømmeStatistik = New System.Windows.Forms.GroupBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.ListViewTømmeStatistik = New System.Windows.Forms.ListView
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.UserControlCheckedListBoxAutomater1 = New UserControlCheckedListBoxAutomater
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.ButtonFind = New System.Windows.Forms.Button
        Me.LabelTilDato = New System.Windows.Forms.Label
        Me.DateTimePickerFraDato = New System.Windows.Forms.DateTimePicker
        Me.ComboBoxFelt = New System.Windows.Forms.ComboBox
        Me.LabelFraDato = New System.Windows.Forms.Label
        Me.TextBoxFind = New System.Windows.Forms.TextBox
        Me.LabelFind = New System.Windows.Forms.Label
        Me.LabelFelt = New System.Windows.Forms.Label
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonReset = New System.Windows.Forms.Button
        Me.DateTimePickerTilDato = New System.Windows.Forms.DateTimePicker
        Me.PanelTop = New System.Windows.Forms.Panel
        Me.LabelDevice = New System.Windows.Forms.Label
        Me.LabelAutomater = New System.Windows.Forms.Label
        Me.TextBoxAfMax = New System.Windows.Forms.TextBox
        Me.TextBoxCount = New System.Windows.Forms.TextBox
        Me.LabelCount = New System.Windows.Forms.Label
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBoxTømmeStatistik.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuItemIndstillingerUdskrift
        '
        Me.MenuItemIndstillingerUdskrift.Index = 4
        Me.MenuItemIndstillingerUdskrift.Text = "Indstillinger udskrift"
        '
        'MenuItemUdskrivListView
        '
        Me.MenuItemUdskrivListView.Index = 3
        Me.MenuItemUdskrivListView.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.MenuItemUdskrivListView.Text = "Udskriv"
        '
        'ContextMenuListView
        '
        Me.ContextMenuListView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemGemListView, Me.MenuItemKopierListView, Me.MenuItem1, Me.MenuItemUdskrivListView, Me.MenuItemIndstillingerUdskrift, Me.MenuItem2, Me.MenuItemDeleteRows})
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
        'MenuItem2
        '
        Me.MenuItem2.Index = 5
        Me.MenuItem2.Text = "-"
        '
        'MenuItemDeleteRows
        '
        Me.MenuItemDeleteRows.Index = 6
        Me.MenuItemDeleteRows.Text = "Slet rækker"
        '
        'GroupBoxTømmeStatistik
        '
        Me.GroupBoxTømmeStatistik.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBoxTømmeStatistik.Controls.Add(Me.ProgressBar1)
        Me.GroupBoxTømmeStatistik.Controls.Add(Me.ListViewTømmeStatistik)
        Me.GroupBoxTømmeStatistik.Controls.Add(Me.Splitter1)
        Me.GroupBoxTømmeStatistik.Controls.Add(Me.UserControlCheckedListBoxAutomater1)
        Me.GroupBoxTømmeStatistik.Controls.Add(Me.PanelBottom)
        Me.GroupBoxTømmeStatistik.Controls.Add(Me.PanelTop)
        Me.GroupBoxTømmeStatistik.Location = New System.Drawing.Point(5, 3)
        Me.GroupBoxTømmeStatistik.Name = "GroupBoxTømmeStatistik"
        Me.GroupBoxTømmeStatistik.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxTømmeStatistik.TabIndex = 33
        Me.GroupBoxTømmeStatistik.TabStop = False
        Me.GroupBoxTømmeStatistik.Tag = "Tømme statistik"
        Me.GroupBoxTømmeStatistik.Text = "Tømme statistik"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar1.Location = New System.Drawing.Point(156, 40)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(551, 10)
        Me.ProgressBar1.TabIndex = 40
        Me.ProgressBar1.Visible = False
        '
        'ListViewTømmeStatistik
        '
        Me.ListViewTømmeStatistik.ContextMenu = Me.ContextMenuListView
        Me.ListViewTømmeStatistik.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewTømmeStatistik.Location = New System.Drawing.Point(156, 40)
        Me.ListViewTømmeStatistik.Name = "ListViewTømmeStatistik"
        Me.ListViewTømmeStatistik.Size = New System.Drawing.Size(551, 252)
        Me.ListViewTømmeStatistik.TabIndex = 71
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(153, 40)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 252)
        Me.Splitter1.TabIndex = 70
        Me.Splitter1.TabStop = False
        '
        'UserControlCheckedListBoxAutomater1
        '
        Me.UserControlCheckedListBoxAutomater1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserControlCheckedListBoxAutomater1.Location = New System.Drawing.Point(3, 40)
        Me.UserControlCheckedListBoxAutomater1.Name = "UserControlCheckedListBoxAutomater1"
        Me.UserControlCheckedListBoxAutomater1.OnlyOneSelection = False
        Me.UserControlCheckedListBoxAutomater1.Size = New System.Drawing.Size(150, 252)
        Me.UserControlCheckedListBoxAutomater1.TabIndex = 69
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.ButtonFind)
        Me.PanelBottom.Controls.Add(Me.LabelTilDato)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerFraDato)
        Me.PanelBottom.Controls.Add(Me.ComboBoxFelt)
        Me.PanelBottom.Controls.Add(Me.LabelFraDato)
        Me.PanelBottom.Controls.Add(Me.TextBoxFind)
        Me.PanelBottom.Controls.Add(Me.LabelFind)
        Me.PanelBottom.Controls.Add(Me.LabelFelt)
        Me.PanelBottom.Controls.Add(Me.ButtonOK)
        Me.PanelBottom.Controls.Add(Me.ButtonReset)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerTilDato)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(3, 292)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(704, 70)
        Me.PanelBottom.TabIndex = 65
        '
        'ButtonFind
        '
        Me.ButtonFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonFind.Location = New System.Drawing.Point(400, 10)
        Me.ButtonFind.Name = "ButtonFind"
        Me.ButtonFind.Size = New System.Drawing.Size(80, 23)
        Me.ButtonFind.TabIndex = 33
        Me.ButtonFind.Tag = ""
        Me.ButtonFind.Text = "Søg"
        '
        'LabelTilDato
        '
        Me.LabelTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTilDato.Location = New System.Drawing.Point(300, 40)
        Me.LabelTilDato.Name = "LabelTilDato"
        Me.LabelTilDato.Size = New System.Drawing.Size(36, 23)
        Me.LabelTilDato.TabIndex = 46
        Me.LabelTilDato.Text = "Til"
        Me.LabelTilDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateTimePickerFraDato
        '
        Me.DateTimePickerFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerFraDato.Location = New System.Drawing.Point(60, 40)
        Me.DateTimePickerFraDato.Name = "DateTimePickerFraDato"
        Me.DateTimePickerFraDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerFraDato.TabIndex = 47
        '
        'ComboBoxFelt
        '
        Me.ComboBoxFelt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxFelt.Location = New System.Drawing.Point(60, 10)
        Me.ComboBoxFelt.Name = "ComboBoxFelt"
        Me.ComboBoxFelt.TabIndex = 31
        '
        'LabelFraDato
        '
        Me.LabelFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFraDato.Location = New System.Drawing.Point(10, 40)
        Me.LabelFraDato.Name = "LabelFraDato"
        Me.LabelFraDato.Size = New System.Drawing.Size(36, 23)
        Me.LabelFraDato.TabIndex = 45
        Me.LabelFraDato.Text = "Fra"
        Me.LabelFraDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxFind
        '
        Me.TextBoxFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFind.Location = New System.Drawing.Point(240, 10)
        Me.TextBoxFind.Name = "TextBoxFind"
        Me.TextBoxFind.TabIndex = 0
        Me.TextBoxFind.Text = ""
        Me.ToolTip1.SetToolTip(Me.TextBoxFind, "Du kan bruge jokertegn (? og *) i søgning")
        '
        'LabelFind
        '
        Me.LabelFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFind.Location = New System.Drawing.Point(190, 10)
        Me.LabelFind.Name = "LabelFind"
        Me.LabelFind.Size = New System.Drawing.Size(40, 23)
        Me.LabelFind.TabIndex = 32
        Me.LabelFind.Text = "Find"
        Me.LabelFind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelFelt
        '
        Me.LabelFelt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFelt.Location = New System.Drawing.Point(10, 10)
        Me.LabelFelt.Name = "LabelFelt"
        Me.LabelFelt.Size = New System.Drawing.Size(40, 23)
        Me.LabelFelt.TabIndex = 4
        Me.LabelFelt.Text = "Søge i"
        Me.LabelFelt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(620, 40)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(80, 23)
        Me.ButtonOK.TabIndex = 2
        Me.ButtonOK.Tag = ""
        Me.ButtonOK.Text = "OK"
        '
        'ButtonReset
        '
        Me.ButtonReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonReset.Location = New System.Drawing.Point(490, 10)
        Me.ButtonReset.Name = "ButtonReset"
        Me.ButtonReset.Size = New System.Drawing.Size(80, 23)
        Me.ButtonReset.TabIndex = 36
        Me.ButtonReset.Text = "Reset"
        '
        'DateTimePickerTilDato
        '
        Me.DateTimePickerTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerTilDato.Location = New System.Drawing.Point(340, 40)
        Me.DateTimePickerTilDato.Name = "DateTimePickerTilDato"
        Me.DateTimePickerTilDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerTilDato.TabIndex = 48
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.LabelDevice)
        Me.PanelTop.Controls.Add(Me.LabelAutomater)
        Me.PanelTop.Controls.Add(Me.TextBoxAfMax)
        Me.PanelTop.Controls.Add(Me.TextBoxCount)
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 17)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(704, 23)
        Me.PanelTop.TabIndex = 64
        '
        'LabelDevice
        '
        Me.LabelDevice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDevice.Location = New System.Drawing.Point(450, 5)
        Me.LabelDevice.Name = "LabelDevice"
        Me.LabelDevice.Size = New System.Drawing.Size(100, 14)
        Me.LabelDevice.TabIndex = 65
        Me.LabelDevice.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'LabelAutomater
        '
        Me.LabelAutomater.Location = New System.Drawing.Point(10, 5)
        Me.LabelAutomater.Name = "LabelAutomater"
        Me.LabelAutomater.Size = New System.Drawing.Size(150, 14)
        Me.LabelAutomater.TabIndex = 64
        Me.LabelAutomater.Tag = "Automater"
        Me.LabelAutomater.Text = "Automater"
        Me.LabelAutomater.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxAfMax
        '
        Me.TextBoxAfMax.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxAfMax.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxAfMax.Location = New System.Drawing.Point(290, 5)
        Me.TextBoxAfMax.Name = "TextBoxAfMax"
        Me.TextBoxAfMax.ReadOnly = True
        Me.TextBoxAfMax.Size = New System.Drawing.Size(170, 14)
        Me.TextBoxAfMax.TabIndex = 41
        Me.TextBoxAfMax.Text = ""
        Me.TextBoxAfMax.Visible = False
        '
        'TextBoxCount
        '
        Me.TextBoxCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxCount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxCount.Location = New System.Drawing.Point(180, 5)
        Me.TextBoxCount.Name = "TextBoxCount"
        Me.TextBoxCount.ReadOnly = True
        Me.TextBoxCount.Size = New System.Drawing.Size(110, 14)
        Me.TextBoxCount.TabIndex = 42
        Me.TextBoxCount.Text = ""
        Me.TextBoxCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxCount.Visible = False
        '
        'LabelCount
        '
        Me.LabelCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCount.Location = New System.Drawing.Point(580, 5)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(100, 14)
        Me.LabelCount.TabIndex = 63
        Me.LabelCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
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
        'UserControlTømmeStatistik
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxTømmeStatistik)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.Name = "UserControlTømmeStatistik"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxTømmeStatistik.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
