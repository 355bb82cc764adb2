Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlHaendelsesLog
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
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PanelButton As System.Windows.Forms.Panel
    Friend WithEvents LabelAutomater As System.Windows.Forms.Label
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents GroupBoxHaendelsesLog As System.Windows.Forms.GroupBox
    Friend WithEvents ListViewHaendelsesLog As System.Windows.Forms.ListView
    Friend WithEvents UserControlCheckedListBoxAutomaterHaen As UserControlCheckedListBoxAutomater
    Friend WithEvents ButtonFind As Button
    Friend WithEvents LabelTilDato As Label
    Friend WithEvents DateTimePickerFraDato As DateTimePicker
    Friend WithEvents ComboBoxFelt As ComboBox
    Friend WithEvents LabelFraDato As Label
    Friend WithEvents TextBoxFind As TextBox
    Friend WithEvents LabelFind As Label
    Friend WithEvents ComboBoxFraTid As ComboBox
    Friend WithEvents LabelFelt As Label
    Friend WithEvents ButtonOK As Button
    Friend WithEvents ComboBoxTilTid As ComboBox
    Friend WithEvents ButtonReset As Button
    Friend WithEvents DateTimePickerTilDato As DateTimePicker

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlHaendelsesLog))
        Me.GroupBoxHaendelsesLog = New System.Windows.Forms.GroupBox()
        Me.ListViewHaendelsesLog = New System.Windows.Forms.ListView()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.UserControlCheckedListBoxAutomaterHaen = New LandeVik.UserControls.UserControlCheckedListBoxAutomater()
        Me.PanelButton = New System.Windows.Forms.Panel()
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
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.GroupBoxHaendelsesLog.SuspendLayout()
        Me.PanelButton.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxHaendelsesLog
        '
        Me.GroupBoxHaendelsesLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxHaendelsesLog.Controls.Add(Me.ListViewHaendelsesLog)
        Me.GroupBoxHaendelsesLog.Controls.Add(Me.Splitter1)
        Me.GroupBoxHaendelsesLog.Controls.Add(Me.UserControlCheckedListBoxAutomaterHaen)
        Me.GroupBoxHaendelsesLog.Controls.Add(Me.PanelButton)
        Me.GroupBoxHaendelsesLog.Controls.Add(Me.PanelTop)
        Me.GroupBoxHaendelsesLog.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxHaendelsesLog.Name = "GroupBoxHaendelsesLog"
        Me.GroupBoxHaendelsesLog.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxHaendelsesLog.TabIndex = 31
        Me.GroupBoxHaendelsesLog.TabStop = False
        Me.GroupBoxHaendelsesLog.Tag = "Hændelseslog"
        Me.GroupBoxHaendelsesLog.Text = "Hændelseslog"
        '
        'ListViewHaendelsesLog
        '
        Me.ListViewHaendelsesLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewHaendelsesLog.HideSelection = False
        Me.ListViewHaendelsesLog.Location = New System.Drawing.Point(156, 40)
        Me.ListViewHaendelsesLog.Name = "ListViewHaendelsesLog"
        Me.ListViewHaendelsesLog.Size = New System.Drawing.Size(551, 252)
        Me.ListViewHaendelsesLog.TabIndex = 71
        Me.ListViewHaendelsesLog.UseCompatibleStateImageBehavior = False
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(153, 40)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 252)
        Me.Splitter1.TabIndex = 70
        Me.Splitter1.TabStop = False
        '
        'UserControlCheckedListBoxAutomaterHaen
        '
        Me.UserControlCheckedListBoxAutomaterHaen.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.UserControlCheckedListBoxAutomaterHaen.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserControlCheckedListBoxAutomaterHaen.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserControlCheckedListBoxAutomaterHaen.Location = New System.Drawing.Point(3, 40)
        Me.UserControlCheckedListBoxAutomaterHaen.Name = "UserControlCheckedListBoxAutomaterHaen"
        Me.UserControlCheckedListBoxAutomaterHaen.OnlyOneSelection = False
        Me.UserControlCheckedListBoxAutomaterHaen.Size = New System.Drawing.Size(150, 252)
        Me.UserControlCheckedListBoxAutomaterHaen.TabIndex = 69
        '
        'PanelButton
        '
        Me.PanelButton.Controls.Add(Me.ButtonFind)
        Me.PanelButton.Controls.Add(Me.LabelTilDato)
        Me.PanelButton.Controls.Add(Me.DateTimePickerFraDato)
        Me.PanelButton.Controls.Add(Me.ComboBoxFelt)
        Me.PanelButton.Controls.Add(Me.LabelFraDato)
        Me.PanelButton.Controls.Add(Me.TextBoxFind)
        Me.PanelButton.Controls.Add(Me.LabelFind)
        Me.PanelButton.Controls.Add(Me.ComboBoxFraTid)
        Me.PanelButton.Controls.Add(Me.LabelFelt)
        Me.PanelButton.Controls.Add(Me.ButtonOK)
        Me.PanelButton.Controls.Add(Me.ComboBoxTilTid)
        Me.PanelButton.Controls.Add(Me.ButtonReset)
        Me.PanelButton.Controls.Add(Me.DateTimePickerTilDato)
        Me.PanelButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelButton.Location = New System.Drawing.Point(3, 292)
        Me.PanelButton.Name = "PanelButton"
        Me.PanelButton.Size = New System.Drawing.Size(704, 70)
        Me.PanelButton.TabIndex = 66
        '
        'ButtonFind
        '
        Me.ButtonFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonFind.Location = New System.Drawing.Point(397, 9)
        Me.ButtonFind.Name = "ButtonFind"
        Me.ButtonFind.Size = New System.Drawing.Size(80, 23)
        Me.ButtonFind.TabIndex = 66
        Me.ButtonFind.Tag = ""
        Me.ButtonFind.Text = "Søg"
        '
        'LabelTilDato
        '
        Me.LabelTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTilDato.Location = New System.Drawing.Point(297, 39)
        Me.LabelTilDato.Name = "LabelTilDato"
        Me.LabelTilDato.Size = New System.Drawing.Size(36, 23)
        Me.LabelTilDato.TabIndex = 69
        Me.LabelTilDato.Text = "Til"
        Me.LabelTilDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateTimePickerFraDato
        '
        Me.DateTimePickerFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerFraDato.Location = New System.Drawing.Point(57, 39)
        Me.DateTimePickerFraDato.Name = "DateTimePickerFraDato"
        Me.DateTimePickerFraDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerFraDato.TabIndex = 70
        '
        'ComboBoxFelt
        '
        Me.ComboBoxFelt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxFelt.Items.AddRange(New Object() {"Automat", "Hændelse", "Tidspunkt", "Tekst"})
        Me.ComboBoxFelt.Location = New System.Drawing.Point(57, 9)
        Me.ComboBoxFelt.Name = "ComboBoxFelt"
        Me.ComboBoxFelt.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxFelt.TabIndex = 64
        '
        'LabelFraDato
        '
        Me.LabelFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFraDato.Location = New System.Drawing.Point(7, 39)
        Me.LabelFraDato.Name = "LabelFraDato"
        Me.LabelFraDato.Size = New System.Drawing.Size(36, 23)
        Me.LabelFraDato.TabIndex = 68
        Me.LabelFraDato.Text = "Fra"
        Me.LabelFraDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxFind
        '
        Me.TextBoxFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFind.Location = New System.Drawing.Point(237, 9)
        Me.TextBoxFind.Name = "TextBoxFind"
        Me.TextBoxFind.Size = New System.Drawing.Size(100, 21)
        Me.TextBoxFind.TabIndex = 61
        '
        'LabelFind
        '
        Me.LabelFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFind.Location = New System.Drawing.Point(187, 9)
        Me.LabelFind.Name = "LabelFind"
        Me.LabelFind.Size = New System.Drawing.Size(40, 23)
        Me.LabelFind.TabIndex = 65
        Me.LabelFind.Text = "Find"
        Me.LabelFind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxFraTid
        '
        Me.ComboBoxFraTid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxFraTid.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "23:59"})
        Me.ComboBoxFraTid.Location = New System.Drawing.Point(227, 39)
        Me.ComboBoxFraTid.Name = "ComboBoxFraTid"
        Me.ComboBoxFraTid.Size = New System.Drawing.Size(60, 21)
        Me.ComboBoxFraTid.TabIndex = 73
        Me.ComboBoxFraTid.Text = "00:00"
        '
        'LabelFelt
        '
        Me.LabelFelt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFelt.Location = New System.Drawing.Point(7, 9)
        Me.LabelFelt.Name = "LabelFelt"
        Me.LabelFelt.Size = New System.Drawing.Size(40, 23)
        Me.LabelFelt.TabIndex = 63
        Me.LabelFelt.Text = "Søge i"
        Me.LabelFelt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(617, 39)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(80, 23)
        Me.ButtonOK.TabIndex = 62
        Me.ButtonOK.Tag = ""
        Me.ButtonOK.Text = "OK"
        '
        'ComboBoxTilTid
        '
        Me.ComboBoxTilTid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxTilTid.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "23:59"})
        Me.ComboBoxTilTid.Location = New System.Drawing.Point(507, 39)
        Me.ComboBoxTilTid.Name = "ComboBoxTilTid"
        Me.ComboBoxTilTid.Size = New System.Drawing.Size(60, 21)
        Me.ComboBoxTilTid.TabIndex = 72
        Me.ComboBoxTilTid.Text = "23:59"
        '
        'ButtonReset
        '
        Me.ButtonReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonReset.Location = New System.Drawing.Point(487, 9)
        Me.ButtonReset.Name = "ButtonReset"
        Me.ButtonReset.Size = New System.Drawing.Size(80, 23)
        Me.ButtonReset.TabIndex = 67
        Me.ButtonReset.Text = "Reset"
        '
        'DateTimePickerTilDato
        '
        Me.DateTimePickerTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerTilDato.Location = New System.Drawing.Point(337, 39)
        Me.DateTimePickerTilDato.Name = "DateTimePickerTilDato"
        Me.DateTimePickerTilDato.Size = New System.Drawing.Size(168, 21)
        Me.DateTimePickerTilDato.TabIndex = 71
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.LabelAutomater)
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 17)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(704, 23)
        Me.PanelTop.TabIndex = 65
        '
        'LabelAutomater
        '
        Me.LabelAutomater.Location = New System.Drawing.Point(10, 5)
        Me.LabelAutomater.Name = "LabelAutomater"
        Me.LabelAutomater.Size = New System.Drawing.Size(160, 23)
        Me.LabelAutomater.TabIndex = 66
        Me.LabelAutomater.Tag = "Automater"
        Me.LabelAutomater.Text = "Automater"
        Me.LabelAutomater.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelCount
        '
        Me.LabelCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCount.Location = New System.Drawing.Point(580, 5)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(100, 20)
        Me.LabelCount.TabIndex = 64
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
        'UserControlHaendelsesLog
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxHaendelsesLog)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlHaendelsesLog"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxHaendelsesLog.ResumeLayout(False)
        Me.PanelButton.ResumeLayout(False)
        Me.PanelButton.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
