<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormIndstillingerPrint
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

    Friend WithEvents LabelHeader As System.Windows.Forms.Label
    Friend WithEvents LabelHeaderAlignment As System.Windows.Forms.Label
    Friend WithEvents GroupBoxHeader As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxHeaderSize As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxHeaderUnderline As System.Windows.Forms.CheckBox
    Friend WithEvents LabelHeaderSize As System.Windows.Forms.Label
    Friend WithEvents LabelHeaderUnderline As System.Windows.Forms.Label
    Friend WithEvents GroupBoxLogo As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxLogoAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents LabelLogoAlignment As System.Windows.Forms.Label
    Friend WithEvents ButtonBrowseLogo As System.Windows.Forms.Button
    Friend WithEvents TextBoxHeader As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLogo As System.Windows.Forms.TextBox
    Friend WithEvents LabelLogo As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ComboBoxHeaderAlignment As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelHeader = New System.Windows.Forms.Label()
        Me.LabelHeaderAlignment = New System.Windows.Forms.Label()
        Me.GroupBoxHeader = New System.Windows.Forms.GroupBox()
        Me.TextBoxHeader = New System.Windows.Forms.TextBox()
        Me.LabelHeaderUnderline = New System.Windows.Forms.Label()
        Me.LabelHeaderSize = New System.Windows.Forms.Label()
        Me.CheckBoxHeaderUnderline = New System.Windows.Forms.CheckBox()
        Me.ComboBoxHeaderSize = New System.Windows.Forms.ComboBox()
        Me.ComboBoxHeaderAlignment = New System.Windows.Forms.ComboBox()
        Me.GroupBoxLogo = New System.Windows.Forms.GroupBox()
        Me.LabelLogo = New System.Windows.Forms.Label()
        Me.TextBoxLogo = New System.Windows.Forms.TextBox()
        Me.ButtonBrowseLogo = New System.Windows.Forms.Button()
        Me.ComboBoxLogoAlignment = New System.Windows.Forms.ComboBox()
        Me.LabelLogoAlignment = New System.Windows.Forms.Label()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.GroupBoxHeader.SuspendLayout()
        Me.GroupBoxLogo.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelHeader
        '
        Me.LabelHeader.Location = New System.Drawing.Point(10, 20)
        Me.LabelHeader.Name = "LabelHeader"
        Me.LabelHeader.TabIndex = 0
        Me.LabelHeader.Text = "Overskrift"
        Me.LabelHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelHeaderAlignment
        '
        Me.LabelHeaderAlignment.Location = New System.Drawing.Point(10, 50)
        Me.LabelHeaderAlignment.Name = "LabelHeaderAlignment"
        Me.LabelHeaderAlignment.TabIndex = 1
        Me.LabelHeaderAlignment.Text = "Position"
        Me.LabelHeaderAlignment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBoxHeader
        '
        Me.GroupBoxHeader.Controls.Add(Me.TextBoxHeader)
        Me.GroupBoxHeader.Controls.Add(Me.LabelHeaderUnderline)
        Me.GroupBoxHeader.Controls.Add(Me.LabelHeaderSize)
        Me.GroupBoxHeader.Controls.Add(Me.CheckBoxHeaderUnderline)
        Me.GroupBoxHeader.Controls.Add(Me.ComboBoxHeaderSize)
        Me.GroupBoxHeader.Controls.Add(Me.ComboBoxHeaderAlignment)
        Me.GroupBoxHeader.Controls.Add(Me.LabelHeader)
        Me.GroupBoxHeader.Controls.Add(Me.LabelHeaderAlignment)
        Me.GroupBoxHeader.Location = New System.Drawing.Point(10, 10)
        Me.GroupBoxHeader.Name = "GroupBoxHeader"
        Me.GroupBoxHeader.Size = New System.Drawing.Size(310, 140)
        Me.GroupBoxHeader.TabIndex = 0
        Me.GroupBoxHeader.TabStop = False
        Me.GroupBoxHeader.Text = "Overskrift"
        '
        'TextBoxHeader
        '
        Me.TextBoxHeader.Location = New System.Drawing.Point(110, 20)
        Me.TextBoxHeader.Name = "TextBoxHeader"
        Me.TextBoxHeader.Size = New System.Drawing.Size(120, 21)
        Me.TextBoxHeader.TabIndex = 0
        Me.TextBoxHeader.Text = ""
        '
        'LabelHeaderUnderline
        '
        Me.LabelHeaderUnderline.Location = New System.Drawing.Point(10, 110)
        Me.LabelHeaderUnderline.Name = "LabelHeaderUnderline"
        Me.LabelHeaderUnderline.TabIndex = 6
        Me.LabelHeaderUnderline.Text = "Understreget"
        Me.LabelHeaderUnderline.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelHeaderSize
        '
        Me.LabelHeaderSize.Location = New System.Drawing.Point(10, 80)
        Me.LabelHeaderSize.Name = "LabelHeaderSize"
        Me.LabelHeaderSize.TabIndex = 5
        Me.LabelHeaderSize.Text = "Størrelse"
        Me.LabelHeaderSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBoxHeaderUnderline
        '
        Me.CheckBoxHeaderUnderline.Location = New System.Drawing.Point(110, 110)
        Me.CheckBoxHeaderUnderline.Name = "CheckBoxHeaderUnderline"
        Me.CheckBoxHeaderUnderline.TabIndex = 3
        '
        'ComboBoxHeaderSize
        '
        Me.ComboBoxHeaderSize.Items.AddRange(New Object() {"Stor", "Mellem", "Lille"})
        Me.ComboBoxHeaderSize.Location = New System.Drawing.Point(110, 80)
        Me.ComboBoxHeaderSize.Name = "ComboBoxHeaderSize"
        Me.ComboBoxHeaderSize.TabIndex = 2
        '
        'ComboBoxHeaderAlignment
        '
        Me.ComboBoxHeaderAlignment.Items.AddRange(New Object() {"Venstre", "Centreret", "Højre"})
        Me.ComboBoxHeaderAlignment.Location = New System.Drawing.Point(110, 50)
        Me.ComboBoxHeaderAlignment.Name = "ComboBoxHeaderAlignment"
        Me.ComboBoxHeaderAlignment.TabIndex = 1
        '
        'GroupBoxLogo
        '
        Me.GroupBoxLogo.Controls.Add(Me.LabelLogo)
        Me.GroupBoxLogo.Controls.Add(Me.TextBoxLogo)
        Me.GroupBoxLogo.Controls.Add(Me.ButtonBrowseLogo)
        Me.GroupBoxLogo.Controls.Add(Me.ComboBoxLogoAlignment)
        Me.GroupBoxLogo.Controls.Add(Me.LabelLogoAlignment)
        Me.GroupBoxLogo.Location = New System.Drawing.Point(10, 160)
        Me.GroupBoxLogo.Name = "GroupBoxLogo"
        Me.GroupBoxLogo.Size = New System.Drawing.Size(310, 100)
        Me.GroupBoxLogo.TabIndex = 1
        Me.GroupBoxLogo.TabStop = False
        Me.GroupBoxLogo.Text = "Logo"
        '
        'LabelLogo
        '
        Me.LabelLogo.Location = New System.Drawing.Point(10, 30)
        Me.LabelLogo.Name = "LabelLogo"
        Me.LabelLogo.TabIndex = 9
        Me.LabelLogo.Text = "Logo"
        Me.LabelLogo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxLogo
        '
        Me.TextBoxLogo.Location = New System.Drawing.Point(110, 30)
        Me.TextBoxLogo.Name = "TextBoxLogo"
        Me.TextBoxLogo.Size = New System.Drawing.Size(120, 21)
        Me.TextBoxLogo.TabIndex = 4
        Me.TextBoxLogo.Text = ""
        '
        'ButtonBrowseLogo
        '
        Me.ButtonBrowseLogo.Location = New System.Drawing.Point(250, 30)
        Me.ButtonBrowseLogo.Name = "ButtonBrowseLogo"
        Me.ButtonBrowseLogo.Size = New System.Drawing.Size(30, 23)
        Me.ButtonBrowseLogo.TabIndex = 5
        Me.ButtonBrowseLogo.Text = "..."
        '
        'ComboBoxLogoAlignment
        '
        Me.ComboBoxLogoAlignment.Items.AddRange(New Object() {"Venstre", "Højre"})
        Me.ComboBoxLogoAlignment.Location = New System.Drawing.Point(110, 60)
        Me.ComboBoxLogoAlignment.Name = "ComboBoxLogoAlignment"
        Me.ComboBoxLogoAlignment.TabIndex = 6
        '
        'LabelLogoAlignment
        '
        Me.LabelLogoAlignment.Location = New System.Drawing.Point(10, 60)
        Me.LabelLogoAlignment.Name = "LabelLogoAlignment"
        Me.LabelLogoAlignment.TabIndex = 3
        Me.LabelLogoAlignment.Text = "Position"
        Me.LabelLogoAlignment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(150, 270)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(80, 23)
        Me.ButtonOK.TabIndex = 8
        Me.ButtonOK.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(240, 270)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 23)
        Me.ButtonCancel.TabIndex = 7
        Me.ButtonCancel.Text = "Annuller"
        '
        'FormIndstillingerPrint
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(334, 305)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.GroupBoxLogo)
        Me.Controls.Add(Me.GroupBoxHeader)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FormIndstillingerPrint"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Indstillinger Udskrift"
        Me.GroupBoxHeader.ResumeLayout(False)
        Me.GroupBoxLogo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
