Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlBrugerrettigheder
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents GroupBoxCheckud As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxMenuGruppe As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxBruger As System.Windows.Forms.ComboBox
    Friend WithEvents ListViewMenuPunkt As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListViewMenuBrugerAdgang As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LabelMenuGruppe As System.Windows.Forms.Label
    Friend WithEvents LabelBruger As System.Windows.Forms.Label
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonAddMulti As System.Windows.Forms.Button
    Friend WithEvents ButtonRemoveMulti As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlBrugerrettigheder))
        Me.GroupBoxCheckud = New System.Windows.Forms.GroupBox()
        Me.ButtonRemoveMulti = New System.Windows.Forms.Button()
        Me.ButtonAddMulti = New System.Windows.Forms.Button()
        Me.ListViewMenuBrugerAdgang = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ListViewMenuPunkt = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ComboBoxMenuGruppe = New System.Windows.Forms.ComboBox()
        Me.LabelMenuGruppe = New System.Windows.Forms.Label()
        Me.LabelBruger = New System.Windows.Forms.Label()
        Me.ComboBoxBruger = New System.Windows.Forms.ComboBox()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.GroupBoxCheckud.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxCheckud
        '
        Me.GroupBoxCheckud.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxCheckud.Controls.Add(Me.ButtonRemoveMulti)
        Me.GroupBoxCheckud.Controls.Add(Me.ButtonAddMulti)
        Me.GroupBoxCheckud.Controls.Add(Me.ListViewMenuBrugerAdgang)
        Me.GroupBoxCheckud.Controls.Add(Me.ListViewMenuPunkt)
        Me.GroupBoxCheckud.Controls.Add(Me.ComboBoxMenuGruppe)
        Me.GroupBoxCheckud.Controls.Add(Me.LabelMenuGruppe)
        Me.GroupBoxCheckud.Controls.Add(Me.LabelBruger)
        Me.GroupBoxCheckud.Controls.Add(Me.ComboBoxBruger)
        Me.GroupBoxCheckud.Controls.Add(Me.PictureBoxClose)
        Me.GroupBoxCheckud.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxCheckud.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxCheckud.Name = "GroupBoxCheckud"
        Me.GroupBoxCheckud.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxCheckud.TabIndex = 32
        Me.GroupBoxCheckud.TabStop = False
        Me.GroupBoxCheckud.Text = "Brugerrettigheder"
        '
        'ButtonRemoveMulti
        '
        Me.ButtonRemoveMulti.Location = New System.Drawing.Point(340, 200)
        Me.ButtonRemoveMulti.Name = "ButtonRemoveMulti"
        Me.ButtonRemoveMulti.Size = New System.Drawing.Size(35, 23)
        Me.ButtonRemoveMulti.TabIndex = 41
        Me.ButtonRemoveMulti.Text = "<<"
        '
        'ButtonAddMulti
        '
        Me.ButtonAddMulti.Location = New System.Drawing.Point(340, 160)
        Me.ButtonAddMulti.Name = "ButtonAddMulti"
        Me.ButtonAddMulti.Size = New System.Drawing.Size(35, 23)
        Me.ButtonAddMulti.TabIndex = 40
        Me.ButtonAddMulti.Text = ">>"
        '
        'ListViewMenuBrugerAdgang
        '
        Me.ListViewMenuBrugerAdgang.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewMenuBrugerAdgang.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.ListViewMenuBrugerAdgang.FullRowSelect = True
        Me.ListViewMenuBrugerAdgang.Location = New System.Drawing.Point(390, 70)
        Me.ListViewMenuBrugerAdgang.Name = "ListViewMenuBrugerAdgang"
        Me.ListViewMenuBrugerAdgang.Size = New System.Drawing.Size(310, 280)
        Me.ListViewMenuBrugerAdgang.TabIndex = 39
        Me.ListViewMenuBrugerAdgang.UseCompatibleStateImageBehavior = False
        Me.ListViewMenuBrugerAdgang.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "ID"
        Me.ColumnHeader3.Width = 0
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Menupunkt"
        Me.ColumnHeader4.Width = 305
        '
        'ListViewMenuPunkt
        '
        Me.ListViewMenuPunkt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListViewMenuPunkt.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListViewMenuPunkt.FullRowSelect = True
        Me.ListViewMenuPunkt.Location = New System.Drawing.Point(10, 70)
        Me.ListViewMenuPunkt.Name = "ListViewMenuPunkt"
        Me.ListViewMenuPunkt.Size = New System.Drawing.Size(310, 280)
        Me.ListViewMenuPunkt.TabIndex = 38
        Me.ListViewMenuPunkt.UseCompatibleStateImageBehavior = False
        Me.ListViewMenuPunkt.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ID"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Menupunkt"
        Me.ColumnHeader2.Width = 306
        '
        'ComboBoxMenuGruppe
        '
        Me.ComboBoxMenuGruppe.DisplayMember = "Menu"
        Me.ComboBoxMenuGruppe.Location = New System.Drawing.Point(100, 40)
        Me.ComboBoxMenuGruppe.Name = "ComboBoxMenuGruppe"
        Me.ComboBoxMenuGruppe.Size = New System.Drawing.Size(220, 21)
        Me.ComboBoxMenuGruppe.TabIndex = 36
        '
        'LabelMenuGruppe
        '
        Me.LabelMenuGruppe.Location = New System.Drawing.Point(10, 40)
        Me.LabelMenuGruppe.Name = "LabelMenuGruppe"
        Me.LabelMenuGruppe.Size = New System.Drawing.Size(80, 20)
        Me.LabelMenuGruppe.TabIndex = 35
        Me.LabelMenuGruppe.Text = "Menugruppe"
        '
        'LabelBruger
        '
        Me.LabelBruger.Location = New System.Drawing.Point(390, 40)
        Me.LabelBruger.Name = "LabelBruger"
        Me.LabelBruger.Size = New System.Drawing.Size(80, 20)
        Me.LabelBruger.TabIndex = 33
        Me.LabelBruger.Text = "Bruger"
        '
        'ComboBoxBruger
        '
        Me.ComboBoxBruger.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxBruger.DisplayMember = "Navn"
        Me.ComboBoxBruger.Location = New System.Drawing.Point(480, 40)
        Me.ComboBoxBruger.Name = "ComboBoxBruger"
        Me.ComboBoxBruger.Size = New System.Drawing.Size(220, 21)
        Me.ComboBoxBruger.TabIndex = 32
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxClose.Image = CType(resources.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(685, 15)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxClose.TabIndex = 29
        Me.PictureBoxClose.TabStop = False
        '
        'UserControlBrugerrettigheder
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxCheckud)
        Me.Name = "UserControlBrugerrettigheder"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxCheckud.ResumeLayout(False)
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
