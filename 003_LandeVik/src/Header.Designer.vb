<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Header
    Inherits System.Windows.Forms.UserControl

    'User control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Header))
        Me.pnlRigth = New System.Windows.Forms.Panel()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.pnlPic = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'pnlRigth
        '
        Me.pnlRigth.BackColor = System.Drawing.SystemColors.Control
        Me.pnlRigth.BackgroundImage = CType(resources.GetObject("pnlRigth.BackgroundImage"), System.Drawing.Image)
        Me.pnlRigth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRigth.Location = New System.Drawing.Point(172, 0)
        Me.pnlRigth.Name = "pnlRigth"
        Me.pnlRigth.Size = New System.Drawing.Size(628, 67)
        Me.pnlRigth.TabIndex = 2
        '
        'pnlLeft
        '
        Me.pnlLeft.BackColor = System.Drawing.SystemColors.Control
        Me.pnlLeft.BackgroundImage = CType(resources.GetObject("pnlLeft.BackgroundImage"), System.Drawing.Image)
        Me.pnlLeft.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(172, 67)
        Me.pnlLeft.TabIndex = 0
        '
        'pnlPic
        '
        Me.pnlPic.BackColor = System.Drawing.SystemColors.Control
        Me.pnlPic.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlPic.Location = New System.Drawing.Point(172, 0)
        Me.pnlPic.Name = "pnlPic"
        Me.pnlPic.Size = New System.Drawing.Size(0, 67)
        Me.pnlPic.TabIndex = 3
        '
        'Header
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlRigth)
        Me.Controls.Add(Me.pnlPic)
        Me.Controls.Add(Me.pnlLeft)
        Me.Name = "Header"
        Me.Size = New System.Drawing.Size(800, 67)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlLeft As Panel
    Friend WithEvents pnlRigth As Panel
    Friend WithEvents pnlPic As Panel
End Class
