Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlAlarmStatistik
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the UserControl Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DateTimePickerTilDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerFraDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelTilDato As System.Windows.Forms.Label
    Friend WithEvents LabelFraDato As System.Windows.Forms.Label
    Friend WithEvents TextBoxAfMax As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxCount As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ButtonReset As System.Windows.Forms.Button
    Friend WithEvents ButtonFind As System.Windows.Forms.Button
    Friend WithEvents TextBoxFind As System.Windows.Forms.TextBox
    Friend WithEvents LabelFind As System.Windows.Forms.Label
    Friend WithEvents ComboBoxFelt As System.Windows.Forms.ComboBox
    Friend WithEvents LabelFelt As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBoxAlarmStatistik As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxFraTid As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxTilTid As System.Windows.Forms.ComboBox
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents LabelAutomater As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UserControlCheckedListBoxAutomater1 As UserControlCheckedListBoxAutomater
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ListViewAlarmStatistik As ListView
    Friend WithEvents ToolTip2 As ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlAlarmStatistik))
        Me.GroupBoxAlarmStatistik = New System.Windows.Forms.GroupBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ListViewAlarmStatistik = New System.Windows.Forms.ListView()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.UserControlCheckedListBoxAutomater1 = New UserControlCheckedListBoxAutomater()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.ButtonFind = New System.Windows.Forms.Button()
        Me.LabelTilDato = New System.Windows.Forms.Label()
        Me.DateTimePickerFraDato = New System.Windows.Forms.DateTimePicker()
        Me.ComboBoxFelt = New System.Windows.Forms.ComboBox()
        Me.LabelFraDato = New System.Windows.Forms.Label()
        Me.TextBoxFind = New System.Windows.Forms.TextBox()
        Me.LabelFind = New System.Windows.Forms.Label()
        Me.ComboBoxFraTid = New System.Windows.Forms.ComboBox()
        Me.LabelFelt = New System.Windows.Forms.Label()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ComboBoxTilTid = New System.Windows.Forms.ComboBox()
        Me.ButtonReset = New System.Windows.Forms.Button()
        Me.DateTimePickerTilDato = New System.Windows.Forms.DateTimePicker()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.LabelAutomater = New System.Windows.Forms.Label()
        Me.TextBoxAfMax = New System.Windows.Forms.TextBox()
        Me.TextBoxCount = New System.Windows.Forms.TextBox()
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBoxAlarmStatistik.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxAlarmStatistik
        '
        Me.GroupBoxAlarmStatistik.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxAlarmStatistik.Controls.Add(Me.ProgressBar1)
        Me.GroupBoxAlarmStatistik.Controls.Add(Me.ListViewAlarmStatistik)
        Me.GroupBoxAlarmStatistik.Controls.Add(Me.Splitter1)
        Me.GroupBoxAlarmStatistik.Controls.Add(Me.UserControlCheckedListBoxAutomater1)
        Me.GroupBoxAlarmStatistik.Controls.Add(Me.PanelBottom)
        Me.GroupBoxAlarmStatistik.Controls.Add(Me.PanelTop)
        Me.GroupBoxAlarmStatistik.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxAlarmStatistik.Margin = New System.Windows.Forms.Padding(5)
        Me.GroupBoxAlarmStatistik.Name = "GroupBoxAlarmStatistik"
        Me.GroupBoxAlarmStatistik.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBoxAlarmStatistik.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxAlarmStatistik.TabIndex = 32
        Me.GroupBoxAlarmStatistik.TabStop = False
        Me.GroupBoxAlarmStatistik.Tag = "Alarm statistik"
        Me.GroupBoxAlarmStatistik.Text = "Alarm statistik"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar1.Location = New System.Drawing.Point(158, 42)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(547, 10)
        Me.ProgressBar1.TabIndex = 40
        Me.ProgressBar1.Visible = False
        '
        'ListViewAlarmStatistik
        '
        Me.ListViewAlarmStatistik.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewAlarmStatistik.HideSelection = False
        Me.ListViewAlarmStatistik.Location = New System.Drawing.Point(158, 42)
        Me.ListViewAlarmStatistik.Name = "ListViewAlarmStatistik"
        Me.ListViewAlarmStatistik.Size = New System.Drawing.Size(547, 248)
        Me.ListViewAlarmStatistik.TabIndex = 71
        Me.ListViewAlarmStatistik.UseCompatibleStateImageBehavior = False
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(155, 42)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 248)
        Me.Splitter1.TabIndex = 70
        Me.Splitter1.TabStop = False
        '
        'UserControlCheckedListBoxAutomater1
        '
        Me.UserControlCheckedListBoxAutomater1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserControlCheckedListBoxAutomater1.Location = New System.Drawing.Point(5, 42)
        Me.UserControlCheckedListBoxAutomater1.Name = "UserControlCheckedListBoxAutomater1"
        Me.UserControlCheckedListBoxAutomater1.OnlyOneSelection = False
        Me.UserControlCheckedListBoxAutomater1.Size = New System.Drawing.Size(150, 248)
        Me.UserControlCheckedListBoxAutomater1.TabIndex = 69
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.ButtonFind)
        Me.PanelBottom.Controls.Add(Me.LabelTilDato)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerFraDato)
        Me.PanelBottom.Controls.Add(Me.ComboBoxFelt)
        Me.PanelBottom.Controls.Add(Me.LabelFraDato)
        Me.PanelBottom.Controls.Add(Me.TextBoxFind)
        Me.PanelBottom.Controls.Add(Me.LabelFind)
        Me.PanelBottom.Controls.Add(Me.ComboBoxFraTid)
        Me.PanelBottom.Controls.Add(Me.LabelFelt)
        Me.PanelBottom.Controls.Add(Me.ButtonOK)
        Me.PanelBottom.Controls.Add(Me.ComboBoxTilTid)
        Me.PanelBottom.Controls.Add(Me.ButtonReset)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerTilDato)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(5, 290)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(700, 70)
        Me.PanelBottom.TabIndex = 65
        '
        'ButtonFind
        '
        Me.ButtonFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonFind.Location = New System.Drawing.Point(400, 10)
        Me.ButtonFind.Name = "ButtonFind"
        Me.ButtonFind.Size = New System.Drawing.Size(80, 23)
        Me.ButtonFind.TabIndex = 33
        Me.ButtonFind.Tag = ""
        Me.ButtonFind.Text = "Søg"
        '
        'LabelTilDato
        '
        Me.LabelTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTilDato.Location = New System.Drawing.Point(300, 40)
        Me.LabelTilDato.Name = "LabelTilDato"
        Me.LabelTilDato.Size = New System.Drawing.Size(36, 23)
        Me.LabelTilDato.TabIndex = 46
        Me.LabelTilDato.Text = "Til"
        Me.LabelTilDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateTimePickerFraDato
        '
        Me.DateTimePickerFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerFraDato.Location = New System.Drawing.Point(60, 40)
        Me.DateTimePickerFraDato.Name = "DateTimePickerFraDato"
        Me.DateTimePickerFraDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerFraDato.TabIndex = 47
        '
        'ComboBoxFelt
        '
        Me.ComboBoxFelt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxFelt.Items.AddRange(New Object() {"ID", "Automat", "Enhed", "Fejl", "Status", "Tidspunkt"})
        Me.ComboBoxFelt.Location = New System.Drawing.Point(60, 10)
        Me.ComboBoxFelt.Name = "ComboBoxFelt"
        Me.ComboBoxFelt.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxFelt.TabIndex = 31
        '
        'LabelFraDato
        '
        Me.LabelFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFraDato.Location = New System.Drawing.Point(10, 40)
        Me.LabelFraDato.Name = "LabelFraDato"
        Me.LabelFraDato.Size = New System.Drawing.Size(36, 23)
        Me.LabelFraDato.TabIndex = 45
        Me.LabelFraDato.Text = "Fra"
        Me.LabelFraDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxFind
        '
        Me.TextBoxFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFind.Location = New System.Drawing.Point(240, 10)
        Me.TextBoxFind.Name = "TextBoxFind"
        Me.TextBoxFind.Size = New System.Drawing.Size(100, 21)
        Me.TextBoxFind.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TextBoxFind, "Du kan bruge jokertegn (? og *) i søgning")
        '
        'LabelFind
        '
        Me.LabelFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFind.Location = New System.Drawing.Point(190, 10)
        Me.LabelFind.Name = "LabelFind"
        Me.LabelFind.Size = New System.Drawing.Size(40, 23)
        Me.LabelFind.TabIndex = 32
        Me.LabelFind.Text = "Find"
        Me.LabelFind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxFraTid
        '
        Me.ComboBoxFraTid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxFraTid.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "23:59"})
        Me.ComboBoxFraTid.Location = New System.Drawing.Point(230, 40)
        Me.ComboBoxFraTid.Name = "ComboBoxFraTid"
        Me.ComboBoxFraTid.Size = New System.Drawing.Size(60, 21)
        Me.ComboBoxFraTid.TabIndex = 60
        Me.ComboBoxFraTid.Text = "00:00"
        '
        'LabelFelt
        '
        Me.LabelFelt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFelt.Location = New System.Drawing.Point(10, 10)
        Me.LabelFelt.Name = "LabelFelt"
        Me.LabelFelt.Size = New System.Drawing.Size(40, 23)
        Me.LabelFelt.TabIndex = 4
        Me.LabelFelt.Text = "Søge i"
        Me.LabelFelt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(616, 40)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(80, 23)
        Me.ButtonOK.TabIndex = 2
        Me.ButtonOK.Tag = ""
        Me.ButtonOK.Text = "OK"
        '
        'ComboBoxTilTid
        '
        Me.ComboBoxTilTid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxTilTid.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "23:59"})
        Me.ComboBoxTilTid.Location = New System.Drawing.Point(510, 40)
        Me.ComboBoxTilTid.Name = "ComboBoxTilTid"
        Me.ComboBoxTilTid.Size = New System.Drawing.Size(60, 21)
        Me.ComboBoxTilTid.TabIndex = 59
        Me.ComboBoxTilTid.Text = "23:59"
        '
        'ButtonReset
        '
        Me.ButtonReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonReset.Location = New System.Drawing.Point(490, 10)
        Me.ButtonReset.Name = "ButtonReset"
        Me.ButtonReset.Size = New System.Drawing.Size(80, 23)
        Me.ButtonReset.TabIndex = 36
        Me.ButtonReset.Text = "Reset"
        '
        'DateTimePickerTilDato
        '
        Me.DateTimePickerTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerTilDato.Location = New System.Drawing.Point(340, 40)
        Me.DateTimePickerTilDato.Name = "DateTimePickerTilDato"
        Me.DateTimePickerTilDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerTilDato.TabIndex = 48
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.LabelAutomater)
        Me.PanelTop.Controls.Add(Me.TextBoxAfMax)
        Me.PanelTop.Controls.Add(Me.TextBoxCount)
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(5, 19)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(700, 23)
        Me.PanelTop.TabIndex = 64
        '
        'LabelAutomater
        '
        Me.LabelAutomater.Location = New System.Drawing.Point(10, 5)
        Me.LabelAutomater.Name = "LabelAutomater"
        Me.LabelAutomater.Size = New System.Drawing.Size(150, 14)
        Me.LabelAutomater.TabIndex = 64
        Me.LabelAutomater.Tag = "Automater"
        Me.LabelAutomater.Text = "Automater"
        Me.LabelAutomater.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxAfMax
        '
        Me.TextBoxAfMax.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxAfMax.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxAfMax.Location = New System.Drawing.Point(340, 5)
        Me.TextBoxAfMax.Name = "TextBoxAfMax"
        Me.TextBoxAfMax.ReadOnly = True
        Me.TextBoxAfMax.Size = New System.Drawing.Size(110, 14)
        Me.TextBoxAfMax.TabIndex = 41
        Me.TextBoxAfMax.Visible = False
        '
        'TextBoxCount
        '
        Me.TextBoxCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxCount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxCount.Location = New System.Drawing.Point(230, 5)
        Me.TextBoxCount.Name = "TextBoxCount"
        Me.TextBoxCount.ReadOnly = True
        Me.TextBoxCount.Size = New System.Drawing.Size(110, 14)
        Me.TextBoxCount.TabIndex = 42
        Me.TextBoxCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxCount.Visible = False
        '
        'LabelCount
        '
        Me.LabelCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCount.Location = New System.Drawing.Point(576, 5)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(100, 14)
        Me.LabelCount.TabIndex = 63
        Me.LabelCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxClose.Image = CType(resources.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(681, 0)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxClose.TabIndex = 29
        Me.PictureBoxClose.TabStop = False
        '
        'UserControlAlarmStatistik
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxAlarmStatistik)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlAlarmStatistik"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxAlarmStatistik.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        Me.PanelTop.PerformLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
End Namespace
