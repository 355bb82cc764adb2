<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents TextBoxAdgangskode As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBrugernavn As System.Windows.Forms.TextBox
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents LabelDBAdgangskode As System.Windows.Forms.Label
    Friend WithEvents LabelDBBrugernavn As System.Windows.Forms.Label
    Friend WithEvents LabelInitialCatalog As System.Windows.Forms.Label
    Friend WithEvents LabelDataSource As System.Windows.Forms.Label
    Friend WithEvents TextBoxDataSource As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInitialCatalog As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInikey As System.Windows.Forms.TextBox
    Friend WithEvents LabelInikey As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelDBAdgangskode = New System.Windows.Forms.Label()
        Me.TextBoxAdgangskode = New System.Windows.Forms.TextBox()
        Me.LabelDBBrugernavn = New System.Windows.Forms.Label()
        Me.TextBoxBrugernavn = New System.Windows.Forms.TextBox()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.LabelInitialCatalog = New System.Windows.Forms.Label()
        Me.TextBoxInitialCatalog = New System.Windows.Forms.TextBox()
        Me.LabelDataSource = New System.Windows.Forms.Label()
        Me.TextBoxDataSource = New System.Windows.Forms.TextBox()
        Me.TextBoxInikey = New System.Windows.Forms.TextBox()
        Me.LabelInikey = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LabelDBAdgangskode
        '
        Me.LabelDBAdgangskode.Location = New System.Drawing.Point(10, 100)
        Me.LabelDBAdgangskode.Name = "LabelDBAdgangskode"
        Me.LabelDBAdgangskode.Size = New System.Drawing.Size(110, 23)
        Me.LabelDBAdgangskode.TabIndex = 17
        Me.LabelDBAdgangskode.Text = "DB Adgangskode"
        Me.LabelDBAdgangskode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelDBAdgangskode.Visible = False
        '
        'TextBoxAdgangskode
        '
        Me.TextBoxAdgangskode.Location = New System.Drawing.Point(130, 100)
        Me.TextBoxAdgangskode.Name = "TextBoxAdgangskode"
        Me.TextBoxAdgangskode.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxAdgangskode.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxAdgangskode.TabIndex = 3
        Me.TextBoxAdgangskode.Text = ""
        Me.TextBoxAdgangskode.Visible = False
        '
        'LabelDBBrugernavn
        '
        Me.LabelDBBrugernavn.Location = New System.Drawing.Point(10, 70)
        Me.LabelDBBrugernavn.Name = "LabelDBBrugernavn"
        Me.LabelDBBrugernavn.Size = New System.Drawing.Size(110, 23)
        Me.LabelDBBrugernavn.TabIndex = 15
        Me.LabelDBBrugernavn.Text = "DB Brugernavn"
        Me.LabelDBBrugernavn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelDBBrugernavn.Visible = False
        '
        'TextBoxBrugernavn
        '
        Me.TextBoxBrugernavn.Location = New System.Drawing.Point(130, 70)
        Me.TextBoxBrugernavn.Name = "TextBoxBrugernavn"
        Me.TextBoxBrugernavn.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxBrugernavn.TabIndex = 2
        Me.TextBoxBrugernavn.Text = ""
        Me.TextBoxBrugernavn.Visible = False
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(220, 160)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 23)
        Me.ButtonCancel.TabIndex = 6
        Me.ButtonCancel.Text = "Annuller"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(130, 160)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(80, 23)
        Me.ButtonOK.TabIndex = 5
        Me.ButtonOK.Text = "OK"
        '
        'LabelInitialCatalog
        '
        Me.LabelInitialCatalog.Location = New System.Drawing.Point(10, 40)
        Me.LabelInitialCatalog.Name = "LabelInitialCatalog"
        Me.LabelInitialCatalog.Size = New System.Drawing.Size(110, 23)
        Me.LabelInitialCatalog.TabIndex = 21
        Me.LabelInitialCatalog.Text = "Database navn"
        Me.LabelInitialCatalog.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelInitialCatalog.Visible = False
        '
        'TextBoxInitialCatalog
        '
        Me.TextBoxInitialCatalog.Location = New System.Drawing.Point(130, 40)
        Me.TextBoxInitialCatalog.Name = "TextBoxInitialCatalog"
        Me.TextBoxInitialCatalog.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxInitialCatalog.TabIndex = 1
        Me.TextBoxInitialCatalog.Text = ""
        Me.TextBoxInitialCatalog.Visible = False
        '
        'LabelDataSource
        '
        Me.LabelDataSource.Location = New System.Drawing.Point(10, 10)
        Me.LabelDataSource.Name = "LabelDataSource"
        Me.LabelDataSource.Size = New System.Drawing.Size(110, 23)
        Me.LabelDataSource.TabIndex = 19
        Me.LabelDataSource.Text = "Server IP adresse"
        Me.LabelDataSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelDataSource.Visible = False
        '
        'TextBoxDataSource
        '
        Me.TextBoxDataSource.Location = New System.Drawing.Point(130, 10)
        Me.TextBoxDataSource.Name = "TextBoxDataSource"
        Me.TextBoxDataSource.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxDataSource.TabIndex = 0
        Me.TextBoxDataSource.Text = ""
        Me.TextBoxDataSource.Visible = False
        '
        'TextBoxInikey
        '
        Me.TextBoxInikey.Location = New System.Drawing.Point(130, 130)
        Me.TextBoxInikey.Name = "TextBoxInikey"
        Me.TextBoxInikey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxInikey.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxInikey.TabIndex = 4
        Me.TextBoxInikey.Text = ""
        '
        'LabelInikey
        '
        Me.LabelInikey.Location = New System.Drawing.Point(10, 130)
        Me.LabelInikey.Name = "LabelInikey"
        Me.LabelInikey.Size = New System.Drawing.Size(110, 23)
        Me.LabelInikey.TabIndex = 23
        Me.LabelInikey.Text = "Inikey"
        Me.LabelInikey.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FormSettings
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(310, 191)
        Me.ControlBox = False
        Me.Controls.Add(Me.TextBoxInikey)
        Me.Controls.Add(Me.LabelInikey)
        Me.Controls.Add(Me.LabelInitialCatalog)
        Me.Controls.Add(Me.TextBoxInitialCatalog)
        Me.Controls.Add(Me.TextBoxDataSource)
        Me.Controls.Add(Me.TextBoxAdgangskode)
        Me.Controls.Add(Me.TextBoxBrugernavn)
        Me.Controls.Add(Me.LabelDataSource)
        Me.Controls.Add(Me.LabelDBAdgangskode)
        Me.Controls.Add(Me.LabelDBBrugernavn)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Indstillinger"
        Me.ResumeLayout(False)

    End Sub

End Class
