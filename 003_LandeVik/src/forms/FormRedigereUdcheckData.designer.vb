Namespace forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRedigereUdcheckData
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ButtonGem As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents LabelID As System.Windows.Forms.Label
    Friend WithEvents TextBoxGrp As System.Windows.Forms.TextBox
    Friend WithEvents LabelGrp As System.Windows.Forms.Label
    Friend WithEvents TextBoxNr As System.Windows.Forms.TextBox
    Friend WithEvents LabelNr As System.Windows.Forms.Label
    Friend WithEvents TextBoxKort As System.Windows.Forms.TextBox
    Friend WithEvents LabelKort As System.Windows.Forms.Label
    Friend WithEvents TextBoxinTime As System.Windows.Forms.TextBox
    Friend WithEvents LabelinTime As System.Windows.Forms.Label
    Friend WithEvents LabelOutDevice As System.Windows.Forms.Label
    Friend WithEvents TextBoxID As System.Windows.Forms.TextBox
    Friend WithEvents LabeloutTime As System.Windows.Forms.Label
    Friend WithEvents TextBoxamount100 As System.Windows.Forms.TextBox
    Friend WithEvents Labelamount100 As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerOutTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents ComboBoxOutDevice As ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonGem = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.LabelID = New System.Windows.Forms.Label()
        Me.TextBoxID = New System.Windows.Forms.TextBox()
        Me.TextBoxGrp = New System.Windows.Forms.TextBox()
        Me.LabelGrp = New System.Windows.Forms.Label()
        Me.TextBoxNr = New System.Windows.Forms.TextBox()
        Me.LabelNr = New System.Windows.Forms.Label()
        Me.TextBoxKort = New System.Windows.Forms.TextBox()
        Me.LabelKort = New System.Windows.Forms.Label()
        Me.TextBoxinTime = New System.Windows.Forms.TextBox()
        Me.LabelinTime = New System.Windows.Forms.Label()
        Me.LabelOutDevice = New System.Windows.Forms.Label()
        Me.LabeloutTime = New System.Windows.Forms.Label()
        Me.TextBoxamount100 = New System.Windows.Forms.TextBox()
        Me.Labelamount100 = New System.Windows.Forms.Label()
        Me.DateTimePickerOutTime = New System.Windows.Forms.DateTimePicker()
        Me.ComboBoxOutDevice = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'ButtonGem
        '
        Me.ButtonGem.Location = New System.Drawing.Point(48, 224)
        Me.ButtonGem.Name = "ButtonGem"
        Me.ButtonGem.TabIndex = 0
        Me.ButtonGem.Text = "Gem"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(192, 224)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = "Annullere"
        '
        'LabelID
        '
        Me.LabelID.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelID.Location = New System.Drawing.Point(8, 8)
        Me.LabelID.Name = "LabelID"
        Me.LabelID.Size = New System.Drawing.Size(96, 23)
        Me.LabelID.TabIndex = 2
        Me.LabelID.Text = "ID"
        Me.LabelID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxID
        '
        Me.TextBoxID.Location = New System.Drawing.Point(112, 8)
        Me.TextBoxID.Name = "TextBoxID"
        Me.TextBoxID.ReadOnly = True
        Me.TextBoxID.Size = New System.Drawing.Size(240, 20)
        Me.TextBoxID.TabIndex = 3
        Me.TextBoxID.Text = ""
        '
        'TextBoxGrp
        '
        Me.TextBoxGrp.Location = New System.Drawing.Point(112, 32)
        Me.TextBoxGrp.Name = "TextBoxGrp"
        Me.TextBoxGrp.ReadOnly = True
        Me.TextBoxGrp.Size = New System.Drawing.Size(240, 20)
        Me.TextBoxGrp.TabIndex = 5
        Me.TextBoxGrp.Text = ""
        '
        'LabelGrp
        '
        Me.LabelGrp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelGrp.Location = New System.Drawing.Point(8, 34)
        Me.LabelGrp.Name = "LabelGrp"
        Me.LabelGrp.Size = New System.Drawing.Size(96, 23)
        Me.LabelGrp.TabIndex = 4
        Me.LabelGrp.Text = "Gruppe"
        Me.LabelGrp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxNr
        '
        Me.TextBoxNr.Location = New System.Drawing.Point(112, 56)
        Me.TextBoxNr.Name = "TextBoxNr"
        Me.TextBoxNr.ReadOnly = True
        Me.TextBoxNr.Size = New System.Drawing.Size(240, 20)
        Me.TextBoxNr.TabIndex = 7
        Me.TextBoxNr.Text = ""
        '
        'LabelNr
        '
        Me.LabelNr.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelNr.Location = New System.Drawing.Point(8, 60)
        Me.LabelNr.Name = "LabelNr"
        Me.LabelNr.Size = New System.Drawing.Size(96, 23)
        Me.LabelNr.TabIndex = 6
        Me.LabelNr.Text = "Nr"
        Me.LabelNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxKort
        '
        Me.TextBoxKort.Location = New System.Drawing.Point(112, 88)
        Me.TextBoxKort.Name = "TextBoxKort"
        Me.TextBoxKort.ReadOnly = True
        Me.TextBoxKort.Size = New System.Drawing.Size(240, 20)
        Me.TextBoxKort.TabIndex = 9
        Me.TextBoxKort.Text = ""
        '
        'LabelKort
        '
        Me.LabelKort.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelKort.Location = New System.Drawing.Point(8, 86)
        Me.LabelKort.Name = "LabelKort"
        Me.LabelKort.Size = New System.Drawing.Size(96, 23)
        Me.LabelKort.TabIndex = 8
        Me.LabelKort.Text = "Kort"
        Me.LabelKort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxinTime
        '
        Me.TextBoxinTime.Location = New System.Drawing.Point(112, 112)
        Me.TextBoxinTime.Name = "TextBoxinTime"
        Me.TextBoxinTime.ReadOnly = True
        Me.TextBoxinTime.Size = New System.Drawing.Size(240, 20)
        Me.TextBoxinTime.TabIndex = 11
        Me.TextBoxinTime.Text = ""
        '
        'LabelinTime
        '
        Me.LabelinTime.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelinTime.Location = New System.Drawing.Point(8, 112)
        Me.LabelinTime.Name = "LabelinTime"
        Me.LabelinTime.Size = New System.Drawing.Size(96, 23)
        Me.LabelinTime.TabIndex = 10
        Me.LabelinTime.Text = "Ind tid"
        Me.LabelinTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelOutDevice
        '
        Me.LabelOutDevice.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelOutDevice.Location = New System.Drawing.Point(8, 138)
        Me.LabelOutDevice.Name = "LabelOutDevice"
        Me.LabelOutDevice.Size = New System.Drawing.Size(96, 23)
        Me.LabelOutDevice.TabIndex = 12
        Me.LabelOutDevice.Text = "Ud automat"
        Me.LabelOutDevice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabeloutTime
        '
        Me.LabeloutTime.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabeloutTime.Location = New System.Drawing.Point(8, 164)
        Me.LabeloutTime.Name = "LabeloutTime"
        Me.LabeloutTime.Size = New System.Drawing.Size(96, 23)
        Me.LabeloutTime.TabIndex = 14
        Me.LabeloutTime.Text = "Ud Tid"
        Me.LabeloutTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxamount100
        '
        Me.TextBoxamount100.Location = New System.Drawing.Point(112, 192)
        Me.TextBoxamount100.Name = "TextBoxamount100"
        Me.TextBoxamount100.Size = New System.Drawing.Size(240, 20)
        Me.TextBoxamount100.TabIndex = 17
        Me.TextBoxamount100.Text = ""
        '
        'Labelamount100
        '
        Me.Labelamount100.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Labelamount100.Location = New System.Drawing.Point(8, 190)
        Me.Labelamount100.Name = "Labelamount100"
        Me.Labelamount100.Size = New System.Drawing.Size(96, 23)
        Me.Labelamount100.TabIndex = 16
        Me.Labelamount100.Text = "Beløb"
        Me.Labelamount100.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateTimePickerOutTime
        '
        Me.DateTimePickerOutTime.CustomFormat = "dd-MM-yyyy HH:mm:ss"
        Me.DateTimePickerOutTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerOutTime.Location = New System.Drawing.Point(112, 162)
        Me.DateTimePickerOutTime.Name = "DateTimePickerOutTime"
        Me.DateTimePickerOutTime.ShowUpDown = True
        Me.DateTimePickerOutTime.Size = New System.Drawing.Size(240, 20)
        Me.DateTimePickerOutTime.TabIndex = 18
        '
        'ComboBoxOutDevice
        '
        Me.ComboBoxOutDevice.DisplayMember = "name"
        Me.ComboBoxOutDevice.Location = New System.Drawing.Point(112, 136)
        Me.ComboBoxOutDevice.Name = "ComboBoxOutDevice"
        Me.ComboBoxOutDevice.Size = New System.Drawing.Size(240, 21)
        Me.ComboBoxOutDevice.TabIndex = 19
        Me.ComboBoxOutDevice.ValueMember = "ID"
        '
        'FormRedigereUdcheckData
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(362, 256)
        Me.Controls.Add(Me.ComboBoxOutDevice)
        Me.Controls.Add(Me.DateTimePickerOutTime)
        Me.Controls.Add(Me.TextBoxamount100)
        Me.Controls.Add(Me.Labelamount100)
        Me.Controls.Add(Me.LabeloutTime)
        Me.Controls.Add(Me.LabelOutDevice)
        Me.Controls.Add(Me.TextBoxinTime)
        Me.Controls.Add(Me.LabelinTime)
        Me.Controls.Add(Me.TextBoxKort)
        Me.Controls.Add(Me.LabelKort)
        Me.Controls.Add(Me.TextBoxNr)
        Me.Controls.Add(Me.LabelNr)
        Me.Controls.Add(Me.TextBoxGrp)
        Me.Controls.Add(Me.LabelGrp)
        Me.Controls.Add(Me.TextBoxID)
        Me.Controls.Add(Me.LabelID)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonGem)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormRedigereUdcheckData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Redigere udcheckdata"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
