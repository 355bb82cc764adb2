<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormIndstillingerFaktura
    Inherits System.Windows.Forms.Form

    'Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'clean up
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents LabelSelskab As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSelskab As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxFakturaAdresse As System.Windows.Forms.GroupBox
    Friend WithEvents LabelFakturaNavn As System.Windows.Forms.Label
    Friend WithEvents TextBoxFakturaNavn As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxFakturaAdresse As System.Windows.Forms.TextBox
    Friend WithEvents LabelFakturaAdresse As System.Windows.Forms.Label
    Friend WithEvents TextBoxFakturaPostNrBy As System.Windows.Forms.TextBox
    Friend WithEvents LabelFakturaPostNrBy As System.Windows.Forms.Label
    Friend WithEvents TextBoxFakturaLand As System.Windows.Forms.TextBox
    Friend WithEvents LabelFakturaLand As System.Windows.Forms.Label
    Friend WithEvents GroupBoxReference As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxVorReference As System.Windows.Forms.TextBox
    Friend WithEvents LabelVorReference As System.Windows.Forms.Label
    Friend WithEvents TextBoxDeresReference As System.Windows.Forms.TextBox
    Friend WithEvents LabelDeresReference As System.Windows.Forms.Label
    Friend WithEvents GroupBoxSatser As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxMomsPct As System.Windows.Forms.TextBox
    Friend WithEvents LabelMomsPct As System.Windows.Forms.Label
    Friend WithEvents TextBoxAdmGebyrPct As System.Windows.Forms.TextBox
    Friend WithEvents LabelAdmGebyrPct As System.Windows.Forms.Label
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents TextBoxUpdateTimeStamp As System.Windows.Forms.TextBox
    Friend WithEvents LabelUpdateTimeStamp As System.Windows.Forms.Label
    Friend WithEvents TextBoxCreateDate As System.Windows.Forms.TextBox
    Friend WithEvents LabelCreateDate As System.Windows.Forms.Label
    Friend WithEvents GroupBoxEgneOplysninger As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxEgenSENr As System.Windows.Forms.TextBox
    Friend WithEvents LabelEgenSENr As System.Windows.Forms.Label
    Friend WithEvents TextBoxEgenTelefon As System.Windows.Forms.TextBox
    Friend WithEvents LabelEgenTelefon As System.Windows.Forms.Label
    Friend WithEvents TextBoxEgenAdresse As System.Windows.Forms.TextBox
    Friend WithEvents LabelEgenAdresse As System.Windows.Forms.Label
    Friend WithEvents TextBoxEgenNavn As System.Windows.Forms.TextBox
    Friend WithEvents LabelEgenNavn As System.Windows.Forms.Label
    Friend WithEvents TextBoxEgenAfdeling As System.Windows.Forms.TextBox
    Friend WithEvents LabelEgenAfdeling As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LabelSelskab = New System.Windows.Forms.Label
        Me.ComboBoxSelskab = New System.Windows.Forms.ComboBox
        Me.GroupBoxFakturaAdresse = New System.Windows.Forms.GroupBox
        Me.TextBoxFakturaLand = New System.Windows.Forms.TextBox
        Me.LabelFakturaLand = New System.Windows.Forms.Label
        Me.TextBoxFakturaPostNrBy = New System.Windows.Forms.TextBox
        Me.LabelFakturaPostNrBy = New System.Windows.Forms.Label
        Me.TextBoxFakturaAdresse = New System.Windows.Forms.TextBox
        Me.LabelFakturaAdresse = New System.Windows.Forms.Label
        Me.TextBoxFakturaNavn = New System.Windows.Forms.TextBox
        Me.LabelFakturaNavn = New System.Windows.Forms.Label
        Me.GroupBoxReference = New System.Windows.Forms.GroupBox
        Me.TextBoxVorReference = New System.Windows.Forms.TextBox
        Me.LabelVorReference = New System.Windows.Forms.Label
        Me.TextBoxDeresReference = New System.Windows.Forms.TextBox
        Me.LabelDeresReference = New System.Windows.Forms.Label
        Me.GroupBoxSatser = New System.Windows.Forms.GroupBox
        Me.TextBoxMomsPct = New System.Windows.Forms.TextBox
        Me.LabelMomsPct = New System.Windows.Forms.Label
        Me.TextBoxAdmGebyrPct = New System.Windows.Forms.TextBox
        Me.LabelAdmGebyrPct = New System.Windows.Forms.Label
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonDelete = New System.Windows.Forms.Button
        Me.TextBoxUpdateTimeStamp = New System.Windows.Forms.TextBox
        Me.LabelUpdateTimeStamp = New System.Windows.Forms.Label
        Me.TextBoxCreateDate = New System.Windows.Forms.TextBox
        Me.LabelCreateDate = New System.Windows.Forms.Label
        Me.GroupBoxEgneOplysninger = New System.Windows.Forms.GroupBox
        Me.TextBoxEgenSENr = New System.Windows.Forms.TextBox
        Me.LabelEgenSENr = New System.Windows.Forms.Label
        Me.TextBoxEgenTelefon = New System.Windows.Forms.TextBox
        Me.LabelEgenTelefon = New System.Windows.Forms.Label
        Me.TextBoxEgenAdresse = New System.Windows.Forms.TextBox
        Me.LabelEgenAdresse = New System.Windows.Forms.Label
        Me.TextBoxEgenNavn = New System.Windows.Forms.TextBox
        Me.LabelEgenNavn = New System.Windows.Forms.Label
        Me.TextBoxEgenAfdeling = New System.Windows.Forms.TextBox
        Me.LabelEgenAfdeling = New System.Windows.Forms.Label
        Me.GroupBoxFakturaAdresse.SuspendLayout()
        Me.GroupBoxReference.SuspendLayout()
        Me.GroupBoxSatser.SuspendLayout()
        Me.GroupBoxEgneOplysninger.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelSelskab
        '
        Me.LabelSelskab.Location = New System.Drawing.Point(20, 10)
        Me.LabelSelskab.Name = "LabelSelskab"
        Me.LabelSelskab.TabIndex = 0
        Me.LabelSelskab.Text = "Selskab"
        Me.LabelSelskab.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxSelskab
        '
        Me.ComboBoxSelskab.Location = New System.Drawing.Point(120, 10)
        Me.ComboBoxSelskab.Name = "ComboBoxSelskab"
        Me.ComboBoxSelskab.Size = New System.Drawing.Size(170, 21)
        Me.ComboBoxSelskab.TabIndex = 1
        '
        'GroupBoxFakturaAdresse
        '
        Me.GroupBoxFakturaAdresse.Controls.Add(Me.TextBoxFakturaLand)
        Me.GroupBoxFakturaAdresse.Controls.Add(Me.LabelFakturaLand)
        Me.GroupBoxFakturaAdresse.Controls.Add(Me.TextBoxFakturaPostNrBy)
        Me.GroupBoxFakturaAdresse.Controls.Add(Me.LabelFakturaPostNrBy)
        Me.GroupBoxFakturaAdresse.Controls.Add(Me.TextBoxFakturaAdresse)
        Me.GroupBoxFakturaAdresse.Controls.Add(Me.LabelFakturaAdresse)
        Me.GroupBoxFakturaAdresse.Controls.Add(Me.TextBoxFakturaNavn)
        Me.GroupBoxFakturaAdresse.Controls.Add(Me.LabelFakturaNavn)
        Me.GroupBoxFakturaAdresse.Location = New System.Drawing.Point(10, 40)
        Me.GroupBoxFakturaAdresse.Name = "GroupBoxFakturaAdresse"
        Me.GroupBoxFakturaAdresse.Size = New System.Drawing.Size(290, 140)
        Me.GroupBoxFakturaAdresse.TabIndex = 2
        Me.GroupBoxFakturaAdresse.TabStop = False
        Me.GroupBoxFakturaAdresse.Text = "Faktura-adresse"
        '
        'TextBoxFakturaLand
        '
        Me.TextBoxFakturaLand.Location = New System.Drawing.Point(110, 110)
        Me.TextBoxFakturaLand.Name = "TextBoxFakturaLand"
        Me.TextBoxFakturaLand.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxFakturaLand.TabIndex = 8
        Me.TextBoxFakturaLand.Text = ""
        '
        'LabelFakturaLand
        '
        Me.LabelFakturaLand.Location = New System.Drawing.Point(10, 110)
        Me.LabelFakturaLand.Name = "LabelFakturaLand"
        Me.LabelFakturaLand.Size = New System.Drawing.Size(90, 23)
        Me.LabelFakturaLand.TabIndex = 7
        Me.LabelFakturaLand.Text = "Land"
        Me.LabelFakturaLand.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxFakturaPostNrBy
        '
        Me.TextBoxFakturaPostNrBy.Location = New System.Drawing.Point(110, 80)
        Me.TextBoxFakturaPostNrBy.Name = "TextBoxFakturaPostNrBy"
        Me.TextBoxFakturaPostNrBy.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxFakturaPostNrBy.TabIndex = 6
        Me.TextBoxFakturaPostNrBy.Text = ""
        '
        'LabelFakturaPostNrBy
        '
        Me.LabelFakturaPostNrBy.Location = New System.Drawing.Point(10, 80)
        Me.LabelFakturaPostNrBy.Name = "LabelFakturaPostNrBy"
        Me.LabelFakturaPostNrBy.Size = New System.Drawing.Size(90, 23)
        Me.LabelFakturaPostNrBy.TabIndex = 5
        Me.LabelFakturaPostNrBy.Text = "Postnr og by"
        Me.LabelFakturaPostNrBy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxFakturaAdresse
        '
        Me.TextBoxFakturaAdresse.Location = New System.Drawing.Point(110, 50)
        Me.TextBoxFakturaAdresse.Name = "TextBoxFakturaAdresse"
        Me.TextBoxFakturaAdresse.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxFakturaAdresse.TabIndex = 4
        Me.TextBoxFakturaAdresse.Text = ""
        '
        'LabelFakturaAdresse
        '
        Me.LabelFakturaAdresse.Location = New System.Drawing.Point(10, 50)
        Me.LabelFakturaAdresse.Name = "LabelFakturaAdresse"
        Me.LabelFakturaAdresse.Size = New System.Drawing.Size(90, 23)
        Me.LabelFakturaAdresse.TabIndex = 3
        Me.LabelFakturaAdresse.Text = "Adresse"
        Me.LabelFakturaAdresse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxFakturaNavn
        '
        Me.TextBoxFakturaNavn.Location = New System.Drawing.Point(110, 20)
        Me.TextBoxFakturaNavn.Name = "TextBoxFakturaNavn"
        Me.TextBoxFakturaNavn.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxFakturaNavn.TabIndex = 2
        Me.TextBoxFakturaNavn.Text = ""
        '
        'LabelFakturaNavn
        '
        Me.LabelFakturaNavn.Location = New System.Drawing.Point(10, 20)
        Me.LabelFakturaNavn.Name = "LabelFakturaNavn"
        Me.LabelFakturaNavn.Size = New System.Drawing.Size(90, 23)
        Me.LabelFakturaNavn.TabIndex = 1
        Me.LabelFakturaNavn.Text = "Navn"
        Me.LabelFakturaNavn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBoxReference
        '
        Me.GroupBoxReference.Controls.Add(Me.TextBoxVorReference)
        Me.GroupBoxReference.Controls.Add(Me.LabelVorReference)
        Me.GroupBoxReference.Controls.Add(Me.TextBoxDeresReference)
        Me.GroupBoxReference.Controls.Add(Me.LabelDeresReference)
        Me.GroupBoxReference.Location = New System.Drawing.Point(10, 190)
        Me.GroupBoxReference.Name = "GroupBoxReference"
        Me.GroupBoxReference.Size = New System.Drawing.Size(290, 80)
        Me.GroupBoxReference.TabIndex = 3
        Me.GroupBoxReference.TabStop = False
        Me.GroupBoxReference.Text = "Reference"
        '
        'TextBoxVorReference
        '
        Me.TextBoxVorReference.Location = New System.Drawing.Point(110, 50)
        Me.TextBoxVorReference.Name = "TextBoxVorReference"
        Me.TextBoxVorReference.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxVorReference.TabIndex = 12
        Me.TextBoxVorReference.Text = ""
        '
        'LabelVorReference
        '
        Me.LabelVorReference.Location = New System.Drawing.Point(10, 49)
        Me.LabelVorReference.Name = "LabelVorReference"
        Me.LabelVorReference.Size = New System.Drawing.Size(90, 23)
        Me.LabelVorReference.TabIndex = 11
        Me.LabelVorReference.Text = "Vor ref"
        Me.LabelVorReference.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxDeresReference
        '
        Me.TextBoxDeresReference.Location = New System.Drawing.Point(110, 20)
        Me.TextBoxDeresReference.Name = "TextBoxDeresReference"
        Me.TextBoxDeresReference.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxDeresReference.TabIndex = 10
        Me.TextBoxDeresReference.Text = ""
        '
        'LabelDeresReference
        '
        Me.LabelDeresReference.Location = New System.Drawing.Point(10, 19)
        Me.LabelDeresReference.Name = "LabelDeresReference"
        Me.LabelDeresReference.Size = New System.Drawing.Size(90, 23)
        Me.LabelDeresReference.TabIndex = 9
        Me.LabelDeresReference.Text = "Deres ref"
        Me.LabelDeresReference.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBoxSatser
        '
        Me.GroupBoxSatser.Controls.Add(Me.TextBoxMomsPct)
        Me.GroupBoxSatser.Controls.Add(Me.LabelMomsPct)
        Me.GroupBoxSatser.Controls.Add(Me.TextBoxAdmGebyrPct)
        Me.GroupBoxSatser.Controls.Add(Me.LabelAdmGebyrPct)
        Me.GroupBoxSatser.Location = New System.Drawing.Point(310, 190)
        Me.GroupBoxSatser.Name = "GroupBoxSatser"
        Me.GroupBoxSatser.Size = New System.Drawing.Size(290, 80)
        Me.GroupBoxSatser.TabIndex = 5
        Me.GroupBoxSatser.TabStop = False
        Me.GroupBoxSatser.Text = "Sats"
        '
        'TextBoxMomsPct
        '
        Me.TextBoxMomsPct.Location = New System.Drawing.Point(110, 49)
        Me.TextBoxMomsPct.Name = "TextBoxMomsPct"
        Me.TextBoxMomsPct.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxMomsPct.TabIndex = 25
        Me.TextBoxMomsPct.Text = ""
        '
        'LabelMomsPct
        '
        Me.LabelMomsPct.Location = New System.Drawing.Point(10, 49)
        Me.LabelMomsPct.Name = "LabelMomsPct"
        Me.LabelMomsPct.Size = New System.Drawing.Size(90, 23)
        Me.LabelMomsPct.TabIndex = 11
        Me.LabelMomsPct.Text = "Moms %"
        Me.LabelMomsPct.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxAdmGebyrPct
        '
        Me.TextBoxAdmGebyrPct.Location = New System.Drawing.Point(110, 19)
        Me.TextBoxAdmGebyrPct.Name = "TextBoxAdmGebyrPct"
        Me.TextBoxAdmGebyrPct.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxAdmGebyrPct.TabIndex = 24
        Me.TextBoxAdmGebyrPct.Text = ""
        '
        'LabelAdmGebyrPct
        '
        Me.LabelAdmGebyrPct.Location = New System.Drawing.Point(10, 19)
        Me.LabelAdmGebyrPct.Name = "LabelAdmGebyrPct"
        Me.LabelAdmGebyrPct.Size = New System.Drawing.Size(90, 23)
        Me.LabelAdmGebyrPct.TabIndex = 9
        Me.LabelAdmGebyrPct.Text = "Adm. gebyr %"
        Me.LabelAdmGebyrPct.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(520, 310)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 23)
        Me.ButtonCancel.TabIndex = 27
        Me.ButtonCancel.Text = "Annuller"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(430, 310)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(80, 23)
        Me.ButtonOK.TabIndex = 26
        Me.ButtonOK.Text = "OK"
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Location = New System.Drawing.Point(340, 310)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(80, 23)
        Me.ButtonDelete.TabIndex = 28
        Me.ButtonDelete.Text = "Slet"
        '
        'TextBoxUpdateTimeStamp
        '
        Me.TextBoxUpdateTimeStamp.Location = New System.Drawing.Point(120, 310)
        Me.TextBoxUpdateTimeStamp.Name = "TextBoxUpdateTimeStamp"
        Me.TextBoxUpdateTimeStamp.ReadOnly = True
        Me.TextBoxUpdateTimeStamp.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxUpdateTimeStamp.TabIndex = 16
        Me.TextBoxUpdateTimeStamp.TabStop = False
        Me.TextBoxUpdateTimeStamp.Text = ""
        '
        'LabelUpdateTimeStamp
        '
        Me.LabelUpdateTimeStamp.Location = New System.Drawing.Point(20, 310)
        Me.LabelUpdateTimeStamp.Name = "LabelUpdateTimeStamp"
        Me.LabelUpdateTimeStamp.Size = New System.Drawing.Size(90, 23)
        Me.LabelUpdateTimeStamp.TabIndex = 15
        Me.LabelUpdateTimeStamp.Text = "Opdateret"
        Me.LabelUpdateTimeStamp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxCreateDate
        '
        Me.TextBoxCreateDate.Location = New System.Drawing.Point(120, 280)
        Me.TextBoxCreateDate.Name = "TextBoxCreateDate"
        Me.TextBoxCreateDate.ReadOnly = True
        Me.TextBoxCreateDate.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxCreateDate.TabIndex = 14
        Me.TextBoxCreateDate.TabStop = False
        Me.TextBoxCreateDate.Text = ""
        '
        'LabelCreateDate
        '
        Me.LabelCreateDate.Location = New System.Drawing.Point(20, 280)
        Me.LabelCreateDate.Name = "LabelCreateDate"
        Me.LabelCreateDate.Size = New System.Drawing.Size(90, 23)
        Me.LabelCreateDate.TabIndex = 13
        Me.LabelCreateDate.Text = "Oprettet"
        Me.LabelCreateDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBoxEgneOplysninger
        '
        Me.GroupBoxEgneOplysninger.Controls.Add(Me.TextBoxEgenAfdeling)
        Me.GroupBoxEgneOplysninger.Controls.Add(Me.LabelEgenAfdeling)
        Me.GroupBoxEgneOplysninger.Controls.Add(Me.TextBoxEgenSENr)
        Me.GroupBoxEgneOplysninger.Controls.Add(Me.LabelEgenSENr)
        Me.GroupBoxEgneOplysninger.Controls.Add(Me.TextBoxEgenTelefon)
        Me.GroupBoxEgneOplysninger.Controls.Add(Me.LabelEgenTelefon)
        Me.GroupBoxEgneOplysninger.Controls.Add(Me.TextBoxEgenAdresse)
        Me.GroupBoxEgneOplysninger.Controls.Add(Me.LabelEgenAdresse)
        Me.GroupBoxEgneOplysninger.Controls.Add(Me.TextBoxEgenNavn)
        Me.GroupBoxEgneOplysninger.Controls.Add(Me.LabelEgenNavn)
        Me.GroupBoxEgneOplysninger.Location = New System.Drawing.Point(310, 10)
        Me.GroupBoxEgneOplysninger.Name = "GroupBoxEgneOplysninger"
        Me.GroupBoxEgneOplysninger.Size = New System.Drawing.Size(290, 170)
        Me.GroupBoxEgneOplysninger.TabIndex = 4
        Me.GroupBoxEgneOplysninger.TabStop = False
        Me.GroupBoxEgneOplysninger.Text = "Egen-adresse"
        '
        'TextBoxEgenSENr
        '
        Me.TextBoxEgenSENr.Location = New System.Drawing.Point(110, 140)
        Me.TextBoxEgenSENr.Name = "TextBoxEgenSENr"
        Me.TextBoxEgenSENr.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxEgenSENr.TabIndex = 21
        Me.TextBoxEgenSENr.Text = ""
        '
        'LabelEgenSENr
        '
        Me.LabelEgenSENr.Location = New System.Drawing.Point(10, 140)
        Me.LabelEgenSENr.Name = "LabelEgenSENr"
        Me.LabelEgenSENr.Size = New System.Drawing.Size(90, 23)
        Me.LabelEgenSENr.TabIndex = 7
        Me.LabelEgenSENr.Text = "Senr"
        Me.LabelEgenSENr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxEgenTelefon
        '
        Me.TextBoxEgenTelefon.Location = New System.Drawing.Point(110, 110)
        Me.TextBoxEgenTelefon.Name = "TextBoxEgenTelefon"
        Me.TextBoxEgenTelefon.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxEgenTelefon.TabIndex = 19
        Me.TextBoxEgenTelefon.Text = ""
        '
        'LabelEgenTelefon
        '
        Me.LabelEgenTelefon.Location = New System.Drawing.Point(10, 110)
        Me.LabelEgenTelefon.Name = "LabelEgenTelefon"
        Me.LabelEgenTelefon.Size = New System.Drawing.Size(90, 23)
        Me.LabelEgenTelefon.TabIndex = 5
        Me.LabelEgenTelefon.Text = "Telefon"
        Me.LabelEgenTelefon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxEgenAdresse
        '
        Me.TextBoxEgenAdresse.Location = New System.Drawing.Point(110, 80)
        Me.TextBoxEgenAdresse.Name = "TextBoxEgenAdresse"
        Me.TextBoxEgenAdresse.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxEgenAdresse.TabIndex = 17
        Me.TextBoxEgenAdresse.Text = ""
        '
        'LabelEgenAdresse
        '
        Me.LabelEgenAdresse.Location = New System.Drawing.Point(10, 80)
        Me.LabelEgenAdresse.Name = "LabelEgenAdresse"
        Me.LabelEgenAdresse.Size = New System.Drawing.Size(90, 23)
        Me.LabelEgenAdresse.TabIndex = 3
        Me.LabelEgenAdresse.Text = "Adresse"
        Me.LabelEgenAdresse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxEgenNavn
        '
        Me.TextBoxEgenNavn.Location = New System.Drawing.Point(110, 20)
        Me.TextBoxEgenNavn.Name = "TextBoxEgenNavn"
        Me.TextBoxEgenNavn.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxEgenNavn.TabIndex = 14
        Me.TextBoxEgenNavn.Text = ""
        '
        'LabelEgenNavn
        '
        Me.LabelEgenNavn.Location = New System.Drawing.Point(10, 20)
        Me.LabelEgenNavn.Name = "LabelEgenNavn"
        Me.LabelEgenNavn.Size = New System.Drawing.Size(90, 23)
        Me.LabelEgenNavn.TabIndex = 1
        Me.LabelEgenNavn.Text = "Navn"
        Me.LabelEgenNavn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxEgenAfdeling
        '
        Me.TextBoxEgenAfdeling.Location = New System.Drawing.Point(110, 50)
        Me.TextBoxEgenAfdeling.Name = "TextBoxEgenAfdeling"
        Me.TextBoxEgenAfdeling.Size = New System.Drawing.Size(170, 21)
        Me.TextBoxEgenAfdeling.TabIndex = 16
        Me.TextBoxEgenAfdeling.Text = ""
        '
        'LabelEgenAfdeling
        '
        Me.LabelEgenAfdeling.Location = New System.Drawing.Point(10, 50)
        Me.LabelEgenAfdeling.Name = "LabelEgenAfdeling"
        Me.LabelEgenAfdeling.Size = New System.Drawing.Size(90, 23)
        Me.LabelEgenAfdeling.TabIndex = 22
        Me.LabelEgenAfdeling.Text = "Afdeling"
        Me.LabelEgenAfdeling.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FormIndstillingerFaktura
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(242, Byte), CType(243, Byte), CType(245, Byte))
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(614, 345)
        Me.Controls.Add(Me.GroupBoxEgneOplysninger)
        Me.Controls.Add(Me.TextBoxUpdateTimeStamp)
        Me.Controls.Add(Me.TextBoxCreateDate)
        Me.Controls.Add(Me.LabelUpdateTimeStamp)
        Me.Controls.Add(Me.LabelCreateDate)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.GroupBoxSatser)
        Me.Controls.Add(Me.GroupBoxReference)
        Me.Controls.Add(Me.GroupBoxFakturaAdresse)
        Me.Controls.Add(Me.ComboBoxSelskab)
        Me.Controls.Add(Me.LabelSelskab)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormIndstillingerFaktura"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Indstillinger Faktura"
        Me.GroupBoxFakturaAdresse.ResumeLayout(False)
        Me.GroupBoxReference.ResumeLayout(False)
        Me.GroupBoxSatser.ResumeLayout(False)
        Me.GroupBoxEgneOplysninger.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
