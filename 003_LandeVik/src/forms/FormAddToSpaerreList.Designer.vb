Namespace forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAddToSpaerreList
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

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TextBoxCard As System.Windows.Forms.TextBox
    Friend WithEvents ButtonGem As System.Windows.Forms.Button
    Friend WithEvents ButtonFortryd As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TextBoxCard = New System.Windows.Forms.TextBox
        Me.ButtonGem = New System.Windows.Forms.Button
        Me.ButtonFortryd = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButtonFortryd)
        Me.Panel1.Controls.Add(Me.ButtonGem)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 336)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(370, 48)
        Me.Panel1.TabIndex = 0
        '
        'TextBoxCard
        '
        Me.TextBoxCard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxCard.Location = New System.Drawing.Point(0, 0)
        Me.TextBoxCard.Multiline = True
        Me.TextBoxCard.Name = "TextBoxCard"
        Me.TextBoxCard.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxCard.Size = New System.Drawing.Size(370, 336)
        Me.TextBoxCard.TabIndex = 1
        Me.TextBoxCard.Text = ""
        '
        'ButtonGem
        '
        Me.ButtonGem.Location = New System.Drawing.Point(80, 16)
        Me.ButtonGem.Name = "ButtonGem"
        Me.ButtonGem.TabIndex = 0
        Me.ButtonGem.Text = "Gem"
        '
        'ButtonFortryd
        '
        Me.ButtonFortryd.Location = New System.Drawing.Point(208, 16)
        Me.ButtonFortryd.Name = "ButtonFortryd"
        Me.ButtonFortryd.TabIndex = 1
        Me.ButtonFortryd.Text = "Fortryd"
        '
        'FormAddToSpaerreList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(370, 384)
        Me.Controls.Add(Me.TextBoxCard)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormAddToSpaerreList"
        Me.Text = "FormAddToSpaerreList"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
