Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UserControlAlarmTypeMobil
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents GroupBoxSMSAlarm As Windows.Forms.GroupBox
    Friend WithEvents GroupBoxVagtplan As Windows.Forms.GroupBox
    Friend WithEvents PanelVagtPlanLeft As Windows.Forms.Panel
    Friend WithEvents LabelMobil As Windows.Forms.Label
    Friend WithEvents ButtonVagtplanDelete As Windows.Forms.Button
    Friend WithEvents ButtonVagtplanAdd As Windows.Forms.Button
    Friend WithEvents ComboBoxBrugerNavn As Windows.Forms.ComboBox
    Friend WithEvents LabelBrugerNavn As Windows.Forms.Label
    Friend WithEvents TextBoxMobil As Windows.Forms.TextBox
    Friend WithEvents PictureBoxClose As Windows.Forms.PictureBox
    Friend WithEvents ComboBoxAlarmType As Windows.Forms.ComboBox
    Friend WithEvents LabelAlarmType As Windows.Forms.Label
    Friend WithEvents TextBoxDescription As Windows.Forms.TextBox
    Friend WithEvents LabelDescription As Windows.Forms.Label
    Friend WithEvents ListBoxVIEWAlarmTypeMobil As Windows.Forms.ListBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlAlarmTypeMobil))
        Me.GroupBoxSMSAlarm = New System.Windows.Forms.GroupBox()
        Me.GroupBoxVagtplan = New System.Windows.Forms.GroupBox()
        Me.ListBoxVIEWAlarmTypeMobil = New System.Windows.Forms.ListBox()
        Me.PanelVagtPlanLeft = New System.Windows.Forms.Panel()
        Me.LabelDescription = New System.Windows.Forms.Label()
        Me.TextBoxDescription = New System.Windows.Forms.TextBox()
        Me.ComboBoxAlarmType = New System.Windows.Forms.ComboBox()
        Me.LabelAlarmType = New System.Windows.Forms.Label()
        Me.LabelMobil = New System.Windows.Forms.Label()
        Me.ButtonVagtplanDelete = New System.Windows.Forms.Button()
        Me.ButtonVagtplanAdd = New System.Windows.Forms.Button()
        Me.ComboBoxBrugerNavn = New System.Windows.Forms.ComboBox()
        Me.LabelBrugerNavn = New System.Windows.Forms.Label()
        Me.TextBoxMobil = New System.Windows.Forms.TextBox()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.GroupBoxSMSAlarm.SuspendLayout()
        Me.GroupBoxVagtplan.SuspendLayout()
        Me.PanelVagtPlanLeft.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxSMSAlarm
        '
        Me.GroupBoxSMSAlarm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBoxSMSAlarm.Controls.Add(Me.GroupBoxVagtplan)
        Me.GroupBoxSMSAlarm.Controls.Add(Me.PictureBoxClose)
        Me.GroupBoxSMSAlarm.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxSMSAlarm.Name = "GroupBoxSMSAlarm"
        Me.GroupBoxSMSAlarm.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxSMSAlarm.TabIndex = 34
        Me.GroupBoxSMSAlarm.TabStop = False
        Me.GroupBoxSMSAlarm.Text = "SMS - Alarm"
        '
        'GroupBoxVagtplan
        '
        Me.GroupBoxVagtplan.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBoxVagtplan.Controls.Add(Me.ListBoxVIEWAlarmTypeMobil)
        Me.GroupBoxVagtplan.Controls.Add(Me.PanelVagtPlanLeft)
        Me.GroupBoxVagtplan.Location = New System.Drawing.Point(10, 41)
        Me.GroupBoxVagtplan.Name = "GroupBoxVagtplan"
        Me.GroupBoxVagtplan.Size = New System.Drawing.Size(690, 309)
        Me.GroupBoxVagtplan.TabIndex = 30
        Me.GroupBoxVagtplan.TabStop = False
        Me.GroupBoxVagtplan.Text = "Vagtplan"
        '
        'ListBoxVIEWAlarmTypeMobil
        '
        Me.ListBoxVIEWAlarmTypeMobil.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxVIEWAlarmTypeMobil.Location = New System.Drawing.Point(360, 17)
        Me.ListBoxVIEWAlarmTypeMobil.Name = "ListBoxVIEWAlarmTypeMobil"
        Me.ListBoxVIEWAlarmTypeMobil.Size = New System.Drawing.Size(327, 289)
        Me.ListBoxVIEWAlarmTypeMobil.TabIndex = 53
        '
        'PanelVagtPlanLeft
        '
        Me.PanelVagtPlanLeft.Controls.Add(Me.LabelDescription)
        Me.PanelVagtPlanLeft.Controls.Add(Me.TextBoxDescription)
        Me.PanelVagtPlanLeft.Controls.Add(Me.ComboBoxAlarmType)
        Me.PanelVagtPlanLeft.Controls.Add(Me.LabelAlarmType)
        Me.PanelVagtPlanLeft.Controls.Add(Me.LabelMobil)
        Me.PanelVagtPlanLeft.Controls.Add(Me.ButtonVagtplanDelete)
        Me.PanelVagtPlanLeft.Controls.Add(Me.ButtonVagtplanAdd)
        Me.PanelVagtPlanLeft.Controls.Add(Me.ComboBoxBrugerNavn)
        Me.PanelVagtPlanLeft.Controls.Add(Me.LabelBrugerNavn)
        Me.PanelVagtPlanLeft.Controls.Add(Me.TextBoxMobil)
        Me.PanelVagtPlanLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelVagtPlanLeft.Location = New System.Drawing.Point(3, 17)
        Me.PanelVagtPlanLeft.Name = "PanelVagtPlanLeft"
        Me.PanelVagtPlanLeft.Size = New System.Drawing.Size(357, 289)
        Me.PanelVagtPlanLeft.TabIndex = 52
        '
        'LabelDescription
        '
        Me.LabelDescription.Location = New System.Drawing.Point(10, 100)
        Me.LabelDescription.Name = "LabelDescription"
        Me.LabelDescription.Size = New System.Drawing.Size(70, 23)
        Me.LabelDescription.TabIndex = 55
        Me.LabelDescription.Text = "Beskrivelse"
        Me.LabelDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxDescription
        '
        Me.TextBoxDescription.Location = New System.Drawing.Point(80, 100)
        Me.TextBoxDescription.Multiline = True
        Me.TextBoxDescription.Name = "TextBoxDescription"
        Me.TextBoxDescription.ReadOnly = True
        Me.TextBoxDescription.Size = New System.Drawing.Size(180, 170)
        Me.TextBoxDescription.TabIndex = 54
        '
        'ComboBoxAlarmType
        '
        Me.ComboBoxAlarmType.DisplayMember = "Alarm"
        Me.ComboBoxAlarmType.Location = New System.Drawing.Point(80, 70)
        Me.ComboBoxAlarmType.Name = "ComboBoxAlarmType"
        Me.ComboBoxAlarmType.Size = New System.Drawing.Size(180, 21)
        Me.ComboBoxAlarmType.TabIndex = 53
        '
        'LabelAlarmType
        '
        Me.LabelAlarmType.Location = New System.Drawing.Point(10, 70)
        Me.LabelAlarmType.Name = "LabelAlarmType"
        Me.LabelAlarmType.Size = New System.Drawing.Size(70, 23)
        Me.LabelAlarmType.TabIndex = 52
        Me.LabelAlarmType.Text = "Alarm"
        Me.LabelAlarmType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelMobil
        '
        Me.LabelMobil.Location = New System.Drawing.Point(10, 40)
        Me.LabelMobil.Name = "LabelMobil"
        Me.LabelMobil.Size = New System.Drawing.Size(70, 23)
        Me.LabelMobil.TabIndex = 50
        Me.LabelMobil.Text = "Mobil"
        Me.LabelMobil.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonVagtplanDelete
        '
        Me.ButtonVagtplanDelete.Location = New System.Drawing.Point(270, 40)
        Me.ButtonVagtplanDelete.Name = "ButtonVagtplanDelete"
        Me.ButtonVagtplanDelete.Size = New System.Drawing.Size(80, 23)
        Me.ButtonVagtplanDelete.TabIndex = 44
        Me.ButtonVagtplanDelete.Text = "Slet"
        '
        'ButtonVagtplanAdd
        '
        Me.ButtonVagtplanAdd.Location = New System.Drawing.Point(270, 10)
        Me.ButtonVagtplanAdd.Name = "ButtonVagtplanAdd"
        Me.ButtonVagtplanAdd.Size = New System.Drawing.Size(80, 23)
        Me.ButtonVagtplanAdd.TabIndex = 42
        Me.ButtonVagtplanAdd.Text = "Tilføj"
        '
        'ComboBoxBrugerNavn
        '
        Me.ComboBoxBrugerNavn.DisplayMember = "Navn"
        Me.ComboBoxBrugerNavn.Location = New System.Drawing.Point(80, 10)
        Me.ComboBoxBrugerNavn.Name = "ComboBoxBrugerNavn"
        Me.ComboBoxBrugerNavn.Size = New System.Drawing.Size(180, 21)
        Me.ComboBoxBrugerNavn.TabIndex = 30
        '
        'LabelBrugerNavn
        '
        Me.LabelBrugerNavn.Location = New System.Drawing.Point(10, 10)
        Me.LabelBrugerNavn.Name = "LabelBrugerNavn"
        Me.LabelBrugerNavn.Size = New System.Drawing.Size(70, 23)
        Me.LabelBrugerNavn.TabIndex = 4
        Me.LabelBrugerNavn.Text = "Navn"
        Me.LabelBrugerNavn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxMobil
        '
        Me.TextBoxMobil.Location = New System.Drawing.Point(80, 40)
        Me.TextBoxMobil.Name = "TextBoxMobil"
        Me.TextBoxMobil.ReadOnly = True
        Me.TextBoxMobil.Size = New System.Drawing.Size(180, 21)
        Me.TextBoxMobil.TabIndex = 51
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxClose.Image = CType(resources.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(685, 15)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxClose.TabIndex = 29
        Me.PictureBoxClose.TabStop = False
        '
        'UserControlAlarmTypeMobil
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxSMSAlarm)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlAlarmTypeMobil"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxSMSAlarm.ResumeLayout(False)
        Me.GroupBoxVagtplan.ResumeLayout(False)
        Me.PanelVagtPlanLeft.ResumeLayout(False)
        Me.PanelVagtPlanLeft.PerformLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
