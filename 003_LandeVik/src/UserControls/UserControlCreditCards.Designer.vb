Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlCreditCards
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

    Friend WithEvents GroupBoxNoneTransAction As System.Windows.Forms.GroupBox
    Friend WithEvents LabelAmountTotal As System.Windows.Forms.Label
    Friend WithEvents TextBoxAmountTotal As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePickerTilDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerFraDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelTilDato As System.Windows.Forms.Label
    Friend WithEvents LabelFraDato As System.Windows.Forms.Label
    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents ComboBoxCardFirm As System.Windows.Forms.ComboBox
    Friend WithEvents LabelCardFirm As System.Windows.Forms.Label
    Friend WithEvents ContextMenuListView As ContextMenu
    Friend WithEvents MenuItemGemListView As MenuItem
    Friend WithEvents MenuItemUdskrivListView As MenuItem
    Friend WithEvents MenuItemIndstillingerUdskrift As MenuItem
    Friend WithEvents MenuItem2 As MenuItem
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ListBoxNoneTransAction As System.Windows.Forms.ListBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents TextBoxFileNr As System.Windows.Forms.TextBox
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents lblDblChk As System.Windows.Forms.Label
    Friend WithEvents LabelFileNr As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlCreditCards))
        Me.GroupBoxNoneTransAction = New System.Windows.Forms.GroupBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ListBoxNoneTransAction = New System.Windows.Forms.ListBox()
        Me.ContextMenuListView = New System.Windows.Forms.ContextMenu()
        Me.MenuItemGemListView = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItemUdskrivListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemIndstillingerUdskrift = New System.Windows.Forms.MenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DateTimePickerFraDato = New System.Windows.Forms.DateTimePicker()
        Me.LabelTilDato = New System.Windows.Forms.Label()
        Me.LabelFraDato = New System.Windows.Forms.Label()
        Me.LabelAmountTotal = New System.Windows.Forms.Label()
        Me.TextBoxAmountTotal = New System.Windows.Forms.TextBox()
        Me.ButtonUpdate = New System.Windows.Forms.Button()
        Me.DateTimePickerTilDato = New System.Windows.Forms.DateTimePicker()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.LabelFileNr = New System.Windows.Forms.Label()
        Me.TextBoxFileNr = New System.Windows.Forms.TextBox()
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.LabelCardFirm = New System.Windows.Forms.Label()
        Me.ComboBoxCardFirm = New System.Windows.Forms.ComboBox()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.lblDblChk = New System.Windows.Forms.Label()
        Me.GroupBoxNoneTransAction.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxNoneTransAction
        '
        Me.GroupBoxNoneTransAction.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxNoneTransAction.Controls.Add(Me.lblDblChk)
        Me.GroupBoxNoneTransAction.Controls.Add(Me.ProgressBar1)
        Me.GroupBoxNoneTransAction.Controls.Add(Me.ListBoxNoneTransAction)
        Me.GroupBoxNoneTransAction.Controls.Add(Me.Panel1)
        Me.GroupBoxNoneTransAction.Controls.Add(Me.PanelTop)
        Me.GroupBoxNoneTransAction.Controls.Add(Me.WebBrowser1)
        Me.GroupBoxNoneTransAction.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxNoneTransAction.Name = "GroupBoxNoneTransAction"
        Me.GroupBoxNoneTransAction.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxNoneTransAction.TabIndex = 37
        Me.GroupBoxNoneTransAction.TabStop = False
        Me.GroupBoxNoneTransAction.Tag = "Afregning benzinkort"
        Me.GroupBoxNoneTransAction.Text = "Afregning benzinkort"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 47)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(704, 10)
        Me.ProgressBar1.TabIndex = 67
        Me.ProgressBar1.Visible = False
        '
        'ListBoxNoneTransAction
        '
        Me.ListBoxNoneTransAction.ContextMenu = Me.ContextMenuListView
        Me.ListBoxNoneTransAction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxNoneTransAction.HorizontalScrollbar = True
        Me.ListBoxNoneTransAction.Location = New System.Drawing.Point(3, 47)
        Me.ListBoxNoneTransAction.Name = "ListBoxNoneTransAction"
        Me.ListBoxNoneTransAction.Size = New System.Drawing.Size(704, 275)
        Me.ListBoxNoneTransAction.TabIndex = 66
        '
        'ContextMenuListView
        '
        Me.ContextMenuListView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemGemListView, Me.MenuItem2, Me.MenuItemUdskrivListView, Me.MenuItemIndstillingerUdskrift})
        '
        'MenuItemGemListView
        '
        Me.MenuItemGemListView.Index = 0
        Me.MenuItemGemListView.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.MenuItemGemListView.Text = "Gem"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'MenuItemUdskrivListView
        '
        Me.MenuItemUdskrivListView.Index = 2
        Me.MenuItemUdskrivListView.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.MenuItemUdskrivListView.Text = "Udskriv"
        '
        'MenuItemIndstillingerUdskrift
        '
        Me.MenuItemIndstillingerUdskrift.Index = 3
        Me.MenuItemIndstillingerUdskrift.Text = "Indstillinger udskrift"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DateTimePickerFraDato)
        Me.Panel1.Controls.Add(Me.LabelTilDato)
        Me.Panel1.Controls.Add(Me.LabelFraDato)
        Me.Panel1.Controls.Add(Me.LabelAmountTotal)
        Me.Panel1.Controls.Add(Me.TextBoxAmountTotal)
        Me.Panel1.Controls.Add(Me.ButtonUpdate)
        Me.Panel1.Controls.Add(Me.DateTimePickerTilDato)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(3, 322)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(704, 40)
        Me.Panel1.TabIndex = 65
        '
        'DateTimePickerFraDato
        '
        Me.DateTimePickerFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerFraDato.Location = New System.Drawing.Point(40, 10)
        Me.DateTimePickerFraDato.Name = "DateTimePickerFraDato"
        Me.DateTimePickerFraDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerFraDato.TabIndex = 43
        '
        'LabelTilDato
        '
        Me.LabelTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTilDato.Location = New System.Drawing.Point(230, 10)
        Me.LabelTilDato.Name = "LabelTilDato"
        Me.LabelTilDato.Size = New System.Drawing.Size(25, 23)
        Me.LabelTilDato.TabIndex = 41
        Me.LabelTilDato.Text = "Til"
        Me.LabelTilDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelFraDato
        '
        Me.LabelFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFraDato.Location = New System.Drawing.Point(10, 10)
        Me.LabelFraDato.Name = "LabelFraDato"
        Me.LabelFraDato.Size = New System.Drawing.Size(25, 23)
        Me.LabelFraDato.TabIndex = 37
        Me.LabelFraDato.Text = "Fra"
        Me.LabelFraDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelAmountTotal
        '
        Me.LabelAmountTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelAmountTotal.Location = New System.Drawing.Point(470, 10)
        Me.LabelAmountTotal.Name = "LabelAmountTotal"
        Me.LabelAmountTotal.Size = New System.Drawing.Size(45, 23)
        Me.LabelAmountTotal.TabIndex = 51
        Me.LabelAmountTotal.Text = "Ialt kr."
        Me.LabelAmountTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxAmountTotal
        '
        Me.TextBoxAmountTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxAmountTotal.Location = New System.Drawing.Point(520, 10)
        Me.TextBoxAmountTotal.Name = "TextBoxAmountTotal"
        Me.TextBoxAmountTotal.Size = New System.Drawing.Size(80, 21)
        Me.TextBoxAmountTotal.TabIndex = 50
        Me.TextBoxAmountTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        'DateTimePickerTilDato
        '
        Me.DateTimePickerTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerTilDato.Location = New System.Drawing.Point(260, 10)
        Me.DateTimePickerTilDato.Name = "DateTimePickerTilDato"
        Me.DateTimePickerTilDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerTilDato.TabIndex = 44
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.LabelFileNr)
        Me.PanelTop.Controls.Add(Me.TextBoxFileNr)
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Controls.Add(Me.LabelCardFirm)
        Me.PanelTop.Controls.Add(Me.ComboBoxCardFirm)
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Controls.Add(Me.ButtonCancel)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 17)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(704, 30)
        Me.PanelTop.TabIndex = 64
        '
        'LabelFileNr
        '
        Me.LabelFileNr.Location = New System.Drawing.Point(250, 5)
        Me.LabelFileNr.Name = "LabelFileNr"
        Me.LabelFileNr.Size = New System.Drawing.Size(70, 23)
        Me.LabelFileNr.TabIndex = 64
        Me.LabelFileNr.Text = "Filnummer"
        Me.LabelFileNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxFileNr
        '
        Me.TextBoxFileNr.Location = New System.Drawing.Point(320, 5)
        Me.TextBoxFileNr.Name = "TextBoxFileNr"
        Me.TextBoxFileNr.ReadOnly = True
        Me.TextBoxFileNr.Size = New System.Drawing.Size(70, 21)
        Me.TextBoxFileNr.TabIndex = 63
        '
        'LabelCount
        '
        Me.LabelCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCount.Location = New System.Drawing.Point(580, 5)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(100, 20)
        Me.LabelCount.TabIndex = 62
        Me.LabelCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'LabelCardFirm
        '
        Me.LabelCardFirm.Location = New System.Drawing.Point(10, 5)
        Me.LabelCardFirm.Name = "LabelCardFirm"
        Me.LabelCardFirm.Size = New System.Drawing.Size(70, 23)
        Me.LabelCardFirm.TabIndex = 55
        Me.LabelCardFirm.Text = "Selskab"
        Me.LabelCardFirm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxCardFirm
        '
        Me.ComboBoxCardFirm.Location = New System.Drawing.Point(100, 5)
        Me.ComboBoxCardFirm.Name = "ComboBoxCardFirm"
        Me.ComboBoxCardFirm.Size = New System.Drawing.Size(120, 21)
        Me.ComboBoxCardFirm.TabIndex = 54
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
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.Location = New System.Drawing.Point(400, 5)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 23)
        Me.ButtonCancel.TabIndex = 52
        Me.ButtonCancel.Tag = ""
        Me.ButtonCancel.Text = "Fortryd"
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AllowWebBrowserDrop = False
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(3, 17)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(704, 345)
        Me.WebBrowser1.TabIndex = 68
        Me.WebBrowser1.Visible = False
        '
        'lblDblChk
        '
        Me.lblDblChk.BackColor = System.Drawing.Color.Gray
        Me.lblDblChk.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDblChk.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDblChk.Location = New System.Drawing.Point(77, 106)
        Me.lblDblChk.Name = "lblDblChk"
        Me.lblDblChk.Size = New System.Drawing.Size(232, 103)
        Me.lblDblChk.TabIndex = 69
        Me.lblDblChk.Text = "Kontroller for dobbelt betalinger" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Vent....." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblDblChk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDblChk.Visible = False
        '
        'UserControlCreditCards
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxNoneTransAction)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlCreditCards"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxNoneTransAction.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        Me.PanelTop.PerformLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
