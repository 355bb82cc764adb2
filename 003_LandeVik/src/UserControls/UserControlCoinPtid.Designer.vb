Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlCoinPtid
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBoxCoinPtid As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxFraTid As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxTilTid As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePickerTilDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerFraDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelFraDato As System.Windows.Forms.Label
    Friend WithEvents TextBoxAfMax As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxCount As System.Windows.Forms.TextBox
    Friend WithEvents ButtonReset As System.Windows.Forms.Button
    Friend WithEvents ButtonFind As System.Windows.Forms.Button
    Friend WithEvents TextBoxFind As System.Windows.Forms.TextBox
    Friend WithEvents LabelFind As System.Windows.Forms.Label
    Friend WithEvents ComboBoxFelt As System.Windows.Forms.ComboBox
    Friend WithEvents LabelFelt As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents LabelTilDato As System.Windows.Forms.Label
    Friend WithEvents MenuItemGemListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemUdskrivListView As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuListView As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemKopierListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemIndstillingerUdskrift As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents LabelAutomater As System.Windows.Forms.Label
    Friend WithEvents UserControlCheckedListBoxAutomater1 As LandeVik.UserControls.UserControlCheckedListBoxAutomater
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ListViewCoinPtid As System.Windows.Forms.ListView

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UserControlCoinPtid))
        Me.GroupBoxCoinPtid = New System.Windows.Forms.GroupBox()
        Me.ListViewCoinPtid = New System.Windows.Forms.ListView()
        Me.ContextMenuListView = New System.Windows.Forms.ContextMenu()
        Me.MenuItemGemListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemKopierListView = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItemUdskrivListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemIndstillingerUdskrift = New System.Windows.Forms.MenuItem()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.UserControlCheckedListBoxAutomater1 = New LandeVik.UserControls.UserControlCheckedListBoxAutomater()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.DateTimePickerTilDato = New System.Windows.Forms.DateTimePicker()
        Me.ComboBoxTilTid = New System.Windows.Forms.ComboBox()
        Me.ComboBoxFraTid = New System.Windows.Forms.ComboBox()
        Me.LabelTilDato = New System.Windows.Forms.Label()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonFind = New System.Windows.Forms.Button()
        Me.ButtonReset = New System.Windows.Forms.Button()
        Me.LabelFelt = New System.Windows.Forms.Label()
        Me.ComboBoxFelt = New System.Windows.Forms.ComboBox()
        Me.LabelFind = New System.Windows.Forms.Label()
        Me.TextBoxFind = New System.Windows.Forms.TextBox()
        Me.LabelFraDato = New System.Windows.Forms.Label()
        Me.DateTimePickerFraDato = New System.Windows.Forms.DateTimePicker()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.LabelAutomater = New System.Windows.Forms.Label()
        Me.TextBoxCount = New System.Windows.Forms.TextBox()
        Me.TextBoxAfMax = New System.Windows.Forms.TextBox()
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBoxCoinPtid.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxCoinPtid
        '
        Me.GroupBoxCoinPtid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxCoinPtid.Controls.Add(Me.ListViewCoinPtid)
        Me.GroupBoxCoinPtid.Controls.Add(Me.ProgressBar1)
        Me.GroupBoxCoinPtid.Controls.Add(Me.Splitter1)
        Me.GroupBoxCoinPtid.Controls.Add(Me.UserControlCheckedListBoxAutomater1)
        Me.GroupBoxCoinPtid.Controls.Add(Me.PanelBottom)
        Me.GroupBoxCoinPtid.Controls.Add(Me.PanelTop)
        Me.GroupBoxCoinPtid.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxCoinPtid.Name = "GroupBoxCoinPtid"
        Me.GroupBoxCoinPtid.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxCoinPtid.TabIndex = 33
        Me.GroupBoxCoinPtid.TabStop = False
        Me.GroupBoxCoinPtid.Tag = "Mønter P-tid"
        Me.GroupBoxCoinPtid.Text = "Mønter P-tid"
        '
        'ListViewCoinPtid
        '
        Me.ListViewCoinPtid.ContextMenu = Me.ContextMenuListView
        Me.ListViewCoinPtid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewCoinPtid.Location = New System.Drawing.Point(156, 50)
        Me.ListViewCoinPtid.Name = "ListViewCoinPtid"
        Me.ListViewCoinPtid.Size = New System.Drawing.Size(551, 242)
        Me.ListViewCoinPtid.TabIndex = 70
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
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar1.Location = New System.Drawing.Point(156, 40)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(551, 10)
        Me.ProgressBar1.TabIndex = 69
        Me.ProgressBar1.Visible = False
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(153, 40)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 252)
        Me.Splitter1.TabIndex = 68
        Me.Splitter1.TabStop = False
        '
        'UserControlCheckedListBoxAutomater1
        '
        Me.UserControlCheckedListBoxAutomater1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserControlCheckedListBoxAutomater1.Location = New System.Drawing.Point(3, 40)
        Me.UserControlCheckedListBoxAutomater1.Name = "UserControlCheckedListBoxAutomater1"
        Me.UserControlCheckedListBoxAutomater1.OnlyOneSelection = False
        Me.UserControlCheckedListBoxAutomater1.Size = New System.Drawing.Size(150, 252)
        Me.UserControlCheckedListBoxAutomater1.TabIndex = 67
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.DateTimePickerTilDato)
        Me.PanelBottom.Controls.Add(Me.ComboBoxTilTid)
        Me.PanelBottom.Controls.Add(Me.ComboBoxFraTid)
        Me.PanelBottom.Controls.Add(Me.LabelTilDato)
        Me.PanelBottom.Controls.Add(Me.ButtonOK)
        Me.PanelBottom.Controls.Add(Me.ButtonFind)
        Me.PanelBottom.Controls.Add(Me.ButtonReset)
        Me.PanelBottom.Controls.Add(Me.LabelFelt)
        Me.PanelBottom.Controls.Add(Me.ComboBoxFelt)
        Me.PanelBottom.Controls.Add(Me.LabelFind)
        Me.PanelBottom.Controls.Add(Me.TextBoxFind)
        Me.PanelBottom.Controls.Add(Me.LabelFraDato)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerFraDato)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(3, 292)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(704, 70)
        Me.PanelBottom.TabIndex = 64
        '
        'DateTimePickerTilDato
        '
        Me.DateTimePickerTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerTilDato.Location = New System.Drawing.Point(360, 40)
        Me.DateTimePickerTilDato.Name = "DateTimePickerTilDato"
        Me.DateTimePickerTilDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerTilDato.TabIndex = 48
        '
        'ComboBoxTilTid
        '
        Me.ComboBoxTilTid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxTilTid.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "23:59"})
        Me.ComboBoxTilTid.Location = New System.Drawing.Point(530, 40)
        Me.ComboBoxTilTid.Name = "ComboBoxTilTid"
        Me.ComboBoxTilTid.Size = New System.Drawing.Size(60, 21)
        Me.ComboBoxTilTid.TabIndex = 59
        Me.ComboBoxTilTid.Text = "23:59"
        '
        'ComboBoxFraTid
        '
        Me.ComboBoxFraTid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxFraTid.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "23:59"})
        Me.ComboBoxFraTid.Location = New System.Drawing.Point(240, 40)
        Me.ComboBoxFraTid.Name = "ComboBoxFraTid"
        Me.ComboBoxFraTid.Size = New System.Drawing.Size(60, 21)
        Me.ComboBoxFraTid.TabIndex = 60
        Me.ComboBoxFraTid.Text = "00:00"
        '
        'LabelTilDato
        '
        Me.LabelTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTilDato.Location = New System.Drawing.Point(310, 40)
        Me.LabelTilDato.Name = "LabelTilDato"
        Me.LabelTilDato.Size = New System.Drawing.Size(36, 23)
        Me.LabelTilDato.TabIndex = 46
        Me.LabelTilDato.Text = "Til"
        Me.LabelTilDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'ButtonFind
        '
        Me.ButtonFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonFind.Location = New System.Drawing.Point(360, 10)
        Me.ButtonFind.Name = "ButtonFind"
        Me.ButtonFind.Size = New System.Drawing.Size(80, 23)
        Me.ButtonFind.TabIndex = 33
        Me.ButtonFind.Tag = ""
        Me.ButtonFind.Text = "Søg"
        '
        'ButtonReset
        '
        Me.ButtonReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonReset.Location = New System.Drawing.Point(450, 10)
        Me.ButtonReset.Name = "ButtonReset"
        Me.ButtonReset.Size = New System.Drawing.Size(80, 23)
        Me.ButtonReset.TabIndex = 36
        Me.ButtonReset.Text = "Reset"
        '
        'LabelFelt
        '
        Me.LabelFelt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFelt.Location = New System.Drawing.Point(0, 10)
        Me.LabelFelt.Name = "LabelFelt"
        Me.LabelFelt.Size = New System.Drawing.Size(60, 23)
        Me.LabelFelt.TabIndex = 4
        Me.LabelFelt.Text = "Søge felt"
        Me.LabelFelt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxFelt
        '
        Me.ComboBoxFelt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxFelt.Items.AddRange(New Object() {"Automat", "Tidspunkt", "Beløb", "P-tid"})
        Me.ComboBoxFelt.Location = New System.Drawing.Point(60, 10)
        Me.ComboBoxFelt.Name = "ComboBoxFelt"
        Me.ComboBoxFelt.TabIndex = 31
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
        'TextBoxFind
        '
        Me.TextBoxFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFind.Location = New System.Drawing.Point(240, 10)
        Me.TextBoxFind.Name = "TextBoxFind"
        Me.TextBoxFind.TabIndex = 0
        Me.TextBoxFind.Text = ""
        Me.ToolTip1.SetToolTip(Me.TextBoxFind, "Du kan bruge jokertegn (? og *) i søgning")
        '
        'LabelFraDato
        '
        Me.LabelFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFraDato.Location = New System.Drawing.Point(0, 40)
        Me.LabelFraDato.Name = "LabelFraDato"
        Me.LabelFraDato.Size = New System.Drawing.Size(60, 23)
        Me.LabelFraDato.TabIndex = 45
        Me.LabelFraDato.Text = "Fra"
        Me.LabelFraDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateTimePickerFraDato
        '
        Me.DateTimePickerFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerFraDato.Location = New System.Drawing.Point(60, 40)
        Me.DateTimePickerFraDato.Name = "DateTimePickerFraDato"
        Me.DateTimePickerFraDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerFraDato.TabIndex = 47
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.LabelAutomater)
        Me.PanelTop.Controls.Add(Me.TextBoxCount)
        Me.PanelTop.Controls.Add(Me.TextBoxAfMax)
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 17)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(704, 23)
        Me.PanelTop.TabIndex = 63
        '
        'LabelAutomater
        '
        Me.LabelAutomater.Location = New System.Drawing.Point(10, 5)
        Me.LabelAutomater.Name = "LabelAutomater"
        Me.LabelAutomater.Size = New System.Drawing.Size(150, 14)
        Me.LabelAutomater.TabIndex = 63
        Me.LabelAutomater.Tag = "Automater"
        Me.LabelAutomater.Text = "Automater"
        Me.LabelAutomater.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxCount
        '
        Me.TextBoxCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxCount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxCount.Location = New System.Drawing.Point(240, 5)
        Me.TextBoxCount.Name = "TextBoxCount"
        Me.TextBoxCount.ReadOnly = True
        Me.TextBoxCount.Size = New System.Drawing.Size(110, 14)
        Me.TextBoxCount.TabIndex = 42
        Me.TextBoxCount.Text = ""
        Me.TextBoxCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxCount.Visible = False
        '
        'TextBoxAfMax
        '
        Me.TextBoxAfMax.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxAfMax.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxAfMax.Location = New System.Drawing.Point(350, 5)
        Me.TextBoxAfMax.Name = "TextBoxAfMax"
        Me.TextBoxAfMax.ReadOnly = True
        Me.TextBoxAfMax.Size = New System.Drawing.Size(110, 14)
        Me.TextBoxAfMax.TabIndex = 41
        Me.TextBoxAfMax.Text = ""
        Me.TextBoxAfMax.Visible = False
        '
        'LabelCount
        '
        Me.LabelCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCount.Location = New System.Drawing.Point(580, 5)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(100, 14)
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
        'UserControlCoinPtid
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxCoinPtid)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlCoinPtid"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxCoinPtid.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
