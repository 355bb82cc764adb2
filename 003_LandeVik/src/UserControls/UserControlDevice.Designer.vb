Imports System.Windows.Forms

Namespace UserControls
Partial Class UserControlDevice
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

    Friend WithEvents GroupBoxDevice As GroupBox
    Friend WithEvents TextBoxID As TextBox
    Friend WithEvents LabelID As Label
    Friend WithEvents PictureBoxClose As PictureBox
    Friend WithEvents TextBoxPingTid As TextBox
    Friend WithEvents LabelPingTid As Label
    Friend WithEvents TextBoxUpdateTimeStamp As TextBox
    Friend WithEvents LabelUpdateTimeStamp As Label
    Friend WithEvents TextBoxCreateDate As TextBox
    Friend WithEvents LabelCreateDate As Label
    Friend WithEvents TextBoxLastOnline As TextBox
    Friend WithEvents LabelLastOnline As Label
    Friend WithEvents TextBoxLastKnownIP As TextBox
    Friend WithEvents LabelLastKnownIP As Label
    Friend WithEvents TextBoxClientHash As TextBox
    Friend WithEvents LabelClientHash As Label
    Friend WithEvents ButtonRestart As Button
    Friend WithEvents TextBoxType As TextBox
    Friend WithEvents LabelType As Label
    Friend WithEvents TextBoxGroup_ID As TextBox
    Friend WithEvents LabelGroup_ID As Label
    Friend WithEvents UserControlCheckedListBoxAutomater1 As UserControlCheckedListBoxAutomater
    Friend WithEvents Splitter1 As Splitter
    Friend WithEvents PanelRight As Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlDevice))
        Me.GroupBoxDevice = New System.Windows.Forms.GroupBox()
        Me.PanelRight = New System.Windows.Forms.Panel()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.LabelPingTid = New System.Windows.Forms.Label()
        Me.TextBoxID = New System.Windows.Forms.TextBox()
        Me.LabelID = New System.Windows.Forms.Label()
        Me.TextBoxType = New System.Windows.Forms.TextBox()
        Me.LabelType = New System.Windows.Forms.Label()
        Me.TextBoxGroup_ID = New System.Windows.Forms.TextBox()
        Me.LabelGroup_ID = New System.Windows.Forms.Label()
        Me.ButtonRestart = New System.Windows.Forms.Button()
        Me.TextBoxClientHash = New System.Windows.Forms.TextBox()
        Me.LabelClientHash = New System.Windows.Forms.Label()
        Me.TextBoxLastKnownIP = New System.Windows.Forms.TextBox()
        Me.LabelLastKnownIP = New System.Windows.Forms.Label()
        Me.TextBoxLastOnline = New System.Windows.Forms.TextBox()
        Me.LabelLastOnline = New System.Windows.Forms.Label()
        Me.TextBoxUpdateTimeStamp = New System.Windows.Forms.TextBox()
        Me.LabelUpdateTimeStamp = New System.Windows.Forms.Label()
        Me.TextBoxCreateDate = New System.Windows.Forms.TextBox()
        Me.LabelCreateDate = New System.Windows.Forms.Label()
        Me.TextBoxPingTid = New System.Windows.Forms.TextBox()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.UserControlCheckedListBoxAutomater1 = New UserControlCheckedListBoxAutomater()
        Me.GroupBoxDevice.SuspendLayout()
        Me.PanelRight.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxDevice
        '
        Me.GroupBoxDevice.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxDevice.Controls.Add(Me.PanelRight)
        Me.GroupBoxDevice.Controls.Add(Me.Splitter1)
        Me.GroupBoxDevice.Controls.Add(Me.UserControlCheckedListBoxAutomater1)
        Me.GroupBoxDevice.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxDevice.Name = "GroupBoxDevice"
        Me.GroupBoxDevice.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxDevice.TabIndex = 31
        Me.GroupBoxDevice.TabStop = False
        Me.GroupBoxDevice.Text = "Automat"
        '
        'PanelRight
        '
        Me.PanelRight.Controls.Add(Me.PictureBoxClose)
        Me.PanelRight.Controls.Add(Me.LabelPingTid)
        Me.PanelRight.Controls.Add(Me.TextBoxID)
        Me.PanelRight.Controls.Add(Me.LabelID)
        Me.PanelRight.Controls.Add(Me.TextBoxType)
        Me.PanelRight.Controls.Add(Me.LabelType)
        Me.PanelRight.Controls.Add(Me.TextBoxGroup_ID)
        Me.PanelRight.Controls.Add(Me.LabelGroup_ID)
        Me.PanelRight.Controls.Add(Me.ButtonRestart)
        Me.PanelRight.Controls.Add(Me.TextBoxClientHash)
        Me.PanelRight.Controls.Add(Me.LabelClientHash)
        Me.PanelRight.Controls.Add(Me.TextBoxLastKnownIP)
        Me.PanelRight.Controls.Add(Me.LabelLastKnownIP)
        Me.PanelRight.Controls.Add(Me.TextBoxLastOnline)
        Me.PanelRight.Controls.Add(Me.LabelLastOnline)
        Me.PanelRight.Controls.Add(Me.TextBoxUpdateTimeStamp)
        Me.PanelRight.Controls.Add(Me.LabelUpdateTimeStamp)
        Me.PanelRight.Controls.Add(Me.TextBoxCreateDate)
        Me.PanelRight.Controls.Add(Me.LabelCreateDate)
        Me.PanelRight.Controls.Add(Me.TextBoxPingTid)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRight.Location = New System.Drawing.Point(156, 17)
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.Size = New System.Drawing.Size(551, 345)
        Me.PanelRight.TabIndex = 70
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxClose.Image = CType(resources.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(530, 0)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxClose.TabIndex = 29
        Me.PictureBoxClose.TabStop = False
        '
        'LabelPingTid
        '
        Me.LabelPingTid.Location = New System.Drawing.Point(10, 190)
        Me.LabelPingTid.Name = "LabelPingTid"
        Me.LabelPingTid.Size = New System.Drawing.Size(100, 23)
        Me.LabelPingTid.TabIndex = 31
        Me.LabelPingTid.Text = "PingTid"
        Me.LabelPingTid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxID
        '
        Me.TextBoxID.Location = New System.Drawing.Point(110, 10)
        Me.TextBoxID.Name = "TextBoxID"
        Me.TextBoxID.ReadOnly = True
        Me.TextBoxID.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxID.TabIndex = 0
        '
        'LabelID
        '
        Me.LabelID.Location = New System.Drawing.Point(10, 10)
        Me.LabelID.Name = "LabelID"
        Me.LabelID.Size = New System.Drawing.Size(100, 23)
        Me.LabelID.TabIndex = 4
        Me.LabelID.Text = "ID"
        Me.LabelID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxType
        '
        Me.TextBoxType.Location = New System.Drawing.Point(110, 160)
        Me.TextBoxType.Name = "TextBoxType"
        Me.TextBoxType.ReadOnly = True
        Me.TextBoxType.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxType.TabIndex = 61
        '
        'LabelType
        '
        Me.LabelType.Location = New System.Drawing.Point(10, 160)
        Me.LabelType.Name = "LabelType"
        Me.LabelType.Size = New System.Drawing.Size(100, 23)
        Me.LabelType.TabIndex = 62
        Me.LabelType.Text = "Type"
        Me.LabelType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxGroup_ID
        '
        Me.TextBoxGroup_ID.Location = New System.Drawing.Point(110, 130)
        Me.TextBoxGroup_ID.Name = "TextBoxGroup_ID"
        Me.TextBoxGroup_ID.ReadOnly = True
        Me.TextBoxGroup_ID.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxGroup_ID.TabIndex = 59
        '
        'LabelGroup_ID
        '
        Me.LabelGroup_ID.Location = New System.Drawing.Point(10, 130)
        Me.LabelGroup_ID.Name = "LabelGroup_ID"
        Me.LabelGroup_ID.Size = New System.Drawing.Size(100, 23)
        Me.LabelGroup_ID.TabIndex = 60
        Me.LabelGroup_ID.Text = "Gruppe ID"
        Me.LabelGroup_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonRestart
        '
        Me.ButtonRestart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRestart.Location = New System.Drawing.Point(450, 310)
        Me.ButtonRestart.Name = "ButtonRestart"
        Me.ButtonRestart.Size = New System.Drawing.Size(80, 23)
        Me.ButtonRestart.TabIndex = 58
        Me.ButtonRestart.Text = "Genstart"
        '
        'TextBoxClientHash
        '
        Me.TextBoxClientHash.Location = New System.Drawing.Point(110, 100)
        Me.TextBoxClientHash.Name = "TextBoxClientHash"
        Me.TextBoxClientHash.ReadOnly = True
        Me.TextBoxClientHash.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxClientHash.TabIndex = 56
        '
        'LabelClientHash
        '
        Me.LabelClientHash.Location = New System.Drawing.Point(10, 100)
        Me.LabelClientHash.Name = "LabelClientHash"
        Me.LabelClientHash.Size = New System.Drawing.Size(100, 23)
        Me.LabelClientHash.TabIndex = 57
        Me.LabelClientHash.Text = "Hash kode"
        Me.LabelClientHash.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxLastKnownIP
        '
        Me.TextBoxLastKnownIP.Location = New System.Drawing.Point(110, 70)
        Me.TextBoxLastKnownIP.Name = "TextBoxLastKnownIP"
        Me.TextBoxLastKnownIP.ReadOnly = True
        Me.TextBoxLastKnownIP.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxLastKnownIP.TabIndex = 54
        '
        'LabelLastKnownIP
        '
        Me.LabelLastKnownIP.Location = New System.Drawing.Point(10, 70)
        Me.LabelLastKnownIP.Name = "LabelLastKnownIP"
        Me.LabelLastKnownIP.Size = New System.Drawing.Size(100, 23)
        Me.LabelLastKnownIP.TabIndex = 55
        Me.LabelLastKnownIP.Text = "Sidst kendte IP"
        Me.LabelLastKnownIP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxLastOnline
        '
        Me.TextBoxLastOnline.Location = New System.Drawing.Point(110, 40)
        Me.TextBoxLastOnline.Name = "TextBoxLastOnline"
        Me.TextBoxLastOnline.ReadOnly = True
        Me.TextBoxLastOnline.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxLastOnline.TabIndex = 52
        '
        'LabelLastOnline
        '
        Me.LabelLastOnline.Location = New System.Drawing.Point(10, 40)
        Me.LabelLastOnline.Name = "LabelLastOnline"
        Me.LabelLastOnline.Size = New System.Drawing.Size(100, 23)
        Me.LabelLastOnline.TabIndex = 53
        Me.LabelLastOnline.Text = "Last online"
        Me.LabelLastOnline.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxUpdateTimeStamp
        '
        Me.TextBoxUpdateTimeStamp.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxUpdateTimeStamp.Location = New System.Drawing.Point(110, 220)
        Me.TextBoxUpdateTimeStamp.Name = "TextBoxUpdateTimeStamp"
        Me.TextBoxUpdateTimeStamp.ReadOnly = True
        Me.TextBoxUpdateTimeStamp.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxUpdateTimeStamp.TabIndex = 50
        Me.TextBoxUpdateTimeStamp.TabStop = False
        '
        'LabelUpdateTimeStamp
        '
        Me.LabelUpdateTimeStamp.Location = New System.Drawing.Point(10, 220)
        Me.LabelUpdateTimeStamp.Name = "LabelUpdateTimeStamp"
        Me.LabelUpdateTimeStamp.Size = New System.Drawing.Size(100, 23)
        Me.LabelUpdateTimeStamp.TabIndex = 51
        Me.LabelUpdateTimeStamp.Text = "Opdateret"
        Me.LabelUpdateTimeStamp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxCreateDate
        '
        Me.TextBoxCreateDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxCreateDate.Location = New System.Drawing.Point(110, 250)
        Me.TextBoxCreateDate.Name = "TextBoxCreateDate"
        Me.TextBoxCreateDate.ReadOnly = True
        Me.TextBoxCreateDate.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxCreateDate.TabIndex = 48
        Me.TextBoxCreateDate.TabStop = False
        '
        'LabelCreateDate
        '
        Me.LabelCreateDate.Location = New System.Drawing.Point(10, 250)
        Me.LabelCreateDate.Name = "LabelCreateDate"
        Me.LabelCreateDate.Size = New System.Drawing.Size(100, 23)
        Me.LabelCreateDate.TabIndex = 49
        Me.LabelCreateDate.Text = "Oprettet"
        Me.LabelCreateDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxPingTid
        '
        Me.TextBoxPingTid.Location = New System.Drawing.Point(110, 190)
        Me.TextBoxPingTid.Name = "TextBoxPingTid"
        Me.TextBoxPingTid.ReadOnly = True
        Me.TextBoxPingTid.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxPingTid.TabIndex = 30
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(153, 17)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 345)
        Me.Splitter1.TabIndex = 69
        Me.Splitter1.TabStop = False
        '
        'UserControlCheckedListBoxAutomater1
        '
        Me.UserControlCheckedListBoxAutomater1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserControlCheckedListBoxAutomater1.Location = New System.Drawing.Point(3, 17)
        Me.UserControlCheckedListBoxAutomater1.Name = "UserControlCheckedListBoxAutomater1"
        Me.UserControlCheckedListBoxAutomater1.OnlyOneSelection = True
        Me.UserControlCheckedListBoxAutomater1.Size = New System.Drawing.Size(150, 345)
        Me.UserControlCheckedListBoxAutomater1.TabIndex = 68
        '
        'UserControlDevice
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxDevice)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlDevice"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxDevice.ResumeLayout(False)
        Me.PanelRight.ResumeLayout(False)
        Me.PanelRight.PerformLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
