Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlSpaerreliste
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents ListViewSpaerreliste As System.Windows.Forms.ListView
    Friend WithEvents ContextMenuList As System.Windows.Forms.ContextMenu
    Friend WithEvents ColumnHeaderCardNr As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderOpdateret As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderOprettet As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderCardFirm As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItemNewCard As MenuItem
    Friend WithEvents MenuItemRemoveCard As MenuItem
    Friend WithEvents ButtonAdd As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UserControlSpaerreliste))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ListViewSpaerreliste = New System.Windows.Forms.ListView()
        Me.ColumnHeaderCardNr = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderCardFirm = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderOpdateret = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderOprettet = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuList = New System.Windows.Forms.ContextMenu()
        Me.MenuItemNewCard = New MenuItem()
        Me.MenuItemRemoveCard = New MenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonUpdate = New System.Windows.Forms.Button()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.ButtonAdd = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.ListViewSpaerreliste)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.PanelTop)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(710, 360)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Spærreliste benzinkort"
        '
        'ListViewSpaerreliste
        '
        Me.ListViewSpaerreliste.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderCardNr, Me.ColumnHeaderCardFirm, Me.ColumnHeaderOpdateret, Me.ColumnHeaderOprettet})
        Me.ListViewSpaerreliste.ContextMenu = Me.ContextMenuList
        Me.ListViewSpaerreliste.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewSpaerreliste.LabelWrap = False
        Me.ListViewSpaerreliste.Location = New System.Drawing.Point(3, 39)
        Me.ListViewSpaerreliste.Name = "ListViewSpaerreliste"
        Me.ListViewSpaerreliste.Size = New System.Drawing.Size(704, 278)
        Me.ListViewSpaerreliste.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewSpaerreliste.TabIndex = 68
        Me.ListViewSpaerreliste.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderCardNr
        '
        Me.ColumnHeaderCardNr.Text = "Kort nummer"
        Me.ColumnHeaderCardNr.Width = 86
        '
        'ColumnHeaderCardFirm
        '
        Me.ColumnHeaderCardFirm.Text = "Udbyder"
        '
        'ColumnHeaderOpdateret
        '
        Me.ColumnHeaderOpdateret.Text = "Opdateret"
        '
        'ColumnHeaderOprettet
        '
        Me.ColumnHeaderOprettet.Text = "Oprettet"
        '
        'ContextMenuList
        '
        Me.ContextMenuList.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemNewCard, Me.MenuItemRemoveCard})
        '
        'MenuItemNewCard
        '
        Me.MenuItemNewCard.Index = 0
        Me.MenuItemNewCard.Text = "Ny.."
        '
        'MenuItemRemoveCard
        '
        Me.MenuItemRemoveCard.Index = 1
        Me.MenuItemRemoveCard.Text = "Slet"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButtonAdd)
        Me.Panel1.Controls.Add(Me.ButtonUpdate)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(3, 317)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(704, 40)
        Me.Panel1.TabIndex = 67
        '
        'ButtonUpdate
        '
        Me.ButtonUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonUpdate.Location = New System.Drawing.Point(368, 10)
        Me.ButtonUpdate.Name = "ButtonUpdate"
        Me.ButtonUpdate.Size = New System.Drawing.Size(80, 23)
        Me.ButtonUpdate.TabIndex = 32
        Me.ButtonUpdate.Tag = ""
        Me.ButtonUpdate.Text = "Vis"
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 16)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(704, 23)
        Me.PanelTop.TabIndex = 66
        '
        'LabelCount
        '
        Me.LabelCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCount.Location = New System.Drawing.Point(580, 5)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(100, 20)
        Me.LabelCount.TabIndex = 64
        Me.LabelCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxClose.Image = CType(resources.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(685, 0)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxClose.TabIndex = 29
        Me.PictureBoxClose.TabStop = False
        '
        'ButtonAdd
        '
        Me.ButtonAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonAdd.Location = New System.Drawing.Point(216, 10)
        Me.ButtonAdd.Name = "ButtonAdd"
        Me.ButtonAdd.Size = New System.Drawing.Size(80, 23)
        Me.ButtonAdd.TabIndex = 33
        Me.ButtonAdd.Tag = ""
        Me.ButtonAdd.Text = "Tilføj"
        '
        'UserControlSpaerreliste
        '
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "UserControlSpaerreliste"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
