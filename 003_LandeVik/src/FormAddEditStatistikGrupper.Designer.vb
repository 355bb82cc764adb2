<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAddEditStatistikGrupper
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

    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonAnnuller As System.Windows.Forms.Button
    Friend WithEvents TextBoxNavn As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxCreateDate As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxUpdateTimeStamp As System.Windows.Forms.TextBox
    Friend WithEvents LabelNavn As System.Windows.Forms.Label
    Friend WithEvents LabelCreateDate As System.Windows.Forms.Label
    Friend WithEvents LabelUpdateTimeStamp As System.Windows.Forms.Label
    Friend WithEvents TextBoxPZone As System.Windows.Forms.TextBox
    Friend WithEvents LabelPZone As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.TextBoxNavn = New System.Windows.Forms.TextBox()
        Me.ButtonAnnuller = New System.Windows.Forms.Button()
        Me.LabelNavn = New System.Windows.Forms.Label()
        Me.TextBoxCreateDate = New System.Windows.Forms.TextBox()
        Me.TextBoxUpdateTimeStamp = New System.Windows.Forms.TextBox()
        Me.LabelCreateDate = New System.Windows.Forms.Label()
        Me.LabelUpdateTimeStamp = New System.Windows.Forms.Label()
        Me.TextBoxPZone = New System.Windows.Forms.TextBox()
        Me.LabelPZone = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(130, 160)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(80, 23)
        Me.ButtonOK.TabIndex = 3
        Me.ButtonOK.Text = "OK"
        '
        'TextBoxNavn
        '
        Me.TextBoxNavn.Location = New System.Drawing.Point(110, 20)
        Me.TextBoxNavn.Name = "TextBoxNavn"
        Me.TextBoxNavn.Size = New System.Drawing.Size(190, 21)
        Me.TextBoxNavn.TabIndex = 1
        Me.TextBoxNavn.Text = ""
        '
        'ButtonAnnuller
        '
        Me.ButtonAnnuller.Location = New System.Drawing.Point(220, 160)
        Me.ButtonAnnuller.Name = "ButtonAnnuller"
        Me.ButtonAnnuller.Size = New System.Drawing.Size(80, 23)
        Me.ButtonAnnuller.TabIndex = 4
        Me.ButtonAnnuller.Text = "Annuller"
        '
        'LabelNavn
        '
        Me.LabelNavn.Location = New System.Drawing.Point(10, 20)
        Me.LabelNavn.Name = "LabelNavn"
        Me.LabelNavn.Size = New System.Drawing.Size(100, 20)
        Me.LabelNavn.TabIndex = 3
        Me.LabelNavn.Text = "Navn"
        Me.LabelNavn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxCreateDate
        '
        Me.TextBoxCreateDate.Location = New System.Drawing.Point(110, 120)
        Me.TextBoxCreateDate.Name = "TextBoxCreateDate"
        Me.TextBoxCreateDate.ReadOnly = True
        Me.TextBoxCreateDate.Size = New System.Drawing.Size(190, 21)
        Me.TextBoxCreateDate.TabIndex = 13
        Me.TextBoxCreateDate.TabStop = False
        Me.TextBoxCreateDate.Text = ""
        '
        'TextBoxUpdateTimeStamp
        '
        Me.TextBoxUpdateTimeStamp.Location = New System.Drawing.Point(110, 90)
        Me.TextBoxUpdateTimeStamp.Name = "TextBoxUpdateTimeStamp"
        Me.TextBoxUpdateTimeStamp.ReadOnly = True
        Me.TextBoxUpdateTimeStamp.Size = New System.Drawing.Size(190, 21)
        Me.TextBoxUpdateTimeStamp.TabIndex = 12
        Me.TextBoxUpdateTimeStamp.TabStop = False
        Me.TextBoxUpdateTimeStamp.Text = ""
        '
        'LabelCreateDate
        '
        Me.LabelCreateDate.Location = New System.Drawing.Point(10, 120)
        Me.LabelCreateDate.Name = "LabelCreateDate"
        Me.LabelCreateDate.Size = New System.Drawing.Size(100, 20)
        Me.LabelCreateDate.TabIndex = 11
        Me.LabelCreateDate.Text = "Oprettet"
        '
        'LabelUpdateTimeStamp
        '
        Me.LabelUpdateTimeStamp.Location = New System.Drawing.Point(10, 90)
        Me.LabelUpdateTimeStamp.Name = "LabelUpdateTimeStamp"
        Me.LabelUpdateTimeStamp.Size = New System.Drawing.Size(90, 20)
        Me.LabelUpdateTimeStamp.TabIndex = 10
        Me.LabelUpdateTimeStamp.Text = "Opdateret"
        '
        'TextBoxPZone
        '
        Me.TextBoxPZone.Location = New System.Drawing.Point(110, 50)
        Me.TextBoxPZone.Name = "TextBoxPZone"
        Me.TextBoxPZone.Size = New System.Drawing.Size(190, 21)
        Me.TextBoxPZone.TabIndex = 2
        Me.TextBoxPZone.Text = ""
        '
        'LabelPZone
        '
        Me.LabelPZone.Location = New System.Drawing.Point(10, 50)
        Me.LabelPZone.Name = "LabelPZone"
        Me.LabelPZone.Size = New System.Drawing.Size(100, 20)
        Me.LabelPZone.TabIndex = 15
        Me.LabelPZone.Text = "P-Zone"
        Me.LabelPZone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FormAddEditStatistikGrupper
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(314, 195)
        Me.Controls.Add(Me.TextBoxPZone)
        Me.Controls.Add(Me.TextBoxCreateDate)
        Me.Controls.Add(Me.TextBoxUpdateTimeStamp)
        Me.Controls.Add(Me.TextBoxNavn)
        Me.Controls.Add(Me.LabelPZone)
        Me.Controls.Add(Me.LabelCreateDate)
        Me.Controls.Add(Me.LabelUpdateTimeStamp)
        Me.Controls.Add(Me.LabelNavn)
        Me.Controls.Add(Me.ButtonAnnuller)
        Me.Controls.Add(Me.ButtonOK)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormAddEditStatistikGrupper"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

End Class
