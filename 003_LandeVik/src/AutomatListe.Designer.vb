<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AutomatListe
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lwAutomat = New System.Windows.Forms.ListView()
        Me.chID = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.cmListview = New System.Windows.Forms.ContextMenu()
        Me.MenuItemSelectAll = New System.Windows.Forms.MenuItem()
        Me.MenuItemDesectAll = New System.Windows.Forms.MenuItem()
        Me.MenuItemSortBy = New System.Windows.Forms.MenuItem()
        Me.MenuItemSortByName = New System.Windows.Forms.MenuItem()
        Me.MenuItemSortByMenu = New System.Windows.Forms.MenuItem()
        Me.MenuItemSortByDefault = New System.Windows.Forms.MenuItem()
        Me.MenuItemSortByDeviceID = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItemUpdate = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'lwAutomat
        '
        Me.lwAutomat.CheckBoxes = True
        Me.lwAutomat.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chID, Me.ColumnHeader1})
        Me.lwAutomat.ContextMenu = Me.cmListview
        Me.lwAutomat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lwAutomat.FullRowSelect = True
        Me.lwAutomat.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lwAutomat.Location = New System.Drawing.Point(0, 0)
        Me.lwAutomat.Margin = New System.Windows.Forms.Padding(0)
        Me.lwAutomat.Name = "lwAutomat"
        Me.lwAutomat.Size = New System.Drawing.Size(172, 274)
        Me.lwAutomat.TabIndex = 0
        Me.lwAutomat.UseCompatibleStateImageBehavior = False
        Me.lwAutomat.View = System.Windows.Forms.View.Details
        '
        'cmListview
        '
        Me.cmListview.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSelectAll, Me.MenuItemDesectAll, Me.MenuItemSortBy, Me.MenuItem1, Me.MenuItemUpdate})
        '
        'MenuItemSelectAll
        '
        Me.MenuItemSelectAll.Index = 0
        Me.MenuItemSelectAll.Text = "Vælg alle"
        '
        'MenuItemDesectAll
        '
        Me.MenuItemDesectAll.Index = 1
        Me.MenuItemDesectAll.Text = "Fravælg alle"
        '
        'MenuItemSortBy
        '
        Me.MenuItemSortBy.Index = 2
        Me.MenuItemSortBy.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSortByName, Me.MenuItemSortByMenu, Me.MenuItemSortByDefault, Me.MenuItemSortByDeviceID})
        Me.MenuItemSortBy.Text = "Sorter"
        '
        'MenuItemSortByName
        '
        Me.MenuItemSortByName.Index = 0
        Me.MenuItemSortByName.Text = "Navn"
        '
        'MenuItemSortByMenu
        '
        Me.MenuItemSortByMenu.Index = 1
        Me.MenuItemSortByMenu.Text = "Som menu"
        '
        'MenuItemSortByDefault
        '
        Me.MenuItemSortByDefault.Index = 2
        Me.MenuItemSortByDefault.Text = "Standard"
        '
        'MenuItemSortByDeviceID
        '
        Me.MenuItemSortByDeviceID.Index = 3
        Me.MenuItemSortByDeviceID.Text = "Automat ID"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "-"
        '
        'MenuItemUpdate
        '
        Me.MenuItemUpdate.Index = 4
        Me.MenuItemUpdate.Text = "Opdater"
        '
        'AutomatListe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lwAutomat)
        Me.Name = "AutomatListe"
        Me.Size = New System.Drawing.Size(172, 274)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lwAutomat As System.Windows.Forms.ListView
    Friend WithEvents chID As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmListview As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemSelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemDesectAll As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSortBy As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSortByName As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSortByMenu As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSortByDefault As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSortByDeviceID As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemUpdate As System.Windows.Forms.MenuItem

End Class
