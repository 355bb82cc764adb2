<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLogin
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
    Friend WithEvents LabelAdgangskode As System.Windows.Forms.Label
    Friend WithEvents TextBoxAdgangskode As System.Windows.Forms.TextBox
    Friend WithEvents LabelBrugernavn As System.Windows.Forms.Label
    Friend WithEvents TextBoxBrugernavn As System.Windows.Forms.TextBox
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormLogin))
        Me.LabelAdgangskode = New System.Windows.Forms.Label
        Me.TextBoxAdgangskode = New System.Windows.Forms.TextBox
        Me.LabelBrugernavn = New System.Windows.Forms.Label
        Me.TextBoxBrugernavn = New System.Windows.Forms.TextBox
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LabelAdgangskode
        '
        Me.LabelAdgangskode.Location = New System.Drawing.Point(10, 40)
        Me.LabelAdgangskode.Name = "LabelAdgangskode"
        Me.LabelAdgangskode.TabIndex = 11
        Me.LabelAdgangskode.Text = "Adgangskode"
        Me.LabelAdgangskode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxAdgangskode
        '
        Me.TextBoxAdgangskode.Location = New System.Drawing.Point(110, 40)
        Me.TextBoxAdgangskode.Name = "TextBoxAdgangskode"
        Me.TextBoxAdgangskode.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxAdgangskode.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxAdgangskode.TabIndex = 1
        Me.TextBoxAdgangskode.Text = ""
        '
        'LabelBrugernavn
        '
        Me.LabelBrugernavn.Location = New System.Drawing.Point(10, 10)
        Me.LabelBrugernavn.Name = "LabelBrugernavn"
        Me.LabelBrugernavn.TabIndex = 9
        Me.LabelBrugernavn.Text = "Brugernavn"
        Me.LabelBrugernavn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxBrugernavn
        '
        Me.TextBoxBrugernavn.Location = New System.Drawing.Point(110, 10)
        Me.TextBoxBrugernavn.Name = "TextBoxBrugernavn"
        Me.TextBoxBrugernavn.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxBrugernavn.TabIndex = 0
        Me.TextBoxBrugernavn.Text = ""
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(200, 70)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 23)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "Annuller"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(110, 70)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(80, 23)
        Me.ButtonOK.TabIndex = 2
        Me.ButtonOK.Text = "OK"
        '
        'FormLogin
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(290, 101)
        Me.ControlBox = False
        Me.Controls.Add(Me.LabelAdgangskode)
        Me.Controls.Add(Me.TextBoxAdgangskode)
        Me.Controls.Add(Me.TextBoxBrugernavn)
        Me.Controls.Add(Me.LabelBrugernavn)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Login SBS Backoffice Base"
        Me.ResumeLayout(False)

    End Sub

End Class
