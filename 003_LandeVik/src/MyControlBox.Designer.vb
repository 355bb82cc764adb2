Partial Class MyControlBox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxMaximize As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxResize As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxMinimize As System.Windows.Forms.PictureBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MyControlBox))
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.PictureBoxMaximize = New System.Windows.Forms.PictureBox()
        Me.PictureBoxResize = New System.Windows.Forms.PictureBox()
        Me.PictureBoxMinimize = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Image = CType(resources.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(34, 0)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(16, 14)
        Me.PictureBoxClose.TabIndex = 15
        Me.PictureBoxClose.TabStop = False
        '
        'PictureBoxMaximize
        '
        Me.PictureBoxMaximize.Image = CType(resources.GetObject("PictureBoxMaximize.Image"), System.Drawing.Image)
        Me.PictureBoxMaximize.Location = New System.Drawing.Point(16, 0)
        Me.PictureBoxMaximize.Name = "PictureBoxMaximize"
        Me.PictureBoxMaximize.Size = New System.Drawing.Size(16, 14)
        Me.PictureBoxMaximize.TabIndex = 14
        Me.PictureBoxMaximize.TabStop = False
        '
        'PictureBoxResize
        '
        Me.PictureBoxResize.Image = CType(resources.GetObject("PictureBoxResize.Image"), System.Drawing.Image)
        Me.PictureBoxResize.Location = New System.Drawing.Point(16, 0)
        Me.PictureBoxResize.Name = "PictureBoxResize"
        Me.PictureBoxResize.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxResize.TabIndex = 13
        Me.PictureBoxResize.TabStop = False
        '
        'PictureBoxMinimize
        '
        Me.PictureBoxMinimize.Image = CType(resources.GetObject("PictureBoxMinimize.Image"), System.Drawing.Image)
        Me.PictureBoxMinimize.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxMinimize.Name = "PictureBoxMinimize"
        Me.PictureBoxMinimize.Size = New System.Drawing.Size(16, 14)
        Me.PictureBoxMinimize.TabIndex = 12
        Me.PictureBoxMinimize.TabStop = False
        '
        'MyControlBox
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.PictureBoxClose)
        Me.Controls.Add(Me.PictureBoxMaximize)
        Me.Controls.Add(Me.PictureBoxResize)
        Me.Controls.Add(Me.PictureBoxMinimize)
        Me.Name = "MyControlBox"
        Me.Size = New System.Drawing.Size(50, 14)
        Me.ResumeLayout(False)

    End Sub

End Class
