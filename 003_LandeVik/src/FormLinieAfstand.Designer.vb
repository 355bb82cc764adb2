<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLinieAfstand
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonAnnuller = New System.Windows.Forms.Button()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TrackBar1
        '
        Me.TrackBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TrackBar1.Location = New System.Drawing.Point(0, 0)
        Me.TrackBar1.Maximum = 50
        Me.TrackBar1.Minimum = 14
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(218, 45)
        Me.TrackBar1.TabIndex = 0
        Me.TrackBar1.Value = 14
        '
        'ButtonOK
        '
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(40, 56)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.TabIndex = 1
        Me.ButtonOK.Text = "OK"
        '
        'ButtonAnnuller
        '
        Me.ButtonAnnuller.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonAnnuller.Location = New System.Drawing.Point(128, 56)
        Me.ButtonAnnuller.Name = "ButtonAnnuller"
        Me.ButtonAnnuller.TabIndex = 2
        Me.ButtonAnnuller.Text = "Annuller"
        '
        'FormLinieAfstand
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.CancelButton = Me.ButtonAnnuller
        Me.ClientSize = New System.Drawing.Size(218, 88)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButtonAnnuller)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.TrackBar1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FormLinieAfstand"
        Me.Text = "Linieafstand"
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonAnnuller As System.Windows.Forms.Button
End Class
