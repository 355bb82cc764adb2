<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormIndstillingerFakturaNr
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

	Friend WithEvents LabelFakturaNr As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
		Me.LabelFakturaNr = New System.Windows.Forms.Label()
		Me.TextBoxFakturaNr = New System.Windows.Forms.TextBox()
		Me.TextBoxUpdateTimeStamp = New System.Windows.Forms.TextBox()
		Me.LabelUpdateTimeStamp = New System.Windows.Forms.Label()
		Me.TextBoxCreateDate = New System.Windows.Forms.TextBox()
		Me.LabelCreateDate = New System.Windows.Forms.Label()
		Me.ButtonOK = New System.Windows.Forms.Button()
		Me.ButtonCancel = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'LabelFakturaNr
		'
		Me.LabelFakturaNr.Location = New System.Drawing.Point(10, 10)
		Me.LabelFakturaNr.Name = "LabelFakturaNr"
		Me.LabelFakturaNr.TabIndex = 0
		Me.LabelFakturaNr.Text = "FakturaNr"
		Me.LabelFakturaNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TextBoxFakturaNr
		'
		Me.TextBoxFakturaNr.Location = New System.Drawing.Point(110, 10)
		Me.TextBoxFakturaNr.Name = "TextBoxFakturaNr"
		Me.TextBoxFakturaNr.Size = New System.Drawing.Size(50, 21)
		Me.TextBoxFakturaNr.TabIndex = 1
		Me.TextBoxFakturaNr.Text = ""
		'
		'TextBoxUpdateTimeStamp
		'
		Me.TextBoxUpdateTimeStamp.Location = New System.Drawing.Point(110, 50)
		Me.TextBoxUpdateTimeStamp.Name = "TextBoxUpdateTimeStamp"
		Me.TextBoxUpdateTimeStamp.ReadOnly = True
		Me.TextBoxUpdateTimeStamp.Size = New System.Drawing.Size(170, 21)
		Me.TextBoxUpdateTimeStamp.TabIndex = 3
		Me.TextBoxUpdateTimeStamp.Text = ""
		'
		'LabelUpdateTimeStamp
		'
		Me.LabelUpdateTimeStamp.Location = New System.Drawing.Point(10, 50)
		Me.LabelUpdateTimeStamp.Name = "LabelUpdateTimeStamp"
		Me.LabelUpdateTimeStamp.TabIndex = 2
		Me.LabelUpdateTimeStamp.Text = "Opdateret"
		Me.LabelUpdateTimeStamp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TextBoxCreateDate
		'
		Me.TextBoxCreateDate.Location = New System.Drawing.Point(110, 80)
		Me.TextBoxCreateDate.Name = "TextBoxCreateDate"
		Me.TextBoxCreateDate.ReadOnly = True
		Me.TextBoxCreateDate.Size = New System.Drawing.Size(170, 21)
		Me.TextBoxCreateDate.TabIndex = 5
		Me.TextBoxCreateDate.Text = ""
		'
		'LabelCreateDate
		'
		Me.LabelCreateDate.Location = New System.Drawing.Point(10, 80)
		Me.LabelCreateDate.Name = "LabelCreateDate"
		Me.LabelCreateDate.TabIndex = 4
		Me.LabelCreateDate.Text = "Oprettet"
		Me.LabelCreateDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ButtonOK
		'
		Me.ButtonOK.Location = New System.Drawing.Point(110, 110)
		Me.ButtonOK.Name = "ButtonOK"
		Me.ButtonOK.Size = New System.Drawing.Size(80, 23)
		Me.ButtonOK.TabIndex = 6
		Me.ButtonOK.Text = "OK"
		'
		'ButtonCancel
		'
		Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.ButtonCancel.Location = New System.Drawing.Point(200, 110)
		Me.ButtonCancel.Name = "ButtonCancel"
		Me.ButtonCancel.Size = New System.Drawing.Size(80, 23)
		Me.ButtonCancel.TabIndex = 7
		Me.ButtonCancel.Text = "Annuller"
		'
		'FormIndstillingerFakturaNr
		'
		Me.AcceptButton = Me.ButtonOK
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
		Me.CancelButton = Me.ButtonCancel
		Me.ClientSize = New System.Drawing.Size(292, 148)
		Me.Controls.Add(Me.ButtonCancel)
		Me.Controls.Add(Me.ButtonOK)
		Me.Controls.Add(Me.TextBoxCreateDate)
		Me.Controls.Add(Me.LabelCreateDate)
		Me.Controls.Add(Me.TextBoxUpdateTimeStamp)
		Me.Controls.Add(Me.LabelUpdateTimeStamp)
		Me.Controls.Add(Me.TextBoxFakturaNr)
		Me.Controls.Add(Me.LabelFakturaNr)
		Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Name = "FormIndstillingerFakturaNr"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Faktura Nr"
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents TextBoxFakturaNr As System.Windows.Forms.TextBox
	Friend WithEvents TextBoxUpdateTimeStamp As System.Windows.Forms.TextBox
	Friend WithEvents LabelUpdateTimeStamp As System.Windows.Forms.Label
	Friend WithEvents TextBoxCreateDate As System.Windows.Forms.TextBox
	Friend WithEvents LabelCreateDate As System.Windows.Forms.Label
	Friend WithEvents ButtonOK As System.Windows.Forms.Button
	Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
