Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlDobbeltIndcheck
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents DateTimePickerTilDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents LabelFraDato As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerFraDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelTilDato As System.Windows.Forms.Label
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents LabelAutomater As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents UserControlCheckedListBoxAutomater1 As UserControlCheckedListBoxAutomater
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ListViewDblInd As System.Windows.Forms.ListView
    Friend WithEvents GroupBoxDobbeltIndCheck As System.Windows.Forms.GroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlDobbeltIndcheck))
        Me.GroupBoxDobbeltIndCheck = New System.Windows.Forms.GroupBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ListViewDblInd = New System.Windows.Forms.ListView()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.UserControlCheckedListBoxAutomater1 = New UserControlCheckedListBoxAutomater()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.DateTimePickerTilDato = New System.Windows.Forms.DateTimePicker()
        Me.ButtonUpdate = New System.Windows.Forms.Button()
        Me.LabelFraDato = New System.Windows.Forms.Label()
        Me.DateTimePickerFraDato = New System.Windows.Forms.DateTimePicker()
        Me.LabelTilDato = New System.Windows.Forms.Label()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.LabelAutomater = New System.Windows.Forms.Label()
        Me.GroupBoxDobbeltIndCheck.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxDobbeltIndCheck
        '
        Me.GroupBoxDobbeltIndCheck.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxDobbeltIndCheck.Controls.Add(Me.ProgressBar1)
        Me.GroupBoxDobbeltIndCheck.Controls.Add(Me.ListViewDblInd)
        Me.GroupBoxDobbeltIndCheck.Controls.Add(Me.Splitter1)
        Me.GroupBoxDobbeltIndCheck.Controls.Add(Me.UserControlCheckedListBoxAutomater1)
        Me.GroupBoxDobbeltIndCheck.Controls.Add(Me.PanelBottom)
        Me.GroupBoxDobbeltIndCheck.Controls.Add(Me.PanelTop)
        Me.GroupBoxDobbeltIndCheck.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxDobbeltIndCheck.Name = "GroupBoxDobbeltIndCheck"
        Me.GroupBoxDobbeltIndCheck.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxDobbeltIndCheck.TabIndex = 39
        Me.GroupBoxDobbeltIndCheck.TabStop = False
        Me.GroupBoxDobbeltIndCheck.Tag = "Statistik dobbelt indcheck"
        Me.GroupBoxDobbeltIndCheck.Text = "Statistik dobbelt indcheck"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar1.Location = New System.Drawing.Point(156, 40)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(551, 10)
        Me.ProgressBar1.TabIndex = 52
        Me.ProgressBar1.Visible = False
        '
        'ListViewDblInd
        '
        Me.ListViewDblInd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewDblInd.FullRowSelect = True
        Me.ListViewDblInd.GridLines = True
        Me.ListViewDblInd.HideSelection = False
        Me.ListViewDblInd.Location = New System.Drawing.Point(156, 40)
        Me.ListViewDblInd.Name = "ListViewDblInd"
        Me.ListViewDblInd.Size = New System.Drawing.Size(551, 282)
        Me.ListViewDblInd.TabIndex = 64
        Me.ListViewDblInd.UseCompatibleStateImageBehavior = False
        Me.ListViewDblInd.View = System.Windows.Forms.View.Details
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(153, 40)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 282)
        Me.Splitter1.TabIndex = 63
        Me.Splitter1.TabStop = False
        '
        'UserControlCheckedListBoxAutomater1
        '
        Me.UserControlCheckedListBoxAutomater1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserControlCheckedListBoxAutomater1.Location = New System.Drawing.Point(3, 40)
        Me.UserControlCheckedListBoxAutomater1.Name = "UserControlCheckedListBoxAutomater1"
        Me.UserControlCheckedListBoxAutomater1.OnlyOneSelection = False
        Me.UserControlCheckedListBoxAutomater1.Size = New System.Drawing.Size(150, 282)
        Me.UserControlCheckedListBoxAutomater1.TabIndex = 62
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.DateTimePickerTilDato)
        Me.PanelBottom.Controls.Add(Me.ButtonUpdate)
        Me.PanelBottom.Controls.Add(Me.LabelFraDato)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerFraDato)
        Me.PanelBottom.Controls.Add(Me.LabelTilDato)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(3, 322)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(704, 40)
        Me.PanelBottom.TabIndex = 59
        '
        'DateTimePickerTilDato
        '
        Me.DateTimePickerTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerTilDato.Location = New System.Drawing.Point(250, 10)
        Me.DateTimePickerTilDato.Name = "DateTimePickerTilDato"
        Me.DateTimePickerTilDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerTilDato.TabIndex = 44
        '
        'ButtonUpdate
        '
        Me.ButtonUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonUpdate.Location = New System.Drawing.Point(620, 10)
        Me.ButtonUpdate.Name = "ButtonUpdate"
        Me.ButtonUpdate.Size = New System.Drawing.Size(80, 23)
        Me.ButtonUpdate.TabIndex = 32
        Me.ButtonUpdate.Tag = ""
        Me.ButtonUpdate.Text = "Opdater"
        '
        'LabelFraDato
        '
        Me.LabelFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFraDato.Location = New System.Drawing.Point(10, 10)
        Me.LabelFraDato.Name = "LabelFraDato"
        Me.LabelFraDato.Size = New System.Drawing.Size(36, 23)
        Me.LabelFraDato.TabIndex = 37
        Me.LabelFraDato.Text = "Fra"
        Me.LabelFraDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateTimePickerFraDato
        '
        Me.DateTimePickerFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerFraDato.Location = New System.Drawing.Point(50, 10)
        Me.DateTimePickerFraDato.Name = "DateTimePickerFraDato"
        Me.DateTimePickerFraDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerFraDato.TabIndex = 43
        '
        'LabelTilDato
        '
        Me.LabelTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTilDato.Location = New System.Drawing.Point(220, 10)
        Me.LabelTilDato.Name = "LabelTilDato"
        Me.LabelTilDato.Size = New System.Drawing.Size(36, 23)
        Me.LabelTilDato.TabIndex = 41
        Me.LabelTilDato.Text = "Til"
        Me.LabelTilDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Controls.Add(Me.LabelAutomater)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 17)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(704, 23)
        Me.PanelTop.TabIndex = 58
        '
        'LabelCount
        '
        Me.LabelCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCount.Location = New System.Drawing.Point(580, 5)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(100, 20)
        Me.LabelCount.TabIndex = 60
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
        'LabelAutomater
        '
        Me.LabelAutomater.Location = New System.Drawing.Point(10, 5)
        Me.LabelAutomater.Name = "LabelAutomater"
        Me.LabelAutomater.Size = New System.Drawing.Size(150, 23)
        Me.LabelAutomater.TabIndex = 53
        Me.LabelAutomater.Tag = "Automater"
        Me.LabelAutomater.Text = "Automater"
        Me.LabelAutomater.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UserControlDobbeltIndcheck
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxDobbeltIndCheck)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.Name = "UserControlDobbeltIndcheck"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxDobbeltIndCheck.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
