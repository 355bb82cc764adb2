<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAbout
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TextBoxAbout As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormAbout))
        Me.TextBoxAbout = New System.Windows.Forms.TextBox()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBoxAbout
        '
        Me.TextBoxAbout.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxAbout.BackColor = System.Drawing.Color.White
        Me.TextBoxAbout.Location = New System.Drawing.Point(0, 0)
        Me.TextBoxAbout.Multiline = True
        Me.TextBoxAbout.Name = "TextBoxAbout"
        Me.TextBoxAbout.ReadOnly = True
        Me.TextBoxAbout.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxAbout.Size = New System.Drawing.Size(792, 423)
        Me.TextBoxAbout.TabIndex = 0
        Me.TextBoxAbout.TabStop = False
        Me.TextBoxAbout.Text = ""
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(700, 440)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 23)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = "Annuller"
        '
        'FormAbout
        '
        Me.AcceptButton = Me.ButtonCancel
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(792, 473)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.TextBoxAbout)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 500)
        Me.Name = "FormAbout"
        Me.ShowInTaskbar = False
        Me.Text = "Om"
        Me.ResumeLayout(False)

    End Sub

End Class
