Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlHistorik
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MenuItemGemListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemUdskrivListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemIndstillingerUdskrift As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemKopierListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuListView As System.Windows.Forms.ContextMenu
    Friend WithEvents GroupBoxHistorik As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ListViewHistorik As System.Windows.Forms.ListView
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents UserControlCheckedListBoxAutomater1 As LandeVik.UserControls.UserControlCheckedListBoxAutomater
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents LabelAutomater As System.Windows.Forms.Label
    Friend WithEvents ComboBoxTimeOut As System.Windows.Forms.ComboBox
    Friend WithEvents LabelTimeOut As System.Windows.Forms.Label
    Friend WithEvents LabelPingTid As System.Windows.Forms.Label
    Friend WithEvents TextBoxPingtid As System.Windows.Forms.TextBox
    Friend WithEvents PanelLE18000 As System.Windows.Forms.Panel
    Friend WithEvents LabelGT18000 As System.Windows.Forms.Label
    Friend WithEvents PanelGT18000 As System.Windows.Forms.Panel
    Friend WithEvents LabelLE18000 As System.Windows.Forms.Label
    Friend WithEvents LabelFromDato As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelToDate As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBoxOnlyShowTimeOut As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlHistorik))
        Me.MenuItemGemListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemUdskrivListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemIndstillingerUdskrift = New System.Windows.Forms.MenuItem()
        Me.MenuItemKopierListView = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.ContextMenuListView = New System.Windows.Forms.ContextMenu()
        Me.GroupBoxHistorik = New System.Windows.Forms.GroupBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ListViewHistorik = New System.Windows.Forms.ListView()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.UserControlCheckedListBoxAutomater1 = New LandeVik.UserControls.UserControlCheckedListBoxAutomater()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.CheckBoxOnlyShowTimeOut = New System.Windows.Forms.CheckBox()
        Me.DateTimePickerToDate = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePickerFromDate = New System.Windows.Forms.DateTimePicker()
        Me.LabelToDate = New System.Windows.Forms.Label()
        Me.TextBoxPingtid = New System.Windows.Forms.TextBox()
        Me.ComboBoxTimeOut = New System.Windows.Forms.ComboBox()
        Me.LabelTimeOut = New System.Windows.Forms.Label()
        Me.ButtonUpdate = New System.Windows.Forms.Button()
        Me.LabelFromDato = New System.Windows.Forms.Label()
        Me.LabelPingTid = New System.Windows.Forms.Label()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.LabelGT18000 = New System.Windows.Forms.Label()
        Me.PanelGT18000 = New System.Windows.Forms.Panel()
        Me.LabelLE18000 = New System.Windows.Forms.Label()
        Me.PanelLE18000 = New System.Windows.Forms.Panel()
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.LabelAutomater = New System.Windows.Forms.Label()
        Me.GroupBoxHistorik.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuItemGemListView
        '
        Me.MenuItemGemListView.Index = 0
        Me.MenuItemGemListView.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.MenuItemGemListView.Text = "Gem"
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
        'ContextMenuListView
        '
        Me.ContextMenuListView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemGemListView, Me.MenuItemKopierListView, Me.MenuItem2, Me.MenuItemUdskrivListView, Me.MenuItemIndstillingerUdskrift})
        '
        'GroupBoxHistorik
        '
        Me.GroupBoxHistorik.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxHistorik.Controls.Add(Me.ProgressBar1)
        Me.GroupBoxHistorik.Controls.Add(Me.ListViewHistorik)
        Me.GroupBoxHistorik.Controls.Add(Me.Splitter1)
        Me.GroupBoxHistorik.Controls.Add(Me.UserControlCheckedListBoxAutomater1)
        Me.GroupBoxHistorik.Controls.Add(Me.PanelBottom)
        Me.GroupBoxHistorik.Controls.Add(Me.PanelTop)
        Me.GroupBoxHistorik.Location = New System.Drawing.Point(5, 3)
        Me.GroupBoxHistorik.Name = "GroupBoxHistorik"
        Me.GroupBoxHistorik.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxHistorik.TabIndex = 39
        Me.GroupBoxHistorik.TabStop = False
        Me.GroupBoxHistorik.Tag = "Historik"
        Me.GroupBoxHistorik.Text = "Historik"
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
        'ListViewHistorik
        '
        Me.ListViewHistorik.ContextMenu = Me.ContextMenuListView
        Me.ListViewHistorik.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewHistorik.FullRowSelect = True
        Me.ListViewHistorik.GridLines = True
        Me.ListViewHistorik.HideSelection = False
        Me.ListViewHistorik.Location = New System.Drawing.Point(156, 40)
        Me.ListViewHistorik.Name = "ListViewHistorik"
        Me.ListViewHistorik.Size = New System.Drawing.Size(551, 252)
        Me.ListViewHistorik.TabIndex = 64
        Me.ListViewHistorik.UseCompatibleStateImageBehavior = False
        Me.ListViewHistorik.View = System.Windows.Forms.View.Details
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(153, 40)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 252)
        Me.Splitter1.TabIndex = 63
        Me.Splitter1.TabStop = False
        '
        'UserControlCheckedListBoxAutomater1
        '
        Me.UserControlCheckedListBoxAutomater1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserControlCheckedListBoxAutomater1.Location = New System.Drawing.Point(3, 40)
        Me.UserControlCheckedListBoxAutomater1.Name = "UserControlCheckedListBoxAutomater1"
        Me.UserControlCheckedListBoxAutomater1.OnlyOneSelection = False
        Me.UserControlCheckedListBoxAutomater1.Size = New System.Drawing.Size(150, 252)
        Me.UserControlCheckedListBoxAutomater1.TabIndex = 62
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.CheckBoxOnlyShowTimeOut)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerToDate)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerFromDate)
        Me.PanelBottom.Controls.Add(Me.LabelToDate)
        Me.PanelBottom.Controls.Add(Me.TextBoxPingtid)
        Me.PanelBottom.Controls.Add(Me.ComboBoxTimeOut)
        Me.PanelBottom.Controls.Add(Me.LabelTimeOut)
        Me.PanelBottom.Controls.Add(Me.ButtonUpdate)
        Me.PanelBottom.Controls.Add(Me.LabelFromDato)
        Me.PanelBottom.Controls.Add(Me.LabelPingTid)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(3, 292)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(704, 70)
        Me.PanelBottom.TabIndex = 59
        '
        'CheckBoxOnlyShowTimeOut
        '
        Me.CheckBoxOnlyShowTimeOut.Checked = True
        Me.CheckBoxOnlyShowTimeOut.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxOnlyShowTimeOut.Location = New System.Drawing.Point(360, 40)
        Me.CheckBoxOnlyShowTimeOut.Name = "CheckBoxOnlyShowTimeOut"
        Me.CheckBoxOnlyShowTimeOut.Size = New System.Drawing.Size(104, 24)
        Me.CheckBoxOnlyShowTimeOut.TabIndex = 62
        Me.CheckBoxOnlyShowTimeOut.Text = "Vis kun udfald"
        '
        'DateTimePickerToDate
        '
        Me.DateTimePickerToDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerToDate.Location = New System.Drawing.Point(40, 40)
        Me.DateTimePickerToDate.Name = "DateTimePickerToDate"
        Me.DateTimePickerToDate.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerToDate.TabIndex = 61
        '
        'DateTimePickerFromDate
        '
        Me.DateTimePickerFromDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerFromDate.Location = New System.Drawing.Point(40, 10)
        Me.DateTimePickerFromDate.Name = "DateTimePickerFromDate"
        Me.DateTimePickerFromDate.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerFromDate.TabIndex = 43
        '
        'LabelToDate
        '
        Me.LabelToDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelToDate.Location = New System.Drawing.Point(10, 40)
        Me.LabelToDate.Name = "LabelToDate"
        Me.LabelToDate.Size = New System.Drawing.Size(36, 23)
        Me.LabelToDate.TabIndex = 60
        Me.LabelToDate.Text = "Til"
        Me.LabelToDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxPingtid
        '
        Me.TextBoxPingtid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxPingtid.Location = New System.Drawing.Point(280, 40)
        Me.TextBoxPingtid.Name = "TextBoxPingtid"
        Me.TextBoxPingtid.ReadOnly = True
        Me.TextBoxPingtid.Size = New System.Drawing.Size(70, 21)
        Me.TextBoxPingtid.TabIndex = 59
        Me.TextBoxPingtid.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBoxTimeOut
        '
        Me.ComboBoxTimeOut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxTimeOut.Location = New System.Drawing.Point(280, 10)
        Me.ComboBoxTimeOut.Name = "ComboBoxTimeOut"
        Me.ComboBoxTimeOut.Size = New System.Drawing.Size(330, 21)
        Me.ComboBoxTimeOut.TabIndex = 58
        '
        'LabelTimeOut
        '
        Me.LabelTimeOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTimeOut.Location = New System.Drawing.Point(220, 10)
        Me.LabelTimeOut.Name = "LabelTimeOut"
        Me.LabelTimeOut.Size = New System.Drawing.Size(55, 23)
        Me.LabelTimeOut.TabIndex = 57
        Me.LabelTimeOut.Text = "Timeout"
        Me.LabelTimeOut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonUpdate
        '
        Me.ButtonUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonUpdate.Location = New System.Drawing.Point(620, 40)
        Me.ButtonUpdate.Name = "ButtonUpdate"
        Me.ButtonUpdate.Size = New System.Drawing.Size(80, 23)
        Me.ButtonUpdate.TabIndex = 32
        Me.ButtonUpdate.Tag = ""
        Me.ButtonUpdate.Text = "Opdater"
        '
        'LabelFromDato
        '
        Me.LabelFromDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFromDato.Location = New System.Drawing.Point(10, 10)
        Me.LabelFromDato.Name = "LabelFromDato"
        Me.LabelFromDato.Size = New System.Drawing.Size(36, 23)
        Me.LabelFromDato.TabIndex = 37
        Me.LabelFromDato.Text = "Fra"
        Me.LabelFromDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelPingTid
        '
        Me.LabelPingTid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelPingTid.Location = New System.Drawing.Point(220, 40)
        Me.LabelPingTid.Name = "LabelPingTid"
        Me.LabelPingTid.Size = New System.Drawing.Size(50, 23)
        Me.LabelPingTid.TabIndex = 55
        Me.LabelPingTid.Text = "Max tid"
        Me.LabelPingTid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.LabelGT18000)
        Me.PanelTop.Controls.Add(Me.PanelGT18000)
        Me.PanelTop.Controls.Add(Me.LabelLE18000)
        Me.PanelTop.Controls.Add(Me.PanelLE18000)
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Controls.Add(Me.LabelAutomater)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 17)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(704, 23)
        Me.PanelTop.TabIndex = 58
        '
        'LabelGT18000
        '
        Me.LabelGT18000.Location = New System.Drawing.Point(420, 0)
        Me.LabelGT18000.Name = "LabelGT18000"
        Me.LabelGT18000.Size = New System.Drawing.Size(140, 23)
        Me.LabelGT18000.TabIndex = 66
        Me.LabelGT18000.Text = "størrer end 30 min."
        Me.LabelGT18000.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelGT18000
        '
        Me.PanelGT18000.BackColor = System.Drawing.Color.Red
        Me.PanelGT18000.Location = New System.Drawing.Point(390, 0)
        Me.PanelGT18000.Name = "PanelGT18000"
        Me.PanelGT18000.Size = New System.Drawing.Size(23, 23)
        Me.PanelGT18000.TabIndex = 65
        '
        'LabelLE18000
        '
        Me.LabelLE18000.Location = New System.Drawing.Point(240, 0)
        Me.LabelLE18000.Name = "LabelLE18000"
        Me.LabelLE18000.Size = New System.Drawing.Size(140, 23)
        Me.LabelLE18000.TabIndex = 64
        Me.LabelLE18000.Text = "mindre end 30 min."
        Me.LabelLE18000.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelLE18000
        '
        Me.PanelLE18000.BackColor = System.Drawing.Color.Orange
        Me.PanelLE18000.Location = New System.Drawing.Point(210, 0)
        Me.PanelLE18000.Name = "PanelLE18000"
        Me.PanelLE18000.Size = New System.Drawing.Size(23, 23)
        Me.PanelLE18000.TabIndex = 63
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
        'UserControlHistorik
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxHistorik)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlHistorik"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxHistorik.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
