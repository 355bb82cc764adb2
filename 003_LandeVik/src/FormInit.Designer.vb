<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormInit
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

    Friend WithEvents LabelHashKode As System.Windows.Forms.Label
    Friend WithEvents TextBoxHashKode As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSBSDatakommMasterIP As System.Windows.Forms.TextBox
    Friend WithEvents LabelSBSDatakommMasterIP As System.Windows.Forms.Label
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents TextBoxPortnr As System.Windows.Forms.TextBox
    Friend WithEvents LabelPortnr As System.Windows.Forms.Label
    Friend WithEvents TextBoxInikey As System.Windows.Forms.TextBox
    Friend WithEvents LabelInikey As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelHashKode = New System.Windows.Forms.Label()
        Me.TextBoxHashKode = New System.Windows.Forms.TextBox()
        Me.TextBoxSBSDatakommMasterIP = New System.Windows.Forms.TextBox()
        Me.LabelSBSDatakommMasterIP = New System.Windows.Forms.Label()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.TextBoxPortnr = New System.Windows.Forms.TextBox()
        Me.LabelPortnr = New System.Windows.Forms.Label()
        Me.TextBoxInikey = New System.Windows.Forms.TextBox()
        Me.LabelInikey = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LabelHashKode
        '
        Me.LabelHashKode.Location = New System.Drawing.Point(10, 10)
        Me.LabelHashKode.Name = "LabelHashKode"
        Me.LabelHashKode.Size = New System.Drawing.Size(170, 23)
        Me.LabelHashKode.TabIndex = 0
        Me.LabelHashKode.Text = "Hashkode:"
        Me.LabelHashKode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxHashKode
        '
        Me.TextBoxHashKode.Location = New System.Drawing.Point(190, 10)
        Me.TextBoxHashKode.Name = "TextBoxHashKode"
        Me.TextBoxHashKode.Size = New System.Drawing.Size(110, 21)
        Me.TextBoxHashKode.TabIndex = 0
        '
        'TextBoxSBSDatakommMasterIP
        '
        Me.TextBoxSBSDatakommMasterIP.Location = New System.Drawing.Point(190, 40)
        Me.TextBoxSBSDatakommMasterIP.Name = "TextBoxSBSDatakommMasterIP"
        Me.TextBoxSBSDatakommMasterIP.Size = New System.Drawing.Size(110, 21)
        Me.TextBoxSBSDatakommMasterIP.TabIndex = 1
        '
        'LabelSBSDatakommMasterIP
        '
        Me.LabelSBSDatakommMasterIP.Location = New System.Drawing.Point(10, 40)
        Me.LabelSBSDatakommMasterIP.Name = "LabelSBSDatakommMasterIP"
        Me.LabelSBSDatakommMasterIP.Size = New System.Drawing.Size(170, 23)
        Me.LabelSBSDatakommMasterIP.TabIndex = 2
        Me.LabelSBSDatakommMasterIP.Text = "IP SBS  Datakomm Master:"
        Me.LabelSBSDatakommMasterIP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(130, 130)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(80, 23)
        Me.ButtonSave.TabIndex = 4
        Me.ButtonSave.Text = "Gem"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(220, 130)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 23)
        Me.ButtonCancel.TabIndex = 5
        Me.ButtonCancel.Text = "Annuller"
        '
        'TextBoxPortnr
        '
        Me.TextBoxPortnr.Location = New System.Drawing.Point(190, 70)
        Me.TextBoxPortnr.Name = "TextBoxPortnr"
        Me.TextBoxPortnr.Size = New System.Drawing.Size(110, 21)
        Me.TextBoxPortnr.TabIndex = 2
        Me.TextBoxPortnr.Text = "2000"
        '
        'LabelPortnr
        '
        Me.LabelPortnr.Location = New System.Drawing.Point(10, 70)
        Me.LabelPortnr.Name = "LabelPortnr"
        Me.LabelPortnr.Size = New System.Drawing.Size(170, 23)
        Me.LabelPortnr.TabIndex = 6
        Me.LabelPortnr.Text = "Port nr"
        Me.LabelPortnr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxInikey
        '
        Me.TextBoxInikey.Location = New System.Drawing.Point(190, 100)
        Me.TextBoxInikey.Name = "TextBoxInikey"
        Me.TextBoxInikey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxInikey.Size = New System.Drawing.Size(110, 21)
        Me.TextBoxInikey.TabIndex = 3
        '
        'LabelInikey
        '
        Me.LabelInikey.Location = New System.Drawing.Point(10, 100)
        Me.LabelInikey.Name = "LabelInikey"
        Me.LabelInikey.Size = New System.Drawing.Size(170, 23)
        Me.LabelInikey.TabIndex = 25
        Me.LabelInikey.Text = "Inikey"
        Me.LabelInikey.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FormInit
        '
        Me.AcceptButton = Me.ButtonSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(314, 165)
        Me.ControlBox = False
        Me.Controls.Add(Me.TextBoxInikey)
        Me.Controls.Add(Me.TextBoxPortnr)
        Me.Controls.Add(Me.TextBoxSBSDatakommMasterIP)
        Me.Controls.Add(Me.TextBoxHashKode)
        Me.Controls.Add(Me.LabelInikey)
        Me.Controls.Add(Me.LabelPortnr)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.LabelSBSDatakommMasterIP)
        Me.Controls.Add(Me.LabelHashKode)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FormInit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SBS Base initialisering"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
