Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UserControlCheckud
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlCheckud))
        Me.GroupBoxCheckud = New System.Windows.Forms.GroupBox()
        Me.lblTakst = New System.Windows.Forms.Label()
        Me.TextBoxRegnr = New System.Windows.Forms.TextBox()
        Me.LabelRegNr = New System.Windows.Forms.Label()
        Me.gbPris = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbDato = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbBetaltTid = New System.Windows.Forms.Label()
        Me.lbTid = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbPris = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckBoxFastTid = New System.Windows.Forms.CheckBox()
        Me.TextBoxFastTid = New System.Windows.Forms.TextBox()
        Me.LabelDevice_ID = New System.Windows.Forms.Label()
        Me.TextBoxDevice_ID = New System.Windows.Forms.TextBox()
        Me.TextBoxIncheckTid = New System.Windows.Forms.TextBox()
        Me.LabelIncheckTid_ = New System.Windows.Forms.Label()
        Me.LabelSendCommand = New System.Windows.Forms.Label()
        Me.GroupBoxRemember = New System.Windows.Forms.GroupBox()
        Me.LabelRemember = New System.Windows.Forms.Label()
        Me.ButtonSend = New System.Windows.Forms.Button()
        Me.GroupBoxNu = New System.Windows.Forms.GroupBox()
        Me.ButtonNuOK = New System.Windows.Forms.Button()
        Me.GroupBoxTid = New System.Windows.Forms.GroupBox()
        Me.ButtonTidOK = New System.Windows.Forms.Button()
        Me.TextBoxTid = New System.Windows.Forms.TextBox()
        Me.LabelTid = New System.Windows.Forms.Label()
        Me.TextBoxDato = New System.Windows.Forms.TextBox()
        Me.LabelDato = New System.Windows.Forms.Label()
        Me.TextBoxBilletNr = New System.Windows.Forms.TextBox()
        Me.LabelBilletNr = New System.Windows.Forms.Label()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.GroupBoxBelob = New System.Windows.Forms.GroupBox()
        Me.ButtonBelobOK = New System.Windows.Forms.Button()
        Me.TextBoxBelob = New System.Windows.Forms.TextBox()
        Me.LabelBelob = New System.Windows.Forms.Label()
        Me.TimerShow = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBoxCheckud.SuspendLayout()
        Me.gbPris.SuspendLayout()
        Me.GroupBoxRemember.SuspendLayout()
        Me.GroupBoxNu.SuspendLayout()
        Me.GroupBoxTid.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxBelob.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxCheckud
        '
        Me.GroupBoxCheckud.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxCheckud.Controls.Add(Me.lblTakst)
        Me.GroupBoxCheckud.Controls.Add(Me.TextBoxRegnr)
        Me.GroupBoxCheckud.Controls.Add(Me.LabelRegNr)
        Me.GroupBoxCheckud.Controls.Add(Me.gbPris)
        Me.GroupBoxCheckud.Controls.Add(Me.CheckBoxFastTid)
        Me.GroupBoxCheckud.Controls.Add(Me.TextBoxFastTid)
        Me.GroupBoxCheckud.Controls.Add(Me.LabelDevice_ID)
        Me.GroupBoxCheckud.Controls.Add(Me.TextBoxDevice_ID)
        Me.GroupBoxCheckud.Controls.Add(Me.TextBoxIncheckTid)
        Me.GroupBoxCheckud.Controls.Add(Me.LabelIncheckTid_)
        Me.GroupBoxCheckud.Controls.Add(Me.LabelSendCommand)
        Me.GroupBoxCheckud.Controls.Add(Me.GroupBoxRemember)
        Me.GroupBoxCheckud.Controls.Add(Me.GroupBoxNu)
        Me.GroupBoxCheckud.Controls.Add(Me.GroupBoxTid)
        Me.GroupBoxCheckud.Controls.Add(Me.TextBoxBilletNr)
        Me.GroupBoxCheckud.Controls.Add(Me.LabelBilletNr)
        Me.GroupBoxCheckud.Controls.Add(Me.PictureBoxClose)
        Me.GroupBoxCheckud.Controls.Add(Me.GroupBoxBelob)
        Me.GroupBoxCheckud.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxCheckud.Name = "GroupBoxCheckud"
        Me.GroupBoxCheckud.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxCheckud.TabIndex = 0
        Me.GroupBoxCheckud.TabStop = False
        Me.GroupBoxCheckud.Text = "Check ud"
        '
        'lblTakst
        '
        Me.lblTakst.Location = New System.Drawing.Point(360, 16)
        Me.lblTakst.Name = "lblTakst"
        Me.lblTakst.Size = New System.Drawing.Size(245, 21)
        Me.lblTakst.TabIndex = 48
        Me.lblTakst.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxRegnr
        '
        Me.TextBoxRegnr.Location = New System.Drawing.Point(131, 39)
        Me.TextBoxRegnr.Name = "TextBoxRegnr"
        Me.TextBoxRegnr.ReadOnly = True
        Me.TextBoxRegnr.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxRegnr.TabIndex = 47
        Me.TextBoxRegnr.TabStop = False
        '
        'LabelRegNr
        '
        Me.LabelRegNr.Location = New System.Drawing.Point(16, 39)
        Me.LabelRegNr.Name = "LabelRegNr"
        Me.LabelRegNr.Size = New System.Drawing.Size(110, 21)
        Me.LabelRegNr.TabIndex = 46
        Me.LabelRegNr.Text = "Reg. nummer"
        Me.LabelRegNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbPris
        '
        Me.gbPris.Controls.Add(Me.Label2)
        Me.gbPris.Controls.Add(Me.lbDato)
        Me.gbPris.Controls.Add(Me.Label5)
        Me.gbPris.Controls.Add(Me.lbBetaltTid)
        Me.gbPris.Controls.Add(Me.lbTid)
        Me.gbPris.Controls.Add(Me.Label6)
        Me.gbPris.Controls.Add(Me.Label3)
        Me.gbPris.Controls.Add(Me.lbPris)
        Me.gbPris.Controls.Add(Me.Label1)
        Me.gbPris.Location = New System.Drawing.Point(460, 90)
        Me.gbPris.Name = "gbPris"
        Me.gbPris.Size = New System.Drawing.Size(227, 150)
        Me.gbPris.TabIndex = 43
        Me.gbPris.TabStop = False
        Me.gbPris.Text = "Pris og tid"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 94)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(211, 52)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Udtjekningspris og P-tid beregnes på automaten ved afregning. Kvittering kan derefter udskrives fra bagudbetalingsoversigten."
        '
        'lbDato
        '
        Me.lbDato.Location = New System.Drawing.Point(82, 12)
        Me.lbDato.Name = "lbDato"
        Me.lbDato.Size = New System.Drawing.Size(139, 21)
        Me.lbDato.TabIndex = 5
        Me.lbDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 21)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Dato:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbBetaltTid
        '
        Me.lbBetaltTid.Location = New System.Drawing.Point(82, 52)
        Me.lbBetaltTid.Name = "lbBetaltTid"
        Me.lbBetaltTid.Size = New System.Drawing.Size(139, 21)
        Me.lbBetaltTid.TabIndex = 3
        Me.lbBetaltTid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbTid
        '
        Me.lbTid.Location = New System.Drawing.Point(82, 32)
        Me.lbTid.Name = "lbTid"
        Me.lbTid.Size = New System.Drawing.Size(139, 21)
        Me.lbTid.TabIndex = 3
        Me.lbTid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(109, 21)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "ca P-tid:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 21)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Tidsrum:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbPris
        '
        Me.lbPris.Location = New System.Drawing.Point(82, 72)
        Me.lbPris.Name = "lbPris"
        Me.lbPris.Size = New System.Drawing.Size(139, 21)
        Me.lbPris.TabIndex = 1
        Me.lbPris.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Max pris:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBoxFastTid
        '
        Me.CheckBoxFastTid.Location = New System.Drawing.Point(360, 60)
        Me.CheckBoxFastTid.Name = "CheckBoxFastTid"
        Me.CheckBoxFastTid.Size = New System.Drawing.Size(70, 24)
        Me.CheckBoxFastTid.TabIndex = 42
        Me.CheckBoxFastTid.Text = "Fast tid"
        '
        'TextBoxFastTid
        '
        Me.TextBoxFastTid.Location = New System.Drawing.Point(440, 60)
        Me.TextBoxFastTid.Name = "TextBoxFastTid"
        Me.TextBoxFastTid.Size = New System.Drawing.Size(50, 21)
        Me.TextBoxFastTid.TabIndex = 41
        Me.TextBoxFastTid.Text = "24"
        '
        'LabelDevice_ID
        '
        Me.LabelDevice_ID.Location = New System.Drawing.Point(360, 30)
        Me.LabelDevice_ID.Name = "LabelDevice_ID"
        Me.LabelDevice_ID.Size = New System.Drawing.Size(60, 23)
        Me.LabelDevice_ID.TabIndex = 40
        Me.LabelDevice_ID.Text = "Automat"
        Me.LabelDevice_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelDevice_ID.Visible = False
        '
        'TextBoxDevice_ID
        '
        Me.TextBoxDevice_ID.Location = New System.Drawing.Point(485, 13)
        Me.TextBoxDevice_ID.Name = "TextBoxDevice_ID"
        Me.TextBoxDevice_ID.Size = New System.Drawing.Size(50, 21)
        Me.TextBoxDevice_ID.TabIndex = 39
        Me.TextBoxDevice_ID.TabStop = False
        Me.TextBoxDevice_ID.Visible = False
        '
        'TextBoxIncheckTid
        '
        Me.TextBoxIncheckTid.Location = New System.Drawing.Point(131, 63)
        Me.TextBoxIncheckTid.Name = "TextBoxIncheckTid"
        Me.TextBoxIncheckTid.ReadOnly = True
        Me.TextBoxIncheckTid.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxIncheckTid.TabIndex = 38
        Me.TextBoxIncheckTid.TabStop = False
        '
        'LabelIncheckTid_
        '
        Me.LabelIncheckTid_.Location = New System.Drawing.Point(16, 63)
        Me.LabelIncheckTid_.Name = "LabelIncheckTid_"
        Me.LabelIncheckTid_.Size = New System.Drawing.Size(110, 21)
        Me.LabelIncheckTid_.TabIndex = 37
        Me.LabelIncheckTid_.Text = "Incheck tidspunkt"
        Me.LabelIncheckTid_.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelSendCommand
        '
        Me.LabelSendCommand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSendCommand.Location = New System.Drawing.Point(10, 330)
        Me.LabelSendCommand.Name = "LabelSendCommand"
        Me.LabelSendCommand.Size = New System.Drawing.Size(677, 23)
        Me.LabelSendCommand.TabIndex = 35
        Me.LabelSendCommand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBoxRemember
        '
        Me.GroupBoxRemember.Controls.Add(Me.LabelRemember)
        Me.GroupBoxRemember.Controls.Add(Me.ButtonSend)
        Me.GroupBoxRemember.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxRemember.Location = New System.Drawing.Point(460, 240)
        Me.GroupBoxRemember.Name = "GroupBoxRemember"
        Me.GroupBoxRemember.Size = New System.Drawing.Size(227, 80)
        Me.GroupBoxRemember.TabIndex = 33
        Me.GroupBoxRemember.TabStop = False
        Me.GroupBoxRemember.Text = "HUSK"
        '
        'LabelRemember
        '
        Me.LabelRemember.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRemember.Location = New System.Drawing.Point(10, 42)
        Me.LabelRemember.Name = "LabelRemember"
        Me.LabelRemember.Size = New System.Drawing.Size(194, 34)
        Me.LabelRemember.TabIndex = 0
        Me.LabelRemember.Text = "Send kun udckeckning til master automater"
        Me.LabelRemember.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelRemember.Visible = False
        '
        'ButtonSend
        '
        Me.ButtonSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSend.Location = New System.Drawing.Point(82, 26)
        Me.ButtonSend.Name = "ButtonSend"
        Me.ButtonSend.Size = New System.Drawing.Size(63, 23)
        Me.ButtonSend.TabIndex = 5
        Me.ButtonSend.Tag = ""
        Me.ButtonSend.Text = "Send"
        '
        'GroupBoxNu
        '
        Me.GroupBoxNu.Controls.Add(Me.ButtonNuOK)
        Me.GroupBoxNu.Location = New System.Drawing.Point(10, 90)
        Me.GroupBoxNu.Name = "GroupBoxNu"
        Me.GroupBoxNu.Size = New System.Drawing.Size(440, 70)
        Me.GroupBoxNu.TabIndex = 2
        Me.GroupBoxNu.TabStop = False
        Me.GroupBoxNu.Text = "Nu"
        '
        'ButtonNuOK
        '
        Me.ButtonNuOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonNuOK.Location = New System.Drawing.Point(350, 20)
        Me.ButtonNuOK.Name = "ButtonNuOK"
        Me.ButtonNuOK.Size = New System.Drawing.Size(80, 23)
        Me.ButtonNuOK.TabIndex = 0
        Me.ButtonNuOK.Tag = ""
        Me.ButtonNuOK.Text = "OK"
        '
        'GroupBoxTid
        '
        Me.GroupBoxTid.Controls.Add(Me.ButtonTidOK)
        Me.GroupBoxTid.Controls.Add(Me.TextBoxTid)
        Me.GroupBoxTid.Controls.Add(Me.LabelTid)
        Me.GroupBoxTid.Controls.Add(Me.TextBoxDato)
        Me.GroupBoxTid.Controls.Add(Me.LabelDato)
        Me.GroupBoxTid.Location = New System.Drawing.Point(10, 160)
        Me.GroupBoxTid.Name = "GroupBoxTid"
        Me.GroupBoxTid.Size = New System.Drawing.Size(440, 80)
        Me.GroupBoxTid.TabIndex = 3
        Me.GroupBoxTid.TabStop = False
        Me.GroupBoxTid.Text = "Tid"
        '
        'ButtonTidOK
        '
        Me.ButtonTidOK.Location = New System.Drawing.Point(350, 20)
        Me.ButtonTidOK.Name = "ButtonTidOK"
        Me.ButtonTidOK.Size = New System.Drawing.Size(80, 23)
        Me.ButtonTidOK.TabIndex = 2
        Me.ButtonTidOK.Tag = ""
        Me.ButtonTidOK.Text = "OK"
        '
        'TextBoxTid
        '
        Me.TextBoxTid.Location = New System.Drawing.Point(120, 50)
        Me.TextBoxTid.MaxLength = 4
        Me.TextBoxTid.Name = "TextBoxTid"
        Me.TextBoxTid.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxTid.TabIndex = 1
        '
        'LabelTid
        '
        Me.LabelTid.Location = New System.Drawing.Point(10, 50)
        Me.LabelTid.Name = "LabelTid"
        Me.LabelTid.Size = New System.Drawing.Size(100, 23)
        Me.LabelTid.TabIndex = 8
        Me.LabelTid.Text = "Tid (hhmm)"
        Me.LabelTid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxDato
        '
        Me.TextBoxDato.Location = New System.Drawing.Point(120, 20)
        Me.TextBoxDato.MaxLength = 6
        Me.TextBoxDato.Name = "TextBoxDato"
        Me.TextBoxDato.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxDato.TabIndex = 0
        '
        'LabelDato
        '
        Me.LabelDato.Location = New System.Drawing.Point(10, 20)
        Me.LabelDato.Name = "LabelDato"
        Me.LabelDato.Size = New System.Drawing.Size(100, 23)
        Me.LabelDato.TabIndex = 6
        Me.LabelDato.Text = "Dato (ååmmdd)"
        Me.LabelDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxBilletNr
        '
        Me.TextBoxBilletNr.Location = New System.Drawing.Point(131, 15)
        Me.TextBoxBilletNr.Name = "TextBoxBilletNr"
        Me.TextBoxBilletNr.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxBilletNr.TabIndex = 1
        '
        'LabelBilletNr
        '
        Me.LabelBilletNr.Location = New System.Drawing.Point(16, 15)
        Me.LabelBilletNr.Name = "LabelBilletNr"
        Me.LabelBilletNr.Size = New System.Drawing.Size(110, 21)
        Me.LabelBilletNr.TabIndex = 4
        Me.LabelBilletNr.Text = "Billet Nr."
        Me.LabelBilletNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxClose.Image = CType(resources.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(685, 20)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxClose.TabIndex = 29
        Me.PictureBoxClose.TabStop = False
        '
        'GroupBoxBelob
        '
        Me.GroupBoxBelob.Controls.Add(Me.ButtonBelobOK)
        Me.GroupBoxBelob.Controls.Add(Me.TextBoxBelob)
        Me.GroupBoxBelob.Controls.Add(Me.LabelBelob)
        Me.GroupBoxBelob.Location = New System.Drawing.Point(10, 240)
        Me.GroupBoxBelob.Name = "GroupBoxBelob"
        Me.GroupBoxBelob.Size = New System.Drawing.Size(440, 80)
        Me.GroupBoxBelob.TabIndex = 4
        Me.GroupBoxBelob.TabStop = False
        Me.GroupBoxBelob.Text = "Beløb"
        '
        'ButtonBelobOK
        '
        Me.ButtonBelobOK.Location = New System.Drawing.Point(350, 20)
        Me.ButtonBelobOK.Name = "ButtonBelobOK"
        Me.ButtonBelobOK.Size = New System.Drawing.Size(80, 23)
        Me.ButtonBelobOK.TabIndex = 1
        Me.ButtonBelobOK.Tag = ""
        Me.ButtonBelobOK.Text = "OK"
        '
        'TextBoxBelob
        '
        Me.TextBoxBelob.Location = New System.Drawing.Point(120, 20)
        Me.TextBoxBelob.Name = "TextBoxBelob"
        Me.TextBoxBelob.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxBelob.TabIndex = 0
        '
        'LabelBelob
        '
        Me.LabelBelob.Location = New System.Drawing.Point(10, 20)
        Me.LabelBelob.Name = "LabelBelob"
        Me.LabelBelob.Size = New System.Drawing.Size(100, 23)
        Me.LabelBelob.TabIndex = 6
        Me.LabelBelob.Text = "Beløb"
        Me.LabelBelob.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TimerShow
        '
        Me.TimerShow.Interval = 200
        '
        'UserControlCheckud
        '
        Me.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.Controls.Add(Me.GroupBoxCheckud)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlCheckud"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxCheckud.ResumeLayout(False)
        Me.GroupBoxCheckud.PerformLayout()
        Me.gbPris.ResumeLayout(False)
        Me.GroupBoxRemember.ResumeLayout(False)
        Me.GroupBoxNu.ResumeLayout(False)
        Me.GroupBoxTid.ResumeLayout(False)
        Me.GroupBoxTid.PerformLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxBelob.ResumeLayout(False)
        Me.GroupBoxBelob.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBoxTid As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxDato As System.Windows.Forms.TextBox
    Friend WithEvents LabelDato As System.Windows.Forms.Label
    Friend WithEvents TextBoxTid As System.Windows.Forms.TextBox
    Friend WithEvents LabelTid As System.Windows.Forms.Label
    Friend WithEvents GroupBoxBelob As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxBelob As System.Windows.Forms.TextBox
    Friend WithEvents LabelBelob As System.Windows.Forms.Label
    Friend WithEvents ButtonTidOK As System.Windows.Forms.Button
    Friend WithEvents ButtonBelobOK As System.Windows.Forms.Button
    Friend WithEvents GroupBoxCheckud As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonNuOK As System.Windows.Forms.Button
    Friend WithEvents GroupBoxNu As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxBilletNr As System.Windows.Forms.TextBox
    Friend WithEvents LabelBilletNr As System.Windows.Forms.Label
    Friend WithEvents GroupBoxRemember As System.Windows.Forms.GroupBox
    Friend WithEvents LabelRemember As System.Windows.Forms.Label
    Friend WithEvents ButtonSend As System.Windows.Forms.Button
    Friend WithEvents LabelSendCommand As System.Windows.Forms.Label
    Friend WithEvents LabelIncheckTid_ As System.Windows.Forms.Label
    Friend WithEvents TextBoxIncheckTid As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDevice_ID As System.Windows.Forms.TextBox
    Friend WithEvents LabelDevice_ID As System.Windows.Forms.Label
    Friend WithEvents CheckBoxFastTid As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxFastTid As System.Windows.Forms.TextBox
    Friend WithEvents gbPris As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbPris As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbDato As System.Windows.Forms.Label
    Friend WithEvents lbTid As System.Windows.Forms.Label
    Friend WithEvents TextBoxRegnr As TextBox
    Friend WithEvents LabelRegNr As Label
    Friend WithEvents lblTakst As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lbBetaltTid As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents TimerShow As Timer
End Class
End Namespace
