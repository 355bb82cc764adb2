Partial Public Class FormGemListBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents folderBrowserDlg As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LabelFilnavn As System.Windows.Forms.Label
    Friend WithEvents TextBoxFilnavn As System.Windows.Forms.TextBox
    Friend WithEvents LabelGemI As System.Windows.Forms.Label
    Friend WithEvents TextBoxBrowseFolder As System.Windows.Forms.TextBox
    Friend WithEvents ButtonBrowseFolder As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents CheckBoxHtml As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LabelFilnavn = New System.Windows.Forms.Label
        Me.TextBoxFilnavn = New System.Windows.Forms.TextBox
        Me.LabelGemI = New System.Windows.Forms.Label
        Me.TextBoxBrowseFolder = New System.Windows.Forms.TextBox
        Me.ButtonBrowseFolder = New System.Windows.Forms.Button
        Me.ButtonSave = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.CheckBoxHtml = New System.Windows.Forms.CheckBox
        Me.folderBrowserDlg = New System.Windows.Forms.FolderBrowserDialog
        Me.SuspendLayout()
        '
        'LabelFilnavn
        '
        Me.LabelFilnavn.Location = New System.Drawing.Point(10, 40)
        Me.LabelFilnavn.Name = "LabelFilnavn"
        Me.LabelFilnavn.Size = New System.Drawing.Size(50, 23)
        Me.LabelFilnavn.TabIndex = 66
        Me.LabelFilnavn.Text = "Filnavn"
        Me.LabelFilnavn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxFilnavn
        '
        Me.TextBoxFilnavn.Location = New System.Drawing.Point(60, 40)
        Me.TextBoxFilnavn.Name = "TextBoxFilnavn"
        Me.TextBoxFilnavn.Size = New System.Drawing.Size(310, 21)
        Me.TextBoxFilnavn.TabIndex = 65
        '
        'LabelGemI
        '
        Me.LabelGemI.Location = New System.Drawing.Point(10, 10)
        Me.LabelGemI.Name = "LabelGemI"
        Me.LabelGemI.Size = New System.Drawing.Size(50, 23)
        Me.LabelGemI.TabIndex = 62
        Me.LabelGemI.Text = "Gem i"
        Me.LabelGemI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxBrowseFolder
        '
        Me.TextBoxBrowseFolder.Location = New System.Drawing.Point(60, 10)
        Me.TextBoxBrowseFolder.Name = "TextBoxBrowseFolder"
        Me.TextBoxBrowseFolder.ReadOnly = True
        Me.TextBoxBrowseFolder.Size = New System.Drawing.Size(310, 21)
        Me.TextBoxBrowseFolder.TabIndex = 61
        '
        'ButtonBrowseFolder
        '
        Me.ButtonBrowseFolder.Location = New System.Drawing.Point(380, 10)
        Me.ButtonBrowseFolder.Name = "ButtonBrowseFolder"
        Me.ButtonBrowseFolder.Size = New System.Drawing.Size(32, 23)
        Me.ButtonBrowseFolder.TabIndex = 60
        Me.ButtonBrowseFolder.Tag = ""
        Me.ButtonBrowseFolder.Text = "..."
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(240, 70)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(80, 23)
        Me.ButtonSave.TabIndex = 59
        Me.ButtonSave.Tag = ""
        Me.ButtonSave.Text = "Gem"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(330, 70)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 23)
        Me.ButtonCancel.TabIndex = 58
        Me.ButtonCancel.Text = "Annuller"
        '
        'CheckBoxHtml
        '
        Me.CheckBoxHtml.Location = New System.Drawing.Point(60, 70)
        Me.CheckBoxHtml.Name = "CheckBoxHtml"
        Me.CheckBoxHtml.Size = New System.Drawing.Size(70, 24)
        Me.CheckBoxHtml.TabIndex = 67
        Me.CheckBoxHtml.Text = "Html"
        '
        'FormGemListBox
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(420, 101)
        Me.ControlBox = False
        Me.Controls.Add(Me.CheckBoxHtml)
        Me.Controls.Add(Me.LabelFilnavn)
        Me.Controls.Add(Me.TextBoxFilnavn)
        Me.Controls.Add(Me.LabelGemI)
        Me.Controls.Add(Me.TextBoxBrowseFolder)
        Me.Controls.Add(Me.ButtonBrowseFolder)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormGemListBox"
        Me.ShowInTaskbar = False
        Me.Text = "Gem"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
