Namespace UserControls
Partial Class UserControlAlarm
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBoxAlarm As System.Windows.Forms.GroupBox
    Friend WithEvents ContextMenuListView As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemGemListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemUdskrivListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemKopierListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemIndstillingerUdskrift As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents LabelAutomater As System.Windows.Forms.Label
    Friend WithEvents UserControlCheckedListBoxAutomater1 As LandeVik.UserControls.UserControlCheckedListBoxAutomater
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Res_OpstartAlarm As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UserControlAlarm))
        Me.GroupBoxAlarm = New System.Windows.Forms.GroupBox()
        Me.ListViewAlarm = New System.Windows.Forms.ListView()
        Me.ContextMenuListView = New System.Windows.Forms.ContextMenu()
        Me.MenuItemGemListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemKopierListView = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItemUdskrivListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemIndstillingerUdskrift = New System.Windows.Forms.MenuItem()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.UserControlCheckedListBoxAutomater1 = New LandeVik.UserControls.UserControlCheckedListBoxAutomater()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.CheckBoxOnlyNotResat = New System.Windows.Forms.CheckBox()
        Me.ButtonUpdate = New System.Windows.Forms.Button()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.LabelAutomater = New System.Windows.Forms.Label()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.GroupBoxAlarm.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxAlarm
        '
        Me.GroupBoxAlarm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBoxAlarm.Controls.Add(Me.ListViewAlarm)
        Me.GroupBoxAlarm.Controls.Add(Me.Splitter1)
        Me.GroupBoxAlarm.Controls.Add(Me.UserControlCheckedListBoxAutomater1)
        Me.GroupBoxAlarm.Controls.Add(Me.PanelBottom)
        Me.GroupBoxAlarm.Controls.Add(Me.PanelTop)
        Me.GroupBoxAlarm.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxAlarm.Name = "GroupBoxAlarm"
        Me.GroupBoxAlarm.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxAlarm.TabIndex = 32
        Me.GroupBoxAlarm.TabStop = False
        Me.GroupBoxAlarm.Tag = "Alarm"
        Me.GroupBoxAlarm.Text = "Alarm"
        '
        'ListViewAlarm
        '
        Me.ListViewAlarm.ContextMenu = Me.ContextMenuListView
        Me.ListViewAlarm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewAlarm.Location = New System.Drawing.Point(156, 40)
        Me.ListViewAlarm.Name = "ListViewAlarm"
        Me.ListViewAlarm.Size = New System.Drawing.Size(551, 282)
        Me.ListViewAlarm.TabIndex = 70
        '
        'ContextMenuListView
        '
        Me.ContextMenuListView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemGemListView, Me.MenuItemKopierListView, Me.MenuItem2, Me.MenuItemUdskrivListView, Me.MenuItemIndstillingerUdskrift})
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
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Text = "-"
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
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(153, 40)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 282)
        Me.Splitter1.TabIndex = 69
        Me.Splitter1.TabStop = False
        '
        'UserControlCheckedListBoxAutomater1
        '
        Me.UserControlCheckedListBoxAutomater1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserControlCheckedListBoxAutomater1.Location = New System.Drawing.Point(3, 40)
        Me.UserControlCheckedListBoxAutomater1.Name = "UserControlCheckedListBoxAutomater1"
        Me.UserControlCheckedListBoxAutomater1.OnlyOneSelection = False
        Me.UserControlCheckedListBoxAutomater1.Size = New System.Drawing.Size(150, 282)
        Me.UserControlCheckedListBoxAutomater1.TabIndex = 68
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.CheckBoxOnlyNotResat)
        Me.PanelBottom.Controls.Add(Me.ButtonUpdate)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(3, 322)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(704, 40)
        Me.PanelBottom.TabIndex = 66
        '
        'CheckBoxOnlyNotResat
        '
        Me.CheckBoxOnlyNotResat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxOnlyNotResat.Location = New System.Drawing.Point(500, 10)
        Me.CheckBoxOnlyNotResat.Name = "CheckBoxOnlyNotResat"
        Me.CheckBoxOnlyNotResat.Size = New System.Drawing.Size(110, 24)
        Me.CheckBoxOnlyNotResat.TabIndex = 33
        Me.CheckBoxOnlyNotResat.Text = "Kun ikke resat"
        '
        'ButtonUpdate
        '
        Me.ButtonUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonUpdate.Location = New System.Drawing.Point(620, 10)
        Me.ButtonUpdate.Name = "ButtonUpdate"
        Me.ButtonUpdate.Size = New System.Drawing.Size(80, 23)
        Me.ButtonUpdate.TabIndex = 32
        Me.ButtonUpdate.Tag = ""
        Me.ButtonUpdate.Text = "Opdater"
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.LabelAutomater)
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 17)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(704, 23)
        Me.PanelTop.TabIndex = 65
        '
        'LabelAutomater
        '
        Me.LabelAutomater.Location = New System.Drawing.Point(10, 5)
        Me.LabelAutomater.Name = "LabelAutomater"
        Me.LabelAutomater.Size = New System.Drawing.Size(150, 23)
        Me.LabelAutomater.TabIndex = 65
        Me.LabelAutomater.Tag = "Automater"
        Me.LabelAutomater.Text = "Automater"
        Me.LabelAutomater.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxClose.Image = CType(Res_OpstartAlarm.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(685, 0)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxClose.TabIndex = 29
        Me.PictureBoxClose.TabStop = False
        '
        'LabelCount
        '
        Me.LabelCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCount.Location = New System.Drawing.Point(580, 5)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(100, 20)
        Me.LabelCount.TabIndex = 64
        Me.LabelCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'UserControlAlarm
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxAlarm)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlAlarm"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxAlarm.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListViewAlarm As System.Windows.Forms.ListView
    Friend WithEvents CheckBoxOnlyNotResat As System.Windows.Forms.CheckBox

End Class
End Namespace
