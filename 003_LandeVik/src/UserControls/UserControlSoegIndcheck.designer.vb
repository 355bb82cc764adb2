Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlSoegIndCheck
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents DateTimePickerTilDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerFraDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelFraDato As System.Windows.Forms.Label
    Friend WithEvents TextBoxAfMax As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxCount As System.Windows.Forms.TextBox
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents LabelTilDato As System.Windows.Forms.Label
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents LabelAutomater As System.Windows.Forms.Label
    Friend WithEvents UserControlCheckedListBoxAutomater1 As UserControlCheckedListBoxAutomater
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBoxSoegIndcheck As System.Windows.Forms.GroupBox
    Friend WithEvents tbKortnr As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonSoeg As System.Windows.Forms.Button
    Friend WithEvents LabelIndChk As System.Windows.Forms.Label
    Friend WithEvents LabelKortNr As System.Windows.Forms.Label
    Friend WithEvents tbIndChk As System.Windows.Forms.TextBox
    Friend WithEvents tbRegnr As System.Windows.Forms.TextBox
    Friend WithEvents LabelRegnr As System.Windows.Forms.Label
    Friend WithEvents ListViewSoegIndchk As System.Windows.Forms.ListView

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlSoegIndCheck))
        Me.GroupBoxSoegIndcheck = New System.Windows.Forms.GroupBox()
        Me.ListViewSoegIndchk = New System.Windows.Forms.ListView()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.UserControlCheckedListBoxAutomater1 = New UserControlCheckedListBoxAutomater()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.tbIndChk = New System.Windows.Forms.TextBox()
        Me.DateTimePickerTilDato = New System.Windows.Forms.DateTimePicker()
        Me.LabelTilDato = New System.Windows.Forms.Label()
        Me.ButtonSoeg = New System.Windows.Forms.Button()
        Me.LabelIndChk = New System.Windows.Forms.Label()
        Me.LabelKortNr = New System.Windows.Forms.Label()
        Me.tbKortnr = New System.Windows.Forms.TextBox()
        Me.LabelFraDato = New System.Windows.Forms.Label()
        Me.DateTimePickerFraDato = New System.Windows.Forms.DateTimePicker()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.LabelAutomater = New System.Windows.Forms.Label()
        Me.TextBoxCount = New System.Windows.Forms.TextBox()
        Me.TextBoxAfMax = New System.Windows.Forms.TextBox()
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbRegnr = New System.Windows.Forms.TextBox()
        Me.LabelRegnr = New System.Windows.Forms.Label()
        Me.GroupBoxSoegIndcheck.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxSoegIndcheck
        '
        Me.GroupBoxSoegIndcheck.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBoxSoegIndcheck.Controls.Add(Me.ListViewSoegIndchk)
        Me.GroupBoxSoegIndcheck.Controls.Add(Me.ProgressBar1)
        Me.GroupBoxSoegIndcheck.Controls.Add(Me.Splitter1)
        Me.GroupBoxSoegIndcheck.Controls.Add(Me.UserControlCheckedListBoxAutomater1)
        Me.GroupBoxSoegIndcheck.Controls.Add(Me.PanelBottom)
        Me.GroupBoxSoegIndcheck.Controls.Add(Me.PanelTop)
        Me.GroupBoxSoegIndcheck.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxSoegIndcheck.Name = "GroupBoxSoegIndcheck"
        Me.GroupBoxSoegIndcheck.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxSoegIndcheck.TabIndex = 33
        Me.GroupBoxSoegIndcheck.TabStop = False
        Me.GroupBoxSoegIndcheck.Tag = "Søg indcheckning"
        Me.GroupBoxSoegIndcheck.Text = "Søg indcheckning"
        '
        'ListViewSoegIndchk
        '
        Me.ListViewSoegIndchk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewSoegIndchk.Location = New System.Drawing.Point(156, 50)
        Me.ListViewSoegIndchk.Name = "ListViewSoegIndchk"
        Me.ListViewSoegIndchk.Size = New System.Drawing.Size(551, 242)
        Me.ListViewSoegIndchk.TabIndex = 70
        Me.ListViewSoegIndchk.UseCompatibleStateImageBehavior = False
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
        Me.PanelBottom.Controls.Add(Me.tbRegnr)
        Me.PanelBottom.Controls.Add(Me.LabelRegnr)
        Me.PanelBottom.Controls.Add(Me.tbIndChk)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerTilDato)
        Me.PanelBottom.Controls.Add(Me.LabelTilDato)
        Me.PanelBottom.Controls.Add(Me.ButtonSoeg)
        Me.PanelBottom.Controls.Add(Me.LabelIndChk)
        Me.PanelBottom.Controls.Add(Me.LabelKortNr)
        Me.PanelBottom.Controls.Add(Me.tbKortnr)
        Me.PanelBottom.Controls.Add(Me.LabelFraDato)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerFraDato)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(3, 292)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(704, 70)
        Me.PanelBottom.TabIndex = 64
        '
        'tbIndChk
        '
        Me.tbIndChk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbIndChk.Location = New System.Drawing.Point(82, 13)
        Me.tbIndChk.Name = "tbIndChk"
        Me.tbIndChk.Size = New System.Drawing.Size(100, 21)
        Me.tbIndChk.TabIndex = 49
        '
        'DateTimePickerTilDato
        '
        Me.DateTimePickerTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerTilDato.Location = New System.Drawing.Point(360, 40)
        Me.DateTimePickerTilDato.Name = "DateTimePickerTilDato"
        Me.DateTimePickerTilDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerTilDato.TabIndex = 48
        '
        'LabelTilDato
        '
        Me.LabelTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTilDato.Location = New System.Drawing.Point(240, 40)
        Me.LabelTilDato.Name = "LabelTilDato"
        Me.LabelTilDato.Size = New System.Drawing.Size(36, 23)
        Me.LabelTilDato.TabIndex = 46
        Me.LabelTilDato.Text = "Til"
        Me.LabelTilDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonSoeg
        '
        Me.ButtonSoeg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonSoeg.Location = New System.Drawing.Point(610, 40)
        Me.ButtonSoeg.Name = "ButtonSoeg"
        Me.ButtonSoeg.Size = New System.Drawing.Size(80, 23)
        Me.ButtonSoeg.TabIndex = 33
        Me.ButtonSoeg.Tag = ""
        Me.ButtonSoeg.Text = "Søg"
        '
        'LabelIndChk
        '
        Me.LabelIndChk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelIndChk.Location = New System.Drawing.Point(0, 10)
        Me.LabelIndChk.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelIndChk.Name = "LabelIndChk"
        Me.LabelIndChk.Size = New System.Drawing.Size(81, 23)
        Me.LabelIndChk.TabIndex = 4
        Me.LabelIndChk.Text = "Incheckning:"
        Me.LabelIndChk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelKortNr
        '
        Me.LabelKortNr.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelKortNr.Location = New System.Drawing.Point(400, 10)
        Me.LabelKortNr.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelKortNr.Name = "LabelKortNr"
        Me.LabelKortNr.Size = New System.Drawing.Size(84, 23)
        Me.LabelKortNr.TabIndex = 32
        Me.LabelKortNr.Text = "Kortnummer:"
        Me.LabelKortNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbKortnr
        '
        Me.tbKortnr.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbKortnr.Location = New System.Drawing.Point(483, 10)
        Me.tbKortnr.Name = "tbKortnr"
        Me.tbKortnr.Size = New System.Drawing.Size(197, 21)
        Me.tbKortnr.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.tbKortnr, "Du kan bruge jokertegn (? og *) i søgning")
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
        Me.DateTimePickerFraDato.Size = New System.Drawing.Size(160, 21)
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
        'ToolTip1
        '
        '
        'tbRegnr
        '
        Me.tbRegnr.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbRegnr.Location = New System.Drawing.Point(271, 13)
        Me.tbRegnr.Name = "tbRegnr"
        Me.tbRegnr.Size = New System.Drawing.Size(100, 21)
        Me.tbRegnr.TabIndex = 51
        '
        'LabelRegnr
        '
        Me.LabelRegnr.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelRegnr.Location = New System.Drawing.Point(189, 10)
        Me.LabelRegnr.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelRegnr.Name = "LabelRegnr"
        Me.LabelRegnr.Size = New System.Drawing.Size(46, 23)
        Me.LabelRegnr.TabIndex = 50
        Me.LabelRegnr.Text = "Regnr:"
        Me.LabelRegnr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UserControlSoegIndCheck
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxSoegIndcheck)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlSoegIndCheck"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxSoegIndcheck.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        Me.PanelTop.PerformLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mLmenu1 As System.Windows.Forms.MenuItem = Nothing
    Friend WithEvents mPrintKvit As System.Windows.Forms.MenuItem = Nothing
End Class
End Namespace
