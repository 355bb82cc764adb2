<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormIniSettings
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

    Friend WithEvents TextBoxMINFREESIZE As System.Windows.Forms.TextBox
    Friend WithEvents LabelMINFREESIZE As System.Windows.Forms.Label
    Friend WithEvents TextBoxCOINDELAY As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSENDKOMMANDOER As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLASTLOGEDINADGANGSKODE As System.Windows.Forms.TextBox
    Friend WithEvents LabelLASTLOGEDINADGANGSKODE As System.Windows.Forms.Label
    Friend WithEvents LabelCOINDELAY As System.Windows.Forms.Label
    Friend WithEvents TextBoxLISTDREV As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEVENT104ALERTSIZE As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSTATUSDELAY As System.Windows.Forms.TextBox
    Friend WithEvents LabelSTATUSDELAY As System.Windows.Forms.Label
    Friend WithEvents LabelEVENT104ALERTSIZE As System.Windows.Forms.Label
    Friend WithEvents LabelSENDKOMMANDOER As System.Windows.Forms.Label
    Friend WithEvents LabelLISTDREV As System.Windows.Forms.Label
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents LabelCardDelay As System.Windows.Forms.Label
    Friend WithEvents TextBoxCARDDELAY As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEMPTYDELAY As System.Windows.Forms.TextBox
    Friend WithEvents LabelEMPTYDELAY As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBoxMINFREESIZE = New System.Windows.Forms.TextBox()
        Me.LabelMINFREESIZE = New System.Windows.Forms.Label()
        Me.TextBoxCOINDELAY = New System.Windows.Forms.TextBox()
        Me.TextBoxSENDKOMMANDOER = New System.Windows.Forms.TextBox()
        Me.TextBoxLASTLOGEDINADGANGSKODE = New System.Windows.Forms.TextBox()
        Me.LabelLASTLOGEDINADGANGSKODE = New System.Windows.Forms.Label()
        Me.LabelCOINDELAY = New System.Windows.Forms.Label()
        Me.TextBoxLISTDREV = New System.Windows.Forms.TextBox()
        Me.TextBoxEVENT104ALERTSIZE = New System.Windows.Forms.TextBox()
        Me.TextBoxSTATUSDELAY = New System.Windows.Forms.TextBox()
        Me.LabelSTATUSDELAY = New System.Windows.Forms.Label()
        Me.LabelEVENT104ALERTSIZE = New System.Windows.Forms.Label()
        Me.LabelSENDKOMMANDOER = New System.Windows.Forms.Label()
        Me.LabelLISTDREV = New System.Windows.Forms.Label()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.TextBoxCARDDELAY = New System.Windows.Forms.TextBox()
        Me.LabelCardDelay = New System.Windows.Forms.Label()
        Me.TextBoxEMPTYDELAY = New System.Windows.Forms.TextBox()
        Me.LabelEMPTYDELAY = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TextBoxMINFREESIZE
        '
        Me.TextBoxMINFREESIZE.Location = New System.Drawing.Point(200, 40)
        Me.TextBoxMINFREESIZE.Name = "TextBoxMINFREESIZE"
        Me.TextBoxMINFREESIZE.Size = New System.Drawing.Size(360, 21)
        Me.TextBoxMINFREESIZE.TabIndex = 1
        Me.TextBoxMINFREESIZE.Text = ""
        '
        'LabelMINFREESIZE
        '
        Me.LabelMINFREESIZE.Location = New System.Drawing.Point(10, 40)
        Me.LabelMINFREESIZE.Name = "LabelMINFREESIZE"
        Me.LabelMINFREESIZE.Size = New System.Drawing.Size(180, 23)
        Me.LabelMINFREESIZE.TabIndex = 12
        Me.LabelMINFREESIZE.Text = "MINFREESIZE"
        Me.LabelMINFREESIZE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxCOINDELAY
        '
        Me.TextBoxCOINDELAY.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCOINDELAY.Location = New System.Drawing.Point(200, 100)
        Me.TextBoxCOINDELAY.Name = "TextBoxCOINDELAY"
        Me.TextBoxCOINDELAY.Size = New System.Drawing.Size(360, 21)
        Me.TextBoxCOINDELAY.TabIndex = 3
        Me.TextBoxCOINDELAY.Text = ""
        '
        'TextBoxSENDKOMMANDOER
        '
        Me.TextBoxSENDKOMMANDOER.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxSENDKOMMANDOER.Location = New System.Drawing.Point(200, 220)
        Me.TextBoxSENDKOMMANDOER.Name = "TextBoxSENDKOMMANDOER"
        Me.TextBoxSENDKOMMANDOER.Size = New System.Drawing.Size(360, 21)
        Me.TextBoxSENDKOMMANDOER.TabIndex = 7
        Me.TextBoxSENDKOMMANDOER.Text = ""
        '
        'TextBoxLASTLOGEDINADGANGSKODE
        '
        Me.TextBoxLASTLOGEDINADGANGSKODE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxLASTLOGEDINADGANGSKODE.Location = New System.Drawing.Point(200, 190)
        Me.TextBoxLASTLOGEDINADGANGSKODE.Name = "TextBoxLASTLOGEDINADGANGSKODE"
        Me.TextBoxLASTLOGEDINADGANGSKODE.Size = New System.Drawing.Size(360, 21)
        Me.TextBoxLASTLOGEDINADGANGSKODE.TabIndex = 6
        Me.TextBoxLASTLOGEDINADGANGSKODE.Text = ""
        '
        'LabelLASTLOGEDINADGANGSKODE
        '
        Me.LabelLASTLOGEDINADGANGSKODE.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.LabelLASTLOGEDINADGANGSKODE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLASTLOGEDINADGANGSKODE.Location = New System.Drawing.Point(10, 190)
        Me.LabelLASTLOGEDINADGANGSKODE.Name = "LabelLASTLOGEDINADGANGSKODE"
        Me.LabelLASTLOGEDINADGANGSKODE.Size = New System.Drawing.Size(180, 23)
        Me.LabelLASTLOGEDINADGANGSKODE.TabIndex = 2
        Me.LabelLASTLOGEDINADGANGSKODE.Text = "LASTLOGEDINADGANGSKODE"
        Me.LabelLASTLOGEDINADGANGSKODE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelCOINDELAY
        '
        Me.LabelCOINDELAY.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.LabelCOINDELAY.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCOINDELAY.Location = New System.Drawing.Point(10, 100)
        Me.LabelCOINDELAY.Name = "LabelCOINDELAY"
        Me.LabelCOINDELAY.Size = New System.Drawing.Size(180, 23)
        Me.LabelCOINDELAY.TabIndex = 14
        Me.LabelCOINDELAY.Text = "COINDELAY"
        Me.LabelCOINDELAY.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxLISTDREV
        '
        Me.TextBoxLISTDREV.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxLISTDREV.Location = New System.Drawing.Point(200, 10)
        Me.TextBoxLISTDREV.Name = "TextBoxLISTDREV"
        Me.TextBoxLISTDREV.Size = New System.Drawing.Size(360, 21)
        Me.TextBoxLISTDREV.TabIndex = 0
        Me.TextBoxLISTDREV.Text = ""
        '
        'TextBoxEVENT104ALERTSIZE
        '
        Me.TextBoxEVENT104ALERTSIZE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxEVENT104ALERTSIZE.Location = New System.Drawing.Point(200, 250)
        Me.TextBoxEVENT104ALERTSIZE.Name = "TextBoxEVENT104ALERTSIZE"
        Me.TextBoxEVENT104ALERTSIZE.Size = New System.Drawing.Size(360, 21)
        Me.TextBoxEVENT104ALERTSIZE.TabIndex = 8
        Me.TextBoxEVENT104ALERTSIZE.Text = ""
        '
        'TextBoxSTATUSDELAY
        '
        Me.TextBoxSTATUSDELAY.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxSTATUSDELAY.Location = New System.Drawing.Point(200, 130)
        Me.TextBoxSTATUSDELAY.Name = "TextBoxSTATUSDELAY"
        Me.TextBoxSTATUSDELAY.Size = New System.Drawing.Size(360, 21)
        Me.TextBoxSTATUSDELAY.TabIndex = 4
        Me.TextBoxSTATUSDELAY.Text = ""
        '
        'LabelSTATUSDELAY
        '
        Me.LabelSTATUSDELAY.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.LabelSTATUSDELAY.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSTATUSDELAY.Location = New System.Drawing.Point(10, 130)
        Me.LabelSTATUSDELAY.Name = "LabelSTATUSDELAY"
        Me.LabelSTATUSDELAY.Size = New System.Drawing.Size(180, 23)
        Me.LabelSTATUSDELAY.TabIndex = 16
        Me.LabelSTATUSDELAY.Text = "STATUSDELAY"
        Me.LabelSTATUSDELAY.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelEVENT104ALERTSIZE
        '
        Me.LabelEVENT104ALERTSIZE.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.LabelEVENT104ALERTSIZE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEVENT104ALERTSIZE.Location = New System.Drawing.Point(10, 250)
        Me.LabelEVENT104ALERTSIZE.Name = "LabelEVENT104ALERTSIZE"
        Me.LabelEVENT104ALERTSIZE.Size = New System.Drawing.Size(180, 23)
        Me.LabelEVENT104ALERTSIZE.TabIndex = 6
        Me.LabelEVENT104ALERTSIZE.Text = "EVENT104ALERTSIZE"
        Me.LabelEVENT104ALERTSIZE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelSENDKOMMANDOER
        '
        Me.LabelSENDKOMMANDOER.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.LabelSENDKOMMANDOER.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSENDKOMMANDOER.Location = New System.Drawing.Point(10, 220)
        Me.LabelSENDKOMMANDOER.Name = "LabelSENDKOMMANDOER"
        Me.LabelSENDKOMMANDOER.Size = New System.Drawing.Size(180, 23)
        Me.LabelSENDKOMMANDOER.TabIndex = 4
        Me.LabelSENDKOMMANDOER.Text = "SENDKOMMANDOER"
        Me.LabelSENDKOMMANDOER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelLISTDREV
        '
        Me.LabelLISTDREV.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.LabelLISTDREV.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLISTDREV.Location = New System.Drawing.Point(10, 10)
        Me.LabelLISTDREV.Name = "LabelLISTDREV"
        Me.LabelLISTDREV.Size = New System.Drawing.Size(180, 23)
        Me.LabelLISTDREV.TabIndex = 0
        Me.LabelLISTDREV.Text = "LISTDREV"
        Me.LabelLISTDREV.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.Location = New System.Drawing.Point(390, 290)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(80, 23)
        Me.ButtonSave.TabIndex = 9
        Me.ButtonSave.Text = "Gem"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(480, 290)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 23)
        Me.ButtonCancel.TabIndex = 10
        Me.ButtonCancel.Text = "Annuller"
        '
        'TextBoxCARDDELAY
        '
        Me.TextBoxCARDDELAY.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCARDDELAY.Location = New System.Drawing.Point(200, 70)
        Me.TextBoxCARDDELAY.Name = "TextBoxCARDDELAY"
        Me.TextBoxCARDDELAY.Size = New System.Drawing.Size(360, 21)
        Me.TextBoxCARDDELAY.TabIndex = 2
        Me.TextBoxCARDDELAY.Text = ""
        '
        'LabelCardDelay
        '
        Me.LabelCardDelay.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.LabelCardDelay.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCardDelay.Location = New System.Drawing.Point(10, 70)
        Me.LabelCardDelay.Name = "LabelCardDelay"
        Me.LabelCardDelay.Size = New System.Drawing.Size(180, 23)
        Me.LabelCardDelay.TabIndex = 20
        Me.LabelCardDelay.Text = "CARDDELAY"
        Me.LabelCardDelay.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxEMPTYDELAY
        '
        Me.TextBoxEMPTYDELAY.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxEMPTYDELAY.Location = New System.Drawing.Point(200, 160)
        Me.TextBoxEMPTYDELAY.Name = "TextBoxEMPTYDELAY"
        Me.TextBoxEMPTYDELAY.Size = New System.Drawing.Size(360, 21)
        Me.TextBoxEMPTYDELAY.TabIndex = 5
        Me.TextBoxEMPTYDELAY.Text = ""
        '
        'LabelEMPTYDELAY
        '
        Me.LabelEMPTYDELAY.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.LabelEMPTYDELAY.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEMPTYDELAY.Location = New System.Drawing.Point(10, 160)
        Me.LabelEMPTYDELAY.Name = "LabelEMPTYDELAY"
        Me.LabelEMPTYDELAY.Size = New System.Drawing.Size(180, 23)
        Me.LabelEMPTYDELAY.TabIndex = 22
        Me.LabelEMPTYDELAY.Text = "EMPTYDELAY"
        Me.LabelEMPTYDELAY.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FormIniSettings
        '
        Me.AcceptButton = Me.ButtonSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(574, 325)
        Me.Controls.Add(Me.TextBoxEMPTYDELAY)
        Me.Controls.Add(Me.LabelEMPTYDELAY)
        Me.Controls.Add(Me.TextBoxCARDDELAY)
        Me.Controls.Add(Me.TextBoxSTATUSDELAY)
        Me.Controls.Add(Me.TextBoxCOINDELAY)
        Me.Controls.Add(Me.TextBoxMINFREESIZE)
        Me.Controls.Add(Me.TextBoxEVENT104ALERTSIZE)
        Me.Controls.Add(Me.TextBoxSENDKOMMANDOER)
        Me.Controls.Add(Me.TextBoxLASTLOGEDINADGANGSKODE)
        Me.Controls.Add(Me.TextBoxLISTDREV)
        Me.Controls.Add(Me.LabelCardDelay)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.LabelSTATUSDELAY)
        Me.Controls.Add(Me.LabelCOINDELAY)
        Me.Controls.Add(Me.LabelMINFREESIZE)
        Me.Controls.Add(Me.LabelEVENT104ALERTSIZE)
        Me.Controls.Add(Me.LabelSENDKOMMANDOER)
        Me.Controls.Add(Me.LabelLASTLOGEDINADGANGSKODE)
        Me.Controls.Add(Me.LabelLISTDREV)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FormIniSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Indstillinger i SBS inifile"
        Me.ResumeLayout(False)

    End Sub
End Class
