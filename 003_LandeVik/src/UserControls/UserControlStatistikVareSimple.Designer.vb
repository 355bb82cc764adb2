Namespace UserControls
Partial Class UserControlStatistikVareSimple
    Inherits System.Windows.Forms.UserControl

    'UserControl overrider Dispose til at rense komponentlisten.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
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
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents LabelTilDato As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerFraDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelFraDato As System.Windows.Forms.Label
    Friend WithEvents ComboBoxFraTid As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ComboBoxTilTid As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePickerTilDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBoxVareSimple As System.Windows.Forms.GroupBox
    Friend WithEvents ListViewVareSimple As System.Windows.Forms.ListView
    Friend WithEvents UserCntlChkLstBoxAutomatVareSimple As LandeVik.UserControls.UserControlCheckedListBoxAutomater
    Friend WithEvents LabelAmountTotal As System.Windows.Forms.Label
    Friend WithEvents TextBoxAmountTotal As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UserControlStatistikVareSimple))
        Me.GroupBoxVareSimple = New System.Windows.Forms.GroupBox
        Me.ListViewVareSimple = New System.Windows.Forms.ListView
        Me.ContextMenuListView = New System.Windows.Forms.ContextMenu
        Me.MenuItemGemListView = New System.Windows.Forms.MenuItem
        Me.MenuItemKopierListView = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItemUdskrivListView = New System.Windows.Forms.MenuItem
        Me.MenuItemIndstillingerUdskrift = New System.Windows.Forms.MenuItem
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.UserCntlChkLstBoxAutomatVareSimple = New LandeVik.UserControls.UserControlCheckedListBoxAutomater
        Me.PanelButton = New System.Windows.Forms.Panel
        Me.LabelAmountTotal = New System.Windows.Forms.Label
        Me.TextBoxAmountTotal = New System.Windows.Forms.TextBox
        Me.LabelTilDato = New System.Windows.Forms.Label
        Me.DateTimePickerFraDato = New System.Windows.Forms.DateTimePicker
        Me.LabelFraDato = New System.Windows.Forms.Label
        Me.ComboBoxFraTid = New System.Windows.Forms.ComboBox
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ComboBoxTilTid = New System.Windows.Forms.ComboBox
        Me.DateTimePickerTilDato = New System.Windows.Forms.DateTimePicker
        Me.PanelTop = New System.Windows.Forms.Panel
        Me.LabelAutomater = New System.Windows.Forms.Label
        Me.LabelCount = New System.Windows.Forms.Label
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox
        Me.GroupBoxVareSimple.SuspendLayout()
        Me.PanelButton.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxVareSimple
        '
        Me.GroupBoxVareSimple.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxVareSimple.Controls.Add(Me.ListViewVareSimple)
        Me.GroupBoxVareSimple.Controls.Add(Me.Splitter1)
        Me.GroupBoxVareSimple.Controls.Add(Me.UserCntlChkLstBoxAutomatVareSimple)
        Me.GroupBoxVareSimple.Controls.Add(Me.PanelButton)
        Me.GroupBoxVareSimple.Controls.Add(Me.PanelTop)
        Me.GroupBoxVareSimple.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxVareSimple.Name = "GroupBoxVareSimple"
        Me.GroupBoxVareSimple.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxVareSimple.TabIndex = 31
        Me.GroupBoxVareSimple.TabStop = False
        Me.GroupBoxVareSimple.Tag = "VareStatistik"
        Me.GroupBoxVareSimple.Text = "VareStatistik"
        '
        'ListViewVareSimple
        '
        Me.ListViewVareSimple.ContextMenu = Me.ContextMenuListView
        Me.ListViewVareSimple.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewVareSimple.HideSelection = False
        Me.ListViewVareSimple.Location = New System.Drawing.Point(156, 40)
        Me.ListViewVareSimple.Name = "ListViewVareSimple"
        Me.ListViewVareSimple.Size = New System.Drawing.Size(551, 282)
        Me.ListViewVareSimple.TabIndex = 71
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
        'UserCntlChkLstBoxAutomatVareSimple
        '
        Me.UserCntlChkLstBoxAutomatVareSimple.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.UserCntlChkLstBoxAutomatVareSimple.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserCntlChkLstBoxAutomatVareSimple.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserCntlChkLstBoxAutomatVareSimple.Location = New System.Drawing.Point(3, 40)
        Me.UserCntlChkLstBoxAutomatVareSimple.Name = "UserCntlChkLstBoxAutomatVareSimple"
        Me.UserCntlChkLstBoxAutomatVareSimple.OnlyOneSelection = False
        Me.UserCntlChkLstBoxAutomatVareSimple.Size = New System.Drawing.Size(150, 282)
        Me.UserCntlChkLstBoxAutomatVareSimple.TabIndex = 69
        '
        'PanelButton
        '
        Me.PanelButton.Controls.Add(Me.LabelAmountTotal)
        Me.PanelButton.Controls.Add(Me.TextBoxAmountTotal)
        Me.PanelButton.Controls.Add(Me.LabelTilDato)
        Me.PanelButton.Controls.Add(Me.DateTimePickerFraDato)
        Me.PanelButton.Controls.Add(Me.LabelFraDato)
        Me.PanelButton.Controls.Add(Me.ComboBoxFraTid)
        Me.PanelButton.Controls.Add(Me.ButtonOK)
        Me.PanelButton.Controls.Add(Me.ComboBoxTilTid)
        Me.PanelButton.Controls.Add(Me.DateTimePickerTilDato)
        Me.PanelButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelButton.Location = New System.Drawing.Point(3, 322)
        Me.PanelButton.Name = "PanelButton"
        Me.PanelButton.Size = New System.Drawing.Size(704, 40)
        Me.PanelButton.TabIndex = 66
        '
        'LabelAmountTotal
        '
        Me.LabelAmountTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelAmountTotal.Location = New System.Drawing.Point(520, 10)
        Me.LabelAmountTotal.Name = "LabelAmountTotal"
        Me.LabelAmountTotal.Size = New System.Drawing.Size(30, 23)
        Me.LabelAmountTotal.TabIndex = 75
        Me.LabelAmountTotal.Text = "Ialt"
        Me.LabelAmountTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxAmountTotal
        '
        Me.TextBoxAmountTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxAmountTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxAmountTotal.Location = New System.Drawing.Point(554, 10)
        Me.TextBoxAmountTotal.Name = "TextBoxAmountTotal"
        Me.TextBoxAmountTotal.Size = New System.Drawing.Size(60, 21)
        Me.TextBoxAmountTotal.TabIndex = 74
        Me.TextBoxAmountTotal.Text = ""
        Me.TextBoxAmountTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelTilDato
        '
        Me.LabelTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTilDato.Location = New System.Drawing.Point(270, 10)
        Me.LabelTilDato.Name = "LabelTilDato"
        Me.LabelTilDato.Size = New System.Drawing.Size(20, 23)
        Me.LabelTilDato.TabIndex = 69
        Me.LabelTilDato.Text = "Til"
        Me.LabelTilDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateTimePickerFraDato
        '
        Me.DateTimePickerFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerFraDato.Location = New System.Drawing.Point(40, 10)
        Me.DateTimePickerFraDato.Name = "DateTimePickerFraDato"
        Me.DateTimePickerFraDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerFraDato.TabIndex = 70
        '
        'LabelFraDato
        '
        Me.LabelFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFraDato.Location = New System.Drawing.Point(10, 10)
        Me.LabelFraDato.Name = "LabelFraDato"
        Me.LabelFraDato.Size = New System.Drawing.Size(30, 23)
        Me.LabelFraDato.TabIndex = 68
        Me.LabelFraDato.Text = "Fra"
        Me.LabelFraDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxFraTid
        '
        Me.ComboBoxFraTid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxFraTid.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "23:59"})
        Me.ComboBoxFraTid.Location = New System.Drawing.Point(210, 10)
        Me.ComboBoxFraTid.Name = "ComboBoxFraTid"
        Me.ComboBoxFraTid.Size = New System.Drawing.Size(60, 21)
        Me.ComboBoxFraTid.TabIndex = 73
        Me.ComboBoxFraTid.Text = "00:00"
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(620, 10)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(80, 23)
        Me.ButtonOK.TabIndex = 62
        Me.ButtonOK.Tag = ""
        Me.ButtonOK.Text = "Opdater"
        '
        'ComboBoxTilTid
        '
        Me.ComboBoxTilTid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxTilTid.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "23:59"})
        Me.ComboBoxTilTid.Location = New System.Drawing.Point(460, 10)
        Me.ComboBoxTilTid.Name = "ComboBoxTilTid"
        Me.ComboBoxTilTid.Size = New System.Drawing.Size(60, 21)
        Me.ComboBoxTilTid.TabIndex = 72
        Me.ComboBoxTilTid.Text = "23:59"
        '
        'DateTimePickerTilDato
        '
        Me.DateTimePickerTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerTilDato.Location = New System.Drawing.Point(290, 10)
        Me.DateTimePickerTilDato.Name = "DateTimePickerTilDato"
        Me.DateTimePickerTilDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerTilDato.TabIndex = 71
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
        Me.LabelCount.Location = New System.Drawing.Point(180, 5)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(500, 20)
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
        'UserControlStatistikVareSimple
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxVareSimple)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlStatistikVareSimple"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxVareSimple.ResumeLayout(False)
        Me.PanelButton.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
