Namespace UserControls
Partial Class UserControlBrugerAdministration
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ButtonBrugerAdd As System.Windows.Forms.Button
    Friend WithEvents ButtonBrugerRemove As System.Windows.Forms.Button
    Friend WithEvents ButtonBrugerUpdate As System.Windows.Forms.Button
    Friend WithEvents GroupBoxBrugere As System.Windows.Forms.GroupBox
    Friend WithEvents LabelMobil As System.Windows.Forms.Label
    Friend WithEvents LabelNavn As System.Windows.Forms.Label
    Friend WithEvents LabelBrugerGruppe As System.Windows.Forms.Label
    Friend WithEvents LabelFunktion As System.Windows.Forms.Label
    Friend WithEvents ListBoxBruger As System.Windows.Forms.ListBox
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents TextBoxMobil As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxBrugerGruppe As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxNavn As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxFunktion As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBrugerNavn As System.Windows.Forms.TextBox
    Friend WithEvents LabelBrugerNavn As System.Windows.Forms.Label
    Friend WithEvents TextBoxAdgangskode As System.Windows.Forms.TextBox
    Friend WithEvents LabelAdgangskode As System.Windows.Forms.Label
    Friend WithEvents TextBoxCreateDate As System.Windows.Forms.TextBox
    Friend WithEvents LabelCreateDate As System.Windows.Forms.Label
    Friend WithEvents TextBoxUpdateTimeStamp As System.Windows.Forms.TextBox
    Friend WithEvents LabelUpdateTimeStamp As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UserControlBrugerAdministration))
        Me.GroupBoxBrugere = New System.Windows.Forms.GroupBox()
        Me.TextBoxUpdateTimeStamp = New System.Windows.Forms.TextBox()
        Me.LabelUpdateTimeStamp = New System.Windows.Forms.Label()
        Me.TextBoxCreateDate = New System.Windows.Forms.TextBox()
        Me.LabelCreateDate = New System.Windows.Forms.Label()
        Me.TextBoxAdgangskode = New System.Windows.Forms.TextBox()
        Me.LabelAdgangskode = New System.Windows.Forms.Label()
        Me.TextBoxBrugerNavn = New System.Windows.Forms.TextBox()
        Me.LabelBrugerNavn = New System.Windows.Forms.Label()
        Me.TextBoxMobil = New System.Windows.Forms.TextBox()
        Me.LabelMobil = New System.Windows.Forms.Label()
        Me.ButtonBrugerAdd = New System.Windows.Forms.Button()
        Me.LabelNavn = New System.Windows.Forms.Label()
        Me.ButtonBrugerRemove = New System.Windows.Forms.Button()
        Me.ComboBoxBrugerGruppe = New System.Windows.Forms.ComboBox()
        Me.ButtonBrugerUpdate = New System.Windows.Forms.Button()
        Me.LabelBrugerGruppe = New System.Windows.Forms.Label()
        Me.TextBoxNavn = New System.Windows.Forms.TextBox()
        Me.TextBoxFunktion = New System.Windows.Forms.TextBox()
        Me.LabelFunktion = New System.Windows.Forms.Label()
        Me.ListBoxBruger = New System.Windows.Forms.ListBox()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.GroupBoxBrugere.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxBrugere
        '
        Me.GroupBoxBrugere.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.GroupBoxBrugere.Controls.Add(Me.TextBoxUpdateTimeStamp)
        Me.GroupBoxBrugere.Controls.Add(Me.LabelUpdateTimeStamp)
        Me.GroupBoxBrugere.Controls.Add(Me.TextBoxCreateDate)
        Me.GroupBoxBrugere.Controls.Add(Me.LabelCreateDate)
        Me.GroupBoxBrugere.Controls.Add(Me.TextBoxAdgangskode)
        Me.GroupBoxBrugere.Controls.Add(Me.LabelAdgangskode)
        Me.GroupBoxBrugere.Controls.Add(Me.TextBoxBrugerNavn)
        Me.GroupBoxBrugere.Controls.Add(Me.LabelBrugerNavn)
        Me.GroupBoxBrugere.Controls.Add(Me.TextBoxMobil)
        Me.GroupBoxBrugere.Controls.Add(Me.LabelMobil)
        Me.GroupBoxBrugere.Controls.Add(Me.ButtonBrugerAdd)
        Me.GroupBoxBrugere.Controls.Add(Me.LabelNavn)
        Me.GroupBoxBrugere.Controls.Add(Me.ButtonBrugerRemove)
        Me.GroupBoxBrugere.Controls.Add(Me.ComboBoxBrugerGruppe)
        Me.GroupBoxBrugere.Controls.Add(Me.ButtonBrugerUpdate)
        Me.GroupBoxBrugere.Controls.Add(Me.LabelBrugerGruppe)
        Me.GroupBoxBrugere.Controls.Add(Me.TextBoxNavn)
        Me.GroupBoxBrugere.Controls.Add(Me.TextBoxFunktion)
        Me.GroupBoxBrugere.Controls.Add(Me.LabelFunktion)
        Me.GroupBoxBrugere.Controls.Add(Me.ListBoxBruger)
        Me.GroupBoxBrugere.Controls.Add(Me.PictureBoxClose)
        Me.GroupBoxBrugere.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxBrugere.Name = "GroupBoxBrugere"
        Me.GroupBoxBrugere.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxBrugere.TabIndex = 37
        Me.GroupBoxBrugere.TabStop = False
        Me.GroupBoxBrugere.Text = "Brugere"
        '
        'TextBoxUpdateTimeStamp
        '
        Me.TextBoxUpdateTimeStamp.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.TextBoxUpdateTimeStamp.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.TextBoxUpdateTimeStamp.Location = New System.Drawing.Point(120, 300)
        Me.TextBoxUpdateTimeStamp.Name = "TextBoxUpdateTimeStamp"
        Me.TextBoxUpdateTimeStamp.ReadOnly = True
        Me.TextBoxUpdateTimeStamp.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxUpdateTimeStamp.TabIndex = 46
        Me.TextBoxUpdateTimeStamp.TabStop = False
        Me.TextBoxUpdateTimeStamp.Text = ""
        '
        'LabelUpdateTimeStamp
        '
        Me.LabelUpdateTimeStamp.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.LabelUpdateTimeStamp.Location = New System.Drawing.Point(10, 300)
        Me.LabelUpdateTimeStamp.Name = "LabelUpdateTimeStamp"
        Me.LabelUpdateTimeStamp.TabIndex = 47
        Me.LabelUpdateTimeStamp.Text = "Opdateret"
        Me.LabelUpdateTimeStamp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxCreateDate
        '
        Me.TextBoxCreateDate.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.TextBoxCreateDate.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.TextBoxCreateDate.Location = New System.Drawing.Point(120, 330)
        Me.TextBoxCreateDate.Name = "TextBoxCreateDate"
        Me.TextBoxCreateDate.ReadOnly = True
        Me.TextBoxCreateDate.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxCreateDate.TabIndex = 44
        Me.TextBoxCreateDate.TabStop = False
        Me.TextBoxCreateDate.Text = ""
        '
        'LabelCreateDate
        '
        Me.LabelCreateDate.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.LabelCreateDate.Location = New System.Drawing.Point(10, 330)
        Me.LabelCreateDate.Name = "LabelCreateDate"
        Me.LabelCreateDate.TabIndex = 45
        Me.LabelCreateDate.Text = "Oprettet"
        Me.LabelCreateDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxAdgangskode
        '
        Me.TextBoxAdgangskode.Location = New System.Drawing.Point(120, 180)
        Me.TextBoxAdgangskode.Name = "TextBoxAdgangskode"
        Me.TextBoxAdgangskode.PasswordChar = "*"c
        Me.TextBoxAdgangskode.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxAdgangskode.TabIndex = 5
        Me.TextBoxAdgangskode.Text = ""
        '
        'LabelAdgangskode
        '
        Me.LabelAdgangskode.Location = New System.Drawing.Point(10, 180)
        Me.LabelAdgangskode.Name = "LabelAdgangskode"
        Me.LabelAdgangskode.TabIndex = 43
        Me.LabelAdgangskode.Text = "Adgangskode"
        Me.LabelAdgangskode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxBrugerNavn
        '
        Me.TextBoxBrugerNavn.Location = New System.Drawing.Point(120, 150)
        Me.TextBoxBrugerNavn.Name = "TextBoxBrugerNavn"
        Me.TextBoxBrugerNavn.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxBrugerNavn.TabIndex = 4
        Me.TextBoxBrugerNavn.Text = ""
        '
        'LabelBrugerNavn
        '
        Me.LabelBrugerNavn.Location = New System.Drawing.Point(10, 150)
        Me.LabelBrugerNavn.Name = "LabelBrugerNavn"
        Me.LabelBrugerNavn.TabIndex = 41
        Me.LabelBrugerNavn.Text = "Brugernavn"
        Me.LabelBrugerNavn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxMobil
        '
        Me.TextBoxMobil.Location = New System.Drawing.Point(120, 120)
        Me.TextBoxMobil.Name = "TextBoxMobil"
        Me.TextBoxMobil.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxMobil.TabIndex = 3
        Me.TextBoxMobil.Text = ""
        '
        'LabelMobil
        '
        Me.LabelMobil.Location = New System.Drawing.Point(10, 120)
        Me.LabelMobil.Name = "LabelMobil"
        Me.LabelMobil.TabIndex = 39
        Me.LabelMobil.Text = "Mobil"
        Me.LabelMobil.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonBrugerAdd
        '
        Me.ButtonBrugerAdd.Location = New System.Drawing.Point(360, 30)
        Me.ButtonBrugerAdd.Name = "ButtonBrugerAdd"
        Me.ButtonBrugerAdd.Size = New System.Drawing.Size(80, 23)
        Me.ButtonBrugerAdd.TabIndex = 6
        Me.ButtonBrugerAdd.Text = "Tilføj"
        '
        'LabelNavn
        '
        Me.LabelNavn.Location = New System.Drawing.Point(10, 60)
        Me.LabelNavn.Name = "LabelNavn"
        Me.LabelNavn.TabIndex = 4
        Me.LabelNavn.Text = "Navn"
        Me.LabelNavn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonBrugerRemove
        '
        Me.ButtonBrugerRemove.Location = New System.Drawing.Point(360, 90)
        Me.ButtonBrugerRemove.Name = "ButtonBrugerRemove"
        Me.ButtonBrugerRemove.Size = New System.Drawing.Size(80, 23)
        Me.ButtonBrugerRemove.TabIndex = 8
        Me.ButtonBrugerRemove.Text = "Fjern"
        '
        'ComboBoxBrugerGruppe
        '
        Me.ComboBoxBrugerGruppe.Items.AddRange(New Object() {"Systemadministrator", "Administrator", "Bruger Statistik", "Bruger Alarm", "Bruger Kredikort"})
        Me.ComboBoxBrugerGruppe.Location = New System.Drawing.Point(120, 30)
        Me.ComboBoxBrugerGruppe.Name = "ComboBoxBrugerGruppe"
        Me.ComboBoxBrugerGruppe.Size = New System.Drawing.Size(220, 21)
        Me.ComboBoxBrugerGruppe.TabIndex = 0
        '
        'ButtonBrugerUpdate
        '
        Me.ButtonBrugerUpdate.Location = New System.Drawing.Point(360, 60)
        Me.ButtonBrugerUpdate.Name = "ButtonBrugerUpdate"
        Me.ButtonBrugerUpdate.Size = New System.Drawing.Size(80, 23)
        Me.ButtonBrugerUpdate.TabIndex = 7
        Me.ButtonBrugerUpdate.Text = "Opdater"
        '
        'LabelBrugerGruppe
        '
        Me.LabelBrugerGruppe.Location = New System.Drawing.Point(10, 30)
        Me.LabelBrugerGruppe.Name = "LabelBrugerGruppe"
        Me.LabelBrugerGruppe.TabIndex = 32
        Me.LabelBrugerGruppe.Text = "Brugergruppe"
        Me.LabelBrugerGruppe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxNavn
        '
        Me.TextBoxNavn.Location = New System.Drawing.Point(120, 60)
        Me.TextBoxNavn.Name = "TextBoxNavn"
        Me.TextBoxNavn.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxNavn.TabIndex = 1
        Me.TextBoxNavn.Text = ""
        '
        'TextBoxFunktion
        '
        Me.TextBoxFunktion.Location = New System.Drawing.Point(120, 90)
        Me.TextBoxFunktion.Name = "TextBoxFunktion"
        Me.TextBoxFunktion.Size = New System.Drawing.Size(220, 21)
        Me.TextBoxFunktion.TabIndex = 2
        Me.TextBoxFunktion.Text = ""
        '
        'LabelFunktion
        '
        Me.LabelFunktion.Location = New System.Drawing.Point(10, 90)
        Me.LabelFunktion.Name = "LabelFunktion"
        Me.LabelFunktion.TabIndex = 31
        Me.LabelFunktion.Text = "Funktion"
        Me.LabelFunktion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ListBoxBruger
        '
        Me.ListBoxBruger.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ListBoxBruger.Location = New System.Drawing.Point(460, 31)
        Me.ListBoxBruger.Name = "ListBoxBruger"
        Me.ListBoxBruger.Size = New System.Drawing.Size(220, 303)
        Me.ListBoxBruger.TabIndex = 9
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.PictureBoxClose.Image = CType(resources.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(685, 15)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxClose.TabIndex = 29
        Me.PictureBoxClose.TabStop = False
        '
        'UserControlBrugerAdministration
        '
        Me.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.Controls.Add(Me.GroupBoxBrugere)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlBrugerAdministration"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxBrugere.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
