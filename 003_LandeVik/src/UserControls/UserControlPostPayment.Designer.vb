Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlPostPayment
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

    Friend WithEvents GroupBoxPostPayment As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents TextBoxFind As System.Windows.Forms.TextBox
    Friend WithEvents LabelFelt As System.Windows.Forms.Label
    Friend WithEvents ComboBoxFelt As System.Windows.Forms.ComboBox
    Friend WithEvents LabelFind As System.Windows.Forms.Label
    Friend WithEvents ButtonFind As System.Windows.Forms.Button
    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents ButtonReset As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents TextBoxAfMax As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePickerTilDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerFraDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelTilDato As System.Windows.Forms.Label
    Friend WithEvents LabelFraDato As System.Windows.Forms.Label
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents UserControlCheckedListBoxAutomater1 As UserControlCheckedListBoxAutomater
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents lwPostPayment As System.Windows.Forms.ListView
    Friend WithEvents LabelAutomater As System.Windows.Forms.Label
    Friend WithEvents ContextMenuSøg As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemSøgEksakt As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelTid As System.Windows.Forms.Panel
    Friend WithEvents TextBoxTidMax As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTidMin As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlPostPayment))
        Me.GroupBoxPostPayment = New System.Windows.Forms.GroupBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lwPostPayment = New System.Windows.Forms.ListView()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.UserControlCheckedListBoxAutomater1 = New UserControlCheckedListBoxAutomater()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.PanelTid = New System.Windows.Forms.Panel()
        Me.TextBoxTidMax = New System.Windows.Forms.TextBox()
        Me.TextBoxTidMin = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelFelt = New System.Windows.Forms.Label()
        Me.DateTimePickerTilDato = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePickerFraDato = New System.Windows.Forms.DateTimePicker()
        Me.LabelTilDato = New System.Windows.Forms.Label()
        Me.LabelFraDato = New System.Windows.Forms.Label()
        Me.ButtonReset = New System.Windows.Forms.Button()
        Me.ButtonUpdate = New System.Windows.Forms.Button()
        Me.ButtonFind = New System.Windows.Forms.Button()
        Me.ContextMenuSøg = New System.Windows.Forms.ContextMenu()
        Me.MenuItemSøgEksakt = New System.Windows.Forms.MenuItem()
        Me.TextBoxFind = New System.Windows.Forms.TextBox()
        Me.LabelFind = New System.Windows.Forms.Label()
        Me.ComboBoxFelt = New System.Windows.Forms.ComboBox()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.TextBoxAfMax = New System.Windows.Forms.TextBox()
        Me.LabelAutomater = New System.Windows.Forms.Label()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBoxPostPayment.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTid.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxPostPayment
        '
        Me.GroupBoxPostPayment.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxPostPayment.Controls.Add(Me.ProgressBar1)
        Me.GroupBoxPostPayment.Controls.Add(Me.lwPostPayment)
        Me.GroupBoxPostPayment.Controls.Add(Me.Splitter1)
        Me.GroupBoxPostPayment.Controls.Add(Me.UserControlCheckedListBoxAutomater1)
        Me.GroupBoxPostPayment.Controls.Add(Me.PanelBottom)
        Me.GroupBoxPostPayment.Controls.Add(Me.PanelTop)
        Me.GroupBoxPostPayment.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxPostPayment.Name = "GroupBoxPostPayment"
        Me.GroupBoxPostPayment.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxPostPayment.TabIndex = 31
        Me.GroupBoxPostPayment.TabStop = False
        Me.GroupBoxPostPayment.Tag = "Bagudbetaling oversigt"
        Me.GroupBoxPostPayment.Text = "Bagudbetaling oversigt"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar1.Location = New System.Drawing.Point(156, 40)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(551, 10)
        Me.ProgressBar1.Step = 0
        Me.ProgressBar1.TabIndex = 40
        Me.ProgressBar1.Visible = False
        '
        'lwPostPayment
        '
        Me.lwPostPayment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lwPostPayment.HideSelection = False
        Me.lwPostPayment.Location = New System.Drawing.Point(156, 40)
        Me.lwPostPayment.Name = "lwPostPayment"
        Me.lwPostPayment.Size = New System.Drawing.Size(551, 252)
        Me.lwPostPayment.TabIndex = 70
        Me.lwPostPayment.UseCompatibleStateImageBehavior = False
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(153, 40)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 252)
        Me.Splitter1.TabIndex = 69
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
        Me.UserControlCheckedListBoxAutomater1.Size = New System.Drawing.Size(150, 252)
        Me.UserControlCheckedListBoxAutomater1.TabIndex = 68
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.PanelTid)
        Me.PanelBottom.Controls.Add(Me.LabelFelt)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerTilDato)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerFraDato)
        Me.PanelBottom.Controls.Add(Me.LabelTilDato)
        Me.PanelBottom.Controls.Add(Me.LabelFraDato)
        Me.PanelBottom.Controls.Add(Me.ButtonReset)
        Me.PanelBottom.Controls.Add(Me.ButtonUpdate)
        Me.PanelBottom.Controls.Add(Me.ButtonFind)
        Me.PanelBottom.Controls.Add(Me.TextBoxFind)
        Me.PanelBottom.Controls.Add(Me.LabelFind)
        Me.PanelBottom.Controls.Add(Me.ComboBoxFelt)
        Me.PanelBottom.Controls.Add(Me.ButtonOK)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(3, 292)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(704, 70)
        Me.PanelBottom.TabIndex = 64
        '
        'PanelTid
        '
        Me.PanelTid.Controls.Add(Me.TextBoxTidMax)
        Me.PanelTid.Controls.Add(Me.TextBoxTidMin)
        Me.PanelTid.Controls.Add(Me.Label1)
        Me.PanelTid.Location = New System.Drawing.Point(280, 10)
        Me.PanelTid.Name = "PanelTid"
        Me.PanelTid.Size = New System.Drawing.Size(131, 21)
        Me.PanelTid.TabIndex = 63
        Me.PanelTid.Visible = False
        '
        'TextBoxTidMax
        '
        Me.TextBoxTidMax.Location = New System.Drawing.Point(70, 0)
        Me.TextBoxTidMax.Name = "TextBoxTidMax"
        Me.TextBoxTidMax.Size = New System.Drawing.Size(61, 21)
        Me.TextBoxTidMax.TabIndex = 2
        '
        'TextBoxTidMin
        '
        Me.TextBoxTidMin.Location = New System.Drawing.Point(0, 0)
        Me.TextBoxTidMin.Name = "TextBoxTidMin"
        Me.TextBoxTidMin.Size = New System.Drawing.Size(61, 21)
        Me.TextBoxTidMin.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(61, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(9, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "-"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelFelt
        '
        Me.LabelFelt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFelt.Location = New System.Drawing.Point(10, 10)
        Me.LabelFelt.Name = "LabelFelt"
        Me.LabelFelt.Size = New System.Drawing.Size(60, 23)
        Me.LabelFelt.TabIndex = 4
        Me.LabelFelt.Text = "Søge felt"
        Me.LabelFelt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateTimePickerTilDato
        '
        Me.DateTimePickerTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerTilDato.Location = New System.Drawing.Point(280, 40)
        Me.DateTimePickerTilDato.Name = "DateTimePickerTilDato"
        Me.DateTimePickerTilDato.Size = New System.Drawing.Size(170, 21)
        Me.DateTimePickerTilDato.TabIndex = 48
        '
        'DateTimePickerFraDato
        '
        Me.DateTimePickerFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerFraDato.Location = New System.Drawing.Point(70, 40)
        Me.DateTimePickerFraDato.Name = "DateTimePickerFraDato"
        Me.DateTimePickerFraDato.Size = New System.Drawing.Size(170, 21)
        Me.DateTimePickerFraDato.TabIndex = 47
        '
        'LabelTilDato
        '
        Me.LabelTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTilDato.Location = New System.Drawing.Point(250, 40)
        Me.LabelTilDato.Name = "LabelTilDato"
        Me.LabelTilDato.Size = New System.Drawing.Size(30, 23)
        Me.LabelTilDato.TabIndex = 46
        Me.LabelTilDato.Text = "Til"
        Me.LabelTilDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelFraDato
        '
        Me.LabelFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFraDato.Location = New System.Drawing.Point(10, 40)
        Me.LabelFraDato.Name = "LabelFraDato"
        Me.LabelFraDato.Size = New System.Drawing.Size(60, 23)
        Me.LabelFraDato.TabIndex = 45
        Me.LabelFraDato.Text = "Fra"
        Me.LabelFraDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonReset
        '
        Me.ButtonReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonReset.Location = New System.Drawing.Point(510, 10)
        Me.ButtonReset.Name = "ButtonReset"
        Me.ButtonReset.Size = New System.Drawing.Size(80, 23)
        Me.ButtonReset.TabIndex = 36
        Me.ButtonReset.Text = "Reset"
        '
        'ButtonUpdate
        '
        Me.ButtonUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonUpdate.Location = New System.Drawing.Point(530, 40)
        Me.ButtonUpdate.Name = "ButtonUpdate"
        Me.ButtonUpdate.Size = New System.Drawing.Size(80, 23)
        Me.ButtonUpdate.TabIndex = 34
        Me.ButtonUpdate.Tag = ""
        Me.ButtonUpdate.Text = "Opdater"
        '
        'ButtonFind
        '
        Me.ButtonFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonFind.ContextMenu = Me.ContextMenuSøg
        Me.ButtonFind.Location = New System.Drawing.Point(420, 10)
        Me.ButtonFind.Name = "ButtonFind"
        Me.ButtonFind.Size = New System.Drawing.Size(80, 23)
        Me.ButtonFind.TabIndex = 33
        Me.ButtonFind.Tag = ""
        Me.ButtonFind.Text = "Søg"
        '
        'ContextMenuSøg
        '
        Me.ContextMenuSøg.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSøgEksakt})
        '
        'MenuItemSøgEksakt
        '
        Me.MenuItemSøgEksakt.Index = 0
        Me.MenuItemSøgEksakt.RadioCheck = True
        Me.MenuItemSøgEksakt.Shortcut = System.Windows.Forms.Shortcut.CtrlE
        Me.MenuItemSøgEksakt.Text = "Søg eksakt"
        '
        'TextBoxFind
        '
        Me.TextBoxFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFind.Location = New System.Drawing.Point(280, 10)
        Me.TextBoxFind.Name = "TextBoxFind"
        Me.TextBoxFind.Size = New System.Drawing.Size(130, 21)
        Me.TextBoxFind.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TextBoxFind, "Du kan bruge jokertegn (? og *) i søgning")
        '
        'LabelFind
        '
        Me.LabelFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFind.Location = New System.Drawing.Point(250, 10)
        Me.LabelFind.Name = "LabelFind"
        Me.LabelFind.Size = New System.Drawing.Size(30, 23)
        Me.LabelFind.TabIndex = 32
        Me.LabelFind.Text = "Find"
        Me.LabelFind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxFelt
        '
        Me.ComboBoxFelt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxFelt.Items.AddRange(New Object() {"Automat", "Billet", "Indcheckningstid", "Udcheckningstid", "Status", "Kortnavn", "Kortnr", "Kr.", "Tid"})
        Me.ComboBoxFelt.Location = New System.Drawing.Point(70, 10)
        Me.ComboBoxFelt.Name = "ComboBoxFelt"
        Me.ComboBoxFelt.Size = New System.Drawing.Size(170, 21)
        Me.ComboBoxFelt.TabIndex = 31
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
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.TextBoxAfMax)
        Me.PanelTop.Controls.Add(Me.LabelAutomater)
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 17)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(704, 23)
        Me.PanelTop.TabIndex = 63
        '
        'TextBoxAfMax
        '
        Me.TextBoxAfMax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxAfMax.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxAfMax.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxAfMax.Location = New System.Drawing.Point(340, 5)
        Me.TextBoxAfMax.Name = "TextBoxAfMax"
        Me.TextBoxAfMax.ReadOnly = True
        Me.TextBoxAfMax.Size = New System.Drawing.Size(140, 14)
        Me.TextBoxAfMax.TabIndex = 41
        Me.TextBoxAfMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxAfMax.Visible = False
        '
        'LabelAutomater
        '
        Me.LabelAutomater.Location = New System.Drawing.Point(10, 5)
        Me.LabelAutomater.Name = "LabelAutomater"
        Me.LabelAutomater.Size = New System.Drawing.Size(160, 14)
        Me.LabelAutomater.TabIndex = 65
        Me.LabelAutomater.Tag = "Automater"
        Me.LabelAutomater.Text = "Automater"
        Me.LabelAutomater.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.LabelCount.Size = New System.Drawing.Size(100, 14)
        Me.LabelCount.TabIndex = 61
        Me.LabelCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'UserControlPostPayment
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxPostPayment)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlPostPayment"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxPostPayment.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        Me.PanelTid.ResumeLayout(False)
        Me.PanelTid.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        Me.PanelTop.PerformLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
