<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormKvittering
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnFree = New System.Windows.Forms.Button()
        Me.lbRegnr = New System.Windows.Forms.Label()
        Me.btnRegnr = New System.Windows.Forms.Button()
        Me.lbCVR = New System.Windows.Forms.Label()
        Me.btnCVR = New System.Windows.Forms.Button()
        Me.lbVAT = New System.Windows.Forms.Label()
        Me.lbAmount = New System.Windows.Forms.Label()
        Me.lbEndTime = New System.Windows.Forms.Label()
        Me.lbStartTime = New System.Windows.Forms.Label()
        Me.lbRunnr = New System.Windows.Forms.Label()
        Me.lbCardNr = New System.Windows.Forms.Label()
        Me.lbPaytime = New System.Windows.Forms.Label()
        Me.lbName = New System.Windows.Forms.Label()
        Me.lbHeader = New System.Windows.Forms.Label()
        Me.btnVAT = New System.Windows.Forms.Button()
        Me.btnAmount = New System.Windows.Forms.Button()
        Me.btnEndTime = New System.Windows.Forms.Button()
        Me.btnStartTime = New System.Windows.Forms.Button()
        Me.btnRunnr = New System.Windows.Forms.Button()
        Me.btnCardNr = New System.Windows.Forms.Button()
        Me.btnPaytime = New System.Windows.Forms.Button()
        Me.btnName = New System.Windows.Forms.Button()
        Me.btnHeader = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.nupFee = New System.Windows.Forms.NumericUpDown()
        Me.nubRegnr = New System.Windows.Forms.NumericUpDown()
        Me.nubCVR = New System.Windows.Forms.NumericUpDown()
        Me.nubVAT = New System.Windows.Forms.NumericUpDown()
        Me.nubAmount = New System.Windows.Forms.NumericUpDown()
        Me.nubEndTime = New System.Windows.Forms.NumericUpDown()
        Me.nubStartTime = New System.Windows.Forms.NumericUpDown()
        Me.nubRunnr = New System.Windows.Forms.NumericUpDown()
        Me.bubCardnr = New System.Windows.Forms.NumericUpDown()
        Me.nudPaytime = New System.Windows.Forms.NumericUpDown()
        Me.budName = New System.Windows.Forms.NumericUpDown()
        Me.nudHeader = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cbFee = New System.Windows.Forms.CheckBox()
        Me.cbRegnr = New System.Windows.Forms.CheckBox()
        Me.cbVAT = New System.Windows.Forms.CheckBox()
        Me.cbAmount = New System.Windows.Forms.CheckBox()
        Me.cbEndTime = New System.Windows.Forms.CheckBox()
        Me.cbStartTime = New System.Windows.Forms.CheckBox()
        Me.cbRunNr = New System.Windows.Forms.CheckBox()
        Me.cbCardNr = New System.Windows.Forms.CheckBox()
        Me.cbPayTime = New System.Windows.Forms.CheckBox()
        Me.cbName = New System.Windows.Forms.CheckBox()
        Me.cbHeader = New System.Windows.Forms.CheckBox()
        Me.gbLogo = New System.Windows.Forms.GroupBox()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.cbLogo = New System.Windows.Forms.CheckBox()
        Me.btnLogo = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.tbFree = New System.Windows.Forms.TextBox()
        Me.LabelFree = New System.Windows.Forms.Label()
        Me.cbMasterName = New System.Windows.Forms.CheckBox()
        Me.tbRegnr = New System.Windows.Forms.TextBox()
        Me.LabelRegnr = New System.Windows.Forms.Label()
        Me.tbCVR = New System.Windows.Forms.TextBox()
        Me.LabelCVR = New System.Windows.Forms.Label()
        Me.tbStartTime = New System.Windows.Forms.TextBox()
        Me.tbPayTime = New System.Windows.Forms.TextBox()
        Me.tbRunNr = New System.Windows.Forms.TextBox()
        Me.tbCardNr = New System.Windows.Forms.TextBox()
        Me.tbName = New System.Windows.Forms.TextBox()
        Me.tbVAT = New System.Windows.Forms.TextBox()
        Me.tbAmount = New System.Windows.Forms.TextBox()
        Me.tbEndTime = New System.Windows.Forms.TextBox()
        Me.tbHeader = New System.Windows.Forms.TextBox()
        Me.LabelStart = New System.Windows.Forms.Label()
        Me.LabelTime = New System.Windows.Forms.Label()
        Me.LabelBillet = New System.Windows.Forms.Label()
        Me.LabelCard = New System.Windows.Forms.Label()
        Me.LabelName = New System.Windows.Forms.Label()
        Me.LabelVat = New System.Windows.Forms.Label()
        Me.LabelAmount = New System.Windows.Forms.Label()
        Me.LabelEnd = New System.Windows.Forms.Label()
        Me.LabelHeader = New System.Windows.Forms.Label()
        Me.GroupBoxVAT = New System.Windows.Forms.GroupBox()
        Me.tbCVRval = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbVATpercent = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbFee = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nupFee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nubRegnr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nubCVR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nubVAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nubAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nubEndTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nubStartTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nubRunnr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bubCardnr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPaytime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.budName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.gbLogo.SuspendLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBoxVAT.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.Location = New System.Drawing.Point(450, 460)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(80, 23)
        Me.ButtonSave.TabIndex = 9
        Me.ButtonSave.Text = "Gem"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(540, 460)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 23)
        Me.ButtonCancel.TabIndex = 10
        Me.ButtonCancel.Text = "Annuller"
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTest.Location = New System.Drawing.Point(360, 460)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(80, 23)
        Me.btnTest.TabIndex = 50
        Me.btnTest.Text = "Test"
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnImport.Location = New System.Drawing.Point(170, 460)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(80, 23)
        Me.btnImport.TabIndex = 60
        Me.btnImport.Text = "Importer"
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExport.Location = New System.Drawing.Point(270, 460)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(80, 23)
        Me.btnExport.TabIndex = 61
        Me.btnExport.Text = "Eksporter"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "xml"
        Me.OpenFileDialog1.Filter = "Kvittering |*.xml"
        Me.OpenFileDialog1.Title = "Importer kvittering"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "xml"
        Me.SaveFileDialog1.Filter = "Kvittering |*.xml"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbFee)
        Me.GroupBox1.Controls.Add(Me.btnFree)
        Me.GroupBox1.Controls.Add(Me.lbRegnr)
        Me.GroupBox1.Controls.Add(Me.btnRegnr)
        Me.GroupBox1.Controls.Add(Me.lbCVR)
        Me.GroupBox1.Controls.Add(Me.btnCVR)
        Me.GroupBox1.Controls.Add(Me.lbVAT)
        Me.GroupBox1.Controls.Add(Me.lbAmount)
        Me.GroupBox1.Controls.Add(Me.lbEndTime)
        Me.GroupBox1.Controls.Add(Me.lbStartTime)
        Me.GroupBox1.Controls.Add(Me.lbRunnr)
        Me.GroupBox1.Controls.Add(Me.lbCardNr)
        Me.GroupBox1.Controls.Add(Me.lbPaytime)
        Me.GroupBox1.Controls.Add(Me.lbName)
        Me.GroupBox1.Controls.Add(Me.lbHeader)
        Me.GroupBox1.Controls.Add(Me.btnVAT)
        Me.GroupBox1.Controls.Add(Me.btnAmount)
        Me.GroupBox1.Controls.Add(Me.btnEndTime)
        Me.GroupBox1.Controls.Add(Me.btnStartTime)
        Me.GroupBox1.Controls.Add(Me.btnRunnr)
        Me.GroupBox1.Controls.Add(Me.btnCardNr)
        Me.GroupBox1.Controls.Add(Me.btnPaytime)
        Me.GroupBox1.Controls.Add(Me.btnName)
        Me.GroupBox1.Controls.Add(Me.btnHeader)
        Me.GroupBox1.Location = New System.Drawing.Point(550, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(110, 350)
        Me.GroupBox1.TabIndex = 62
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tekstfarve"
        '
        'btnFree
        '
        Me.btnFree.Location = New System.Drawing.Point(15, 255)
        Me.btnFree.Name = "btnFree"
        Me.btnFree.Size = New System.Drawing.Size(50, 21)
        Me.btnFree.TabIndex = 82
        Me.btnFree.Text = "Farve"
        '
        'lbRegnr
        '
        Me.lbRegnr.Location = New System.Drawing.Point(75, 150)
        Me.lbRegnr.Name = "lbRegnr"
        Me.lbRegnr.Size = New System.Drawing.Size(21, 21)
        Me.lbRegnr.TabIndex = 81
        '
        'btnRegnr
        '
        Me.btnRegnr.Location = New System.Drawing.Point(15, 150)
        Me.btnRegnr.Name = "btnRegnr"
        Me.btnRegnr.Size = New System.Drawing.Size(50, 21)
        Me.btnRegnr.TabIndex = 80
        Me.btnRegnr.Text = "Farve"
        '
        'lbCVR
        '
        Me.lbCVR.Location = New System.Drawing.Point(75, 320)
        Me.lbCVR.Name = "lbCVR"
        Me.lbCVR.Size = New System.Drawing.Size(21, 21)
        Me.lbCVR.TabIndex = 79
        '
        'btnCVR
        '
        Me.btnCVR.Location = New System.Drawing.Point(15, 320)
        Me.btnCVR.Name = "btnCVR"
        Me.btnCVR.Size = New System.Drawing.Size(50, 21)
        Me.btnCVR.TabIndex = 78
        Me.btnCVR.Text = "Farve"
        '
        'lbVAT
        '
        Me.lbVAT.Location = New System.Drawing.Point(75, 285)
        Me.lbVAT.Name = "lbVAT"
        Me.lbVAT.Size = New System.Drawing.Size(21, 21)
        Me.lbVAT.TabIndex = 77
        '
        'lbAmount
        '
        Me.lbAmount.Location = New System.Drawing.Point(75, 225)
        Me.lbAmount.Name = "lbAmount"
        Me.lbAmount.Size = New System.Drawing.Size(21, 21)
        Me.lbAmount.TabIndex = 76
        '
        'lbEndTime
        '
        Me.lbEndTime.Location = New System.Drawing.Point(75, 195)
        Me.lbEndTime.Name = "lbEndTime"
        Me.lbEndTime.Size = New System.Drawing.Size(21, 21)
        Me.lbEndTime.TabIndex = 75
        '
        'lbStartTime
        '
        Me.lbStartTime.Location = New System.Drawing.Point(75, 165)
        Me.lbStartTime.Name = "lbStartTime"
        Me.lbStartTime.Size = New System.Drawing.Size(21, 21)
        Me.lbStartTime.TabIndex = 74
        '
        'lbRunnr
        '
        Me.lbRunnr.Location = New System.Drawing.Point(75, 135)
        Me.lbRunnr.Name = "lbRunnr"
        Me.lbRunnr.Size = New System.Drawing.Size(21, 21)
        Me.lbRunnr.TabIndex = 73
        '
        'lbCardNr
        '
        Me.lbCardNr.Location = New System.Drawing.Point(75, 105)
        Me.lbCardNr.Name = "lbCardNr"
        Me.lbCardNr.Size = New System.Drawing.Size(21, 21)
        Me.lbCardNr.TabIndex = 72
        '
        'lbPaytime
        '
        Me.lbPaytime.Location = New System.Drawing.Point(75, 75)
        Me.lbPaytime.Name = "lbPaytime"
        Me.lbPaytime.Size = New System.Drawing.Size(21, 21)
        Me.lbPaytime.TabIndex = 71
        '
        'lbName
        '
        Me.lbName.Location = New System.Drawing.Point(75, 45)
        Me.lbName.Name = "lbName"
        Me.lbName.Size = New System.Drawing.Size(21, 21)
        Me.lbName.TabIndex = 70
        '
        'lbHeader
        '
        Me.lbHeader.BackColor = System.Drawing.Color.Transparent
        Me.lbHeader.Location = New System.Drawing.Point(75, 15)
        Me.lbHeader.Name = "lbHeader"
        Me.lbHeader.Size = New System.Drawing.Size(21, 21)
        Me.lbHeader.TabIndex = 69
        '
        'btnVAT
        '
        Me.btnVAT.Location = New System.Drawing.Point(15, 285)
        Me.btnVAT.Name = "btnVAT"
        Me.btnVAT.Size = New System.Drawing.Size(50, 21)
        Me.btnVAT.TabIndex = 68
        Me.btnVAT.Text = "Farve"
        '
        'btnAmount
        '
        Me.btnAmount.Location = New System.Drawing.Point(15, 225)
        Me.btnAmount.Name = "btnAmount"
        Me.btnAmount.Size = New System.Drawing.Size(50, 21)
        Me.btnAmount.TabIndex = 67
        Me.btnAmount.Text = "Farve"
        '
        'btnEndTime
        '
        Me.btnEndTime.Location = New System.Drawing.Point(15, 195)
        Me.btnEndTime.Name = "btnEndTime"
        Me.btnEndTime.Size = New System.Drawing.Size(50, 21)
        Me.btnEndTime.TabIndex = 66
        Me.btnEndTime.Text = "Farve"
        '
        'btnStartTime
        '
        Me.btnStartTime.Location = New System.Drawing.Point(15, 165)
        Me.btnStartTime.Name = "btnStartTime"
        Me.btnStartTime.Size = New System.Drawing.Size(50, 21)
        Me.btnStartTime.TabIndex = 65
        Me.btnStartTime.Text = "Farve"
        '
        'btnRunnr
        '
        Me.btnRunnr.Location = New System.Drawing.Point(15, 135)
        Me.btnRunnr.Name = "btnRunnr"
        Me.btnRunnr.Size = New System.Drawing.Size(50, 21)
        Me.btnRunnr.TabIndex = 64
        Me.btnRunnr.Text = "Farve"
        '
        'btnCardNr
        '
        Me.btnCardNr.Location = New System.Drawing.Point(15, 105)
        Me.btnCardNr.Name = "btnCardNr"
        Me.btnCardNr.Size = New System.Drawing.Size(50, 21)
        Me.btnCardNr.TabIndex = 63
        Me.btnCardNr.Text = "Farve"
        '
        'btnPaytime
        '
        Me.btnPaytime.Location = New System.Drawing.Point(15, 75)
        Me.btnPaytime.Name = "btnPaytime"
        Me.btnPaytime.Size = New System.Drawing.Size(50, 21)
        Me.btnPaytime.TabIndex = 62
        Me.btnPaytime.Text = "Farve"
        '
        'btnName
        '
        Me.btnName.Location = New System.Drawing.Point(15, 45)
        Me.btnName.Name = "btnName"
        Me.btnName.Size = New System.Drawing.Size(50, 21)
        Me.btnName.TabIndex = 61
        Me.btnName.Text = "Farve"
        '
        'btnHeader
        '
        Me.btnHeader.Location = New System.Drawing.Point(15, 15)
        Me.btnHeader.Name = "btnHeader"
        Me.btnHeader.Size = New System.Drawing.Size(50, 21)
        Me.btnHeader.TabIndex = 60
        Me.btnHeader.Text = "Farve"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.nupFee)
        Me.GroupBox2.Controls.Add(Me.nubRegnr)
        Me.GroupBox2.Controls.Add(Me.nubCVR)
        Me.GroupBox2.Controls.Add(Me.nubVAT)
        Me.GroupBox2.Controls.Add(Me.nubAmount)
        Me.GroupBox2.Controls.Add(Me.nubEndTime)
        Me.GroupBox2.Controls.Add(Me.nubStartTime)
        Me.GroupBox2.Controls.Add(Me.nubRunnr)
        Me.GroupBox2.Controls.Add(Me.bubCardnr)
        Me.GroupBox2.Controls.Add(Me.nudPaytime)
        Me.GroupBox2.Controls.Add(Me.budName)
        Me.GroupBox2.Controls.Add(Me.nudHeader)
        Me.GroupBox2.Location = New System.Drawing.Point(470, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(80, 350)
        Me.GroupBox2.TabIndex = 63
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Størrelse"
        '
        'nupFee
        '
        Me.nupFee.Location = New System.Drawing.Point(10, 253)
        Me.nupFee.Maximum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.nupFee.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nupFee.Name = "nupFee"
        Me.nupFee.Size = New System.Drawing.Size(40, 21)
        Me.nupFee.TabIndex = 60
        Me.nupFee.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'nubRegnr
        '
        Me.nubRegnr.Location = New System.Drawing.Point(10, 150)
        Me.nubRegnr.Maximum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.nubRegnr.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nubRegnr.Name = "nubRegnr"
        Me.nubRegnr.Size = New System.Drawing.Size(40, 21)
        Me.nubRegnr.TabIndex = 59
        Me.nubRegnr.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'nubCVR
        '
        Me.nubCVR.Location = New System.Drawing.Point(10, 322)
        Me.nubCVR.Maximum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.nubCVR.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nubCVR.Name = "nubCVR"
        Me.nubCVR.Size = New System.Drawing.Size(40, 21)
        Me.nubCVR.TabIndex = 58
        Me.nubCVR.Value = New Decimal(New Integer() {13, 0, 0, 0})
        '
        'nubVAT
        '
        Me.nubVAT.Location = New System.Drawing.Point(10, 287)
        Me.nubVAT.Maximum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.nubVAT.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nubVAT.Name = "nubVAT"
        Me.nubVAT.Size = New System.Drawing.Size(40, 21)
        Me.nubVAT.TabIndex = 57
        Me.nubVAT.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'nubAmount
        '
        Me.nubAmount.Location = New System.Drawing.Point(10, 225)
        Me.nubAmount.Maximum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.nubAmount.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nubAmount.Name = "nubAmount"
        Me.nubAmount.Size = New System.Drawing.Size(40, 21)
        Me.nubAmount.TabIndex = 56
        Me.nubAmount.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'nubEndTime
        '
        Me.nubEndTime.Location = New System.Drawing.Point(10, 195)
        Me.nubEndTime.Maximum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.nubEndTime.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nubEndTime.Name = "nubEndTime"
        Me.nubEndTime.Size = New System.Drawing.Size(40, 21)
        Me.nubEndTime.TabIndex = 55
        Me.nubEndTime.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'nubStartTime
        '
        Me.nubStartTime.Location = New System.Drawing.Point(10, 165)
        Me.nubStartTime.Maximum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.nubStartTime.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nubStartTime.Name = "nubStartTime"
        Me.nubStartTime.Size = New System.Drawing.Size(40, 21)
        Me.nubStartTime.TabIndex = 54
        Me.nubStartTime.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'nubRunnr
        '
        Me.nubRunnr.Location = New System.Drawing.Point(10, 135)
        Me.nubRunnr.Maximum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.nubRunnr.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nubRunnr.Name = "nubRunnr"
        Me.nubRunnr.Size = New System.Drawing.Size(40, 21)
        Me.nubRunnr.TabIndex = 53
        Me.nubRunnr.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'bubCardnr
        '
        Me.bubCardnr.Location = New System.Drawing.Point(10, 105)
        Me.bubCardnr.Maximum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.bubCardnr.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.bubCardnr.Name = "bubCardnr"
        Me.bubCardnr.Size = New System.Drawing.Size(40, 21)
        Me.bubCardnr.TabIndex = 52
        Me.bubCardnr.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'nudPaytime
        '
        Me.nudPaytime.Location = New System.Drawing.Point(10, 75)
        Me.nudPaytime.Maximum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.nudPaytime.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nudPaytime.Name = "nudPaytime"
        Me.nudPaytime.Size = New System.Drawing.Size(40, 21)
        Me.nudPaytime.TabIndex = 51
        Me.nudPaytime.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'budName
        '
        Me.budName.Location = New System.Drawing.Point(10, 45)
        Me.budName.Maximum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.budName.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.budName.Name = "budName"
        Me.budName.Size = New System.Drawing.Size(40, 21)
        Me.budName.TabIndex = 50
        Me.budName.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'nudHeader
        '
        Me.nudHeader.Location = New System.Drawing.Point(10, 15)
        Me.nudHeader.Maximum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.nudHeader.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nudHeader.Name = "nudHeader"
        Me.nudHeader.Size = New System.Drawing.Size(40, 21)
        Me.nudHeader.TabIndex = 49
        Me.nudHeader.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cbFee)
        Me.GroupBox3.Controls.Add(Me.cbRegnr)
        Me.GroupBox3.Controls.Add(Me.cbVAT)
        Me.GroupBox3.Controls.Add(Me.cbAmount)
        Me.GroupBox3.Controls.Add(Me.cbEndTime)
        Me.GroupBox3.Controls.Add(Me.cbStartTime)
        Me.GroupBox3.Controls.Add(Me.cbRunNr)
        Me.GroupBox3.Controls.Add(Me.cbCardNr)
        Me.GroupBox3.Controls.Add(Me.cbPayTime)
        Me.GroupBox3.Controls.Add(Me.cbName)
        Me.GroupBox3.Controls.Add(Me.cbHeader)
        Me.GroupBox3.Location = New System.Drawing.Point(400, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(70, 320)
        Me.GroupBox3.TabIndex = 64
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Medtag"
        '
        'cbFee
        '
        Me.cbFee.Location = New System.Drawing.Point(10, 257)
        Me.cbFee.Name = "cbFee"
        Me.cbFee.Size = New System.Drawing.Size(20, 21)
        Me.cbFee.TabIndex = 44
        '
        'cbRegnr
        '
        Me.cbRegnr.Location = New System.Drawing.Point(10, 150)
        Me.cbRegnr.Name = "cbRegnr"
        Me.cbRegnr.Size = New System.Drawing.Size(20, 21)
        Me.cbRegnr.TabIndex = 43
        '
        'cbVAT
        '
        Me.cbVAT.Location = New System.Drawing.Point(10, 293)
        Me.cbVAT.Name = "cbVAT"
        Me.cbVAT.Size = New System.Drawing.Size(20, 21)
        Me.cbVAT.TabIndex = 42
        '
        'cbAmount
        '
        Me.cbAmount.Location = New System.Drawing.Point(10, 225)
        Me.cbAmount.Name = "cbAmount"
        Me.cbAmount.Size = New System.Drawing.Size(20, 21)
        Me.cbAmount.TabIndex = 41
        '
        'cbEndTime
        '
        Me.cbEndTime.Location = New System.Drawing.Point(10, 195)
        Me.cbEndTime.Name = "cbEndTime"
        Me.cbEndTime.Size = New System.Drawing.Size(20, 21)
        Me.cbEndTime.TabIndex = 40
        '
        'cbStartTime
        '
        Me.cbStartTime.Location = New System.Drawing.Point(10, 165)
        Me.cbStartTime.Name = "cbStartTime"
        Me.cbStartTime.Size = New System.Drawing.Size(20, 21)
        Me.cbStartTime.TabIndex = 39
        '
        'cbRunNr
        '
        Me.cbRunNr.Location = New System.Drawing.Point(10, 135)
        Me.cbRunNr.Name = "cbRunNr"
        Me.cbRunNr.Size = New System.Drawing.Size(20, 21)
        Me.cbRunNr.TabIndex = 38
        '
        'cbCardNr
        '
        Me.cbCardNr.Location = New System.Drawing.Point(10, 105)
        Me.cbCardNr.Name = "cbCardNr"
        Me.cbCardNr.Size = New System.Drawing.Size(20, 21)
        Me.cbCardNr.TabIndex = 37
        '
        'cbPayTime
        '
        Me.cbPayTime.Location = New System.Drawing.Point(10, 75)
        Me.cbPayTime.Name = "cbPayTime"
        Me.cbPayTime.Size = New System.Drawing.Size(20, 21)
        Me.cbPayTime.TabIndex = 36
        '
        'cbName
        '
        Me.cbName.Location = New System.Drawing.Point(10, 45)
        Me.cbName.Name = "cbName"
        Me.cbName.Size = New System.Drawing.Size(20, 21)
        Me.cbName.TabIndex = 35
        '
        'cbHeader
        '
        Me.cbHeader.Location = New System.Drawing.Point(10, 15)
        Me.cbHeader.Name = "cbHeader"
        Me.cbHeader.Size = New System.Drawing.Size(20, 21)
        Me.cbHeader.TabIndex = 34
        '
        'gbLogo
        '
        Me.gbLogo.Controls.Add(Me.pbLogo)
        Me.gbLogo.Controls.Add(Me.cbLogo)
        Me.gbLogo.Controls.Add(Me.btnLogo)
        Me.gbLogo.Location = New System.Drawing.Point(660, 10)
        Me.gbLogo.Name = "gbLogo"
        Me.gbLogo.Size = New System.Drawing.Size(190, 230)
        Me.gbLogo.TabIndex = 65
        Me.gbLogo.TabStop = False
        Me.gbLogo.Text = "Logo"
        '
        'pbLogo
        '
        Me.pbLogo.Location = New System.Drawing.Point(10, 20)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(170, 170)
        Me.pbLogo.TabIndex = 2
        Me.pbLogo.TabStop = False
        '
        'cbLogo
        '
        Me.cbLogo.Location = New System.Drawing.Point(110, 200)
        Me.cbLogo.Name = "cbLogo"
        Me.cbLogo.Size = New System.Drawing.Size(65, 24)
        Me.cbLogo.TabIndex = 1
        Me.cbLogo.Text = "Medtag"
        '
        'btnLogo
        '
        Me.btnLogo.Location = New System.Drawing.Point(20, 200)
        Me.btnLogo.Name = "btnLogo"
        Me.btnLogo.Size = New System.Drawing.Size(75, 23)
        Me.btnLogo.TabIndex = 0
        Me.btnLogo.Text = "Indlæs"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.tbFree)
        Me.GroupBox4.Controls.Add(Me.LabelFree)
        Me.GroupBox4.Controls.Add(Me.cbMasterName)
        Me.GroupBox4.Controls.Add(Me.tbRegnr)
        Me.GroupBox4.Controls.Add(Me.LabelRegnr)
        Me.GroupBox4.Controls.Add(Me.tbCVR)
        Me.GroupBox4.Controls.Add(Me.LabelCVR)
        Me.GroupBox4.Controls.Add(Me.tbStartTime)
        Me.GroupBox4.Controls.Add(Me.tbPayTime)
        Me.GroupBox4.Controls.Add(Me.tbRunNr)
        Me.GroupBox4.Controls.Add(Me.tbCardNr)
        Me.GroupBox4.Controls.Add(Me.tbName)
        Me.GroupBox4.Controls.Add(Me.tbVAT)
        Me.GroupBox4.Controls.Add(Me.tbAmount)
        Me.GroupBox4.Controls.Add(Me.tbEndTime)
        Me.GroupBox4.Controls.Add(Me.tbHeader)
        Me.GroupBox4.Controls.Add(Me.LabelStart)
        Me.GroupBox4.Controls.Add(Me.LabelTime)
        Me.GroupBox4.Controls.Add(Me.LabelBillet)
        Me.GroupBox4.Controls.Add(Me.LabelCard)
        Me.GroupBox4.Controls.Add(Me.LabelName)
        Me.GroupBox4.Controls.Add(Me.LabelVat)
        Me.GroupBox4.Controls.Add(Me.LabelAmount)
        Me.GroupBox4.Controls.Add(Me.LabelEnd)
        Me.GroupBox4.Controls.Add(Me.LabelHeader)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(390, 350)
        Me.GroupBox4.TabIndex = 66
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Tekster"
        '
        'tbFree
        '
        Me.tbFree.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbFree.Location = New System.Drawing.Point(145, 256)
        Me.tbFree.Name = "tbFree"
        Me.tbFree.Size = New System.Drawing.Size(230, 21)
        Me.tbFree.TabIndex = 47
        '
        'LabelFree
        '
        Me.LabelFree.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.LabelFree.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFree.Location = New System.Drawing.Point(15, 256)
        Me.LabelFree.Name = "LabelFree"
        Me.LabelFree.Size = New System.Drawing.Size(120, 21)
        Me.LabelFree.TabIndex = 46
        Me.LabelFree.Text = "Gebyr:"
        Me.LabelFree.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbMasterName
        '
        Me.cbMasterName.Location = New System.Drawing.Point(54, 48)
        Me.cbMasterName.Name = "cbMasterName"
        Me.cbMasterName.Size = New System.Drawing.Size(95, 21)
        Me.cbMasterName.TabIndex = 45
        Me.cbMasterName.Text = "Masternavn"
        Me.cbMasterName.Visible = False
        '
        'tbRegnr
        '
        Me.tbRegnr.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbRegnr.Location = New System.Drawing.Point(145, 150)
        Me.tbRegnr.Name = "tbRegnr"
        Me.tbRegnr.Size = New System.Drawing.Size(230, 21)
        Me.tbRegnr.TabIndex = 43
        '
        'LabelRegnr
        '
        Me.LabelRegnr.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.LabelRegnr.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRegnr.Location = New System.Drawing.Point(15, 150)
        Me.LabelRegnr.Name = "LabelRegnr"
        Me.LabelRegnr.Size = New System.Drawing.Size(120, 21)
        Me.LabelRegnr.TabIndex = 44
        Me.LabelRegnr.Text = "Registringsnr.:"
        Me.LabelRegnr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbCVR
        '
        Me.tbCVR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbCVR.Location = New System.Drawing.Point(145, 322)
        Me.tbCVR.Name = "tbCVR"
        Me.tbCVR.Size = New System.Drawing.Size(230, 21)
        Me.tbCVR.TabIndex = 42
        '
        'LabelCVR
        '
        Me.LabelCVR.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.LabelCVR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCVR.Location = New System.Drawing.Point(15, 322)
        Me.LabelCVR.Name = "LabelCVR"
        Me.LabelCVR.Size = New System.Drawing.Size(120, 21)
        Me.LabelCVR.TabIndex = 41
        Me.LabelCVR.Text = "CVR:"
        Me.LabelCVR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbStartTime
        '
        Me.tbStartTime.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbStartTime.Location = New System.Drawing.Point(145, 165)
        Me.tbStartTime.Name = "tbStartTime"
        Me.tbStartTime.Size = New System.Drawing.Size(230, 21)
        Me.tbStartTime.TabIndex = 31
        '
        'tbPayTime
        '
        Me.tbPayTime.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbPayTime.Location = New System.Drawing.Point(145, 75)
        Me.tbPayTime.Name = "tbPayTime"
        Me.tbPayTime.Size = New System.Drawing.Size(230, 21)
        Me.tbPayTime.TabIndex = 27
        '
        'tbRunNr
        '
        Me.tbRunNr.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbRunNr.Location = New System.Drawing.Point(145, 135)
        Me.tbRunNr.Name = "tbRunNr"
        Me.tbRunNr.Size = New System.Drawing.Size(230, 21)
        Me.tbRunNr.TabIndex = 29
        '
        'tbCardNr
        '
        Me.tbCardNr.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbCardNr.Location = New System.Drawing.Point(145, 105)
        Me.tbCardNr.Name = "tbCardNr"
        Me.tbCardNr.Size = New System.Drawing.Size(230, 21)
        Me.tbCardNr.TabIndex = 28
        '
        'tbName
        '
        Me.tbName.Location = New System.Drawing.Point(145, 45)
        Me.tbName.Name = "tbName"
        Me.tbName.Size = New System.Drawing.Size(230, 21)
        Me.tbName.TabIndex = 25
        '
        'tbVAT
        '
        Me.tbVAT.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbVAT.Location = New System.Drawing.Point(145, 287)
        Me.tbVAT.Name = "tbVAT"
        Me.tbVAT.Size = New System.Drawing.Size(230, 21)
        Me.tbVAT.TabIndex = 35
        '
        'tbAmount
        '
        Me.tbAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbAmount.Location = New System.Drawing.Point(145, 225)
        Me.tbAmount.Name = "tbAmount"
        Me.tbAmount.Size = New System.Drawing.Size(230, 21)
        Me.tbAmount.TabIndex = 34
        '
        'tbEndTime
        '
        Me.tbEndTime.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbEndTime.Location = New System.Drawing.Point(145, 195)
        Me.tbEndTime.Name = "tbEndTime"
        Me.tbEndTime.Size = New System.Drawing.Size(230, 21)
        Me.tbEndTime.TabIndex = 33
        '
        'tbHeader
        '
        Me.tbHeader.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbHeader.Location = New System.Drawing.Point(145, 15)
        Me.tbHeader.Name = "tbHeader"
        Me.tbHeader.Size = New System.Drawing.Size(230, 21)
        Me.tbHeader.TabIndex = 23
        '
        'LabelStart
        '
        Me.LabelStart.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.LabelStart.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStart.Location = New System.Drawing.Point(15, 165)
        Me.LabelStart.Name = "LabelStart"
        Me.LabelStart.Size = New System.Drawing.Size(120, 21)
        Me.LabelStart.TabIndex = 40
        Me.LabelStart.Text = "Starttid:"
        Me.LabelStart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelTime
        '
        Me.LabelTime.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.LabelTime.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTime.Location = New System.Drawing.Point(15, 75)
        Me.LabelTime.Name = "LabelTime"
        Me.LabelTime.Size = New System.Drawing.Size(120, 21)
        Me.LabelTime.TabIndex = 39
        Me.LabelTime.Text = "Betalingstidspunkt:"
        Me.LabelTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelBillet
        '
        Me.LabelBillet.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.LabelBillet.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelBillet.Location = New System.Drawing.Point(15, 135)
        Me.LabelBillet.Name = "LabelBillet"
        Me.LabelBillet.Size = New System.Drawing.Size(120, 21)
        Me.LabelBillet.TabIndex = 38
        Me.LabelBillet.Text = "Billetnummer:"
        Me.LabelBillet.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelCard
        '
        Me.LabelCard.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.LabelCard.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCard.Location = New System.Drawing.Point(15, 105)
        Me.LabelCard.Name = "LabelCard"
        Me.LabelCard.Size = New System.Drawing.Size(120, 21)
        Me.LabelCard.TabIndex = 37
        Me.LabelCard.Text = "Kortnummer:"
        Me.LabelCard.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelName
        '
        Me.LabelName.Location = New System.Drawing.Point(15, 45)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(56, 21)
        Me.LabelName.TabIndex = 36
        Me.LabelName.Text = "Navn:"
        Me.LabelName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelVat
        '
        Me.LabelVat.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.LabelVat.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelVat.Location = New System.Drawing.Point(15, 287)
        Me.LabelVat.Name = "LabelVat"
        Me.LabelVat.Size = New System.Drawing.Size(120, 21)
        Me.LabelVat.TabIndex = 32
        Me.LabelVat.Text = "Moms:"
        Me.LabelVat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelAmount
        '
        Me.LabelAmount.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.LabelAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAmount.Location = New System.Drawing.Point(15, 225)
        Me.LabelAmount.Name = "LabelAmount"
        Me.LabelAmount.Size = New System.Drawing.Size(120, 21)
        Me.LabelAmount.TabIndex = 30
        Me.LabelAmount.Text = "Beløb:"
        Me.LabelAmount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelEnd
        '
        Me.LabelEnd.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.LabelEnd.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEnd.Location = New System.Drawing.Point(15, 195)
        Me.LabelEnd.Name = "LabelEnd"
        Me.LabelEnd.Size = New System.Drawing.Size(120, 21)
        Me.LabelEnd.TabIndex = 26
        Me.LabelEnd.Text = "Sluttid:"
        Me.LabelEnd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelHeader
        '
        Me.LabelHeader.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.LabelHeader.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHeader.Location = New System.Drawing.Point(15, 15)
        Me.LabelHeader.Name = "LabelHeader"
        Me.LabelHeader.Size = New System.Drawing.Size(120, 21)
        Me.LabelHeader.TabIndex = 24
        Me.LabelHeader.Text = "Overskrift:"
        Me.LabelHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBoxVAT
        '
        Me.GroupBoxVAT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxVAT.Controls.Add(Me.tbCVRval)
        Me.GroupBoxVAT.Controls.Add(Me.Label2)
        Me.GroupBoxVAT.Controls.Add(Me.tbVATpercent)
        Me.GroupBoxVAT.Controls.Add(Me.Label1)
        Me.GroupBoxVAT.Location = New System.Drawing.Point(10, 360)
        Me.GroupBoxVAT.Name = "GroupBoxVAT"
        Me.GroupBoxVAT.Size = New System.Drawing.Size(390, 80)
        Me.GroupBoxVAT.TabIndex = 67
        Me.GroupBoxVAT.TabStop = False
        Me.GroupBoxVAT.Text = "Moms"
        '
        'tbCVRval
        '
        Me.tbCVRval.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbCVRval.Location = New System.Drawing.Point(145, 50)
        Me.tbCVRval.Name = "tbCVRval"
        Me.tbCVRval.Size = New System.Drawing.Size(230, 21)
        Me.tbCVRval.TabIndex = 39
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 21)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "CVR:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbVATpercent
        '
        Me.tbVATpercent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbVATpercent.Location = New System.Drawing.Point(145, 15)
        Me.tbVATpercent.Name = "tbVATpercent"
        Me.tbVATpercent.Size = New System.Drawing.Size(230, 21)
        Me.tbVATpercent.TabIndex = 37
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 21)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Sats [%]:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbFee
        '
        Me.lbFee.Location = New System.Drawing.Point(75, 255)
        Me.lbFee.Name = "lbFee"
        Me.lbFee.Size = New System.Drawing.Size(21, 21)
        Me.lbFee.TabIndex = 83
        '
        'FormKvittering
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.ClientSize = New System.Drawing.Size(854, 498)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBoxVAT)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.gbLogo)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonSave)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FormKvittering"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Indstillinger for kvittering"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.nupFee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nubRegnr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nubCVR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nubVAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nubAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nubEndTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nubStartTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nubRunnr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bubCardnr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPaytime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.budName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.gbLogo.ResumeLayout(False)
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBoxVAT.ResumeLayout(False)
        Me.GroupBoxVAT.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbVAT As System.Windows.Forms.Label
    Friend WithEvents lbAmount As System.Windows.Forms.Label
    Friend WithEvents lbEndTime As System.Windows.Forms.Label
    Friend WithEvents lbStartTime As System.Windows.Forms.Label
    Friend WithEvents lbRunnr As System.Windows.Forms.Label
    Friend WithEvents lbCardNr As System.Windows.Forms.Label
    Friend WithEvents lbPaytime As System.Windows.Forms.Label
    Friend WithEvents lbName As System.Windows.Forms.Label
    Friend WithEvents lbHeader As System.Windows.Forms.Label
    Friend WithEvents btnVAT As System.Windows.Forms.Button
    Friend WithEvents btnAmount As System.Windows.Forms.Button
    Friend WithEvents btnEndTime As System.Windows.Forms.Button
    Friend WithEvents btnStartTime As System.Windows.Forms.Button
    Friend WithEvents btnRunnr As System.Windows.Forms.Button
    Friend WithEvents btnCardNr As System.Windows.Forms.Button
    Friend WithEvents btnPaytime As System.Windows.Forms.Button
    Friend WithEvents btnName As System.Windows.Forms.Button
    Friend WithEvents btnHeader As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents nubVAT As System.Windows.Forms.NumericUpDown
    Friend WithEvents nubAmount As System.Windows.Forms.NumericUpDown
    Friend WithEvents nubEndTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents nubStartTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents nubRunnr As System.Windows.Forms.NumericUpDown
    Friend WithEvents bubCardnr As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudPaytime As System.Windows.Forms.NumericUpDown
    Friend WithEvents budName As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudHeader As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbVAT As System.Windows.Forms.CheckBox
    Friend WithEvents cbAmount As System.Windows.Forms.CheckBox
    Friend WithEvents cbEndTime As System.Windows.Forms.CheckBox
    Friend WithEvents cbStartTime As System.Windows.Forms.CheckBox
    Friend WithEvents cbRunNr As System.Windows.Forms.CheckBox
    Friend WithEvents cbCardNr As System.Windows.Forms.CheckBox
    Friend WithEvents cbPayTime As System.Windows.Forms.CheckBox
    Friend WithEvents cbName As System.Windows.Forms.CheckBox
    Friend WithEvents cbHeader As System.Windows.Forms.CheckBox
    Friend WithEvents btnLogo As System.Windows.Forms.Button
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    Friend WithEvents gbLogo As System.Windows.Forms.GroupBox
    Friend WithEvents cbLogo As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents tbStartTime As System.Windows.Forms.TextBox
    Friend WithEvents tbPayTime As System.Windows.Forms.TextBox
    Friend WithEvents tbRunNr As System.Windows.Forms.TextBox
    Friend WithEvents tbCardNr As System.Windows.Forms.TextBox
    Friend WithEvents tbName As System.Windows.Forms.TextBox
    Friend WithEvents tbVAT As System.Windows.Forms.TextBox
    Friend WithEvents tbAmount As System.Windows.Forms.TextBox
    Friend WithEvents tbEndTime As System.Windows.Forms.TextBox
    Friend WithEvents tbHeader As System.Windows.Forms.TextBox
    Friend WithEvents LabelStart As System.Windows.Forms.Label
    Friend WithEvents LabelTime As System.Windows.Forms.Label
    Friend WithEvents LabelBillet As System.Windows.Forms.Label
    Friend WithEvents LabelCard As System.Windows.Forms.Label
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents LabelVat As System.Windows.Forms.Label
    Friend WithEvents LabelAmount As System.Windows.Forms.Label
    Friend WithEvents LabelEnd As System.Windows.Forms.Label
    Friend WithEvents LabelHeader As System.Windows.Forms.Label
    Friend WithEvents GroupBoxVAT As System.Windows.Forms.GroupBox
    Friend WithEvents tbVATpercent As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbCVRval As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbCVR As System.Windows.Forms.TextBox
    Friend WithEvents LabelCVR As System.Windows.Forms.Label
    Friend WithEvents nubCVR As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbCVR As System.Windows.Forms.Label
    Friend WithEvents tbRegnr As System.Windows.Forms.TextBox
    Friend WithEvents LabelRegnr As System.Windows.Forms.Label
    Friend WithEvents btnRegnr As System.Windows.Forms.Button
    Friend WithEvents nubRegnr As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbRegnr As System.Windows.Forms.CheckBox
    Friend WithEvents lbRegnr As System.Windows.Forms.Label
    Friend WithEvents cbMasterName As System.Windows.Forms.CheckBox
    Friend WithEvents btnFree As System.Windows.Forms.Button
    Friend WithEvents nupFee As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbFee As System.Windows.Forms.CheckBox
    Friend WithEvents tbFree As System.Windows.Forms.TextBox
    Friend WithEvents LabelFree As System.Windows.Forms.Label
    Friend WithEvents lbFee As System.Windows.Forms.Label
    Friend WithEvents btnCVR As Button
End Class
