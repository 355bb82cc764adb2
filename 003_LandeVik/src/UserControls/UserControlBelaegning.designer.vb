Namespace UserControls
Partial Class UserControlBelaegning
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DateTimePickerTilDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerFraDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelTilDato As System.Windows.Forms.Label
    Friend WithEvents LabelFraDato As System.Windows.Forms.Label
    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents LabelAutomater As System.Windows.Forms.Label
    Friend WithEvents LabelVisning As System.Windows.Forms.Label
    Friend WithEvents ComboBoxVisning As System.Windows.Forms.ComboBox
    Friend WithEvents ContextMenuListView As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemGemListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemUdskrivListView As System.Windows.Forms.MenuItem
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents MenuItemKopierListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemIndstillingerUdskrift As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents UserControlCheckedListBoxAutomater1 As UserControlCheckedListBoxAutomater
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents MenuItemIndstillingerVisning As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBoxBelaegning As GroupBox
    Friend WithEvents ListViewBelaegning As ListView

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UserControlBelaegning))
        Me.GroupBoxBelaegning = New System.Windows.Forms.GroupBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.ListViewBelaegning = New System.Windows.Forms.ListView
        Me.ContextMenuListView = New System.Windows.Forms.ContextMenu
        Me.MenuItemGemListView = New System.Windows.Forms.MenuItem
        Me.MenuItemKopierListView = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItemUdskrivListView = New System.Windows.Forms.MenuItem
        Me.MenuItemIndstillingerUdskrift = New System.Windows.Forms.MenuItem
        Me.MenuItemIndstillingerVisning = New System.Windows.Forms.MenuItem
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.UserControlCheckedListBoxAutomater1 = New UserControlCheckedListBoxAutomater
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.DateTimePickerTilDato = New System.Windows.Forms.DateTimePicker
        Me.ButtonUpdate = New System.Windows.Forms.Button
        Me.LabelFraDato = New System.Windows.Forms.Label
        Me.ComboBoxVisning = New System.Windows.Forms.ComboBox
        Me.LabelVisning = New System.Windows.Forms.Label
        Me.DateTimePickerFraDato = New System.Windows.Forms.DateTimePicker
        Me.LabelTilDato = New System.Windows.Forms.Label
        Me.PanelTop = New System.Windows.Forms.Panel
        Me.LabelCount = New System.Windows.Forms.Label
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox
        Me.LabelAutomater = New System.Windows.Forms.Label
        Me.GroupBoxBelaegning.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxBelaegning
        '
        Me.GroupBoxBelaegning.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxBelaegning.Controls.Add(Me.ProgressBar1)
        Me.GroupBoxBelaegning.Controls.Add(Me.ListViewBelaegning)
        Me.GroupBoxBelaegning.Controls.Add(Me.Splitter1)
        Me.GroupBoxBelaegning.Controls.Add(Me.UserControlCheckedListBoxAutomater1)
        Me.GroupBoxBelaegning.Controls.Add(Me.PanelBottom)
        Me.GroupBoxBelaegning.Controls.Add(Me.PanelTop)
        Me.GroupBoxBelaegning.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxBelaegning.Name = "GroupBoxBelaegning"
        Me.GroupBoxBelaegning.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxBelaegning.TabIndex = 38
        Me.GroupBoxBelaegning.TabStop = False
        Me.GroupBoxBelaegning.Tag = "Belægning"
        Me.GroupBoxBelaegning.Text = "Belægning"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar1.Location = New System.Drawing.Point(156, 40)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(551, 10)
        Me.ProgressBar1.TabIndex = 52
        Me.ProgressBar1.Visible = False
        '
        'ListViewBelaegning
        '
        Me.ListViewBelaegning.ContextMenu = Me.ContextMenuListView
        Me.ListViewBelaegning.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewBelaegning.FullRowSelect = True
        Me.ListViewBelaegning.GridLines = True
        Me.ListViewBelaegning.HideSelection = False
        Me.ListViewBelaegning.Location = New System.Drawing.Point(156, 40)
        Me.ListViewBelaegning.Name = "ListViewBelaegning"
        Me.ListViewBelaegning.Size = New System.Drawing.Size(551, 282)
        Me.ListViewBelaegning.TabIndex = 64
        Me.ListViewBelaegning.View = System.Windows.Forms.View.Details
        '
        'ContextMenuListView
        '
        Me.ContextMenuListView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemGemListView, Me.MenuItemKopierListView, Me.MenuItem2, Me.MenuItemUdskrivListView, Me.MenuItemIndstillingerUdskrift, Me.MenuItemIndstillingerVisning})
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
        'MenuItemIndstillingerVisning
        '
        Me.MenuItemIndstillingerVisning.Index = 5
        Me.MenuItemIndstillingerVisning.Text = "Indstillinger visning"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(153, 40)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 282)
        Me.Splitter1.TabIndex = 63
        Me.Splitter1.TabStop = False
        '
        'UserControlCheckedListBoxAutomater1
        '
        Me.UserControlCheckedListBoxAutomater1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserControlCheckedListBoxAutomater1.Location = New System.Drawing.Point(3, 40)
        Me.UserControlCheckedListBoxAutomater1.Name = "UserControlCheckedListBoxAutomater1"
        Me.UserControlCheckedListBoxAutomater1.OnlyOneSelection = False
        Me.UserControlCheckedListBoxAutomater1.Size = New System.Drawing.Size(150, 282)
        Me.UserControlCheckedListBoxAutomater1.TabIndex = 62
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.DateTimePickerTilDato)
        Me.PanelBottom.Controls.Add(Me.ButtonUpdate)
        Me.PanelBottom.Controls.Add(Me.LabelFraDato)
        Me.PanelBottom.Controls.Add(Me.ComboBoxVisning)
        Me.PanelBottom.Controls.Add(Me.LabelVisning)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerFraDato)
        Me.PanelBottom.Controls.Add(Me.LabelTilDato)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(3, 322)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(704, 40)
        Me.PanelBottom.TabIndex = 59
        '
        'DateTimePickerTilDato
        '
        Me.DateTimePickerTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerTilDato.Location = New System.Drawing.Point(250, 10)
        Me.DateTimePickerTilDato.Name = "DateTimePickerTilDato"
        Me.DateTimePickerTilDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerTilDato.TabIndex = 44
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
        'ComboBoxVisning
        '
        Me.ComboBoxVisning.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxVisning.Items.AddRange(New Object() {"Kvater", "Time"})
        Me.ComboBoxVisning.Location = New System.Drawing.Point(490, 10)
        Me.ComboBoxVisning.Name = "ComboBoxVisning"
        Me.ComboBoxVisning.TabIndex = 56
        '
        'LabelVisning
        '
        Me.LabelVisning.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelVisning.Location = New System.Drawing.Point(430, 10)
        Me.LabelVisning.Name = "LabelVisning"
        Me.LabelVisning.Size = New System.Drawing.Size(56, 23)
        Me.LabelVisning.TabIndex = 55
        Me.LabelVisning.Text = "Visning"
        Me.LabelVisning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateTimePickerFraDato
        '
        Me.DateTimePickerFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerFraDato.Location = New System.Drawing.Point(50, 10)
        Me.DateTimePickerFraDato.Name = "DateTimePickerFraDato"
        Me.DateTimePickerFraDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerFraDato.TabIndex = 43
        '
        'LabelTilDato
        '
        Me.LabelTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTilDato.Location = New System.Drawing.Point(220, 10)
        Me.LabelTilDato.Name = "LabelTilDato"
        Me.LabelTilDato.Size = New System.Drawing.Size(36, 23)
        Me.LabelTilDato.TabIndex = 41
        Me.LabelTilDato.Text = "Til"
        Me.LabelTilDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Controls.Add(Me.LabelAutomater)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 17)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(704, 23)
        Me.PanelTop.TabIndex = 58
        '
        'LabelCount
        '
        Me.LabelCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCount.Location = New System.Drawing.Point(580, 1)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(100, 20)
        Me.LabelCount.TabIndex = 62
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
        'LabelAutomater
        '
        Me.LabelAutomater.Location = New System.Drawing.Point(10, 0)
        Me.LabelAutomater.Name = "LabelAutomater"
        Me.LabelAutomater.Size = New System.Drawing.Size(150, 23)
        Me.LabelAutomater.TabIndex = 53
        Me.LabelAutomater.Tag = "Automater"
        Me.LabelAutomater.Text = "Automater"
        Me.LabelAutomater.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UserControlBelaegning
        '
        Me.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.Controls.Add(Me.GroupBoxBelaegning)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlBelaegning"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxBelaegning.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
