Namespace UserControls
Partial Class UserControlKommunication
    Inherits System.Windows.Forms.UserControl

    'UserControlen overskriver Dispose for at rydde op i komponentlisten.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Kræves af Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBoxpnlKomunication As System.Windows.Forms.GroupBox
    Friend WithEvents lstOutgoing As System.Windows.Forms.ListBox
    Friend WithEvents lstIncomming As System.Windows.Forms.ListBox
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents LabelUdgaende As System.Windows.Forms.Label
    Friend WithEvents LabelIndgaende As System.Windows.Forms.Label
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents LabelCountInd As System.Windows.Forms.Label
    Friend WithEvents LabelCountUd As System.Windows.Forms.Label

    'Bemærk: den følgende procedure kræves af Windows Form Designer
    'Den kan ændres i Windows Form Designer.  
    'Foretag ikke ændringer i den ved brug af kodeeditoren.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UserControlKommunication))
        Me.GroupBoxpnlKomunication = New System.Windows.Forms.GroupBox()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.LabelCountUd = New System.Windows.Forms.Label()
        Me.lstOutgoing = New System.Windows.Forms.ListBox()
        Me.LabelUdgaende = New System.Windows.Forms.Label()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.LabelCountInd = New System.Windows.Forms.Label()
        Me.LabelIndgaende = New System.Windows.Forms.Label()
        Me.lstIncomming = New System.Windows.Forms.ListBox()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.GroupBoxpnlKomunication.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxpnlKomunication
        '
        Me.GroupBoxpnlKomunication.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxpnlKomunication.Controls.Add(Me.PanelBottom)
        Me.GroupBoxpnlKomunication.Controls.Add(Me.Splitter1)
        Me.GroupBoxpnlKomunication.Controls.Add(Me.PanelTop)
        Me.GroupBoxpnlKomunication.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxpnlKomunication.Name = "GroupBoxpnlKomunication"
        Me.GroupBoxpnlKomunication.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxpnlKomunication.TabIndex = 30
        Me.GroupBoxpnlKomunication.TabStop = False
        Me.GroupBoxpnlKomunication.Text = "Kommunikation"
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.LabelCountUd)
        Me.PanelBottom.Controls.Add(Me.lstOutgoing)
        Me.PanelBottom.Controls.Add(Me.LabelUdgaende)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBottom.Location = New System.Drawing.Point(3, 193)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(704, 169)
        Me.PanelBottom.TabIndex = 32
        '
        'LabelCountUd
        '
        Me.LabelCountUd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCountUd.Location = New System.Drawing.Point(580, 10)
        Me.LabelCountUd.Name = "LabelCountUd"
        Me.LabelCountUd.Size = New System.Drawing.Size(100, 20)
        Me.LabelCountUd.TabIndex = 61
        Me.LabelCountUd.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lstOutgoing
        '
        Me.lstOutgoing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstOutgoing.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstOutgoing.Location = New System.Drawing.Point(10, 30)
        Me.lstOutgoing.Name = "lstOutgoing"
        Me.lstOutgoing.Size = New System.Drawing.Size(680, 132)
        Me.lstOutgoing.TabIndex = 16
        '
        'LabelUdgaende
        '
        Me.LabelUdgaende.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelUdgaende.Location = New System.Drawing.Point(10, 0)
        Me.LabelUdgaende.Name = "LabelUdgaende"
        Me.LabelUdgaende.TabIndex = 17
        Me.LabelUdgaende.Text = "Udgående"
        Me.LabelUdgaende.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(173, Byte), Integer))
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(3, 190)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(704, 3)
        Me.Splitter1.TabIndex = 31
        Me.Splitter1.TabStop = False
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.LabelCountInd)
        Me.PanelTop.Controls.Add(Me.LabelIndgaende)
        Me.PanelTop.Controls.Add(Me.lstIncomming)
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 17)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(704, 173)
        Me.PanelTop.TabIndex = 30
        '
        'LabelCountInd
        '
        Me.LabelCountInd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCountInd.Location = New System.Drawing.Point(580, 10)
        Me.LabelCountInd.Name = "LabelCountInd"
        Me.LabelCountInd.Size = New System.Drawing.Size(100, 20)
        Me.LabelCountInd.TabIndex = 61
        Me.LabelCountInd.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'LabelIndgaende
        '
        Me.LabelIndgaende.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelIndgaende.Location = New System.Drawing.Point(10, 0)
        Me.LabelIndgaende.Name = "LabelIndgaende"
        Me.LabelIndgaende.Size = New System.Drawing.Size(100, 30)
        Me.LabelIndgaende.TabIndex = 18
        Me.LabelIndgaende.Text = "Indgående"
        Me.LabelIndgaende.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstIncomming
        '
        Me.lstIncomming.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstIncomming.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstIncomming.Location = New System.Drawing.Point(10, 30)
        Me.lstIncomming.Name = "lstIncomming"
        Me.lstIncomming.Size = New System.Drawing.Size(680, 132)
        Me.lstIncomming.TabIndex = 15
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
        'UserControlKommunication
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxpnlKomunication)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlKommunication"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxpnlKomunication.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
