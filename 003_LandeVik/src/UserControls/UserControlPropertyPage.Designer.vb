Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlPropertyPage
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ButtonBemaerkninger As System.Windows.Forms.Button
    Friend WithEvents ButtonOverfoerselsregler As System.Windows.Forms.Button
    Friend WithEvents ButtonStamdata As System.Windows.Forms.Button
    Friend WithEvents GroupBoxPropertypage As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxStamdata As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxBemaerkninger As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonStamdataSave As System.Windows.Forms.Button
    Friend WithEvents LabelItemType As System.Windows.Forms.Label
    Friend WithEvents LabelID As System.Windows.Forms.Label
    Friend WithEvents LabelShortName As System.Windows.Forms.Label
    Friend WithEvents LabelImagePath As System.Windows.Forms.Label
    Friend WithEvents LabelIconPath As System.Windows.Forms.Label
    Friend WithEvents LabelImageCordXY As System.Windows.Forms.Label
    Friend WithEvents LabelDevice_ID As System.Windows.Forms.Label
    Friend WithEvents TextBoxBemaerkningCreateDate As System.Windows.Forms.TextBox
    Friend WithEvents LabelBemaerkningCreateDate As System.Windows.Forms.Label
    Friend WithEvents TextBoxBemaerkninger As System.Windows.Forms.TextBox
    Friend WithEvents ButtonBemaerkningerSave As System.Windows.Forms.Button
    Friend WithEvents TextBoxID As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxImagePath As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxImageCordX As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxShortName As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDevice_ID As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxItemType As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxImageCordY As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxIconPath As System.Windows.Forms.TextBox
    Friend WithEvents ButtonImagePath As System.Windows.Forms.Button
    Friend WithEvents ButtonChangeIconBilled As System.Windows.Forms.Button
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonDeleteImagePath As System.Windows.Forms.Button
    Friend WithEvents ButtonDeleteIconBilled As System.Windows.Forms.Button
    Friend WithEvents CheckBoxActive As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlPropertyPage))
        Me.GroupBoxPropertypage = New System.Windows.Forms.GroupBox()
        Me.GroupBoxBemaerkninger = New System.Windows.Forms.GroupBox()
        Me.TextBoxBemaerkningCreateDate = New System.Windows.Forms.TextBox()
        Me.LabelBemaerkningCreateDate = New System.Windows.Forms.Label()
        Me.TextBoxBemaerkninger = New System.Windows.Forms.TextBox()
        Me.ButtonBemaerkningerSave = New System.Windows.Forms.Button()
        Me.GroupBoxStamdata = New System.Windows.Forms.GroupBox()
        Me.CheckBoxActive = New System.Windows.Forms.CheckBox()
        Me.ButtonDeleteIconBilled = New System.Windows.Forms.Button()
        Me.ButtonDeleteImagePath = New System.Windows.Forms.Button()
        Me.ButtonStamdataSave = New System.Windows.Forms.Button()
        Me.TextBoxImagePath = New System.Windows.Forms.TextBox()
        Me.TextBoxImageCordX = New System.Windows.Forms.TextBox()
        Me.ButtonImagePath = New System.Windows.Forms.Button()
        Me.LabelItemType = New System.Windows.Forms.Label()
        Me.TextBoxShortName = New System.Windows.Forms.TextBox()
        Me.TextBoxDevice_ID = New System.Windows.Forms.TextBox()
        Me.TextBoxID = New System.Windows.Forms.TextBox()
        Me.TextBoxItemType = New System.Windows.Forms.TextBox()
        Me.ButtonChangeIconBilled = New System.Windows.Forms.Button()
        Me.LabelID = New System.Windows.Forms.Label()
        Me.LabelShortName = New System.Windows.Forms.Label()
        Me.LabelImagePath = New System.Windows.Forms.Label()
        Me.LabelIconPath = New System.Windows.Forms.Label()
        Me.LabelImageCordXY = New System.Windows.Forms.Label()
        Me.LabelDevice_ID = New System.Windows.Forms.Label()
        Me.TextBoxImageCordY = New System.Windows.Forms.TextBox()
        Me.TextBoxIconPath = New System.Windows.Forms.TextBox()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.ButtonBemaerkninger = New System.Windows.Forms.Button()
        Me.ButtonOverfoerselsregler = New System.Windows.Forms.Button()
        Me.ButtonStamdata = New System.Windows.Forms.Button()
        Me.GroupBoxPropertypage.SuspendLayout()
        Me.GroupBoxBemaerkninger.SuspendLayout()
        Me.GroupBoxStamdata.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxPropertypage
        '
        Me.GroupBoxPropertypage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxPropertypage.Controls.Add(Me.GroupBoxStamdata)
        Me.GroupBoxPropertypage.Controls.Add(Me.GroupBoxBemaerkninger)
        Me.GroupBoxPropertypage.Controls.Add(Me.PictureBoxClose)
        Me.GroupBoxPropertypage.Controls.Add(Me.ButtonBemaerkninger)
        Me.GroupBoxPropertypage.Controls.Add(Me.ButtonOverfoerselsregler)
        Me.GroupBoxPropertypage.Controls.Add(Me.ButtonStamdata)
        Me.GroupBoxPropertypage.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxPropertypage.Name = "GroupBoxPropertypage"
        Me.GroupBoxPropertypage.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxPropertypage.TabIndex = 33
        Me.GroupBoxPropertypage.TabStop = False
        Me.GroupBoxPropertypage.Text = "Egenskaber"
        '
        'GroupBoxBemaerkninger
        '
        Me.GroupBoxBemaerkninger.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxBemaerkninger.Controls.Add(Me.TextBoxBemaerkningCreateDate)
        Me.GroupBoxBemaerkninger.Controls.Add(Me.LabelBemaerkningCreateDate)
        Me.GroupBoxBemaerkninger.Controls.Add(Me.TextBoxBemaerkninger)
        Me.GroupBoxBemaerkninger.Controls.Add(Me.ButtonBemaerkningerSave)
        Me.GroupBoxBemaerkninger.Location = New System.Drawing.Point(10, 56)
        Me.GroupBoxBemaerkninger.Name = "GroupBoxBemaerkninger"
        Me.GroupBoxBemaerkninger.Size = New System.Drawing.Size(690, 294)
        Me.GroupBoxBemaerkninger.TabIndex = 32
        Me.GroupBoxBemaerkninger.TabStop = False
        Me.GroupBoxBemaerkninger.Text = "Bemærkninger"
        Me.GroupBoxBemaerkninger.Visible = False
        '
        'TextBoxBemaerkningCreateDate
        '
        Me.TextBoxBemaerkningCreateDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxBemaerkningCreateDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxBemaerkningCreateDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxBemaerkningCreateDate.Location = New System.Drawing.Point(130, 264)
        Me.TextBoxBemaerkningCreateDate.Name = "TextBoxBemaerkningCreateDate"
        Me.TextBoxBemaerkningCreateDate.ReadOnly = True
        Me.TextBoxBemaerkningCreateDate.Size = New System.Drawing.Size(200, 14)
        Me.TextBoxBemaerkningCreateDate.TabIndex = 5
        '
        'LabelBemaerkningCreateDate
        '
        Me.LabelBemaerkningCreateDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelBemaerkningCreateDate.Location = New System.Drawing.Point(10, 264)
        Me.LabelBemaerkningCreateDate.Name = "LabelBemaerkningCreateDate"
        Me.LabelBemaerkningCreateDate.Size = New System.Drawing.Size(100, 23)
        Me.LabelBemaerkningCreateDate.TabIndex = 4
        Me.LabelBemaerkningCreateDate.Text = "Oprettelsesdato"
        Me.LabelBemaerkningCreateDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxBemaerkninger
        '
        Me.TextBoxBemaerkninger.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxBemaerkninger.Location = New System.Drawing.Point(10, 36)
        Me.TextBoxBemaerkninger.Multiline = True
        Me.TextBoxBemaerkninger.Name = "TextBoxBemaerkninger"
        Me.TextBoxBemaerkninger.Size = New System.Drawing.Size(670, 216)
        Me.TextBoxBemaerkninger.TabIndex = 0
        '
        'ButtonBemaerkningerSave
        '
        Me.ButtonBemaerkningerSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonBemaerkningerSave.Location = New System.Drawing.Point(600, 264)
        Me.ButtonBemaerkningerSave.Name = "ButtonBemaerkningerSave"
        Me.ButtonBemaerkningerSave.Size = New System.Drawing.Size(80, 23)
        Me.ButtonBemaerkningerSave.TabIndex = 1
        Me.ButtonBemaerkningerSave.Text = "Gem"
        '
        'GroupBoxStamdata
        '
        Me.GroupBoxStamdata.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxStamdata.Controls.Add(Me.CheckBoxActive)
        Me.GroupBoxStamdata.Controls.Add(Me.ButtonDeleteIconBilled)
        Me.GroupBoxStamdata.Controls.Add(Me.ButtonDeleteImagePath)
        Me.GroupBoxStamdata.Controls.Add(Me.ButtonStamdataSave)
        Me.GroupBoxStamdata.Controls.Add(Me.TextBoxImagePath)
        Me.GroupBoxStamdata.Controls.Add(Me.TextBoxImageCordX)
        Me.GroupBoxStamdata.Controls.Add(Me.ButtonImagePath)
        Me.GroupBoxStamdata.Controls.Add(Me.LabelItemType)
        Me.GroupBoxStamdata.Controls.Add(Me.TextBoxShortName)
        Me.GroupBoxStamdata.Controls.Add(Me.TextBoxDevice_ID)
        Me.GroupBoxStamdata.Controls.Add(Me.TextBoxID)
        Me.GroupBoxStamdata.Controls.Add(Me.TextBoxItemType)
        Me.GroupBoxStamdata.Controls.Add(Me.ButtonChangeIconBilled)
        Me.GroupBoxStamdata.Controls.Add(Me.LabelID)
        Me.GroupBoxStamdata.Controls.Add(Me.LabelShortName)
        Me.GroupBoxStamdata.Controls.Add(Me.LabelImagePath)
        Me.GroupBoxStamdata.Controls.Add(Me.LabelIconPath)
        Me.GroupBoxStamdata.Controls.Add(Me.LabelImageCordXY)
        Me.GroupBoxStamdata.Controls.Add(Me.LabelDevice_ID)
        Me.GroupBoxStamdata.Controls.Add(Me.TextBoxImageCordY)
        Me.GroupBoxStamdata.Controls.Add(Me.TextBoxIconPath)
        Me.GroupBoxStamdata.Location = New System.Drawing.Point(10, 56)
        Me.GroupBoxStamdata.Name = "GroupBoxStamdata"
        Me.GroupBoxStamdata.Size = New System.Drawing.Size(690, 294)
        Me.GroupBoxStamdata.TabIndex = 26
        Me.GroupBoxStamdata.TabStop = False
        Me.GroupBoxStamdata.Text = "Stamdata"
        Me.GroupBoxStamdata.Visible = False
        '
        'CheckBoxActive
        '
        Me.CheckBoxActive.Location = New System.Drawing.Point(10, 240)
        Me.CheckBoxActive.Name = "CheckBoxActive"
        Me.CheckBoxActive.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxActive.TabIndex = 22
        Me.CheckBoxActive.Text = "Aktiv"
        '
        'ButtonDeleteIconBilled
        '
        Me.ButtonDeleteIconBilled.Location = New System.Drawing.Point(490, 120)
        Me.ButtonDeleteIconBilled.Name = "ButtonDeleteIconBilled"
        Me.ButtonDeleteIconBilled.Size = New System.Drawing.Size(40, 23)
        Me.ButtonDeleteIconBilled.TabIndex = 21
        Me.ButtonDeleteIconBilled.Text = "Slet"
        '
        'ButtonDeleteImagePath
        '
        Me.ButtonDeleteImagePath.Location = New System.Drawing.Point(490, 90)
        Me.ButtonDeleteImagePath.Name = "ButtonDeleteImagePath"
        Me.ButtonDeleteImagePath.Size = New System.Drawing.Size(40, 23)
        Me.ButtonDeleteImagePath.TabIndex = 20
        Me.ButtonDeleteImagePath.Text = "Slet"
        '
        'ButtonStamdataSave
        '
        Me.ButtonStamdataSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonStamdataSave.Location = New System.Drawing.Point(600, 257)
        Me.ButtonStamdataSave.Name = "ButtonStamdataSave"
        Me.ButtonStamdataSave.Size = New System.Drawing.Size(80, 23)
        Me.ButtonStamdataSave.TabIndex = 3
        Me.ButtonStamdataSave.Text = "Gem"
        '
        'TextBoxImagePath
        '
        Me.TextBoxImagePath.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxImagePath.Location = New System.Drawing.Point(140, 90)
        Me.TextBoxImagePath.Name = "TextBoxImagePath"
        Me.TextBoxImagePath.ReadOnly = True
        Me.TextBoxImagePath.Size = New System.Drawing.Size(300, 21)
        Me.TextBoxImagePath.TabIndex = 4
        Me.TextBoxImagePath.TabStop = False
        '
        'TextBoxImageCordX
        '
        Me.TextBoxImageCordX.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxImageCordX.Location = New System.Drawing.Point(140, 150)
        Me.TextBoxImageCordX.Name = "TextBoxImageCordX"
        Me.TextBoxImageCordX.ReadOnly = True
        Me.TextBoxImageCordX.Size = New System.Drawing.Size(60, 21)
        Me.TextBoxImageCordX.TabIndex = 3
        Me.TextBoxImageCordX.TabStop = False
        '
        'ButtonImagePath
        '
        Me.ButtonImagePath.Location = New System.Drawing.Point(450, 90)
        Me.ButtonImagePath.Name = "ButtonImagePath"
        Me.ButtonImagePath.Size = New System.Drawing.Size(30, 23)
        Me.ButtonImagePath.TabIndex = 1
        Me.ButtonImagePath.Text = "..."
        '
        'LabelItemType
        '
        Me.LabelItemType.Location = New System.Drawing.Point(10, 210)
        Me.LabelItemType.Name = "LabelItemType"
        Me.LabelItemType.Size = New System.Drawing.Size(120, 23)
        Me.LabelItemType.TabIndex = 19
        Me.LabelItemType.Text = "Type"
        Me.LabelItemType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxShortName
        '
        Me.TextBoxShortName.Location = New System.Drawing.Point(140, 60)
        Me.TextBoxShortName.Name = "TextBoxShortName"
        Me.TextBoxShortName.Size = New System.Drawing.Size(300, 21)
        Me.TextBoxShortName.TabIndex = 0
        '
        'TextBoxDevice_ID
        '
        Me.TextBoxDevice_ID.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxDevice_ID.Location = New System.Drawing.Point(140, 180)
        Me.TextBoxDevice_ID.Name = "TextBoxDevice_ID"
        Me.TextBoxDevice_ID.ReadOnly = True
        Me.TextBoxDevice_ID.Size = New System.Drawing.Size(50, 21)
        Me.TextBoxDevice_ID.TabIndex = 8
        Me.TextBoxDevice_ID.TabStop = False
        '
        'TextBoxID
        '
        Me.TextBoxID.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxID.Location = New System.Drawing.Point(140, 30)
        Me.TextBoxID.Name = "TextBoxID"
        Me.TextBoxID.ReadOnly = True
        Me.TextBoxID.Size = New System.Drawing.Size(50, 21)
        Me.TextBoxID.TabIndex = 7
        Me.TextBoxID.TabStop = False
        '
        'TextBoxItemType
        '
        Me.TextBoxItemType.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxItemType.Location = New System.Drawing.Point(140, 210)
        Me.TextBoxItemType.Name = "TextBoxItemType"
        Me.TextBoxItemType.ReadOnly = True
        Me.TextBoxItemType.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxItemType.TabIndex = 9
        Me.TextBoxItemType.TabStop = False
        '
        'ButtonChangeIconBilled
        '
        Me.ButtonChangeIconBilled.Location = New System.Drawing.Point(450, 120)
        Me.ButtonChangeIconBilled.Name = "ButtonChangeIconBilled"
        Me.ButtonChangeIconBilled.Size = New System.Drawing.Size(30, 23)
        Me.ButtonChangeIconBilled.TabIndex = 2
        Me.ButtonChangeIconBilled.Text = "..."
        '
        'LabelID
        '
        Me.LabelID.Location = New System.Drawing.Point(10, 30)
        Me.LabelID.Name = "LabelID"
        Me.LabelID.Size = New System.Drawing.Size(120, 23)
        Me.LabelID.TabIndex = 12
        Me.LabelID.Text = "ID"
        Me.LabelID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelShortName
        '
        Me.LabelShortName.Location = New System.Drawing.Point(10, 60)
        Me.LabelShortName.Name = "LabelShortName"
        Me.LabelShortName.Size = New System.Drawing.Size(120, 23)
        Me.LabelShortName.TabIndex = 14
        Me.LabelShortName.Text = "Navn"
        Me.LabelShortName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelImagePath
        '
        Me.LabelImagePath.Location = New System.Drawing.Point(10, 90)
        Me.LabelImagePath.Name = "LabelImagePath"
        Me.LabelImagePath.Size = New System.Drawing.Size(120, 23)
        Me.LabelImagePath.TabIndex = 15
        Me.LabelImagePath.Text = "Baggrundsbillede"
        Me.LabelImagePath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelIconPath
        '
        Me.LabelIconPath.Location = New System.Drawing.Point(10, 120)
        Me.LabelIconPath.Name = "LabelIconPath"
        Me.LabelIconPath.Size = New System.Drawing.Size(120, 23)
        Me.LabelIconPath.TabIndex = 16
        Me.LabelIconPath.Text = "Ikon"
        Me.LabelIconPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelImageCordXY
        '
        Me.LabelImageCordXY.Location = New System.Drawing.Point(10, 150)
        Me.LabelImageCordXY.Name = "LabelImageCordXY"
        Me.LabelImageCordXY.Size = New System.Drawing.Size(120, 23)
        Me.LabelImageCordXY.TabIndex = 17
        Me.LabelImageCordXY.Text = "Koordinater"
        Me.LabelImageCordXY.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelDevice_ID
        '
        Me.LabelDevice_ID.Location = New System.Drawing.Point(10, 180)
        Me.LabelDevice_ID.Name = "LabelDevice_ID"
        Me.LabelDevice_ID.Size = New System.Drawing.Size(120, 23)
        Me.LabelDevice_ID.TabIndex = 18
        Me.LabelDevice_ID.Text = "Automat ID"
        Me.LabelDevice_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxImageCordY
        '
        Me.TextBoxImageCordY.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxImageCordY.Location = New System.Drawing.Point(200, 150)
        Me.TextBoxImageCordY.Name = "TextBoxImageCordY"
        Me.TextBoxImageCordY.ReadOnly = True
        Me.TextBoxImageCordY.Size = New System.Drawing.Size(60, 21)
        Me.TextBoxImageCordY.TabIndex = 6
        Me.TextBoxImageCordY.TabStop = False
        '
        'TextBoxIconPath
        '
        Me.TextBoxIconPath.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxIconPath.Location = New System.Drawing.Point(140, 120)
        Me.TextBoxIconPath.Name = "TextBoxIconPath"
        Me.TextBoxIconPath.ReadOnly = True
        Me.TextBoxIconPath.Size = New System.Drawing.Size(300, 21)
        Me.TextBoxIconPath.TabIndex = 5
        Me.TextBoxIconPath.TabStop = False
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxClose.Image = CType(resources.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(685, 15)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxClose.TabIndex = 28
        Me.PictureBoxClose.TabStop = False
        '
        'ButtonBemaerkninger
        '
        Me.ButtonBemaerkninger.Location = New System.Drawing.Point(140, 20)
        Me.ButtonBemaerkninger.Name = "ButtonBemaerkninger"
        Me.ButtonBemaerkninger.Size = New System.Drawing.Size(120, 23)
        Me.ButtonBemaerkninger.TabIndex = 30
        Me.ButtonBemaerkninger.Text = "Bemærkninger"
        '
        'ButtonOverfoerselsregler
        '
        Me.ButtonOverfoerselsregler.Location = New System.Drawing.Point(140, 20)
        Me.ButtonOverfoerselsregler.Name = "ButtonOverfoerselsregler"
        Me.ButtonOverfoerselsregler.Size = New System.Drawing.Size(120, 23)
        Me.ButtonOverfoerselsregler.TabIndex = 29
        Me.ButtonOverfoerselsregler.Text = "Overførselsregler"
        Me.ButtonOverfoerselsregler.Visible = False
        '
        'ButtonStamdata
        '
        Me.ButtonStamdata.Location = New System.Drawing.Point(10, 20)
        Me.ButtonStamdata.Name = "ButtonStamdata"
        Me.ButtonStamdata.Size = New System.Drawing.Size(120, 23)
        Me.ButtonStamdata.TabIndex = 22
        Me.ButtonStamdata.Text = "Stamdata"
        '
        'UserControlPropertyPage
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxPropertypage)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlPropertyPage"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxPropertypage.ResumeLayout(False)
        Me.GroupBoxBemaerkninger.ResumeLayout(False)
        Me.GroupBoxBemaerkninger.PerformLayout()
        Me.GroupBoxStamdata.ResumeLayout(False)
        Me.GroupBoxStamdata.PerformLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
