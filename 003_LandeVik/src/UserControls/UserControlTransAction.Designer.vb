Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlTransAction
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlTransAction))
        Me.GroupBoxTransAction = New System.Windows.Forms.GroupBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ListViewTransAction = New System.Windows.Forms.ListView()
        Me.ContextMenuListView = New System.Windows.Forms.ContextMenu()
        Me.MenuItemGemListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemKopierListView = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItemUdskrivListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemIndstillingerUdskrift = New System.Windows.Forms.MenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ComboBoxTilTid = New System.Windows.Forms.ComboBox()
        Me.LabelAmountTotal = New System.Windows.Forms.Label()
        Me.dtpTilDato = New System.Windows.Forms.DateTimePicker()
        Me.dtpFraDato = New System.Windows.Forms.DateTimePicker()
        Me.LabelTilDato = New System.Windows.Forms.Label()
        Me.LabelFraDato = New System.Windows.Forms.Label()
        Me.ButtonUpdate = New System.Windows.Forms.Button()
        Me.TextBoxAmountTotal = New System.Windows.Forms.TextBox()
        Me.ComboBoxFraTid = New System.Windows.Forms.ComboBox()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.lblKard = New System.Windows.Forms.Label()
        Me.GroupBoxTransAction.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxTransAction
        '
        Me.GroupBoxTransAction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBoxTransAction.Controls.Add(Me.ProgressBar1)
        Me.GroupBoxTransAction.Controls.Add(Me.ListViewTransAction)
        Me.GroupBoxTransAction.Controls.Add(Me.Panel1)
        Me.GroupBoxTransAction.Controls.Add(Me.PanelTop)
        Me.GroupBoxTransAction.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxTransAction.Name = "GroupBoxTransAction"
        Me.GroupBoxTransAction.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxTransAction.TabIndex = 35
        Me.GroupBoxTransAction.TabStop = False
        Me.GroupBoxTransAction.Tag = "Kort transaktioner"
        Me.GroupBoxTransAction.Text = "Kort transaktioner"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 40)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(704, 10)
        Me.ProgressBar1.TabIndex = 63
        Me.ProgressBar1.Visible = False
        '
        'ListViewTransAction
        '
        Me.ListViewTransAction.ContextMenu = Me.ContextMenuListView
        Me.ListViewTransAction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewTransAction.Location = New System.Drawing.Point(3, 40)
        Me.ListViewTransAction.Name = "ListViewTransAction"
        Me.ListViewTransAction.Size = New System.Drawing.Size(704, 282)
        Me.ListViewTransAction.TabIndex = 62
        Me.ListViewTransAction.UseCompatibleStateImageBehavior = False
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
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ComboBoxTilTid)
        Me.Panel1.Controls.Add(Me.LabelAmountTotal)
        Me.Panel1.Controls.Add(Me.dtpTilDato)
        Me.Panel1.Controls.Add(Me.dtpFraDato)
        Me.Panel1.Controls.Add(Me.LabelTilDato)
        Me.Panel1.Controls.Add(Me.LabelFraDato)
        Me.Panel1.Controls.Add(Me.ButtonUpdate)
        Me.Panel1.Controls.Add(Me.TextBoxAmountTotal)
        Me.Panel1.Controls.Add(Me.ComboBoxFraTid)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(3, 322)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(704, 40)
        Me.Panel1.TabIndex = 61
        '
        'ComboBoxTilTid
        '
        Me.ComboBoxTilTid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxTilTid.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "23:59"})
        Me.ComboBoxTilTid.Location = New System.Drawing.Point(460, 10)
        Me.ComboBoxTilTid.Name = "ComboBoxTilTid"
        Me.ComboBoxTilTid.Size = New System.Drawing.Size(60, 21)
        Me.ComboBoxTilTid.TabIndex = 57
        Me.ComboBoxTilTid.Text = "23:59"
        '
        'LabelAmountTotal
        '
        Me.LabelAmountTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelAmountTotal.Location = New System.Drawing.Point(520, 10)
        Me.LabelAmountTotal.Name = "LabelAmountTotal"
        Me.LabelAmountTotal.Size = New System.Drawing.Size(30, 23)
        Me.LabelAmountTotal.TabIndex = 51
        Me.LabelAmountTotal.Text = "Ialt"
        Me.LabelAmountTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpTilDato
        '
        Me.dtpTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dtpTilDato.Location = New System.Drawing.Point(290, 10)
        Me.dtpTilDato.Name = "dtpTilDato"
        Me.dtpTilDato.Size = New System.Drawing.Size(168, 21)
        Me.dtpTilDato.TabIndex = 44
        '
        'dtpFraDato
        '
        Me.dtpFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dtpFraDato.Location = New System.Drawing.Point(40, 10)
        Me.dtpFraDato.Name = "dtpFraDato"
        Me.dtpFraDato.Size = New System.Drawing.Size(168, 21)
        Me.dtpFraDato.TabIndex = 43
        '
        'LabelTilDato
        '
        Me.LabelTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTilDato.Location = New System.Drawing.Point(270, 10)
        Me.LabelTilDato.Name = "LabelTilDato"
        Me.LabelTilDato.Size = New System.Drawing.Size(20, 23)
        Me.LabelTilDato.TabIndex = 41
        Me.LabelTilDato.Text = "Til"
        Me.LabelTilDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelFraDato
        '
        Me.LabelFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFraDato.Location = New System.Drawing.Point(10, 10)
        Me.LabelFraDato.Name = "LabelFraDato"
        Me.LabelFraDato.Size = New System.Drawing.Size(30, 23)
        Me.LabelFraDato.TabIndex = 37
        Me.LabelFraDato.Text = "Fra"
        Me.LabelFraDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'TextBoxAmountTotal
        '
        Me.TextBoxAmountTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxAmountTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxAmountTotal.Location = New System.Drawing.Point(554, 10)
        Me.TextBoxAmountTotal.Name = "TextBoxAmountTotal"
        Me.TextBoxAmountTotal.Size = New System.Drawing.Size(60, 21)
        Me.TextBoxAmountTotal.TabIndex = 50
        Me.TextBoxAmountTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBoxFraTid
        '
        Me.ComboBoxFraTid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxFraTid.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "23:59"})
        Me.ComboBoxFraTid.Location = New System.Drawing.Point(210, 10)
        Me.ComboBoxFraTid.Name = "ComboBoxFraTid"
        Me.ComboBoxFraTid.Size = New System.Drawing.Size(60, 21)
        Me.ComboBoxFraTid.TabIndex = 58
        Me.ComboBoxFraTid.Text = "00:00"
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.lblKard)
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 17)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(704, 23)
        Me.PanelTop.TabIndex = 60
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
        Me.LabelCount.Location = New System.Drawing.Point(580, 5)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(100, 20)
        Me.LabelCount.TabIndex = 59
        Me.LabelCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblKard
        '
        Me.lblKard.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblKard.Location = New System.Drawing.Point(0, 0)
        Me.lblKard.Name = "lblKard"
        Me.lblKard.Size = New System.Drawing.Size(233, 23)
        Me.lblKard.TabIndex = 65
        Me.lblKard.Text = "Betaling med beløb større end 0"
        Me.lblKard.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UserControlTransAction
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxTransAction)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlTransAction"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxTransAction.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBoxTransAction As System.Windows.Forms.GroupBox
    Friend WithEvents LabelFraDato As System.Windows.Forms.Label
    Friend WithEvents LabelTilDato As System.Windows.Forms.Label
    Friend WithEvents dtpFraDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpTilDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBoxAmountTotal As System.Windows.Forms.TextBox
    Friend WithEvents LabelAmountTotal As System.Windows.Forms.Label
    Friend WithEvents ComboBoxTilTid As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFraTid As System.Windows.Forms.ComboBox
    Friend WithEvents ContextMenuListView As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemGemListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemUdskrivListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemKopierListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemIndstillingerUdskrift As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ListViewTransAction As System.Windows.Forms.ListView
    Friend WithEvents lblKard As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
End Class
End Namespace
