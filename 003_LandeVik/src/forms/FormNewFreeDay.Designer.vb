Namespace forms
Partial Class FormNewFreeDay
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBoxFreeDay = New System.Windows.Forms.TextBox()
        Me.LabelFreeday = New System.Windows.Forms.Label()
        Me.LabelDateOfFreeday = New System.Windows.Forms.Label()
        Me.LabelTil = New System.Windows.Forms.Label()
        Me.ListBoxGroup_ID = New System.Windows.Forms.ListBox()
        Me.LabelGrupper = New System.Windows.Forms.Label()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.mtbFromDate = New System.Windows.Forms.MaskedTextBox()
        Me.mtbToDate = New System.Windows.Forms.MaskedTextBox()
        Me.SuspendLayout()
        '
        'TextBoxFreeDay
        '
        Me.TextBoxFreeDay.Location = New System.Drawing.Point(140, 10)
        Me.TextBoxFreeDay.Name = "TextBoxFreeDay"
        Me.TextBoxFreeDay.Size = New System.Drawing.Size(210, 21)
        Me.TextBoxFreeDay.TabIndex = 0
        '
        'LabelFreeday
        '
        Me.LabelFreeday.Location = New System.Drawing.Point(10, 10)
        Me.LabelFreeday.Name = "LabelFreeday"
        Me.LabelFreeday.Size = New System.Drawing.Size(120, 23)
        Me.LabelFreeday.TabIndex = 30
        Me.LabelFreeday.Text = "Navn"
        Me.LabelFreeday.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelDateOfFreeday
        '
        Me.LabelDateOfFreeday.Location = New System.Drawing.Point(10, 40)
        Me.LabelDateOfFreeday.Name = "LabelDateOfFreeday"
        Me.LabelDateOfFreeday.Size = New System.Drawing.Size(120, 23)
        Me.LabelDateOfFreeday.TabIndex = 28
        Me.LabelDateOfFreeday.Text = "Dato (dd-mm-yyyy)"
        Me.LabelDateOfFreeday.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelTil
        '
        Me.LabelTil.Location = New System.Drawing.Point(230, 40)
        Me.LabelTil.Name = "LabelTil"
        Me.LabelTil.Size = New System.Drawing.Size(30, 23)
        Me.LabelTil.TabIndex = 33
        Me.LabelTil.Text = "til"
        Me.LabelTil.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListBoxGroup_ID
        '
        Me.ListBoxGroup_ID.Location = New System.Drawing.Point(140, 70)
        Me.ListBoxGroup_ID.Name = "ListBoxGroup_ID"
        Me.ListBoxGroup_ID.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBoxGroup_ID.Size = New System.Drawing.Size(210, 95)
        Me.ListBoxGroup_ID.TabIndex = 3
        '
        'LabelGrupper
        '
        Me.LabelGrupper.Location = New System.Drawing.Point(10, 70)
        Me.LabelGrupper.Name = "LabelGrupper"
        Me.LabelGrupper.Size = New System.Drawing.Size(120, 23)
        Me.LabelGrupper.TabIndex = 35
        Me.LabelGrupper.Text = "Grupper"
        Me.LabelGrupper.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(270, 180)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(80, 23)
        Me.ButtonSave.TabIndex = 4
        Me.ButtonSave.Text = "Gem"
        '
        'mtbFromDate
        '
        Me.mtbFromDate.Location = New System.Drawing.Point(140, 40)
        Me.mtbFromDate.Mask = "00/00/0000"
        Me.mtbFromDate.Name = "mtbFromDate"
        Me.mtbFromDate.Size = New System.Drawing.Size(80, 21)
        Me.mtbFromDate.TabIndex = 36
        Me.mtbFromDate.ValidatingType = GetType(System.DateTime)
        '
        'mtbToDate
        '
        Me.mtbToDate.Location = New System.Drawing.Point(270, 40)
        Me.mtbToDate.Mask = "00/00/0000"
        Me.mtbToDate.Name = "mtbToDate"
        Me.mtbToDate.Size = New System.Drawing.Size(80, 21)
        Me.mtbToDate.TabIndex = 37
        Me.mtbToDate.ValidatingType = GetType(System.DateTime)
        '
        'FormNewFreeDay
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.ClientSize = New System.Drawing.Size(364, 208)
        Me.Controls.Add(Me.mtbToDate)
        Me.Controls.Add(Me.mtbFromDate)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.LabelGrupper)
        Me.Controls.Add(Me.ListBoxGroup_ID)
        Me.Controls.Add(Me.LabelTil)
        Me.Controls.Add(Me.TextBoxFreeDay)
        Me.Controls.Add(Me.LabelFreeday)
        Me.Controls.Add(Me.LabelDateOfFreeday)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormNewFreeDay"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ny gratis periode"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents TextBoxFreeDay As System.Windows.Forms.TextBox
    Friend WithEvents LabelFreeday As System.Windows.Forms.Label
    Friend WithEvents LabelDateOfFreeday As System.Windows.Forms.Label
    Friend WithEvents LabelTil As System.Windows.Forms.Label
    Friend WithEvents LabelGrupper As System.Windows.Forms.Label
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ListBoxGroup_ID As System.Windows.Forms.ListBox
    Friend WithEvents mtbFromDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mtbToDate As System.Windows.Forms.MaskedTextBox
End Class
End Namespace
