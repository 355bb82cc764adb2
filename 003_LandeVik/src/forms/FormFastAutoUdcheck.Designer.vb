Namespace forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFastAutoUdcheck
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ListBoxDevices = New System.Windows.Forms.ListBox()
        Me.ComboBoxGroup_ID = New System.Windows.Forms.ComboBox()
        Me.LabelGroup_ID = New System.Windows.Forms.Label()
        Me.LabelDayOfWeek = New System.Windows.Forms.Label()
        Me.ComboBoxDayOfWeek = New System.Windows.Forms.ComboBox()
        Me.TextBoxTid = New System.Windows.Forms.TextBox()
        Me.LabelTid = New System.Windows.Forms.Label()
        Me.ListViewFastAutoUdcheck = New System.Windows.Forms.ListView()
        Me.TextBoxUpdateTimeStamp = New System.Windows.Forms.TextBox()
        Me.LabelCreateDate = New System.Windows.Forms.Label()
        Me.LabelUpdateTimeStamp = New System.Windows.Forms.Label()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.GroupBoxFastAutoUdcheck = New System.Windows.Forms.GroupBox()
        Me.TextBoxCreateDate = New System.Windows.Forms.TextBox()
        Me.GroupBoxFastAutoUdcheck.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBoxDevices
        '
        Me.ListBoxDevices.Location = New System.Drawing.Point(190, 130)
        Me.ListBoxDevices.Name = "ListBoxDevices"
        Me.ListBoxDevices.Size = New System.Drawing.Size(250, 56)
        Me.ListBoxDevices.TabIndex = 22
        '
        'ComboBoxGroup_ID
        '
        Me.ComboBoxGroup_ID.Location = New System.Drawing.Point(110, 130)
        Me.ComboBoxGroup_ID.Name = "ComboBoxGroup_ID"
        Me.ComboBoxGroup_ID.Size = New System.Drawing.Size(60, 21)
        Me.ComboBoxGroup_ID.TabIndex = 21
        '
        'LabelGroup_ID
        '
        Me.LabelGroup_ID.Location = New System.Drawing.Point(10, 130)
        Me.LabelGroup_ID.Name = "LabelGroup_ID"
        Me.LabelGroup_ID.Size = New System.Drawing.Size(100, 23)
        Me.LabelGroup_ID.TabIndex = 20
        Me.LabelGroup_ID.Text = "Gruppe ID"
        Me.LabelGroup_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelDayOfWeek
        '
        Me.LabelDayOfWeek.Location = New System.Drawing.Point(10, 20)
        Me.LabelDayOfWeek.Name = "LabelDayOfWeek"
        Me.LabelDayOfWeek.Size = New System.Drawing.Size(100, 23)
        Me.LabelDayOfWeek.TabIndex = 24
        Me.LabelDayOfWeek.Text = "Ugedag"
        Me.LabelDayOfWeek.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxDayOfWeek
        '
        Me.ComboBoxDayOfWeek.DisplayMember = "name"
        Me.ComboBoxDayOfWeek.Location = New System.Drawing.Point(110, 20)
        Me.ComboBoxDayOfWeek.Name = "ComboBoxDayOfWeek"
        Me.ComboBoxDayOfWeek.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxDayOfWeek.TabIndex = 23
        Me.ComboBoxDayOfWeek.ValueMember = "sql"
        '
        'TextBoxTid
        '
        Me.TextBoxTid.Location = New System.Drawing.Point(110, 50)
        Me.TextBoxTid.Name = "TextBoxTid"
        Me.TextBoxTid.Size = New System.Drawing.Size(40, 21)
        Me.TextBoxTid.TabIndex = 25
        Me.TextBoxTid.Text = "04:00"
        Me.TextBoxTid.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelTid
        '
        Me.LabelTid.Location = New System.Drawing.Point(10, 50)
        Me.LabelTid.Name = "LabelTid"
        Me.LabelTid.Size = New System.Drawing.Size(100, 23)
        Me.LabelTid.TabIndex = 26
        Me.LabelTid.Text = "Tid"
        Me.LabelTid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ListViewFastAutoUdcheck
        '
        Me.ListViewFastAutoUdcheck.HideSelection = False
        Me.ListViewFastAutoUdcheck.Location = New System.Drawing.Point(10, 10)
        Me.ListViewFastAutoUdcheck.Name = "ListViewFastAutoUdcheck"
        Me.ListViewFastAutoUdcheck.Size = New System.Drawing.Size(430, 100)
        Me.ListViewFastAutoUdcheck.TabIndex = 27
        Me.ListViewFastAutoUdcheck.UseCompatibleStateImageBehavior = False
        '
        'TextBoxUpdateTimeStamp
        '
        Me.TextBoxUpdateTimeStamp.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxUpdateTimeStamp.Location = New System.Drawing.Point(110, 80)
        Me.TextBoxUpdateTimeStamp.Name = "TextBoxUpdateTimeStamp"
        Me.TextBoxUpdateTimeStamp.ReadOnly = True
        Me.TextBoxUpdateTimeStamp.Size = New System.Drawing.Size(310, 21)
        Me.TextBoxUpdateTimeStamp.TabIndex = 32
        '
        'LabelCreateDate
        '
        Me.LabelCreateDate.Location = New System.Drawing.Point(10, 110)
        Me.LabelCreateDate.Name = "LabelCreateDate"
        Me.LabelCreateDate.Size = New System.Drawing.Size(100, 23)
        Me.LabelCreateDate.TabIndex = 31
        Me.LabelCreateDate.Text = "Oprettet"
        Me.LabelCreateDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelUpdateTimeStamp
        '
        Me.LabelUpdateTimeStamp.Location = New System.Drawing.Point(10, 80)
        Me.LabelUpdateTimeStamp.Name = "LabelUpdateTimeStamp"
        Me.LabelUpdateTimeStamp.Size = New System.Drawing.Size(100, 23)
        Me.LabelUpdateTimeStamp.TabIndex = 30
        Me.LabelUpdateTimeStamp.Text = "Redigeret"
        Me.LabelUpdateTimeStamp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.Location = New System.Drawing.Point(340, 150)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(80, 23)
        Me.ButtonSave.TabIndex = 29
        Me.ButtonSave.Text = "Gem"
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonDelete.Location = New System.Drawing.Point(250, 150)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(80, 23)
        Me.ButtonDelete.TabIndex = 28
        Me.ButtonDelete.Text = "Slet"
        '
        'GroupBoxFastAutoUdcheck
        '
        Me.GroupBoxFastAutoUdcheck.Controls.Add(Me.TextBoxCreateDate)
        Me.GroupBoxFastAutoUdcheck.Controls.Add(Me.ButtonSave)
        Me.GroupBoxFastAutoUdcheck.Controls.Add(Me.LabelUpdateTimeStamp)
        Me.GroupBoxFastAutoUdcheck.Controls.Add(Me.LabelCreateDate)
        Me.GroupBoxFastAutoUdcheck.Controls.Add(Me.TextBoxUpdateTimeStamp)
        Me.GroupBoxFastAutoUdcheck.Controls.Add(Me.ComboBoxDayOfWeek)
        Me.GroupBoxFastAutoUdcheck.Controls.Add(Me.LabelDayOfWeek)
        Me.GroupBoxFastAutoUdcheck.Controls.Add(Me.LabelTid)
        Me.GroupBoxFastAutoUdcheck.Controls.Add(Me.TextBoxTid)
        Me.GroupBoxFastAutoUdcheck.Controls.Add(Me.ButtonDelete)
        Me.GroupBoxFastAutoUdcheck.Location = New System.Drawing.Point(10, 200)
        Me.GroupBoxFastAutoUdcheck.Name = "GroupBoxFastAutoUdcheck"
        Me.GroupBoxFastAutoUdcheck.Size = New System.Drawing.Size(430, 180)
        Me.GroupBoxFastAutoUdcheck.TabIndex = 33
        Me.GroupBoxFastAutoUdcheck.TabStop = False
        Me.GroupBoxFastAutoUdcheck.Text = "Autoudcheck"
        '
        'TextBoxCreateDate
        '
        Me.TextBoxCreateDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxCreateDate.Location = New System.Drawing.Point(110, 110)
        Me.TextBoxCreateDate.Name = "TextBoxCreateDate"
        Me.TextBoxCreateDate.ReadOnly = True
        Me.TextBoxCreateDate.Size = New System.Drawing.Size(310, 21)
        Me.TextBoxCreateDate.TabIndex = 33
        '
        'FormFastAutoUdcheck
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(454, 388)
        Me.Controls.Add(Me.GroupBoxFastAutoUdcheck)
        Me.Controls.Add(Me.ListViewFastAutoUdcheck)
        Me.Controls.Add(Me.ListBoxDevices)
        Me.Controls.Add(Me.ComboBoxGroup_ID)
        Me.Controls.Add(Me.LabelGroup_ID)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormFastAutoUdcheck"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fast AutoUdcheck"
        Me.GroupBoxFastAutoUdcheck.ResumeLayout(False)
        Me.GroupBoxFastAutoUdcheck.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListBoxDevices As System.Windows.Forms.ListBox
    Friend WithEvents ComboBoxGroup_ID As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGroup_ID As System.Windows.Forms.Label
    Friend WithEvents LabelDayOfWeek As System.Windows.Forms.Label
    Friend WithEvents ComboBoxDayOfWeek As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxTid As System.Windows.Forms.TextBox
    Friend WithEvents LabelTid As System.Windows.Forms.Label
    Friend WithEvents ListViewFastAutoUdcheck As System.Windows.Forms.ListView
    Friend WithEvents TextBoxUpdateTimeStamp As System.Windows.Forms.TextBox
    Friend WithEvents LabelCreateDate As System.Windows.Forms.Label
    Friend WithEvents LabelUpdateTimeStamp As System.Windows.Forms.Label
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents GroupBoxFastAutoUdcheck As Windows.Forms.GroupBox
    Friend WithEvents TextBoxCreateDate As Windows.Forms.TextBox
End Class
End Namespace
