Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlAnprDoor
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
    Friend WithEvents gbPKode As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxTrafikInformation As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButtonCollectState As System.Windows.Forms.Button
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents GroupBoxSmsKode As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonSmsKode As System.Windows.Forms.Button
    Friend WithEvents ButtonPARK_STATE As System.Windows.Forms.Button
    Friend WithEvents lblResul As System.Windows.Forms.Label
    Friend WithEvents tbTlf As System.Windows.Forms.TextBox
    Friend WithEvents lblTlf As System.Windows.Forms.Label
    Friend WithEvents ListViewANPRdoor As System.Windows.Forms.ListView
    Friend WithEvents gbAktivekoder As System.Windows.Forms.GroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlAnprDoor))
        Me.GroupBoxTrafikInformation = New System.Windows.Forms.GroupBox()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.gbPKode = New System.Windows.Forms.GroupBox()
        Me.gbAktivekoder = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonCollectState = New System.Windows.Forms.Button()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.GroupBoxSmsKode = New System.Windows.Forms.GroupBox()
        Me.lblResul = New System.Windows.Forms.Label()
        Me.tbTlf = New System.Windows.Forms.TextBox()
        Me.lblTlf = New System.Windows.Forms.Label()
        Me.ButtonSmsKode = New System.Windows.Forms.Button()
        Me.ButtonPARK_STATE = New System.Windows.Forms.Button()
        Me.ListViewANPRdoor = New System.Windows.Forms.ListView()
        Me.GroupBoxTrafikInformation.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPKode.SuspendLayout()
        Me.gbAktivekoder.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.GroupBoxSmsKode.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxTrafikInformation
        '
        Me.GroupBoxTrafikInformation.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxTrafikInformation.Controls.Add(Me.PictureBoxClose)
        Me.GroupBoxTrafikInformation.Controls.Add(Me.gbPKode)
        Me.GroupBoxTrafikInformation.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxTrafikInformation.Name = "GroupBoxTrafikInformation"
        Me.GroupBoxTrafikInformation.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxTrafikInformation.TabIndex = 0
        Me.GroupBoxTrafikInformation.TabStop = False
        Me.GroupBoxTrafikInformation.Text = "SMS døråben"
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxClose.Image = CType(resources.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(685, 16)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxClose.TabIndex = 30
        Me.PictureBoxClose.TabStop = False
        '
        'gbPKode
        '
        Me.gbPKode.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbPKode.Controls.Add(Me.gbAktivekoder)
        Me.gbPKode.Controls.Add(Me.Panel1)
        Me.gbPKode.Controls.Add(Me.PanelTop)
        Me.gbPKode.Location = New System.Drawing.Point(0, 34)
        Me.gbPKode.Name = "gbPKode"
        Me.gbPKode.Size = New System.Drawing.Size(700, 326)
        Me.gbPKode.TabIndex = 1
        Me.gbPKode.TabStop = False
        Me.gbPKode.Tag = "SMS kode"
        '
        'gbAktivekoder
        '
        Me.gbAktivekoder.Controls.Add(Me.ListViewANPRdoor)
        Me.gbAktivekoder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbAktivekoder.Location = New System.Drawing.Point(3, 72)
        Me.gbAktivekoder.Name = "gbAktivekoder"
        Me.gbAktivekoder.Size = New System.Drawing.Size(694, 218)
        Me.gbAktivekoder.TabIndex = 5
        Me.gbAktivekoder.TabStop = False
        Me.gbAktivekoder.Tag = "Aktive koder"
        Me.gbAktivekoder.Text = "Aktive koder"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButtonCollectState)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(3, 290)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(694, 33)
        Me.Panel1.TabIndex = 2
        '
        'ButtonCollectState
        '
        Me.ButtonCollectState.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonCollectState.Location = New System.Drawing.Point(301, 3)
        Me.ButtonCollectState.Name = "ButtonCollectState"
        Me.ButtonCollectState.Size = New System.Drawing.Size(80, 23)
        Me.ButtonCollectState.TabIndex = 15
        Me.ButtonCollectState.Text = "Hent Status"
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.GroupBoxSmsKode)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 17)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(694, 55)
        Me.PanelTop.TabIndex = 3
        '
        'GroupBoxSmsKode
        '
        Me.GroupBoxSmsKode.Controls.Add(Me.lblResul)
        Me.GroupBoxSmsKode.Controls.Add(Me.tbTlf)
        Me.GroupBoxSmsKode.Controls.Add(Me.lblTlf)
        Me.GroupBoxSmsKode.Controls.Add(Me.ButtonSmsKode)
        Me.GroupBoxSmsKode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxSmsKode.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxSmsKode.Name = "GroupBoxSmsKode"
        Me.GroupBoxSmsKode.Size = New System.Drawing.Size(694, 55)
        Me.GroupBoxSmsKode.TabIndex = 80
        Me.GroupBoxSmsKode.TabStop = False
        Me.GroupBoxSmsKode.Tag = "SMS kode"
        Me.GroupBoxSmsKode.Text = "SMS kode"
        '
        'lblResul
        '
        Me.lblResul.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResul.Location = New System.Drawing.Point(343, 21)
        Me.lblResul.Name = "lblResul"
        Me.lblResul.Size = New System.Drawing.Size(348, 21)
        Me.lblResul.TabIndex = 7
        Me.lblResul.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbTlf
        '
        Me.tbTlf.Location = New System.Drawing.Point(100, 22)
        Me.tbTlf.Name = "tbTlf"
        Me.tbTlf.Size = New System.Drawing.Size(142, 21)
        Me.tbTlf.TabIndex = 6
        '
        'lblTlf
        '
        Me.lblTlf.Location = New System.Drawing.Point(7, 20)
        Me.lblTlf.Name = "lblTlf"
        Me.lblTlf.Size = New System.Drawing.Size(87, 23)
        Me.lblTlf.TabIndex = 5
        Me.lblTlf.Text = "Telefon:"
        Me.lblTlf.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonSmsKode
        '
        Me.ButtonSmsKode.Location = New System.Drawing.Point(257, 20)
        Me.ButtonSmsKode.Name = "ButtonSmsKode"
        Me.ButtonSmsKode.Size = New System.Drawing.Size(80, 23)
        Me.ButtonSmsKode.TabIndex = 4
        Me.ButtonSmsKode.Text = "Opret"
        '
        'ButtonPARK_STATE
        '
        Me.ButtonPARK_STATE.Location = New System.Drawing.Point(272, 15)
        Me.ButtonPARK_STATE.Name = "ButtonPARK_STATE"
        Me.ButtonPARK_STATE.Size = New System.Drawing.Size(80, 23)
        Me.ButtonPARK_STATE.TabIndex = 4
        Me.ButtonPARK_STATE.Text = "Send"
        '
        'ListViewANPRdoor
        '
        Me.ListViewANPRdoor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewANPRdoor.FullRowSelect = True
        Me.ListViewANPRdoor.GridLines = True
        Me.ListViewANPRdoor.HideSelection = False
        Me.ListViewANPRdoor.Location = New System.Drawing.Point(3, 17)
        Me.ListViewANPRdoor.Name = "ListViewANPRdoor"
        Me.ListViewANPRdoor.Size = New System.Drawing.Size(688, 198)
        Me.ListViewANPRdoor.TabIndex = 65
        Me.ListViewANPRdoor.UseCompatibleStateImageBehavior = False
        Me.ListViewANPRdoor.View = System.Windows.Forms.View.Details
        '
        'UserControlAnprDoor
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxTrafikInformation)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlAnprDoor"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxTrafikInformation.ResumeLayout(False)
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPKode.ResumeLayout(False)
        Me.gbAktivekoder.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.GroupBoxSmsKode.ResumeLayout(False)
        Me.GroupBoxSmsKode.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
