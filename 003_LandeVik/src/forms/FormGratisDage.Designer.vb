Namespace forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGratisDage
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

    Friend WithEvents ListViewFreedays As System.Windows.Forms.ListView
    Friend WithEvents ListBoxDevices As System.Windows.Forms.ListBox
    Friend WithEvents ComboBoxGroup_ID As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGroup_ID As System.Windows.Forms.Label
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents TextBoxCreateDate As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxUpdateTimeStamp As System.Windows.Forms.TextBox
    Friend WithEvents LabelCreateDate As System.Windows.Forms.Label
    Friend WithEvents LabelUpdateTimeStamp As System.Windows.Forms.Label
    Friend WithEvents LabelDateOfFreeday As System.Windows.Forms.Label
    Friend WithEvents TextBoxFreeDay As System.Windows.Forms.TextBox
    Friend WithEvents LabelFreeday As System.Windows.Forms.Label
    Friend WithEvents ButtonNew As System.Windows.Forms.Button
    Friend WithEvents mtbDate As System.Windows.Forms.MaskedTextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ListViewFreedays = New System.Windows.Forms.ListView()
        Me.ListBoxDevices = New System.Windows.Forms.ListBox()
        Me.ComboBoxGroup_ID = New System.Windows.Forms.ComboBox()
        Me.LabelGroup_ID = New System.Windows.Forms.Label()
        Me.LabelDateOfFreeday = New System.Windows.Forms.Label()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.TextBoxCreateDate = New System.Windows.Forms.TextBox()
        Me.TextBoxUpdateTimeStamp = New System.Windows.Forms.TextBox()
        Me.LabelCreateDate = New System.Windows.Forms.Label()
        Me.LabelUpdateTimeStamp = New System.Windows.Forms.Label()
        Me.TextBoxFreeDay = New System.Windows.Forms.TextBox()
        Me.LabelFreeday = New System.Windows.Forms.Label()
        Me.ButtonNew = New System.Windows.Forms.Button()
        Me.mtbDate = New System.Windows.Forms.MaskedTextBox()
        Me.SuspendLayout()
        '
        'ListViewFreedays
        '
        Me.ListViewFreedays.HideSelection = False
        Me.ListViewFreedays.Location = New System.Drawing.Point(10, 10)
        Me.ListViewFreedays.Name = "ListViewFreedays"
        Me.ListViewFreedays.Size = New System.Drawing.Size(440, 140)
        Me.ListViewFreedays.TabIndex = 1
        Me.ListViewFreedays.UseCompatibleStateImageBehavior = False
        '
        'ListBoxDevices
        '
        Me.ListBoxDevices.Location = New System.Drawing.Point(230, 160)
        Me.ListBoxDevices.Name = "ListBoxDevices"
        Me.ListBoxDevices.Size = New System.Drawing.Size(220, 82)
        Me.ListBoxDevices.TabIndex = 16
        '
        'ComboBoxGroup_ID
        '
        Me.ComboBoxGroup_ID.Location = New System.Drawing.Point(140, 160)
        Me.ComboBoxGroup_ID.Name = "ComboBoxGroup_ID"
        Me.ComboBoxGroup_ID.Size = New System.Drawing.Size(80, 21)
        Me.ComboBoxGroup_ID.TabIndex = 15
        '
        'LabelGroup_ID
        '
        Me.LabelGroup_ID.Location = New System.Drawing.Point(10, 160)
        Me.LabelGroup_ID.Name = "LabelGroup_ID"
        Me.LabelGroup_ID.Size = New System.Drawing.Size(100, 23)
        Me.LabelGroup_ID.TabIndex = 14
        Me.LabelGroup_ID.Text = "Gruppe ID"
        Me.LabelGroup_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelDateOfFreeday
        '
        Me.LabelDateOfFreeday.Location = New System.Drawing.Point(10, 220)
        Me.LabelDateOfFreeday.Name = "LabelDateOfFreeday"
        Me.LabelDateOfFreeday.Size = New System.Drawing.Size(120, 23)
        Me.LabelDateOfFreeday.TabIndex = 17
        Me.LabelDateOfFreeday.Text = "Dato (dd-mm-yyyy)"
        Me.LabelDateOfFreeday.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Location = New System.Drawing.Point(280, 340)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(80, 23)
        Me.ButtonDelete.TabIndex = 24
        Me.ButtonDelete.Text = "Slet"
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(370, 340)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(80, 23)
        Me.ButtonSave.TabIndex = 23
        Me.ButtonSave.Text = "Gem"
        '
        'TextBoxCreateDate
        '
        Me.TextBoxCreateDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxCreateDate.Location = New System.Drawing.Point(140, 310)
        Me.TextBoxCreateDate.Name = "TextBoxCreateDate"
        Me.TextBoxCreateDate.ReadOnly = True
        Me.TextBoxCreateDate.Size = New System.Drawing.Size(310, 21)
        Me.TextBoxCreateDate.TabIndex = 22
        '
        'TextBoxUpdateTimeStamp
        '
        Me.TextBoxUpdateTimeStamp.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxUpdateTimeStamp.Location = New System.Drawing.Point(140, 280)
        Me.TextBoxUpdateTimeStamp.Name = "TextBoxUpdateTimeStamp"
        Me.TextBoxUpdateTimeStamp.ReadOnly = True
        Me.TextBoxUpdateTimeStamp.Size = New System.Drawing.Size(310, 21)
        Me.TextBoxUpdateTimeStamp.TabIndex = 21
        '
        'LabelCreateDate
        '
        Me.LabelCreateDate.Location = New System.Drawing.Point(10, 310)
        Me.LabelCreateDate.Name = "LabelCreateDate"
        Me.LabelCreateDate.Size = New System.Drawing.Size(100, 23)
        Me.LabelCreateDate.TabIndex = 20
        Me.LabelCreateDate.Text = "Oprettet"
        Me.LabelCreateDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelUpdateTimeStamp
        '
        Me.LabelUpdateTimeStamp.Location = New System.Drawing.Point(10, 280)
        Me.LabelUpdateTimeStamp.Name = "LabelUpdateTimeStamp"
        Me.LabelUpdateTimeStamp.Size = New System.Drawing.Size(100, 23)
        Me.LabelUpdateTimeStamp.TabIndex = 19
        Me.LabelUpdateTimeStamp.Text = "Redigeret"
        Me.LabelUpdateTimeStamp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxFreeDay
        '
        Me.TextBoxFreeDay.Location = New System.Drawing.Point(140, 250)
        Me.TextBoxFreeDay.Name = "TextBoxFreeDay"
        Me.TextBoxFreeDay.Size = New System.Drawing.Size(310, 21)
        Me.TextBoxFreeDay.TabIndex = 27
        '
        'LabelFreeday
        '
        Me.LabelFreeday.Location = New System.Drawing.Point(10, 250)
        Me.LabelFreeday.Name = "LabelFreeday"
        Me.LabelFreeday.Size = New System.Drawing.Size(120, 23)
        Me.LabelFreeday.TabIndex = 26
        Me.LabelFreeday.Text = "Navn"
        Me.LabelFreeday.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonNew
        '
        Me.ButtonNew.Location = New System.Drawing.Point(192, 340)
        Me.ButtonNew.Name = "ButtonNew"
        Me.ButtonNew.Size = New System.Drawing.Size(80, 23)
        Me.ButtonNew.TabIndex = 28
        Me.ButtonNew.Text = "Ny periode"
        '
        'mtbDate
        '
        Me.mtbDate.Location = New System.Drawing.Point(140, 220)
        Me.mtbDate.Mask = "00/00/0000"
        Me.mtbDate.Name = "mtbDate"
        Me.mtbDate.Size = New System.Drawing.Size(80, 21)
        Me.mtbDate.TabIndex = 29
        Me.mtbDate.ValidatingType = GetType(Date)
        '
        'FormGratisDage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(464, 378)
        Me.Controls.Add(Me.mtbDate)
        Me.Controls.Add(Me.ButtonNew)
        Me.Controls.Add(Me.TextBoxFreeDay)
        Me.Controls.Add(Me.LabelFreeday)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.TextBoxCreateDate)
        Me.Controls.Add(Me.TextBoxUpdateTimeStamp)
        Me.Controls.Add(Me.LabelCreateDate)
        Me.Controls.Add(Me.LabelUpdateTimeStamp)
        Me.Controls.Add(Me.LabelDateOfFreeday)
        Me.Controls.Add(Me.ListBoxDevices)
        Me.Controls.Add(Me.ComboBoxGroup_ID)
        Me.Controls.Add(Me.LabelGroup_ID)
        Me.Controls.Add(Me.ListViewFreedays)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormGratisDage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gratis dage"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
