Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UserControlCheckedListBoxAutomater
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ContextMenuCheckedListbox As ContextMenu
    Friend WithEvents MenuItemSelectAll As MenuItem
    Friend WithEvents MenuItemDesectAll As MenuItem
    Friend WithEvents MenuItemSortBy As MenuItem
    Friend WithEvents MenuItemSortByName As MenuItem
    Friend WithEvents MenuItemSortByMenu As MenuItem
    Friend WithEvents MenuItemSortByDefault As MenuItem
    Friend WithEvents MenuItemSortByDeviceID As MenuItem
    Friend WithEvents CheckedListBoxAutomater As CheckedListBox
    Friend WithEvents MenuItemUpdate As MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.CheckedListBoxAutomater = New System.Windows.Forms.CheckedListBox()
        Me.ContextMenuCheckedListbox = New System.Windows.Forms.ContextMenu()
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
        'CheckedListBoxAutomater
        '
        Me.CheckedListBoxAutomater.CheckOnClick = True
        Me.CheckedListBoxAutomater.ContextMenu = Me.ContextMenuCheckedListbox
        Me.CheckedListBoxAutomater.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedListBoxAutomater.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckedListBoxAutomater.IntegralHeight = False
        Me.CheckedListBoxAutomater.Location = New System.Drawing.Point(0, 0)
        Me.CheckedListBoxAutomater.Name = "CheckedListBoxAutomater"
        Me.CheckedListBoxAutomater.Size = New System.Drawing.Size(150, 203)
        Me.CheckedListBoxAutomater.TabIndex = 0
        '
        'ContextMenuCheckedListbox
        '
        Me.ContextMenuCheckedListbox.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSelectAll, Me.MenuItemDesectAll, Me.MenuItemSortBy, Me.MenuItem1, Me.MenuItemUpdate})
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
        'UserControlCheckedListBoxAutomater
        '
        Me.Controls.Add(Me.CheckedListBoxAutomater)
        Me.Name = "UserControlCheckedListBoxAutomater"
        Me.Size = New System.Drawing.Size(150, 203)
        Me.ResumeLayout(False)

    End Sub


End Class
End Namespace
