Partial Class usrTreeView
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

    Friend WithEvents oImages As System.Windows.Forms.ImageList
    Friend WithEvents oTv As LandeVik.TreeViewInterface
    Friend WithEvents cnmRightClick As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuAddMP104 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddFolder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZone As System.Windows.Forms.MenuItem
    Friend WithEvents mnuParkingSpace As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRename As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveChanges As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpdate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCollapseAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExpandAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProperties As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(usrTreeView))
        Me.oImages = New System.Windows.Forms.ImageList(Me.components)
        Me.oTv = New LandeVik.TreeViewInterface()
        Me.cnmRightClick = New System.Windows.Forms.ContextMenu()
        Me.mnuAddMP104 = New System.Windows.Forms.MenuItem()
        Me.mnuAddFolder = New System.Windows.Forms.MenuItem()
        Me.mnuZone = New System.Windows.Forms.MenuItem()
        Me.mnuParkingSpace = New System.Windows.Forms.MenuItem()
        Me.mnuDelete = New System.Windows.Forms.MenuItem()
        Me.mnuRename = New System.Windows.Forms.MenuItem()
        Me.mnuExpandAll = New System.Windows.Forms.MenuItem()
        Me.mnuCollapseAll = New System.Windows.Forms.MenuItem()
        Me.mnuOpdate = New System.Windows.Forms.MenuItem()
        Me.mnuSaveChanges = New System.Windows.Forms.MenuItem()
        Me.mnuProperties = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'oImages
        '
        Me.oImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.oImages.ImageSize = New System.Drawing.Size(16, 16)
        Me.oImages.ImageStream = CType(resources.GetObject("oImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oImages.TransparentColor = System.Drawing.Color.Lime
        '
        'oTv
        '
        Me.oTv.AllowDrop = True
        Me.oTv.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.oTv.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.oTv.DbHostName = Nothing
        Me.oTv.DbPassword = Nothing
        Me.oTv.DbUserName = Nothing
        Me.oTv.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right))
        Me.oTv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oTv.ImageList = Me.oImages
        Me.oTv.Location = New System.Drawing.Point(0, 0)
        Me.oTv.Name = "oTv"
        Me.oTv.SelectedImageIndex = 2
        Me.oTv.Size = New System.Drawing.Size(288, 344)
        Me.oTv.Sorted = True
        Me.oTv.TabIndex = 1
        '
        'cnmRightClick
        '
        Me.cnmRightClick.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddMP104, Me.mnuAddFolder, Me.mnuZone, Me.mnuParkingSpace, Me.mnuDelete, Me.mnuRename, Me.mnuExpandAll, Me.mnuCollapseAll, Me.mnuOpdate, Me.mnuSaveChanges, Me.mnuProperties})
        '
        'mnuAddMP104
        '
        Me.mnuAddMP104.Index = 0
        Me.mnuAddMP104.Text = "Tilføj automat"
        '
        'mnuAddFolder
        '
        Me.mnuAddFolder.Index = 1
        Me.mnuAddFolder.Text = "Tilføj mappe"
        '
        'mnuZone
        '
        Me.mnuZone.Index = 2
        Me.mnuZone.Text = "Tilføj zone"
        '
        'mnuParkingSpace
        '
        Me.mnuParkingSpace.Index = 3
        Me.mnuParkingSpace.Text = "Tilføj plads/P-hus"
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 4
        Me.mnuDelete.Text = "Fjern valgte element"
        '
        'mnuRename
        '
        Me.mnuRename.Index = 5
        Me.mnuRename.Text = "Omdøb"
        '
        'mnuExpandAll
        '
        Me.mnuExpandAll.Index = 6
        Me.mnuExpandAll.Text = "Ekspander alt"
        '
        'mnuCollapseAll
        '
        Me.mnuCollapseAll.Index = 7
        Me.mnuCollapseAll.Text = "Klap alt sammen"
        '
        'mnuOpdate
        '
        Me.mnuOpdate.Index = 8
        Me.mnuOpdate.Text = "Opdater"
        '
        'mnuSaveChanges
        '
        Me.mnuSaveChanges.Index = 9
        Me.mnuSaveChanges.Text = "Gem ændringer"
        '
        'mnuProperties
        '
        Me.mnuProperties.Index = 10
        Me.mnuProperties.Text = "Egenskaber"
        '
        'usrTreeView
        '
        Me.ContextMenu = Me.cnmRightClick
        Me.Controls.Add(Me.oTv)
        Me.Enabled = False
        Me.Name = "usrTreeView"
        Me.Size = New System.Drawing.Size(288, 344)
        Me.ResumeLayout(False)

    End Sub

End Class
