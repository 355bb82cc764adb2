Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlIncheck
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlIncheck))
        Me.GroupBoxIndCheckninger = New System.Windows.Forms.GroupBox()
        Me.ListViewIndebilsliste = New System.Windows.Forms.ListView()
        Me.ContextMenuListView = New System.Windows.Forms.ContextMenu()
        Me.MenuItemGemListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemKopierListView = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItemUdskrivListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemIndstillingerUdskrift = New System.Windows.Forms.MenuItem()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.UserControlCheckedListBoxAutomater1 = New LandeVik.UserControls.UserControlCheckedListBoxAutomater()
        Me.PanelButton = New System.Windows.Forms.Panel()
        Me.ButtonUpdate = New System.Windows.Forms.Button()
        Me.LabelOpdateret = New System.Windows.Forms.Label()
        Me.TextBoxOpdateret = New System.Windows.Forms.TextBox()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.LabelAutomater = New System.Windows.Forms.Label()
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.GroupBoxIndCheckninger.SuspendLayout()
        Me.PanelButton.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxIndCheckninger
        '
        Me.GroupBoxIndCheckninger.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxIndCheckninger.Controls.Add(Me.ListViewIndebilsliste)
        Me.GroupBoxIndCheckninger.Controls.Add(Me.Splitter1)
        Me.GroupBoxIndCheckninger.Controls.Add(Me.UserControlCheckedListBoxAutomater1)
        Me.GroupBoxIndCheckninger.Controls.Add(Me.PanelButton)
        Me.GroupBoxIndCheckninger.Controls.Add(Me.PanelTop)
        Me.GroupBoxIndCheckninger.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxIndCheckninger.Name = "GroupBoxIndCheckninger"
        Me.GroupBoxIndCheckninger.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxIndCheckninger.TabIndex = 31
        Me.GroupBoxIndCheckninger.TabStop = False
        Me.GroupBoxIndCheckninger.Tag = "Indebilsliste"
        Me.GroupBoxIndCheckninger.Text = "Indebilsliste"
        '
        'ListViewIndebilsliste
        '
        Me.ListViewIndebilsliste.ContextMenu = Me.ContextMenuListView
        Me.ListViewIndebilsliste.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewIndebilsliste.Location = New System.Drawing.Point(156, 40)
        Me.ListViewIndebilsliste.Name = "ListViewIndebilsliste"
        Me.ListViewIndebilsliste.Size = New System.Drawing.Size(551, 282)
        Me.ListViewIndebilsliste.TabIndex = 71
        Me.ListViewIndebilsliste.UseCompatibleStateImageBehavior = False
        Me.ListViewIndebilsliste.View = System.Windows.Forms.View.Details
        '
        'ContextMenuListView
        '
        Me.ContextMenuListView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemGemListView, Me.MenuItemKopierListView, Me.MenuItem1, Me.MenuItemUdskrivListView, Me.MenuItemIndstillingerUdskrift})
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
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(153, 40)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 282)
        Me.Splitter1.TabIndex = 70
        Me.Splitter1.TabStop = False
        '
        'UserControlCheckedListBoxAutomater1
        '
        Me.UserControlCheckedListBoxAutomater1.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.UserControlCheckedListBoxAutomater1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserControlCheckedListBoxAutomater1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserControlCheckedListBoxAutomater1.Location = New System.Drawing.Point(3, 40)
        Me.UserControlCheckedListBoxAutomater1.Name = "UserControlCheckedListBoxAutomater1"
        Me.UserControlCheckedListBoxAutomater1.OnlyOneSelection = False
        Me.UserControlCheckedListBoxAutomater1.Size = New System.Drawing.Size(150, 282)
        Me.UserControlCheckedListBoxAutomater1.TabIndex = 69
        '
        'PanelButton
        '
        Me.PanelButton.Controls.Add(Me.ButtonUpdate)
        Me.PanelButton.Controls.Add(Me.LabelOpdateret)
        Me.PanelButton.Controls.Add(Me.TextBoxOpdateret)
        Me.PanelButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelButton.Location = New System.Drawing.Point(3, 322)
        Me.PanelButton.Name = "PanelButton"
        Me.PanelButton.Size = New System.Drawing.Size(704, 40)
        Me.PanelButton.TabIndex = 66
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
        'LabelOpdateret
        '
        Me.LabelOpdateret.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelOpdateret.Location = New System.Drawing.Point(10, 10)
        Me.LabelOpdateret.Name = "LabelOpdateret"
        Me.LabelOpdateret.Size = New System.Drawing.Size(100, 23)
        Me.LabelOpdateret.TabIndex = 33
        Me.LabelOpdateret.Text = "Opdateret"
        Me.LabelOpdateret.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxOpdateret
        '
        Me.TextBoxOpdateret.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxOpdateret.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxOpdateret.Location = New System.Drawing.Point(120, 10)
        Me.TextBoxOpdateret.Name = "TextBoxOpdateret"
        Me.TextBoxOpdateret.ReadOnly = True
        Me.TextBoxOpdateret.Size = New System.Drawing.Size(180, 21)
        Me.TextBoxOpdateret.TabIndex = 34
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.LabelAutomater)
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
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
        Me.LabelAutomater.Size = New System.Drawing.Size(160, 23)
        Me.LabelAutomater.TabIndex = 66
        Me.LabelAutomater.Tag = "MASTER Automater"
        Me.LabelAutomater.Text = "MASTER Automater"
        Me.LabelAutomater.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'UserControlIncheck
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxIndCheckninger)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlIncheck"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxIndCheckninger.ResumeLayout(False)
        Me.PanelButton.ResumeLayout(False)
        Me.PanelButton.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBoxIndCheckninger As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents LabelOpdateret As System.Windows.Forms.Label
    Friend WithEvents TextBoxOpdateret As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuListView As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemGemListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemUdskrivListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemKopierListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemIndstillingerUdskrift As System.Windows.Forms.MenuItem
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PanelButton As System.Windows.Forms.Panel
    Friend WithEvents LabelAutomater As System.Windows.Forms.Label
    Friend WithEvents UserControlCheckedListBoxAutomater1 As LandeVik.UserControls.UserControlCheckedListBoxAutomater
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ListViewIndebilsliste As System.Windows.Forms.ListView
End Class
End Namespace
