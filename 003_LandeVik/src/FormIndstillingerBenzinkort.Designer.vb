<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormIndstillingerBenzinkort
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

	Friend WithEvents LabelCardFirm As System.Windows.Forms.Label
	Friend WithEvents ComboBoxCardFirm As System.Windows.Forms.ComboBox
	Friend WithEvents GroupBoxHydroTexaco As System.Windows.Forms.GroupBox
	Friend WithEvents ButtonSaveHydroTexaco As System.Windows.Forms.Button
	Friend WithEvents ButtonClose As System.Windows.Forms.Button
	Friend WithEvents GroupBoxQ8 As System.Windows.Forms.GroupBox
	Friend WithEvents ButtonSaveQ8 As System.Windows.Forms.Button
	Friend WithEvents TextBox_Q8_TOTALTEXT As System.Windows.Forms.TextBox
	Friend WithEvents Label_Q8_TOTALTEXT As System.Windows.Forms.Label
	Friend WithEvents TextBox_Q8_FILENUMBER As System.Windows.Forms.TextBox
	Friend WithEvents Label_Q8_FILENUMBERQ8 As System.Windows.Forms.Label
	Friend WithEvents TextBox_Q8_COMPANYNAME As System.Windows.Forms.TextBox
	Friend WithEvents Label_Q8_COMPANYNAME As System.Windows.Forms.Label
	Friend WithEvents TextBox_Q8_PARKENB As System.Windows.Forms.TextBox
	Friend WithEvents Label_Q8_PARKENB As System.Windows.Forms.Label
	Friend WithEvents TextBox_HYDRO_VARENAVN As System.Windows.Forms.TextBox
	Friend WithEvents Label_HYDRO_VARENAVN As System.Windows.Forms.Label
	Friend WithEvents TextBox_HYDRO_AFSENDERIDENT As System.Windows.Forms.TextBox
	Friend WithEvents Label_HYDRO_AFSENDERIDENT As System.Windows.Forms.Label
	Friend WithEvents TextBox_HYDRO_FILENUMBER As System.Windows.Forms.TextBox
	Friend WithEvents Label_HYDRO_FILENUMBER As System.Windows.Forms.Label
	Friend WithEvents TextBox_HYDRO_SENUMMER As System.Windows.Forms.TextBox
	Friend WithEvents Label_HYDRO_SENUMMER As System.Windows.Forms.Label
	Friend WithEvents TextBox_HYDRO_VARENUMMER As System.Windows.Forms.TextBox
	Friend WithEvents Label_HYDRO_VARENUMMER As System.Windows.Forms.Label
	Friend WithEvents TextBox_HYDRO_KVANTUM As System.Windows.Forms.TextBox
	Friend WithEvents Label_HYDRO_KVANTUM As System.Windows.Forms.Label
	Friend WithEvents TextBox_HYDRO_LBNR As System.Windows.Forms.TextBox
	Friend WithEvents Label_HYDRO_LBNR As System.Windows.Forms.Label
	Friend WithEvents GroupBoxOK As System.Windows.Forms.GroupBox
	Friend WithEvents ButtonSaveOK As System.Windows.Forms.Button
	Friend WithEvents TextBox_OK_COMPANYNAME As System.Windows.Forms.TextBox
	Friend WithEvents Label_OK_COMPANYNAME As System.Windows.Forms.Label
	Friend WithEvents TextBox_OK_FILENUMBER As System.Windows.Forms.TextBox
	Friend WithEvents Label_OK_FILENUMBER As System.Windows.Forms.Label
	Friend WithEvents TextBox_OK_PARKENB As System.Windows.Forms.TextBox
	Friend WithEvents Label_OK_PARKENB As System.Windows.Forms.Label
	Friend WithEvents GroupBoxMetax As System.Windows.Forms.GroupBox
	Friend WithEvents ButtonSaveMetax As System.Windows.Forms.Button
	Friend WithEvents TextBox_METAX_FILENUMBER As System.Windows.Forms.TextBox
	Friend WithEvents Label_METAX_FILENUMBER As System.Windows.Forms.Label
	Friend WithEvents TextBox_METAX_CUSTOMERNAME As System.Windows.Forms.TextBox
	Friend WithEvents Label_METAX_CUSTOMERNAME As System.Windows.Forms.Label
	Friend WithEvents TextBox_HYDRO_AFSENDERINI As System.Windows.Forms.TextBox
	Friend WithEvents Label_HYDRO_AFSENDERINI As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.LabelCardFirm = New System.Windows.Forms.Label
		Me.ComboBoxCardFirm = New System.Windows.Forms.ComboBox
		Me.GroupBoxHydroTexaco = New System.Windows.Forms.GroupBox
		Me.TextBox_HYDRO_AFSENDERINI = New System.Windows.Forms.TextBox
		Me.Label_HYDRO_AFSENDERINI = New System.Windows.Forms.Label
		Me.ButtonSaveHydroTexaco = New System.Windows.Forms.Button
		Me.TextBox_HYDRO_VARENAVN = New System.Windows.Forms.TextBox
		Me.Label_HYDRO_VARENAVN = New System.Windows.Forms.Label
		Me.TextBox_HYDRO_AFSENDERIDENT = New System.Windows.Forms.TextBox
		Me.Label_HYDRO_AFSENDERIDENT = New System.Windows.Forms.Label
		Me.TextBox_HYDRO_FILENUMBER = New System.Windows.Forms.TextBox
		Me.Label_HYDRO_FILENUMBER = New System.Windows.Forms.Label
		Me.TextBox_HYDRO_SENUMMER = New System.Windows.Forms.TextBox
		Me.Label_HYDRO_SENUMMER = New System.Windows.Forms.Label
		Me.TextBox_HYDRO_VARENUMMER = New System.Windows.Forms.TextBox
		Me.Label_HYDRO_VARENUMMER = New System.Windows.Forms.Label
		Me.TextBox_HYDRO_KVANTUM = New System.Windows.Forms.TextBox
		Me.Label_HYDRO_KVANTUM = New System.Windows.Forms.Label
		Me.TextBox_HYDRO_LBNR = New System.Windows.Forms.TextBox
		Me.Label_HYDRO_LBNR = New System.Windows.Forms.Label
		Me.ButtonClose = New System.Windows.Forms.Button
		Me.GroupBoxQ8 = New System.Windows.Forms.GroupBox
		Me.ButtonSaveQ8 = New System.Windows.Forms.Button
		Me.TextBox_Q8_TOTALTEXT = New System.Windows.Forms.TextBox
		Me.Label_Q8_TOTALTEXT = New System.Windows.Forms.Label
		Me.TextBox_Q8_FILENUMBER = New System.Windows.Forms.TextBox
		Me.Label_Q8_FILENUMBERQ8 = New System.Windows.Forms.Label
		Me.TextBox_Q8_COMPANYNAME = New System.Windows.Forms.TextBox
		Me.Label_Q8_COMPANYNAME = New System.Windows.Forms.Label
		Me.TextBox_Q8_PARKENB = New System.Windows.Forms.TextBox
		Me.Label_Q8_PARKENB = New System.Windows.Forms.Label
		Me.GroupBoxOK = New System.Windows.Forms.GroupBox
		Me.ButtonSaveOK = New System.Windows.Forms.Button
		Me.TextBox_OK_COMPANYNAME = New System.Windows.Forms.TextBox
		Me.Label_OK_COMPANYNAME = New System.Windows.Forms.Label
		Me.TextBox_OK_FILENUMBER = New System.Windows.Forms.TextBox
		Me.Label_OK_FILENUMBER = New System.Windows.Forms.Label
		Me.TextBox_OK_PARKENB = New System.Windows.Forms.TextBox
		Me.Label_OK_PARKENB = New System.Windows.Forms.Label
		Me.GroupBoxMetax = New System.Windows.Forms.GroupBox
		Me.ButtonSaveMetax = New System.Windows.Forms.Button
		Me.TextBox_METAX_FILENUMBER = New System.Windows.Forms.TextBox
		Me.Label_METAX_FILENUMBER = New System.Windows.Forms.Label
		Me.TextBox_METAX_CUSTOMERNAME = New System.Windows.Forms.TextBox
		Me.Label_METAX_CUSTOMERNAME = New System.Windows.Forms.Label
		Me.GroupBoxHydroTexaco.SuspendLayout()
		Me.GroupBoxQ8.SuspendLayout()
		Me.GroupBoxOK.SuspendLayout()
		Me.GroupBoxMetax.SuspendLayout()
		Me.SuspendLayout()
		'LabelCardFirm
		Me.LabelCardFirm.Location = New System.Drawing.Point(20, 10)
		Me.LabelCardFirm.Name = "LabelCardFirm"
		Me.LabelCardFirm.Size = New System.Drawing.Size(72, 24)
		Me.LabelCardFirm.TabIndex = 57
		Me.LabelCardFirm.Text = "Selskab"
		Me.LabelCardFirm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'ComboBoxCardFirm
		Me.ComboBoxCardFirm.Location = New System.Drawing.Point(140, 10)
		Me.ComboBoxCardFirm.Name = "ComboBoxCardFirm"
		Me.ComboBoxCardFirm.TabIndex = 56
		'GroupBoxHydroTexaco
		Me.GroupBoxHydroTexaco.Controls.Add(Me.TextBox_HYDRO_AFSENDERINI)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.Label_HYDRO_AFSENDERINI)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.ButtonSaveHydroTexaco)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.TextBox_HYDRO_VARENAVN)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.Label_HYDRO_VARENAVN)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.TextBox_HYDRO_AFSENDERIDENT)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.Label_HYDRO_AFSENDERIDENT)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.TextBox_HYDRO_FILENUMBER)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.Label_HYDRO_FILENUMBER)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.TextBox_HYDRO_SENUMMER)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.Label_HYDRO_SENUMMER)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.TextBox_HYDRO_VARENUMMER)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.Label_HYDRO_VARENUMMER)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.TextBox_HYDRO_KVANTUM)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.Label_HYDRO_KVANTUM)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.TextBox_HYDRO_LBNR)
		Me.GroupBoxHydroTexaco.Controls.Add(Me.Label_HYDRO_LBNR)
		Me.GroupBoxHydroTexaco.Location = New System.Drawing.Point(10, 40)
		Me.GroupBoxHydroTexaco.Name = "GroupBoxHydroTexaco"
		Me.GroupBoxHydroTexaco.Size = New System.Drawing.Size(470, 310)
		Me.GroupBoxHydroTexaco.TabIndex = 58
		Me.GroupBoxHydroTexaco.TabStop = False
		Me.GroupBoxHydroTexaco.Text = "HydroTexaco"
		Me.GroupBoxHydroTexaco.Visible = False
		'TextBox_HYDRO_AFSENDERINI
		Me.TextBox_HYDRO_AFSENDERINI.Location = New System.Drawing.Point(130, 170)
		Me.TextBox_HYDRO_AFSENDERINI.MaxLength = 3
		Me.TextBox_HYDRO_AFSENDERINI.Name = "TextBox_HYDRO_AFSENDERINI"
		Me.TextBox_HYDRO_AFSENDERINI.Size = New System.Drawing.Size(40, 21)
		Me.TextBox_HYDRO_AFSENDERINI.TabIndex = 16
		Me.TextBox_HYDRO_AFSENDERINI.Text = ""
		'Label_HYDRO_AFSENDERINI
		Me.Label_HYDRO_AFSENDERINI.Location = New System.Drawing.Point(10, 170)
		Me.Label_HYDRO_AFSENDERINI.Name = "Label_HYDRO_AFSENDERINI"
		Me.Label_HYDRO_AFSENDERINI.Size = New System.Drawing.Size(110, 23)
		Me.Label_HYDRO_AFSENDERINI.TabIndex = 17
		Me.Label_HYDRO_AFSENDERINI.Text = "AFSENDERINI"
		Me.Label_HYDRO_AFSENDERINI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'ButtonSaveHydroTexaco
		Me.ButtonSaveHydroTexaco.Location = New System.Drawing.Point(370, 270)
		Me.ButtonSaveHydroTexaco.Name = "ButtonSaveHydroTexaco"
		Me.ButtonSaveHydroTexaco.Size = New System.Drawing.Size(80, 23)
		Me.ButtonSaveHydroTexaco.TabIndex = 15
		Me.ButtonSaveHydroTexaco.Text = "Gem"
		'TextBox_HYDRO_VARENAVN
		Me.TextBox_HYDRO_VARENAVN.Location = New System.Drawing.Point(130, 200)
		Me.TextBox_HYDRO_VARENAVN.Name = "TextBox_HYDRO_VARENAVN"
		Me.TextBox_HYDRO_VARENAVN.Size = New System.Drawing.Size(320, 21)
		Me.TextBox_HYDRO_VARENAVN.TabIndex = 7
		Me.TextBox_HYDRO_VARENAVN.Text = ""
		'Label_HYDRO_VARENAVN
		Me.Label_HYDRO_VARENAVN.Location = New System.Drawing.Point(10, 200)
		Me.Label_HYDRO_VARENAVN.Name = "Label_HYDRO_VARENAVN"
		Me.Label_HYDRO_VARENAVN.Size = New System.Drawing.Size(110, 23)
		Me.Label_HYDRO_VARENAVN.TabIndex = 14
		Me.Label_HYDRO_VARENAVN.Text = "VARENAVN"
		Me.Label_HYDRO_VARENAVN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'TextBox_HYDRO_AFSENDERIDENT
		Me.TextBox_HYDRO_AFSENDERIDENT.Location = New System.Drawing.Point(130, 140)
		Me.TextBox_HYDRO_AFSENDERIDENT.Name = "TextBox_HYDRO_AFSENDERIDENT"
		Me.TextBox_HYDRO_AFSENDERIDENT.Size = New System.Drawing.Size(320, 21)
		Me.TextBox_HYDRO_AFSENDERIDENT.TabIndex = 6
		Me.TextBox_HYDRO_AFSENDERIDENT.Text = ""
		'Label_HYDRO_AFSENDERIDENT
		Me.Label_HYDRO_AFSENDERIDENT.Location = New System.Drawing.Point(10, 140)
		Me.Label_HYDRO_AFSENDERIDENT.Name = "Label_HYDRO_AFSENDERIDENT"
		Me.Label_HYDRO_AFSENDERIDENT.Size = New System.Drawing.Size(110, 23)
		Me.Label_HYDRO_AFSENDERIDENT.TabIndex = 12
		Me.Label_HYDRO_AFSENDERIDENT.Text = "AFSENDERIDENT"
		Me.Label_HYDRO_AFSENDERIDENT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'TextBox_HYDRO_FILENUMBER
		Me.TextBox_HYDRO_FILENUMBER.Location = New System.Drawing.Point(130, 230)
		Me.TextBox_HYDRO_FILENUMBER.Name = "TextBox_HYDRO_FILENUMBER"
		Me.TextBox_HYDRO_FILENUMBER.Size = New System.Drawing.Size(230, 21)
		Me.TextBox_HYDRO_FILENUMBER.TabIndex = 8
		Me.TextBox_HYDRO_FILENUMBER.Text = ""
		'Label_HYDRO_FILENUMBER
		Me.Label_HYDRO_FILENUMBER.Location = New System.Drawing.Point(10, 230)
		Me.Label_HYDRO_FILENUMBER.Name = "Label_HYDRO_FILENUMBER"
		Me.Label_HYDRO_FILENUMBER.Size = New System.Drawing.Size(110, 23)
		Me.Label_HYDRO_FILENUMBER.TabIndex = 10
		Me.Label_HYDRO_FILENUMBER.Text = "FILENUMBER"
		Me.Label_HYDRO_FILENUMBER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'TextBox_HYDRO_SENUMMER
		Me.TextBox_HYDRO_SENUMMER.Location = New System.Drawing.Point(130, 110)
		Me.TextBox_HYDRO_SENUMMER.Name = "TextBox_HYDRO_SENUMMER"
		Me.TextBox_HYDRO_SENUMMER.Size = New System.Drawing.Size(320, 21)
		Me.TextBox_HYDRO_SENUMMER.TabIndex = 5
		Me.TextBox_HYDRO_SENUMMER.Text = ""
		'Label_HYDRO_SENUMMER
		Me.Label_HYDRO_SENUMMER.Location = New System.Drawing.Point(10, 110)
		Me.Label_HYDRO_SENUMMER.Name = "Label_HYDRO_SENUMMER"
		Me.Label_HYDRO_SENUMMER.Size = New System.Drawing.Size(110, 23)
		Me.Label_HYDRO_SENUMMER.TabIndex = 8
		Me.Label_HYDRO_SENUMMER.Text = "SENUMMER"
		Me.Label_HYDRO_SENUMMER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'TextBox_HYDRO_VARENUMMER
		Me.TextBox_HYDRO_VARENUMMER.Location = New System.Drawing.Point(130, 50)
		Me.TextBox_HYDRO_VARENUMMER.Name = "TextBox_HYDRO_VARENUMMER"
		Me.TextBox_HYDRO_VARENUMMER.Size = New System.Drawing.Size(320, 21)
		Me.TextBox_HYDRO_VARENUMMER.TabIndex = 2
		Me.TextBox_HYDRO_VARENUMMER.Text = ""
		'Label_HYDRO_VARENUMMER
		Me.Label_HYDRO_VARENUMMER.Location = New System.Drawing.Point(10, 50)
		Me.Label_HYDRO_VARENUMMER.Name = "Label_HYDRO_VARENUMMER"
		Me.Label_HYDRO_VARENUMMER.Size = New System.Drawing.Size(110, 23)
		Me.Label_HYDRO_VARENUMMER.TabIndex = 4
		Me.Label_HYDRO_VARENUMMER.Text = "VARENUMMER"
		Me.Label_HYDRO_VARENUMMER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'TextBox_HYDRO_KVANTUM
		Me.TextBox_HYDRO_KVANTUM.Location = New System.Drawing.Point(130, 80)
		Me.TextBox_HYDRO_KVANTUM.MaxLength = 7
		Me.TextBox_HYDRO_KVANTUM.Name = "TextBox_HYDRO_KVANTUM"
		Me.TextBox_HYDRO_KVANTUM.Size = New System.Drawing.Size(80, 21)
		Me.TextBox_HYDRO_KVANTUM.TabIndex = 4
		Me.TextBox_HYDRO_KVANTUM.Text = ""
		'Label_HYDRO_KVANTUM
		Me.Label_HYDRO_KVANTUM.Location = New System.Drawing.Point(10, 80)
		Me.Label_HYDRO_KVANTUM.Name = "Label_HYDRO_KVANTUM"
		Me.Label_HYDRO_KVANTUM.Size = New System.Drawing.Size(110, 23)
		Me.Label_HYDRO_KVANTUM.TabIndex = 2
		Me.Label_HYDRO_KVANTUM.Text = "KVANTUM"
		Me.Label_HYDRO_KVANTUM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'TextBox_HYDRO_LBNR
		Me.TextBox_HYDRO_LBNR.Location = New System.Drawing.Point(130, 20)
		Me.TextBox_HYDRO_LBNR.Name = "TextBox_HYDRO_LBNR"
		Me.TextBox_HYDRO_LBNR.Size = New System.Drawing.Size(320, 21)
		Me.TextBox_HYDRO_LBNR.TabIndex = 1
		Me.TextBox_HYDRO_LBNR.Text = ""
		'Label_HYDRO_LBNR
		Me.Label_HYDRO_LBNR.Location = New System.Drawing.Point(10, 20)
		Me.Label_HYDRO_LBNR.Name = "Label_HYDRO_LBNR"
		Me.Label_HYDRO_LBNR.Size = New System.Drawing.Size(110, 23)
		Me.Label_HYDRO_LBNR.TabIndex = 0
		Me.Label_HYDRO_LBNR.Text = "LBNR"
		Me.Label_HYDRO_LBNR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'ButtonClose
		Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.ButtonClose.Location = New System.Drawing.Point(400, 360)
		Me.ButtonClose.Name = "ButtonClose"
		Me.ButtonClose.Size = New System.Drawing.Size(80, 23)
		Me.ButtonClose.TabIndex = 59
		Me.ButtonClose.Text = "Luk"
		'GroupBoxQ8
		Me.GroupBoxQ8.Controls.Add(Me.ButtonSaveQ8)
		Me.GroupBoxQ8.Controls.Add(Me.TextBox_Q8_TOTALTEXT)
		Me.GroupBoxQ8.Controls.Add(Me.Label_Q8_TOTALTEXT)
		Me.GroupBoxQ8.Controls.Add(Me.TextBox_Q8_FILENUMBER)
		Me.GroupBoxQ8.Controls.Add(Me.Label_Q8_FILENUMBERQ8)
		Me.GroupBoxQ8.Controls.Add(Me.TextBox_Q8_COMPANYNAME)
		Me.GroupBoxQ8.Controls.Add(Me.Label_Q8_COMPANYNAME)
		Me.GroupBoxQ8.Controls.Add(Me.TextBox_Q8_PARKENB)
		Me.GroupBoxQ8.Controls.Add(Me.Label_Q8_PARKENB)
		Me.GroupBoxQ8.Location = New System.Drawing.Point(490, 40)
		Me.GroupBoxQ8.Name = "GroupBoxQ8"
		Me.GroupBoxQ8.Size = New System.Drawing.Size(470, 310)
		Me.GroupBoxQ8.TabIndex = 60
		Me.GroupBoxQ8.TabStop = False
		Me.GroupBoxQ8.Text = "Q8"
		Me.GroupBoxQ8.Visible = False
		'ButtonSaveQ8
		Me.ButtonSaveQ8.Location = New System.Drawing.Point(370, 270)
		Me.ButtonSaveQ8.Name = "ButtonSaveQ8"
		Me.ButtonSaveQ8.Size = New System.Drawing.Size(80, 23)
		Me.ButtonSaveQ8.TabIndex = 15
		Me.ButtonSaveQ8.Text = "Gem"
		'TextBox_Q8_TOTALTEXT
		Me.TextBox_Q8_TOTALTEXT.Location = New System.Drawing.Point(130, 80)
		Me.TextBox_Q8_TOTALTEXT.Name = "TextBox_Q8_TOTALTEXT"
		Me.TextBox_Q8_TOTALTEXT.Size = New System.Drawing.Size(320, 21)
		Me.TextBox_Q8_TOTALTEXT.TabIndex = 3
		Me.TextBox_Q8_TOTALTEXT.Text = ""
		'Label_Q8_TOTALTEXT
		Me.Label_Q8_TOTALTEXT.Location = New System.Drawing.Point(10, 80)
		Me.Label_Q8_TOTALTEXT.Name = "Label_Q8_TOTALTEXT"
		Me.Label_Q8_TOTALTEXT.Size = New System.Drawing.Size(110, 23)
		Me.Label_Q8_TOTALTEXT.TabIndex = 6
		Me.Label_Q8_TOTALTEXT.Text = "TOTALTEXT"
		Me.Label_Q8_TOTALTEXT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'TextBox_Q8_FILENUMBER
		Me.TextBox_Q8_FILENUMBER.Location = New System.Drawing.Point(130, 50)
		Me.TextBox_Q8_FILENUMBER.Name = "TextBox_Q8_FILENUMBER"
		Me.TextBox_Q8_FILENUMBER.TabIndex = 2
		Me.TextBox_Q8_FILENUMBER.Text = ""
		'Label_Q8_FILENUMBERQ8
		Me.Label_Q8_FILENUMBERQ8.Location = New System.Drawing.Point(10, 50)
		Me.Label_Q8_FILENUMBERQ8.Name = "Label_Q8_FILENUMBERQ8"
		Me.Label_Q8_FILENUMBERQ8.Size = New System.Drawing.Size(110, 23)
		Me.Label_Q8_FILENUMBERQ8.TabIndex = 4
		Me.Label_Q8_FILENUMBERQ8.Text = "FILENUMBER"
		Me.Label_Q8_FILENUMBERQ8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'TextBox_Q8_COMPANYNAME
		Me.TextBox_Q8_COMPANYNAME.Location = New System.Drawing.Point(130, 110)
		Me.TextBox_Q8_COMPANYNAME.MaxLength = 12
		Me.TextBox_Q8_COMPANYNAME.Name = "TextBox_Q8_COMPANYNAME"
		Me.TextBox_Q8_COMPANYNAME.Size = New System.Drawing.Size(120, 21)
		Me.TextBox_Q8_COMPANYNAME.TabIndex = 4
		Me.TextBox_Q8_COMPANYNAME.Text = ""
		'Label_Q8_COMPANYNAME
		Me.Label_Q8_COMPANYNAME.Location = New System.Drawing.Point(10, 110)
		Me.Label_Q8_COMPANYNAME.Name = "Label_Q8_COMPANYNAME"
		Me.Label_Q8_COMPANYNAME.Size = New System.Drawing.Size(110, 23)
		Me.Label_Q8_COMPANYNAME.TabIndex = 2
		Me.Label_Q8_COMPANYNAME.Text = "COMPANYNAME"
		Me.Label_Q8_COMPANYNAME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'TextBox_Q8_PARKENB
		Me.TextBox_Q8_PARKENB.Location = New System.Drawing.Point(130, 20)
		Me.TextBox_Q8_PARKENB.MaxLength = 10
		Me.TextBox_Q8_PARKENB.Name = "TextBox_Q8_PARKENB"
		Me.TextBox_Q8_PARKENB.TabIndex = 1
		Me.TextBox_Q8_PARKENB.Text = ""
		'Label_Q8_PARKENB
		Me.Label_Q8_PARKENB.Location = New System.Drawing.Point(10, 20)
		Me.Label_Q8_PARKENB.Name = "Label_Q8_PARKENB"
		Me.Label_Q8_PARKENB.Size = New System.Drawing.Size(110, 23)
		Me.Label_Q8_PARKENB.TabIndex = 0
		Me.Label_Q8_PARKENB.Text = "PARKENB"
		Me.Label_Q8_PARKENB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'GroupBoxOK
		Me.GroupBoxOK.Controls.Add(Me.ButtonSaveOK)
		Me.GroupBoxOK.Controls.Add(Me.TextBox_OK_COMPANYNAME)
		Me.GroupBoxOK.Controls.Add(Me.Label_OK_COMPANYNAME)
		Me.GroupBoxOK.Controls.Add(Me.TextBox_OK_FILENUMBER)
		Me.GroupBoxOK.Controls.Add(Me.Label_OK_FILENUMBER)
		Me.GroupBoxOK.Controls.Add(Me.TextBox_OK_PARKENB)
		Me.GroupBoxOK.Controls.Add(Me.Label_OK_PARKENB)
		Me.GroupBoxOK.Location = New System.Drawing.Point(10, 390)
		Me.GroupBoxOK.Name = "GroupBoxOK"
		Me.GroupBoxOK.Size = New System.Drawing.Size(470, 310)
		Me.GroupBoxOK.TabIndex = 61
		Me.GroupBoxOK.TabStop = False
		Me.GroupBoxOK.Text = "OK"
		Me.GroupBoxOK.Visible = False
		'ButtonSaveOK
		Me.ButtonSaveOK.Location = New System.Drawing.Point(370, 270)
		Me.ButtonSaveOK.Name = "ButtonSaveOK"
		Me.ButtonSaveOK.Size = New System.Drawing.Size(80, 23)
		Me.ButtonSaveOK.TabIndex = 15
		Me.ButtonSaveOK.Text = "Gem"
		'TextBox_OK_COMPANYNAME
		Me.TextBox_OK_COMPANYNAME.Location = New System.Drawing.Point(130, 80)
		Me.TextBox_OK_COMPANYNAME.Name = "TextBox_OK_COMPANYNAME"
		Me.TextBox_OK_COMPANYNAME.Size = New System.Drawing.Size(320, 21)
		Me.TextBox_OK_COMPANYNAME.TabIndex = 3
		Me.TextBox_OK_COMPANYNAME.Text = ""
		'Label_OK_COMPANYNAME
		Me.Label_OK_COMPANYNAME.Location = New System.Drawing.Point(10, 80)
		Me.Label_OK_COMPANYNAME.Name = "Label_OK_COMPANYNAME"
		Me.Label_OK_COMPANYNAME.Size = New System.Drawing.Size(110, 23)
		Me.Label_OK_COMPANYNAME.TabIndex = 6
		Me.Label_OK_COMPANYNAME.Text = "COMPANYNAME"
		Me.Label_OK_COMPANYNAME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'TextBox_OK_FILENUMBER
		Me.TextBox_OK_FILENUMBER.Location = New System.Drawing.Point(130, 50)
		Me.TextBox_OK_FILENUMBER.Name = "TextBox_OK_FILENUMBER"
		Me.TextBox_OK_FILENUMBER.Size = New System.Drawing.Size(320, 21)
		Me.TextBox_OK_FILENUMBER.TabIndex = 2
		Me.TextBox_OK_FILENUMBER.Text = ""
		'Label_OK_FILENUMBER
		Me.Label_OK_FILENUMBER.Location = New System.Drawing.Point(10, 50)
		Me.Label_OK_FILENUMBER.Name = "Label_OK_FILENUMBER"
		Me.Label_OK_FILENUMBER.Size = New System.Drawing.Size(110, 23)
		Me.Label_OK_FILENUMBER.TabIndex = 4
		Me.Label_OK_FILENUMBER.Text = "FILENUMBER"
		Me.Label_OK_FILENUMBER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'TextBox_OK_PARKENB
		Me.TextBox_OK_PARKENB.Location = New System.Drawing.Point(130, 20)
		Me.TextBox_OK_PARKENB.Name = "TextBox_OK_PARKENB"
		Me.TextBox_OK_PARKENB.Size = New System.Drawing.Size(320, 21)
		Me.TextBox_OK_PARKENB.TabIndex = 1
		Me.TextBox_OK_PARKENB.Text = ""
		'Label_OK_PARKENB
		Me.Label_OK_PARKENB.Location = New System.Drawing.Point(10, 20)
		Me.Label_OK_PARKENB.Name = "Label_OK_PARKENB"
		Me.Label_OK_PARKENB.Size = New System.Drawing.Size(110, 23)
		Me.Label_OK_PARKENB.TabIndex = 0
		Me.Label_OK_PARKENB.Text = "PARKENB"
		Me.Label_OK_PARKENB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'GroupBoxMetax
		Me.GroupBoxMetax.Controls.Add(Me.ButtonSaveMetax)
		Me.GroupBoxMetax.Controls.Add(Me.TextBox_METAX_FILENUMBER)
		Me.GroupBoxMetax.Controls.Add(Me.Label_METAX_FILENUMBER)
		Me.GroupBoxMetax.Controls.Add(Me.TextBox_METAX_CUSTOMERNAME)
		Me.GroupBoxMetax.Controls.Add(Me.Label_METAX_CUSTOMERNAME)
		Me.GroupBoxMetax.Location = New System.Drawing.Point(490, 390)
		Me.GroupBoxMetax.Name = "GroupBoxMetax"
		Me.GroupBoxMetax.Size = New System.Drawing.Size(470, 310)
		Me.GroupBoxMetax.TabIndex = 62
		Me.GroupBoxMetax.TabStop = False
		Me.GroupBoxMetax.Text = "Metax"
		Me.GroupBoxMetax.Visible = False
		'ButtonSaveMetax
		Me.ButtonSaveMetax.Location = New System.Drawing.Point(370, 270)
		Me.ButtonSaveMetax.Name = "ButtonSaveMetax"
		Me.ButtonSaveMetax.Size = New System.Drawing.Size(80, 23)
		Me.ButtonSaveMetax.TabIndex = 15
		Me.ButtonSaveMetax.Text = "Gem"
		'TextBox_METAX_FILENUMBER
		Me.TextBox_METAX_FILENUMBER.Location = New System.Drawing.Point(130, 50)
		Me.TextBox_METAX_FILENUMBER.Name = "TextBox_METAX_FILENUMBER"
		Me.TextBox_METAX_FILENUMBER.Size = New System.Drawing.Size(320, 21)
		Me.TextBox_METAX_FILENUMBER.TabIndex = 2
		Me.TextBox_METAX_FILENUMBER.Text = ""
		'Label_METAX_FILENUMBER
		Me.Label_METAX_FILENUMBER.Location = New System.Drawing.Point(10, 50)
		Me.Label_METAX_FILENUMBER.Name = "Label_METAX_FILENUMBER"
		Me.Label_METAX_FILENUMBER.Size = New System.Drawing.Size(110, 23)
		Me.Label_METAX_FILENUMBER.TabIndex = 4
		Me.Label_METAX_FILENUMBER.Text = "FILENUMBER"
		Me.Label_METAX_FILENUMBER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'TextBox_METAX_CUSTOMERNAME
		Me.TextBox_METAX_CUSTOMERNAME.Location = New System.Drawing.Point(130, 20)
		Me.TextBox_METAX_CUSTOMERNAME.Name = "TextBox_METAX_CUSTOMERNAME"
		Me.TextBox_METAX_CUSTOMERNAME.Size = New System.Drawing.Size(320, 21)
		Me.TextBox_METAX_CUSTOMERNAME.TabIndex = 1
		Me.TextBox_METAX_CUSTOMERNAME.Text = ""
		'Label_METAX_CUSTOMERNAME
		Me.Label_METAX_CUSTOMERNAME.Location = New System.Drawing.Point(10, 20)
		Me.Label_METAX_CUSTOMERNAME.Name = "Label_METAX_CUSTOMERNAME"
		Me.Label_METAX_CUSTOMERNAME.Size = New System.Drawing.Size(110, 23)
		Me.Label_METAX_CUSTOMERNAME.TabIndex = 0
		Me.Label_METAX_CUSTOMERNAME.Text = "CUSTOMERNAME"
		Me.Label_METAX_CUSTOMERNAME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'FormIndstillingerBenzinkort
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
		Me.CancelButton = Me.ButtonClose
		Me.ClientSize = New System.Drawing.Size(964, 715)
		Me.Controls.Add(Me.GroupBoxMetax)
		Me.Controls.Add(Me.GroupBoxQ8)
		Me.Controls.Add(Me.ButtonClose)
		Me.Controls.Add(Me.GroupBoxHydroTexaco)
		Me.Controls.Add(Me.LabelCardFirm)
		Me.Controls.Add(Me.ComboBoxCardFirm)
		Me.Controls.Add(Me.GroupBoxOK)
		Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormIndstillingerBenzinkort"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Indstillinger Benzinkort"
		Me.GroupBoxHydroTexaco.ResumeLayout(False)
		Me.GroupBoxQ8.ResumeLayout(False)
		Me.GroupBoxOK.ResumeLayout(False)
		Me.GroupBoxMetax.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
