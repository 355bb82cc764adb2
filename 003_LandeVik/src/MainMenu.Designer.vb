<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainMenu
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MyControlBox1 = New LandeVik.MyControlBox()
        Me.SuspendLayout()
        '
        'MyControlBox1
        '
        Me.MyControlBox1.BackColor = System.Drawing.SystemColors.Control
        Me.MyControlBox1.Location = New System.Drawing.Point(590, 0)
        Me.MyControlBox1.Name = "MyControlBox1"
        Me.MyControlBox1.SetOwnerForm = Nothing
        Me.MyControlBox1.Size = New System.Drawing.Size(50, 14)
        Me.MyControlBox1.TabIndex = 0
        Me.MyControlBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'MainMenu
        '
        Me.Controls.Add(Me.MyControlBox1)
        Me.Name = "MainMenu"
        Me.Size = New System.Drawing.Size(640, 72)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyControlBox1 As LandeVik.MyControlBox
End Class
