<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormUpdatePostPayment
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

    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonAll As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonFromID As System.Windows.Forms.RadioButton
    Friend WithEvents TextBoxAfMax As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxCount As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxProgressBar As System.Windows.Forms.GroupBox
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents LabelStatusText As System.Windows.Forms.Label
        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormUpdatePostPayment))
            Me.ButtonUpdate = New System.Windows.Forms.Button()
            Me.ButtonCancel = New System.Windows.Forms.Button()
            Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
            Me.GroupBox1 = New System.Windows.Forms.GroupBox()
            Me.RadioButtonFromID = New System.Windows.Forms.RadioButton()
            Me.RadioButtonAll = New System.Windows.Forms.RadioButton()
            Me.TextBoxAfMax = New System.Windows.Forms.TextBox()
            Me.TextBoxCount = New System.Windows.Forms.TextBox()
            Me.GroupBoxProgressBar = New System.Windows.Forms.GroupBox()
            Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
            Me.LabelStatusText = New System.Windows.Forms.Label()
            Me.GroupBox1.SuspendLayout()
            Me.GroupBoxProgressBar.SuspendLayout()
            Me.SuspendLayout
            '
            'ButtonUpdate
            '
            Me.ButtonUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
            Me.ButtonUpdate.Location = New System.Drawing.Point(80, 140)
            Me.ButtonUpdate.Name = "ButtonUpdate"
            Me.ButtonUpdate.Size = New System.Drawing.Size(80, 23)
            Me.ButtonUpdate.TabIndex = 0
            Me.ButtonUpdate.Text = "Opdater"
            '
            'ButtonCancel
            '
            Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
            Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.ButtonCancel.Location = New System.Drawing.Point(170, 140)
            Me.ButtonCancel.Name = "ButtonCancel"
            Me.ButtonCancel.Size = New System.Drawing.Size(80, 23)
            Me.ButtonCancel.TabIndex = 1
            Me.ButtonCancel.Text = "Annuller"
            '
            'ProgressBar1
            '
            Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
            Me.ProgressBar1.Location = New System.Drawing.Point(3, 17)
            Me.ProgressBar1.Name = "ProgressBar1"
            Me.ProgressBar1.Size = New System.Drawing.Size(234, 10)
            Me.ProgressBar1.Step = 1
            Me.ProgressBar1.TabIndex = 2
            '
            'GroupBox1
            '
            Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)  _
                        Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
            Me.GroupBox1.Controls.Add(Me.RadioButtonFromID)
            Me.GroupBox1.Controls.Add(Me.RadioButtonAll)
            Me.GroupBox1.Location = New System.Drawing.Point(10, 57)
            Me.GroupBox1.Name = "GroupBox1"
            Me.GroupBox1.Size = New System.Drawing.Size(240, 70)
            Me.GroupBox1.TabIndex = 3
            Me.GroupBox1.TabStop = false
            Me.GroupBox1.Text = "Indchekninger"
            '
            'RadioButtonFromID
            '
            Me.RadioButtonFromID.Checked = true
            Me.RadioButtonFromID.Location = New System.Drawing.Point(10, 40)
            Me.RadioButtonFromID.Name = "RadioButtonFromID"
            Me.RadioButtonFromID.Size = New System.Drawing.Size(220, 24)
            Me.RadioButtonFromID.TabIndex = 1
            Me.RadioButtonFromID.TabStop = true
            Me.RadioButtonFromID.Tag = "Fra "
            Me.RadioButtonFromID.Text = "Fra "
            '
            'RadioButtonAll
            '
            Me.RadioButtonAll.Location = New System.Drawing.Point(10, 20)
            Me.RadioButtonAll.Name = "RadioButtonAll"
            Me.RadioButtonAll.Size = New System.Drawing.Size(220, 24)
            Me.RadioButtonAll.TabIndex = 0
            Me.RadioButtonAll.Text = "Alle"
            '
            'TextBoxAfMax
            '
            Me.TextBoxAfMax.BackColor = System.Drawing.Color.FromArgb(CType(CType(242,Byte),Integer), CType(CType(243,Byte),Integer), CType(CType(245,Byte),Integer))
            Me.TextBoxAfMax.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.TextBoxAfMax.Location = New System.Drawing.Point(120, 30)
            Me.TextBoxAfMax.Name = "TextBoxAfMax"
            Me.TextBoxAfMax.ReadOnly = true
            Me.TextBoxAfMax.Size = New System.Drawing.Size(110, 14)
            Me.TextBoxAfMax.TabIndex = 4
            Me.TextBoxAfMax.Text = ""
            '
            'TextBoxCount
            '
            Me.TextBoxCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(242,Byte),Integer), CType(CType(243,Byte),Integer), CType(CType(245,Byte),Integer))
            Me.TextBoxCount.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.TextBoxCount.Location = New System.Drawing.Point(10, 30)
            Me.TextBoxCount.Name = "TextBoxCount"
            Me.TextBoxCount.ReadOnly = true
            Me.TextBoxCount.Size = New System.Drawing.Size(110, 14)
            Me.TextBoxCount.TabIndex = 5
            Me.TextBoxCount.Text = ""
            Me.TextBoxCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            '
            'GroupBoxProgressBar
            '
            Me.GroupBoxProgressBar.Controls.Add(Me.ProgressBar1)
            Me.GroupBoxProgressBar.Controls.Add(Me.TextBoxAfMax)
            Me.GroupBoxProgressBar.Controls.Add(Me.TextBoxCount)
            Me.GroupBoxProgressBar.Location = New System.Drawing.Point(10, 0)
            Me.GroupBoxProgressBar.Name = "GroupBoxProgressBar"
            Me.GroupBoxProgressBar.Size = New System.Drawing.Size(240, 60)
            Me.GroupBoxProgressBar.TabIndex = 6
            Me.GroupBoxProgressBar.TabStop = false
            Me.GroupBoxProgressBar.Visible = false
            '
            'NotifyIcon1
            '
            Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"),System.Drawing.Icon)
            Me.NotifyIcon1.Text = "SBS BASE"
            '
            'LabelStatusText
            '
            Me.LabelStatusText.Location = New System.Drawing.Point(10, 140)
            Me.LabelStatusText.Name = "LabelStatusText"
            Me.LabelStatusText.Size = New System.Drawing.Size(240, 23)
            Me.LabelStatusText.TabIndex = 7
            Me.LabelStatusText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'FormUpdatePostPayment
            '
            Me.AcceptButton = Me.ButtonUpdate
            Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
            Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242,Byte),Integer), CType(CType(243,Byte),Integer), CType(CType(245,Byte),Integer))
            Me.CancelButton = Me.ButtonCancel
            Me.ClientSize = New System.Drawing.Size(264, 175)
            Me.ControlBox = false
            Me.Controls.Add(Me.GroupBox1)
            Me.Controls.Add(Me.GroupBoxProgressBar)
            Me.Controls.Add(Me.ButtonCancel)
            Me.Controls.Add(Me.ButtonUpdate)
            Me.Controls.Add(Me.LabelStatusText)
            Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.Name = "FormUpdatePostPayment"
            Me.ShowInTaskbar = false
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Opdater bagudbetalingsoversigt"
            Me.GroupBox1.ResumeLayout(false)
            Me.GroupBoxProgressBar.ResumeLayout(false)
            Me.ResumeLayout(false)

End Sub

End Class
