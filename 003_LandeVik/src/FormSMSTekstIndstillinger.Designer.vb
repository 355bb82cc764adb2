<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSMSTekstIndstillinger
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControlSMSTekstIndstillinger As System.Windows.Forms.TabControl
    Friend WithEvents TabPageKodeEnhed As System.Windows.Forms.TabPage
    Friend WithEvents TabPageKodeFejl As System.Windows.Forms.TabPage
    Friend WithEvents TabPageHardCodedTextSMS As System.Windows.Forms.TabPage
    Friend WithEvents ButtonKode_Enhed_Save As System.Windows.Forms.Button
    Friend WithEvents TextBoxKode_Enhed_UpdateTimeStamp As System.Windows.Forms.TextBox
    Friend WithEvents LabelKode_Enhed_UpdateTimeStamp As System.Windows.Forms.Label
    Friend WithEvents TextBoxKode_Enhed_Enhed As System.Windows.Forms.TextBox
    Friend WithEvents LabelKode_Enhed_Enhed As System.Windows.Forms.Label
    Friend WithEvents TextBoxKode_Enhed_Kode As System.Windows.Forms.TextBox
    Friend WithEvents LabelKode_Enhed_Kode As System.Windows.Forms.Label
    Friend WithEvents LabelKode_Enhed_Valg As System.Windows.Forms.Label
    Friend WithEvents ComboBoxKode_Enhed_Valg As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonKode_Enhed_Delete As System.Windows.Forms.Button
    Friend WithEvents ButtonKode_Enhed_New As System.Windows.Forms.Button
    Friend WithEvents ButtonKode_Fejl_Delete As System.Windows.Forms.Button
    Friend WithEvents ButtonKode_Fejl_New As System.Windows.Forms.Button
    Friend WithEvents ButtonKode_Fejl_Save As System.Windows.Forms.Button
    Friend WithEvents TextBoxKode_Fejl_UpdateTimeStamp As System.Windows.Forms.TextBox
    Friend WithEvents LabelKode_Fejl_UpdateTimeStamp As System.Windows.Forms.Label
    Friend WithEvents TextBoxKode_Fejl_Fejl As System.Windows.Forms.TextBox
    Friend WithEvents LabelKode_Fejl_Fejl As System.Windows.Forms.Label
    Friend WithEvents TextBoxKode_Fejl_Kode As System.Windows.Forms.TextBox
    Friend WithEvents LabelKode_Fejl_Kode As System.Windows.Forms.Label
    Friend WithEvents LabelKode_Fejl_Valg As System.Windows.Forms.Label
    Friend WithEvents ComboBoxKode_Fejl_Valg As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonHardCodedTextSMS_Save As System.Windows.Forms.Button
    Friend WithEvents TextBoxHardCodedTextSMS_UpdateTimeStamp As System.Windows.Forms.TextBox
    Friend WithEvents LabelHardCodedTextSMS_UpdateTimeStamp As System.Windows.Forms.Label
    Friend WithEvents TextBoxHardCodedTextSMS_ShortText As System.Windows.Forms.TextBox
    Friend WithEvents LabelHardCodedTextSMS_ShortText As System.Windows.Forms.Label
    Friend WithEvents TextBoxHardCodedTextSMS_HardCodedText As System.Windows.Forms.TextBox
    Friend WithEvents LabelHardCodedTextSMS_HardCodedText As System.Windows.Forms.Label
    Friend WithEvents LabelHardCodedTextSMS_Valg As System.Windows.Forms.Label
    Friend WithEvents ComboBoxHardCodedTextSMS_Valg As System.Windows.Forms.ComboBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControlSMSTekstIndstillinger = New System.Windows.Forms.TabControl()
        Me.TabPageKodeEnhed = New System.Windows.Forms.TabPage()
        Me.ButtonKode_Enhed_Delete = New System.Windows.Forms.Button()
        Me.ButtonKode_Enhed_New = New System.Windows.Forms.Button()
        Me.ButtonKode_Enhed_Save = New System.Windows.Forms.Button()
        Me.TextBoxKode_Enhed_UpdateTimeStamp = New System.Windows.Forms.TextBox()
        Me.LabelKode_Enhed_UpdateTimeStamp = New System.Windows.Forms.Label()
        Me.TextBoxKode_Enhed_Enhed = New System.Windows.Forms.TextBox()
        Me.LabelKode_Enhed_Enhed = New System.Windows.Forms.Label()
        Me.TextBoxKode_Enhed_Kode = New System.Windows.Forms.TextBox()
        Me.LabelKode_Enhed_Kode = New System.Windows.Forms.Label()
        Me.LabelKode_Enhed_Valg = New System.Windows.Forms.Label()
        Me.ComboBoxKode_Enhed_Valg = New System.Windows.Forms.ComboBox()
        Me.TabPageKodeFejl = New System.Windows.Forms.TabPage()
        Me.ButtonKode_Fejl_Delete = New System.Windows.Forms.Button()
        Me.ButtonKode_Fejl_New = New System.Windows.Forms.Button()
        Me.ButtonKode_Fejl_Save = New System.Windows.Forms.Button()
        Me.TextBoxKode_Fejl_UpdateTimeStamp = New System.Windows.Forms.TextBox()
        Me.LabelKode_Fejl_UpdateTimeStamp = New System.Windows.Forms.Label()
        Me.TextBoxKode_Fejl_Fejl = New System.Windows.Forms.TextBox()
        Me.LabelKode_Fejl_Fejl = New System.Windows.Forms.Label()
        Me.TextBoxKode_Fejl_Kode = New System.Windows.Forms.TextBox()
        Me.LabelKode_Fejl_Kode = New System.Windows.Forms.Label()
        Me.LabelKode_Fejl_Valg = New System.Windows.Forms.Label()
        Me.ComboBoxKode_Fejl_Valg = New System.Windows.Forms.ComboBox()
        Me.TabPageHardCodedTextSMS = New System.Windows.Forms.TabPage()
        Me.ButtonHardCodedTextSMS_Save = New System.Windows.Forms.Button()
        Me.TextBoxHardCodedTextSMS_UpdateTimeStamp = New System.Windows.Forms.TextBox()
        Me.LabelHardCodedTextSMS_UpdateTimeStamp = New System.Windows.Forms.Label()
        Me.TextBoxHardCodedTextSMS_ShortText = New System.Windows.Forms.TextBox()
        Me.LabelHardCodedTextSMS_ShortText = New System.Windows.Forms.Label()
        Me.TextBoxHardCodedTextSMS_HardCodedText = New System.Windows.Forms.TextBox()
        Me.LabelHardCodedTextSMS_HardCodedText = New System.Windows.Forms.Label()
        Me.LabelHardCodedTextSMS_Valg = New System.Windows.Forms.Label()
        Me.ComboBoxHardCodedTextSMS_Valg = New System.Windows.Forms.ComboBox()
        Me.TabControlSMSTekstIndstillinger.SuspendLayout()
        Me.TabPageKodeEnhed.SuspendLayout()
        Me.TabPageKodeFejl.SuspendLayout()
        Me.TabPageHardCodedTextSMS.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControlSMSTekstIndstillinger
        '
        Me.TabControlSMSTekstIndstillinger.Controls.Add(Me.TabPageKodeEnhed)
        Me.TabControlSMSTekstIndstillinger.Controls.Add(Me.TabPageKodeFejl)
        Me.TabControlSMSTekstIndstillinger.Controls.Add(Me.TabPageHardCodedTextSMS)
        Me.TabControlSMSTekstIndstillinger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlSMSTekstIndstillinger.Location = New System.Drawing.Point(0, 0)
        Me.TabControlSMSTekstIndstillinger.Name = "TabControlSMSTekstIndstillinger"
        Me.TabControlSMSTekstIndstillinger.Padding = New System.Drawing.Point(10, 3)
        Me.TabControlSMSTekstIndstillinger.SelectedIndex = 0
        Me.TabControlSMSTekstIndstillinger.Size = New System.Drawing.Size(364, 188)
        Me.TabControlSMSTekstIndstillinger.TabIndex = 0
        '
        'TabPageKodeEnhed
        '
        Me.TabPageKodeEnhed.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TabPageKodeEnhed.Controls.Add(Me.ButtonKode_Enhed_Delete)
        Me.TabPageKodeEnhed.Controls.Add(Me.ButtonKode_Enhed_New)
        Me.TabPageKodeEnhed.Controls.Add(Me.ButtonKode_Enhed_Save)
        Me.TabPageKodeEnhed.Controls.Add(Me.TextBoxKode_Enhed_UpdateTimeStamp)
        Me.TabPageKodeEnhed.Controls.Add(Me.LabelKode_Enhed_UpdateTimeStamp)
        Me.TabPageKodeEnhed.Controls.Add(Me.TextBoxKode_Enhed_Enhed)
        Me.TabPageKodeEnhed.Controls.Add(Me.LabelKode_Enhed_Enhed)
        Me.TabPageKodeEnhed.Controls.Add(Me.TextBoxKode_Enhed_Kode)
        Me.TabPageKodeEnhed.Controls.Add(Me.LabelKode_Enhed_Kode)
        Me.TabPageKodeEnhed.Controls.Add(Me.LabelKode_Enhed_Valg)
        Me.TabPageKodeEnhed.Controls.Add(Me.ComboBoxKode_Enhed_Valg)
        Me.TabPageKodeEnhed.Location = New System.Drawing.Point(4, 22)
        Me.TabPageKodeEnhed.Name = "TabPageKodeEnhed"
        Me.TabPageKodeEnhed.Size = New System.Drawing.Size(356, 162)
        Me.TabPageKodeEnhed.TabIndex = 0
        Me.TabPageKodeEnhed.Text = "Enhed"
        '
        'ButtonKode_Enhed_Delete
        '
        Me.ButtonKode_Enhed_Delete.Location = New System.Drawing.Point(180, 130)
        Me.ButtonKode_Enhed_Delete.Name = "ButtonKode_Enhed_Delete"
        Me.ButtonKode_Enhed_Delete.Size = New System.Drawing.Size(80, 23)
        Me.ButtonKode_Enhed_Delete.TabIndex = 10
        Me.ButtonKode_Enhed_Delete.Text = "Slet"
        '
        'ButtonKode_Enhed_New
        '
        Me.ButtonKode_Enhed_New.Location = New System.Drawing.Point(90, 130)
        Me.ButtonKode_Enhed_New.Name = "ButtonKode_Enhed_New"
        Me.ButtonKode_Enhed_New.Size = New System.Drawing.Size(80, 23)
        Me.ButtonKode_Enhed_New.TabIndex = 9
        Me.ButtonKode_Enhed_New.Text = "Ny"
        '
        'ButtonKode_Enhed_Save
        '
        Me.ButtonKode_Enhed_Save.Location = New System.Drawing.Point(270, 130)
        Me.ButtonKode_Enhed_Save.Name = "ButtonKode_Enhed_Save"
        Me.ButtonKode_Enhed_Save.Size = New System.Drawing.Size(80, 23)
        Me.ButtonKode_Enhed_Save.TabIndex = 8
        Me.ButtonKode_Enhed_Save.Text = "Gem"
        '
        'TextBoxKode_Enhed_UpdateTimeStamp
        '
        Me.TextBoxKode_Enhed_UpdateTimeStamp.Location = New System.Drawing.Point(90, 100)
        Me.TextBoxKode_Enhed_UpdateTimeStamp.Name = "TextBoxKode_Enhed_UpdateTimeStamp"
        Me.TextBoxKode_Enhed_UpdateTimeStamp.ReadOnly = True
        Me.TextBoxKode_Enhed_UpdateTimeStamp.Size = New System.Drawing.Size(260, 21)
        Me.TextBoxKode_Enhed_UpdateTimeStamp.TabIndex = 7
        Me.TextBoxKode_Enhed_UpdateTimeStamp.Text = ""
        '
        'LabelKode_Enhed_UpdateTimeStamp
        '
        Me.LabelKode_Enhed_UpdateTimeStamp.Location = New System.Drawing.Point(10, 100)
        Me.LabelKode_Enhed_UpdateTimeStamp.Name = "LabelKode_Enhed_UpdateTimeStamp"
        Me.LabelKode_Enhed_UpdateTimeStamp.Size = New System.Drawing.Size(80, 23)
        Me.LabelKode_Enhed_UpdateTimeStamp.TabIndex = 6
        Me.LabelKode_Enhed_UpdateTimeStamp.Text = "Opdateret"
        Me.LabelKode_Enhed_UpdateTimeStamp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxKode_Enhed_Enhed
        '
        Me.TextBoxKode_Enhed_Enhed.Location = New System.Drawing.Point(90, 70)
        Me.TextBoxKode_Enhed_Enhed.Name = "TextBoxKode_Enhed_Enhed"
        Me.TextBoxKode_Enhed_Enhed.Size = New System.Drawing.Size(260, 21)
        Me.TextBoxKode_Enhed_Enhed.TabIndex = 5
        Me.TextBoxKode_Enhed_Enhed.Text = ""
        '
        'LabelKode_Enhed_Enhed
        '
        Me.LabelKode_Enhed_Enhed.Location = New System.Drawing.Point(10, 70)
        Me.LabelKode_Enhed_Enhed.Name = "LabelKode_Enhed_Enhed"
        Me.LabelKode_Enhed_Enhed.Size = New System.Drawing.Size(80, 23)
        Me.LabelKode_Enhed_Enhed.TabIndex = 4
        Me.LabelKode_Enhed_Enhed.Text = "Enhed"
        Me.LabelKode_Enhed_Enhed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxKode_Enhed_Kode
        '
        Me.TextBoxKode_Enhed_Kode.Location = New System.Drawing.Point(90, 40)
        Me.TextBoxKode_Enhed_Kode.Name = "TextBoxKode_Enhed_Kode"
        Me.TextBoxKode_Enhed_Kode.ReadOnly = True
        Me.TextBoxKode_Enhed_Kode.Size = New System.Drawing.Size(40, 21)
        Me.TextBoxKode_Enhed_Kode.TabIndex = 3
        Me.TextBoxKode_Enhed_Kode.Text = ""
        '
        'LabelKode_Enhed_Kode
        '
        Me.LabelKode_Enhed_Kode.Location = New System.Drawing.Point(10, 40)
        Me.LabelKode_Enhed_Kode.Name = "LabelKode_Enhed_Kode"
        Me.LabelKode_Enhed_Kode.Size = New System.Drawing.Size(80, 23)
        Me.LabelKode_Enhed_Kode.TabIndex = 2
        Me.LabelKode_Enhed_Kode.Text = "Kode"
        Me.LabelKode_Enhed_Kode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelKode_Enhed_Valg
        '
        Me.LabelKode_Enhed_Valg.Location = New System.Drawing.Point(10, 10)
        Me.LabelKode_Enhed_Valg.Name = "LabelKode_Enhed_Valg"
        Me.LabelKode_Enhed_Valg.Size = New System.Drawing.Size(80, 23)
        Me.LabelKode_Enhed_Valg.TabIndex = 1
        Me.LabelKode_Enhed_Valg.Text = "Vælg"
        Me.LabelKode_Enhed_Valg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxKode_Enhed_Valg
        '
        Me.ComboBoxKode_Enhed_Valg.Location = New System.Drawing.Point(90, 10)
        Me.ComboBoxKode_Enhed_Valg.Name = "ComboBoxKode_Enhed_Valg"
        Me.ComboBoxKode_Enhed_Valg.Size = New System.Drawing.Size(260, 21)
        Me.ComboBoxKode_Enhed_Valg.TabIndex = 0
        '
        'TabPageKodeFejl
        '
        Me.TabPageKodeFejl.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TabPageKodeFejl.Controls.Add(Me.ButtonKode_Fejl_Delete)
        Me.TabPageKodeFejl.Controls.Add(Me.ButtonKode_Fejl_New)
        Me.TabPageKodeFejl.Controls.Add(Me.ButtonKode_Fejl_Save)
        Me.TabPageKodeFejl.Controls.Add(Me.TextBoxKode_Fejl_UpdateTimeStamp)
        Me.TabPageKodeFejl.Controls.Add(Me.LabelKode_Fejl_UpdateTimeStamp)
        Me.TabPageKodeFejl.Controls.Add(Me.TextBoxKode_Fejl_Fejl)
        Me.TabPageKodeFejl.Controls.Add(Me.LabelKode_Fejl_Fejl)
        Me.TabPageKodeFejl.Controls.Add(Me.TextBoxKode_Fejl_Kode)
        Me.TabPageKodeFejl.Controls.Add(Me.LabelKode_Fejl_Kode)
        Me.TabPageKodeFejl.Controls.Add(Me.LabelKode_Fejl_Valg)
        Me.TabPageKodeFejl.Controls.Add(Me.ComboBoxKode_Fejl_Valg)
        Me.TabPageKodeFejl.Location = New System.Drawing.Point(4, 22)
        Me.TabPageKodeFejl.Name = "TabPageKodeFejl"
        Me.TabPageKodeFejl.Size = New System.Drawing.Size(356, 162)
        Me.TabPageKodeFejl.TabIndex = 1
        Me.TabPageKodeFejl.Text = "Fejl"
        '
        'ButtonKode_Fejl_Delete
        '
        Me.ButtonKode_Fejl_Delete.Location = New System.Drawing.Point(180, 130)
        Me.ButtonKode_Fejl_Delete.Name = "ButtonKode_Fejl_Delete"
        Me.ButtonKode_Fejl_Delete.Size = New System.Drawing.Size(80, 23)
        Me.ButtonKode_Fejl_Delete.TabIndex = 21
        Me.ButtonKode_Fejl_Delete.Text = "Slet"
        '
        'ButtonKode_Fejl_New
        '
        Me.ButtonKode_Fejl_New.Location = New System.Drawing.Point(90, 130)
        Me.ButtonKode_Fejl_New.Name = "ButtonKode_Fejl_New"
        Me.ButtonKode_Fejl_New.Size = New System.Drawing.Size(80, 23)
        Me.ButtonKode_Fejl_New.TabIndex = 20
        Me.ButtonKode_Fejl_New.Text = "Ny"
        '
        'ButtonKode_Fejl_Save
        '
        Me.ButtonKode_Fejl_Save.Location = New System.Drawing.Point(270, 130)
        Me.ButtonKode_Fejl_Save.Name = "ButtonKode_Fejl_Save"
        Me.ButtonKode_Fejl_Save.Size = New System.Drawing.Size(80, 23)
        Me.ButtonKode_Fejl_Save.TabIndex = 19
        Me.ButtonKode_Fejl_Save.Text = "Gem"
        '
        'TextBoxKode_Fejl_UpdateTimeStamp
        '
        Me.TextBoxKode_Fejl_UpdateTimeStamp.Location = New System.Drawing.Point(90, 100)
        Me.TextBoxKode_Fejl_UpdateTimeStamp.Name = "TextBoxKode_Fejl_UpdateTimeStamp"
        Me.TextBoxKode_Fejl_UpdateTimeStamp.ReadOnly = True
        Me.TextBoxKode_Fejl_UpdateTimeStamp.Size = New System.Drawing.Size(260, 21)
        Me.TextBoxKode_Fejl_UpdateTimeStamp.TabIndex = 18
        Me.TextBoxKode_Fejl_UpdateTimeStamp.Text = ""
        '
        'LabelKode_Fejl_UpdateTimeStamp
        '
        Me.LabelKode_Fejl_UpdateTimeStamp.Location = New System.Drawing.Point(10, 100)
        Me.LabelKode_Fejl_UpdateTimeStamp.Name = "LabelKode_Fejl_UpdateTimeStamp"
        Me.LabelKode_Fejl_UpdateTimeStamp.Size = New System.Drawing.Size(80, 23)
        Me.LabelKode_Fejl_UpdateTimeStamp.TabIndex = 17
        Me.LabelKode_Fejl_UpdateTimeStamp.Text = "Opdateret"
        Me.LabelKode_Fejl_UpdateTimeStamp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxKode_Fejl_Fejl
        '
        Me.TextBoxKode_Fejl_Fejl.Location = New System.Drawing.Point(90, 70)
        Me.TextBoxKode_Fejl_Fejl.Name = "TextBoxKode_Fejl_Fejl"
        Me.TextBoxKode_Fejl_Fejl.Size = New System.Drawing.Size(260, 21)
        Me.TextBoxKode_Fejl_Fejl.TabIndex = 16
        Me.TextBoxKode_Fejl_Fejl.Text = ""
        '
        'LabelKode_Fejl_Fejl
        '
        Me.LabelKode_Fejl_Fejl.Location = New System.Drawing.Point(10, 70)
        Me.LabelKode_Fejl_Fejl.Name = "LabelKode_Fejl_Fejl"
        Me.LabelKode_Fejl_Fejl.Size = New System.Drawing.Size(80, 23)
        Me.LabelKode_Fejl_Fejl.TabIndex = 15
        Me.LabelKode_Fejl_Fejl.Text = "Fejl"
        Me.LabelKode_Fejl_Fejl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxKode_Fejl_Kode
        '
        Me.TextBoxKode_Fejl_Kode.Location = New System.Drawing.Point(90, 40)
        Me.TextBoxKode_Fejl_Kode.Name = "TextBoxKode_Fejl_Kode"
        Me.TextBoxKode_Fejl_Kode.ReadOnly = True
        Me.TextBoxKode_Fejl_Kode.Size = New System.Drawing.Size(40, 21)
        Me.TextBoxKode_Fejl_Kode.TabIndex = 14
        Me.TextBoxKode_Fejl_Kode.Text = ""
        '
        'LabelKode_Fejl_Kode
        '
        Me.LabelKode_Fejl_Kode.Location = New System.Drawing.Point(10, 40)
        Me.LabelKode_Fejl_Kode.Name = "LabelKode_Fejl_Kode"
        Me.LabelKode_Fejl_Kode.Size = New System.Drawing.Size(80, 23)
        Me.LabelKode_Fejl_Kode.TabIndex = 13
        Me.LabelKode_Fejl_Kode.Text = "Kode"
        Me.LabelKode_Fejl_Kode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelKode_Fejl_Valg
        '
        Me.LabelKode_Fejl_Valg.Location = New System.Drawing.Point(10, 10)
        Me.LabelKode_Fejl_Valg.Name = "LabelKode_Fejl_Valg"
        Me.LabelKode_Fejl_Valg.Size = New System.Drawing.Size(80, 23)
        Me.LabelKode_Fejl_Valg.TabIndex = 12
        Me.LabelKode_Fejl_Valg.Text = "Vælg"
        Me.LabelKode_Fejl_Valg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxKode_Fejl_Valg
        '
        Me.ComboBoxKode_Fejl_Valg.Location = New System.Drawing.Point(90, 10)
        Me.ComboBoxKode_Fejl_Valg.Name = "ComboBoxKode_Fejl_Valg"
        Me.ComboBoxKode_Fejl_Valg.Size = New System.Drawing.Size(260, 21)
        Me.ComboBoxKode_Fejl_Valg.TabIndex = 11
        '
        'TabPageHardCodedTextSMS
        '
        Me.TabPageHardCodedTextSMS.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TabPageHardCodedTextSMS.Controls.Add(Me.ButtonHardCodedTextSMS_Save)
        Me.TabPageHardCodedTextSMS.Controls.Add(Me.TextBoxHardCodedTextSMS_UpdateTimeStamp)
        Me.TabPageHardCodedTextSMS.Controls.Add(Me.LabelHardCodedTextSMS_UpdateTimeStamp)
        Me.TabPageHardCodedTextSMS.Controls.Add(Me.TextBoxHardCodedTextSMS_ShortText)
        Me.TabPageHardCodedTextSMS.Controls.Add(Me.LabelHardCodedTextSMS_ShortText)
        Me.TabPageHardCodedTextSMS.Controls.Add(Me.TextBoxHardCodedTextSMS_HardCodedText)
        Me.TabPageHardCodedTextSMS.Controls.Add(Me.LabelHardCodedTextSMS_HardCodedText)
        Me.TabPageHardCodedTextSMS.Controls.Add(Me.LabelHardCodedTextSMS_Valg)
        Me.TabPageHardCodedTextSMS.Controls.Add(Me.ComboBoxHardCodedTextSMS_Valg)
        Me.TabPageHardCodedTextSMS.Location = New System.Drawing.Point(4, 22)
        Me.TabPageHardCodedTextSMS.Name = "TabPageHardCodedTextSMS"
        Me.TabPageHardCodedTextSMS.Size = New System.Drawing.Size(356, 162)
        Me.TabPageHardCodedTextSMS.TabIndex = 2
        Me.TabPageHardCodedTextSMS.Text = "Tekster"
        '
        'ButtonHardCodedTextSMS_Save
        '
        Me.ButtonHardCodedTextSMS_Save.Location = New System.Drawing.Point(270, 130)
        Me.ButtonHardCodedTextSMS_Save.Name = "ButtonHardCodedTextSMS_Save"
        Me.ButtonHardCodedTextSMS_Save.Size = New System.Drawing.Size(80, 23)
        Me.ButtonHardCodedTextSMS_Save.TabIndex = 28
        Me.ButtonHardCodedTextSMS_Save.Text = "Gem"
        '
        'TextBoxHardCodedTextSMS_UpdateTimeStamp
        '
        Me.TextBoxHardCodedTextSMS_UpdateTimeStamp.Location = New System.Drawing.Point(90, 100)
        Me.TextBoxHardCodedTextSMS_UpdateTimeStamp.Name = "TextBoxHardCodedTextSMS_UpdateTimeStamp"
        Me.TextBoxHardCodedTextSMS_UpdateTimeStamp.ReadOnly = True
        Me.TextBoxHardCodedTextSMS_UpdateTimeStamp.Size = New System.Drawing.Size(260, 21)
        Me.TextBoxHardCodedTextSMS_UpdateTimeStamp.TabIndex = 27
        Me.TextBoxHardCodedTextSMS_UpdateTimeStamp.Text = ""
        '
        'LabelHardCodedTextSMS_UpdateTimeStamp
        '
        Me.LabelHardCodedTextSMS_UpdateTimeStamp.Location = New System.Drawing.Point(10, 100)
        Me.LabelHardCodedTextSMS_UpdateTimeStamp.Name = "LabelHardCodedTextSMS_UpdateTimeStamp"
        Me.LabelHardCodedTextSMS_UpdateTimeStamp.Size = New System.Drawing.Size(80, 23)
        Me.LabelHardCodedTextSMS_UpdateTimeStamp.TabIndex = 26
        Me.LabelHardCodedTextSMS_UpdateTimeStamp.Text = "Opdateret"
        Me.LabelHardCodedTextSMS_UpdateTimeStamp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxHardCodedTextSMS_ShortText
        '
        Me.TextBoxHardCodedTextSMS_ShortText.Location = New System.Drawing.Point(90, 70)
        Me.TextBoxHardCodedTextSMS_ShortText.Name = "TextBoxHardCodedTextSMS_ShortText"
        Me.TextBoxHardCodedTextSMS_ShortText.Size = New System.Drawing.Size(260, 21)
        Me.TextBoxHardCodedTextSMS_ShortText.TabIndex = 25
        Me.TextBoxHardCodedTextSMS_ShortText.Text = ""
        '
        'LabelHardCodedTextSMS_ShortText
        '
        Me.LabelHardCodedTextSMS_ShortText.Location = New System.Drawing.Point(10, 70)
        Me.LabelHardCodedTextSMS_ShortText.Name = "LabelHardCodedTextSMS_ShortText"
        Me.LabelHardCodedTextSMS_ShortText.Size = New System.Drawing.Size(80, 23)
        Me.LabelHardCodedTextSMS_ShortText.TabIndex = 24
        Me.LabelHardCodedTextSMS_ShortText.Text = "Fejl"
        Me.LabelHardCodedTextSMS_ShortText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxHardCodedTextSMS_HardCodedText
        '
        Me.TextBoxHardCodedTextSMS_HardCodedText.Location = New System.Drawing.Point(90, 40)
        Me.TextBoxHardCodedTextSMS_HardCodedText.Name = "TextBoxHardCodedTextSMS_HardCodedText"
        Me.TextBoxHardCodedTextSMS_HardCodedText.ReadOnly = True
        Me.TextBoxHardCodedTextSMS_HardCodedText.Size = New System.Drawing.Size(260, 21)
        Me.TextBoxHardCodedTextSMS_HardCodedText.TabIndex = 23
        Me.TextBoxHardCodedTextSMS_HardCodedText.Text = ""
        '
        'LabelHardCodedTextSMS_HardCodedText
        '
        Me.LabelHardCodedTextSMS_HardCodedText.Location = New System.Drawing.Point(10, 40)
        Me.LabelHardCodedTextSMS_HardCodedText.Name = "LabelHardCodedTextSMS_HardCodedText"
        Me.LabelHardCodedTextSMS_HardCodedText.Size = New System.Drawing.Size(80, 23)
        Me.LabelHardCodedTextSMS_HardCodedText.TabIndex = 22
        Me.LabelHardCodedTextSMS_HardCodedText.Text = "Lang tekst"
        Me.LabelHardCodedTextSMS_HardCodedText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelHardCodedTextSMS_Valg
        '
        Me.LabelHardCodedTextSMS_Valg.Location = New System.Drawing.Point(10, 10)
        Me.LabelHardCodedTextSMS_Valg.Name = "LabelHardCodedTextSMS_Valg"
        Me.LabelHardCodedTextSMS_Valg.Size = New System.Drawing.Size(80, 23)
        Me.LabelHardCodedTextSMS_Valg.TabIndex = 21
        Me.LabelHardCodedTextSMS_Valg.Text = "Vælg"
        Me.LabelHardCodedTextSMS_Valg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxHardCodedTextSMS_Valg
        '
        Me.ComboBoxHardCodedTextSMS_Valg.Location = New System.Drawing.Point(90, 10)
        Me.ComboBoxHardCodedTextSMS_Valg.Name = "ComboBoxHardCodedTextSMS_Valg"
        Me.ComboBoxHardCodedTextSMS_Valg.Size = New System.Drawing.Size(260, 21)
        Me.ComboBoxHardCodedTextSMS_Valg.Sorted = True
        Me.ComboBoxHardCodedTextSMS_Valg.TabIndex = 20
        '
        'FormSMSTekstIndstillinger
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(364, 188)
        Me.Controls.Add(Me.TabControlSMSTekstIndstillinger)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormSMSTekstIndstillinger"
        Me.Text = "SMS Tekst Indstillinger"
        Me.TabControlSMSTekstIndstillinger.ResumeLayout(False)
        Me.TabPageKodeEnhed.ResumeLayout(False)
        Me.TabPageKodeFejl.ResumeLayout(False)
        Me.TabPageHardCodedTextSMS.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
