<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGemListView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents LabelGemI As System.Windows.Forms.Label
    Friend WithEvents TextBoxBrowseFolder As System.Windows.Forms.TextBox
    Friend WithEvents ButtonBrowseFolder As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents RadioButtonHtml As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSemikolon As System.Windows.Forms.RadioButton
    Friend WithEvents TextBoxFilnavn As System.Windows.Forms.TextBox
    Friend WithEvents LabelFilnavn As System.Windows.Forms.Label
    Friend WithEvents folderBrowserDlg As System.Windows.Forms.FolderBrowserDialog
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.LabelGemI = New System.Windows.Forms.Label()
        Me.TextBoxBrowseFolder = New System.Windows.Forms.TextBox()
        Me.ButtonBrowseFolder = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.RadioButtonHtml = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSemikolon = New System.Windows.Forms.RadioButton()
        Me.TextBoxFilnavn = New System.Windows.Forms.TextBox()
        Me.LabelFilnavn = New System.Windows.Forms.Label()
        Me.folderBrowserDlg = New System.Windows.Forms.FolderBrowserDialog()
        Me.SuspendLayout()
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(330, 70)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 23)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = "Annuller"
        '
        'LabelGemI
        '
        Me.LabelGemI.Location = New System.Drawing.Point(10, 10)
        Me.LabelGemI.Name = "LabelGemI"
        Me.LabelGemI.Size = New System.Drawing.Size(50, 23)
        Me.LabelGemI.TabIndex = 53
        Me.LabelGemI.Text = "Gem i"
        Me.LabelGemI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxBrowseFolder
        '
        Me.TextBoxBrowseFolder.Location = New System.Drawing.Point(60, 10)
        Me.TextBoxBrowseFolder.Name = "TextBoxBrowseFolder"
        Me.TextBoxBrowseFolder.ReadOnly = True
        Me.TextBoxBrowseFolder.Size = New System.Drawing.Size(310, 21)
        Me.TextBoxBrowseFolder.TabIndex = 51
        '
        'ButtonBrowseFolder
        '
        Me.ButtonBrowseFolder.Location = New System.Drawing.Point(380, 10)
        Me.ButtonBrowseFolder.Name = "ButtonBrowseFolder"
        Me.ButtonBrowseFolder.Size = New System.Drawing.Size(32, 23)
        Me.ButtonBrowseFolder.TabIndex = 50
        Me.ButtonBrowseFolder.Tag = ""
        Me.ButtonBrowseFolder.Text = "..."
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(240, 70)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(80, 23)
        Me.ButtonSave.TabIndex = 49
        Me.ButtonSave.Tag = ""
        Me.ButtonSave.Text = "Gem"
        '
        'RadioButtonHtml
        '
        Me.RadioButtonHtml.Checked = True
        Me.RadioButtonHtml.Location = New System.Drawing.Point(60, 70)
        Me.RadioButtonHtml.Name = "RadioButtonHtml"
        Me.RadioButtonHtml.Size = New System.Drawing.Size(50, 24)
        Me.RadioButtonHtml.TabIndex = 54
        Me.RadioButtonHtml.TabStop = True
        Me.RadioButtonHtml.Text = "Html"
        '
        'RadioButtonSemikolon
        '
        Me.RadioButtonSemikolon.Location = New System.Drawing.Point(110, 70)
        Me.RadioButtonSemikolon.Name = "RadioButtonSemikolon"
        Me.RadioButtonSemikolon.Size = New System.Drawing.Size(130, 24)
        Me.RadioButtonSemikolon.TabIndex = 55
        Me.RadioButtonSemikolon.Text = "Semikolon adskilt"
        '
        'TextBoxFilnavn
        '
        Me.TextBoxFilnavn.Location = New System.Drawing.Point(60, 40)
        Me.TextBoxFilnavn.Name = "TextBoxFilnavn"
        Me.TextBoxFilnavn.Size = New System.Drawing.Size(310, 21)
        Me.TextBoxFilnavn.TabIndex = 56
        '
        'LabelFilnavn
        '
        Me.LabelFilnavn.Location = New System.Drawing.Point(10, 40)
        Me.LabelFilnavn.Name = "LabelFilnavn"
        Me.LabelFilnavn.Size = New System.Drawing.Size(50, 23)
        Me.LabelFilnavn.TabIndex = 57
        Me.LabelFilnavn.Text = "Filnavn"
        Me.LabelFilnavn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FormGemListView
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(420, 101)
        Me.ControlBox = False
        Me.Controls.Add(Me.LabelFilnavn)
        Me.Controls.Add(Me.TextBoxFilnavn)
        Me.Controls.Add(Me.RadioButtonSemikolon)
        Me.Controls.Add(Me.RadioButtonHtml)
        Me.Controls.Add(Me.LabelGemI)
        Me.Controls.Add(Me.TextBoxBrowseFolder)
        Me.Controls.Add(Me.ButtonBrowseFolder)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormGemListView"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gem"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
