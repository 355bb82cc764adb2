' Shows a hierarchy of elements (root, folders, zones, parking spaces and ST609 items) in a tree
' that `CTree` fills from data services. The user can add, rename, delete and drag-move nodes and
' save the tree. The children of the selected node are mirrored as positioned images on a
' `NiveauHolder` panel. Shared flags record whether nodes are present, selected or unsaved. The
' order of calls matters: the constructor receives the main form, `Load` creates `CDataSvcs` and
' publishes `g_oTv`, and `LoadTreeView` must run before any selection, because `oTV_Changed` uses
' `nh`, which `LoadTreeView` creates. On every expand or collapse the control resizes itself so
' that all visible rows fit without a vertical scrollbar.
Imports LandeVik.UserControls
Public Class usrTreeView
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Assigned `oTv` in `usrTreeView_Load`, and `AddNote` reaches the tree only through it.
    ''' Because it is shared, the instance loaded last overwrites it for every instance.
    ''' </summary>
    Public Shared g_oTv As TreeViewInterface

    ' Global variables
    Public Shared g_bState_NodesDirty As Boolean
    ''' <summary>
    ''' `LoadTreeView`, `AddNote` and `mnuDelete_Click` set this flag from whether the tree holds
    ''' any node at all; the other two flags are reset on load, set by edits and selection, and the
    ''' dirty flag is cleared by save.
    ''' </summary>
    Public Shared g_bState_NodesPresent As Boolean
    Public Shared g_bState_NodeSelected As Boolean

    ''' <summary>
    ''' Fills the tree, decides whether a drop is legal, saves the root's node collection and
    ''' deletes nodes; this control keeps no other link to storage.
    ''' </summary>
    Private CTree As New CTreeView

    ' Variables used when firing global events. To avoid firing events before the form is activated.
    Private m_bFormIsActivated As Boolean
    ''' <summary>
    ''' Set in `oTv_ItemDrag` and read in `oTv_DragDrop`; the drop uses this field, not the drag
    ''' data, to find the node being moved.
    ''' </summary>
    Private m_tnSource As TreeNoteInterface

    ''' <summary>
    ''' `AddNote` stores the member name through `ToString` in the node's `ItemType`, so renaming a
    ''' member changes the text written on new nodes.
    ''' </summary>
    Public Enum Element_Type
        ROOT = 1
        FOLDER = 2
        PARKING_SPACE = 3
        ZONE = 4
        ST609 = 5
    End Enum

    ''' <summary>
    ''' Nothing until `LoadTreeView` runs, and replaced with a fresh holder on each reload.
    ''' </summary>
    Private WithEvents nh As NiveauHolder

    Private mUserControlNavigation As UserControlNavigation
    Private mUserControlPropertyPage As UserControlPropertyPage

    Private mDisableDragDrop As Boolean
    Private mainInt As MainFormInterface
    Public Event TreeViewExpandCollapse()
    Public Event treeViewMenuChanged(ByRef pSelectedTreeNode As TreeNoteInterface)
    ''' <summary>
    ''' An element chosen outside the tree; while set, Properties, Rename and Delete act on it
    ''' instead of the tree's selection, and Properties and Rename clear it afterwards.
    ''' </summary>
    Private mNodeClickedFromElseWhere As TreeNode = Nothing
    Private mNiveauImage As NiveauImage = Nothing

    ''' <summary>
    ''' `mainInt` is stored first because `LoadTreeView` later shows panels through it; expand and
    ''' collapse are wired to one handler so height tracks the visible rows.
    ''' </summary>
    Public Sub New(ByVal mi As MainFormInterface)
        mainInt = mi
        InitializeComponent()

        AddHandler oTv.AfterExpand, AddressOf TreeView_ExpandCollapse
        AddHandler oTv.AfterCollapse, AddressOf TreeView_ExpandCollapse
        Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
    End Sub

    ''' <summary>
    ''' Only the first root is measured. Example: `ItemHeight` 16, an expanded root with 3 children,
    ''' one of them expanded with 2 children, gives `CountNodes` = 5, so treeHeight = 16 × 6 = 96,
    ''' the extra row being the root itself. The 4 pixels and scrollbar height are then added.
    ''' </summary>
    Private Sub CalcHeight()
        If oTv.Nodes.Count = 0 Then Return
        Dim tnRoot As TreeNode = oTv.Nodes.Item(0)
        Dim nNodes As Integer = CountNodes(tnRoot)

        Dim treeHeight = oTv.ItemHeight * (nNodes + 1)
        oTv.Height = treeHeight + 4 + SystemInformation.HorizontalScrollBarHeight
        Me.Height = oTv.Height
        Console.WriteLine("usrTreeView CalcHeight Height=" + Me.Height.ToString + ", Width= " + Me.Width.ToString)
    End Sub

    ''' <summary>
    ''' Returns the number of visible rows below `n`, not counting `n` itself; a collapsed node
    ''' yields 0 even if it has children.
    ''' </summary>
    Private Function CountNodes(ByVal n As TreeNode) As Integer
        If n.IsExpanded = False Then
            CountNodes = 0
        Else
            ' Count the children of n and of all expanded child nodes:
            Dim nSum As Integer = n.GetNodeCount(False)
            ' Every direct child is already counted by `GetNodeCount(False)`; recursion adds rows
            ' only for children that are open.
            For Each nSub As TreeNode In n.Nodes
                If nSub.IsExpanded Then
                    nSum += CountNodes(nSub)
                End If
            Next
            Return nSum
        End If
    End Function

    ''' <summary>
    ''' Height is recalculated before the event is raised, so listeners see the new size.
    ''' </summary>
    Private Sub TreeView_ExpandCollapse(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        CalcHeight()
        RaiseEvent TreeViewExpandCollapse()
    End Sub

    Public WriteOnly Property DisableDragDrop() As Boolean
        Set(ByVal Value As Boolean)
            mDisableDragDrop = Value
        End Set
    End Property

    ''' <summary>
    ''' Relies on `CDataSvcs`, which is created in `usrTreeView_Load`, so it must not be called
    ''' before the control has loaded.
    ''' </summary>
    Public Function ConnectToDb() As Boolean
        Return CDataSvcs.ConnectToDB_CDataServices()
    End Function

    Public Sub DisConnectToDb()
        CDataSvcs.DisConnectToDB()
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Creates a new data-services object on every load and points the shared tree reference at
    ''' this control's tree.
    ''' </summary>
    Private Sub usrTreeView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CDataSvcs = New CDataServices()
        'Set up shared variable as pointer to control TreeViewInterface
        'used for hand over between namespace
        g_oTv = oTv
    End Sub

#Region "Search TreeView "

    ''' <summary>
    ''' Does nothing when no node carries the ID; the `ByRef` argument is never changed.
    ''' </summary>
    Public Sub setSelectedNode(ByRef pTreeview_ID As Long)
        'Select and zoom to selected node (ID), that previous selected in form
        Dim tmp As TreeNode = SearchTreeNode(oTv, pTreeview_ID, False)
        If Not tmp Is Nothing Then
            EnsureNodeIsVisible(tmp)
        End If
    End Sub

    ''' <summary>
    ''' Selecting first raises `AfterSelect`, which rebuilds the image panel; each ancestor is then
    ''' expanded up to the root so `EnsureVisible` can scroll to a row that actually shows.
    ''' </summary>
    Public Sub EnsureNodeIsVisible(ByVal node As TreeNode)
        Dim tv As TreeView = node.TreeView
        tv.SelectedNode = node
        ' Expand all parents of the node.
        While node.Parent IsNot Nothing
            node = node.Parent
            node.Expand()
        End While

        tv.SelectedNode.EnsureVisible()
    End Sub

    ''' <summary>
    ''' Searches each root's subtree depth-first in order and returns the first node whose ID
    ''' matches, or Nothing.
    ''' </summary>
    Public Function SearchTreeNode(ByVal tv As TreeView, ByVal search As Long, ByVal searchByTag As Boolean) As TreeNode
        Dim tVN As TreeNode

        For Each x As TreeNode In tv.Nodes
            tVN = SearchTreeNode(x, search, searchByTag)
            If Not tVN Is Nothing Then Return tVN
        Next

        Return Nothing
    End Function

    Public Function SearchTreeNode(ByVal tvn As TreeNode, ByVal search As Long, ByVal searchByTag As Boolean) As TreeNode
        Dim TN As TreeNode

        ' The cast requires every node in the tree to be a `TreeNoteInterface`; any plain
        ' `TreeNode` ends the search with an `InvalidCastException`.
        If DirectCast(tvn, TreeNoteInterface).ID = search Then Return tvn

        For Each x As TreeNode In tvn.Nodes
            TN = SearchTreeNode(x, search, searchByTag)
            If Not TN Is Nothing Then Return TN
        Next

        Return Nothing
    End Function

#End Region 'Search TreeView 

    ''' <summary>
    ''' Stores the two panels for later menu use, builds a new image holder on the navigation panel,
    ''' then clears and repopulates the tree. Any unsaved edits are therefore discarded and all
    ''' three state flags are reset.
    ''' </summary>
    Public Sub LoadTreeView(ByRef pUserControlNavigation As UserControlNavigation, ByRef pUserControlPropertyPage As UserControlPropertyPage)
        mUserControlNavigation = pUserControlNavigation
        mUserControlPropertyPage = pUserControlPropertyPage

        nh = New NiveauHolder(mUserControlNavigation.PanelNavigation)
        ' Only the two administrator roles may move images on the panel; every other permission
        ' gets `DisableMove` = True.
        If glbUserPermission = UserPermission.System_administrator Or glbUserPermission = UserPermission.Administrator Then
            nh.DisableMove = False
        Else
            nh.DisableMove = True
        End If

        mainInt.ShowInRightPanel(mUserControlNavigation)
        oTv.Nodes.Clear()
        CTree.PopulateTree(oTv)
        If oTv.GetNodeCount(True) > 0 Then
            g_bState_NodesPresent = True
        Else
            g_bState_NodesPresent = False
        End If
        g_bState_NodeSelected = False
        g_bState_NodesDirty = False

        CalcHeight()

    End Sub

    ''' <summary>
    ''' Maps an element type to its image index. A value outside the five members matches no case
    ''' and returns 0.
    ''' </summary>
    Private Function GetIconFromElement_Type(ByVal pElement_Type As Element_Type, ByVal pSelected As Boolean) As Integer
        Select Case pElement_Type
            Case Element_Type.FOLDER
                Return g_myAppConsts.ImageIndexGroup
            Case Element_Type.ST609
                Return g_myAppConsts.ImageIndexClient
            Case Element_Type.PARKING_SPACE
                Return g_myAppConsts.ImageIndexParkeringPlace
            Case Element_Type.ROOT
                Return g_myAppConsts.ImageIndexRoot
            Case Element_Type.ZONE
                Return g_myAppConsts.ImageIndexZone
        End Select
    End Function

    ''' <summary>
    ''' Prompts for a name and adds it as a child of the selected node. When the tree is completely
    ''' empty it adds the first root instead. The checks run in order: an empty name is refused, a
    ''' name of 50 or more characters may be cut to 50, and then the cut name plus the parent's full
    ''' path must not exceed 253 characters. Example: a 210-character parent path and a 44-character
    ''' name give 254, so the node is refused.
    ''' </summary>
    Private Sub AddNote(ByVal pElement_Type As Element_Type)
        Dim newtn As New TreeNoteInterface
        Dim addnode As Boolean = True
        Dim parenttn As TreeNoteInterface
        Dim parenttag As Object
        Dim TotalLenght As Integer

        ' Read through the shared reference, so the parent comes from whichever tree was loaded
        ' last.
        parenttn = g_oTv.SelectedNode
        If Not parenttn Is Nothing Then
            parenttag = parenttn.ImagePath
        End If

        Dim prompt As String
        prompt = InputBox("Indtast navn til element", "Tilføj element")

        If prompt = "" Then
            MessageBox.Show("Der skal skrives navn til elementet.", g_myAppConsts.MsgCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            addnode = False
        End If

        If Len(prompt) >= 50 Then
            If MsgBox("Antal tegn til navn er overskredet!" & ControlChars.CrLf & "Vil du prøve at få navnet ned på 50 eller færre tegn?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, g_myAppConsts.MsgCaption) = MsgBoxResult.Yes Then
                prompt = prompt.Substring(0, 50)
                addnode = True
            Else
                addnode = False
            End If
        End If

        If Not parenttn Is Nothing Then
            TotalLenght = Len(prompt) + Len(parenttn.FullPath)

            If TotalLenght > 253 Then
                MsgBox("Antal tegn til fuld sti " & ControlChars.CrLf & "for et element, må højest være 255 tegn. " & ControlChars.CrLf & "Nuværende antal tegn for dette element" & ControlChars.CrLf & " er: " & TotalLenght & ".  Dette element" & ControlChars.CrLf & " vil ikke blive tilføjet.", MsgBoxStyle.Exclamation, g_myAppConsts.MsgCaption)
                addnode = False
            End If
        End If

        If Not parenttn Is Nothing And addnode = True Then
            newtn.Text = prompt
            newtn.ShortName = prompt
            ' The node is attached before its icons and type are set. Expanding the parent
            ' afterwards makes the new child visible.
            parenttn.Nodes.Add(newtn)
            newtn.ImageIndex = GetIconFromElement_Type(pElement_Type, False)
            newtn.SelectedImageIndex = GetIconFromElement_Type(pElement_Type, True)

            newtn.ItemType = pElement_Type.ToString()

            parenttn.ExpandAll()

            If Not parenttn.Parent Is Nothing Then

            End If

            g_bState_NodesDirty = True
            g_bState_NodesPresent = True
            g_bState_NodeSelected = True

        ElseIf addnode Then
            ' A root is created only when the tree has no nodes at all. It gets the root icons
            ' regardless of the chosen type and, unlike a child, no `ShortName`.
            If g_oTv.GetNodeCount(True) = 0 Then
                newtn.Text = prompt
                g_oTv.Nodes.Add(newtn)

                newtn.ImageIndex = g_myAppConsts.ImageIndexRoot
                newtn.SelectedImageIndex = g_myAppConsts.SelectedImageIndexRoot
                newtn.ItemType = pElement_Type.ToString()

                g_oTv.SelectedNode = newtn

                g_bState_NodesDirty = True
                g_bState_NodesPresent = True
                g_bState_NodeSelected = True
            Else
                ' The tree has nodes but none is selected, so the new element has no parent and
                ' nothing is added.
                MsgBox("Der skal vælges et element før der tilføjes" & ControlChars.CrLf & " nyt.  Det valgte element vil være overordnet til" & ControlChars.CrLf & " det tilføjede..", MsgBoxStyle.Information, g_myAppConsts.MsgCaption)
            End If
        End If

    End Sub

    'Treeview events
    Private Sub oTv_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles oTv.AfterSelect
        If Not e.Node Is Nothing Then
            g_bState_NodeSelected = True
        Else
            g_bState_NodeSelected = False
        End If
        oTV_Changed()
    End Sub
    ''' <summary>
    ''' Rebuilds the image panel from the selected node. It clears the items, loads the node's
    ''' background image, and then adds one panel item per direct child at that child's stored
    ''' coordinates. A missing icon file gives the item no image. Assumes a node is selected and
    ''' `nh` exists.
    ''' </summary>
    Private Sub oTV_Changed()
        Dim TN As TreeNoteInterface
        nh.ClearAllItems()
        Dim selectedtn As TreeNoteInterface = oTv.SelectedNode

        If selectedtn.ImagePath IsNot Nothing Then
            ' Plain concatenation, so `glbPathToBgImage`, like `glbPathToIcons` below, must
            ' already end with a path separator.
            Dim pathtoimage As String = glbPathToBgImage & selectedtn.ImagePath.ToString
            If IO.File.Exists(pathtoimage) Then
                ' `Image.FromFile` keeps the file locked until the image is disposed.
                nh.SetBackgroundImage = Image.FromFile(pathtoimage)
            End If
        End If
        Dim pathtoIcons = glbPathToIcons
        For i As Integer = 0 To selectedtn.GetNodeCount(False) - 1
            Dim iconimage As Image
            TN = selectedtn.Nodes(i)
            Dim iconimagepath As String = pathtoIcons & TN.IconPath
            If IO.File.Exists(iconimagepath) Then
                iconimage = Image.FromFile(iconimagepath)
            Else
                iconimage = Nothing
            End If

            Dim newniveauimage As New NiveauImage(TN.Device_ID, iconimage, 0, TN.ShortName, TN.ShortName)

            ' Back-references so the panel item can refer to its tree node and to this control.
            newniveauimage.TreeNode = TN
            newniveauimage.TreeView = Me

            Dim pos As New Point(TN.ImageCordX, TN.ImageCordY)
            nh.AddItem(newniveauimage, pos)
        Next

        RaiseEvent treeViewMenuChanged(oTv.SelectedNode)
    End Sub

    'Drag Drop
    Public Sub oTv_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles oTv.DragEnter
        ' When drag-drop is disabled no effect is set here, so the tree does not offer a move.
        If Not mDisableDragDrop Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Public Sub oTv_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles oTv.DragDrop
        If Not mDisableDragDrop Then
            'Find the position where the drop ocurred.
            Dim p As Point = oTv.PointToClient(New Point(e.X, e.Y))
            Dim tnTarget As TreeNoteInterface = oTv.GetNodeAt(p)

            If CTree.IsDropAllowed(m_tnSource, tnTarget) Then
                Dim oldParent As TreeNoteInterface = m_tnSource.Parent

                Dim tn As New TreeNoteInterface
                ' Clone copies the TreeNode part, and CopyNodeFields then copies the custom fields
                ' one by one, for the node and each descendant. A new field on TreeNoteInterface
                ' must be added there as well to be carried across a move.
                tn = DirectCast(m_tnSource.Clone(), TreeNoteInterface)
                CopyNodeFields(m_tnSource, tn)

                ' The copy is added under the target before the original is removed. The moved
                ' subtree is thus never detached from the tree at any point during the move.
                tnTarget.Nodes.Add(tn)
                tnTarget.ExpandAll()

                ' Then delete the original.
                m_tnSource.Remove()
                g_bState_NodesDirty = True
                g_bState_NodeSelected = False
                ' The selection is cleared because the previously selected node may have been the
                ' removed original.
                oTv.SelectedNode = Nothing
            Else
                MsgBox("The dragged item cannot be dropped here becausedoing so will create a circular reference.", MsgBoxStyle.Exclamation, g_myAppConsts.MsgCaption)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks both trees in step and pairs children by index. This relies on `Clone` producing the
    ''' same child count and order: source child 2 must be target child 2.
    ''' </summary>
    Private Sub CopyNodeFields(ByVal source As TreeNoteInterface, ByVal target As TreeNoteInterface)
        target.ID = source.ID
        target.Device_ID = source.Device_ID
        target.IconPath = source.IconPath
        target.ImageCordX = source.ImageCordX
        target.ImageCordY = source.ImageCordY
        target.ImagePath = source.ImagePath
        target.ItemType = source.ItemType
        target.ShortName = source.ShortName
        target.Comment = source.Comment
        target.Active = source.Active
        target.CreateDate = source.CreateDate
        target.UpdateTimeStamp = source.UpdateTimeStamp
        For i As Integer = 0 To source.Nodes.Count - 1
            CopyNodeFields(DirectCast(source.Nodes(i), TreeNoteInterface), DirectCast(target.Nodes(i), TreeNoteInterface))
        Next
    End Sub

    Public Sub oTv_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles oTv.ItemDrag
        If Not mDisableDragDrop Then
            ' Store the node being dragged for later use.
            m_tnSource = e.Item
            ' `DoDragDrop` does not return until the drop finishes, so `m_tnSource` is already set
            ' when `oTv_DragDrop` reads it.
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        End If
    End Sub

    'Menu options for right clicking on tree view
    Private Sub mnuAddMP104_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddMP104.Click
        ' The MP104 menu entry creates an ST609 element.
        AddNote(Element_Type.ST609)
    End Sub
    Private Sub mnuAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddFolder.Click
        AddNote(Element_Type.FOLDER)
    End Sub

    Private Sub mnuZone_Click(sender As Object, e As EventArgs) Handles mnuZone.Click
        AddNote(Element_Type.ZONE)
    End Sub

    Private Sub mnuParkingSpace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuParkingSpace.Click
        AddNote(Element_Type.PARKING_SPACE)
    End Sub


    ''' <summary>
    ''' Only the first root node and its subtree are handed to `CTree` for saving. The dirty flag is
    ''' cleared even when the tree is empty.
    ''' </summary>
    Private Sub mnuSaveChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveChanges.Click
        If oTv.GetNodeCount(False) > 0 Then
            Dim tnRoot As TreeNoteInterface = oTv.Nodes.Item(0)
            CTree.SaveNodeCollection(tnRoot)
        End If

        g_bState_NodesDirty = False
    End Sub

    Private Sub mnuProperties_Click(sender As Object, e As EventArgs) Handles mnuProperties.Click
        mainInt.ShowInRightPanel(mUserControlPropertyPage)
        ' `getTreeNode` prefers the externally clicked node over the tree selection; clearing it
        ' afterwards makes the next menu use fall back to the tree.
        If oTv.SelectedNode IsNot Nothing Or mNodeClickedFromElseWhere IsNot Nothing Then
            Dim p As TreeNoteInterface = getTreeNode(mNodeClickedFromElseWhere)
            glbTN = p
            mUserControlPropertyPage.SetValues(p)
        End If
        mNodeClickedFromElseWhere = Nothing
    End Sub

    ''' <summary>
    ''' Called by other code before a context-menu action so the action targets this node and can
    ''' relabel this panel image.
    ''' </summary>
    Public Sub NodeClickedFromElseWhere(ByRef pNodeClickedFromElseWhere As TreeNoteInterface, ByRef pNiveauImage As NiveauImage)
        mNodeClickedFromElseWhere = pNodeClickedFromElseWhere
        mNiveauImage = pNiveauImage
    End Sub

    Private Function getTreeNode(ByRef pNodeClickedFromElseWhere As TreeNode) As TreeNoteInterface
        If mNodeClickedFromElseWhere Is Nothing Then
            getTreeNode = oTv.SelectedNode
        Else
            getTreeNode = mNodeClickedFromElseWhere
        End If
    End Function

    ''' <summary>
    ''' Trims the new name and rejects a blank one. A name over 50 characters may be cut to 50 or
    ''' kept unchanged. `Text`, `ShortName` and the matching panel label are updated together. Any
    ''' exception is shown in a message box, and both external-click fields are reset on every path.
    ''' </summary>
    Private Sub mnuRename_Click(sender As Object, e As EventArgs) Handles mnuRename.Click
        Try
            If oTv.SelectedNode IsNot Nothing Or mNodeClickedFromElseWhere IsNot Nothing Then
                Dim prompt As String
                Dim selectedtn As TreeNoteInterface = getTreeNode(mNodeClickedFromElseWhere)

                prompt = InputBox("Input new name:", g_myAppConsts.MsgCaption, selectedtn.Text)
                prompt = Trim(prompt)

                If prompt = "" Then
                    MsgBox("Name of item may not be blank.", MsgBoxStyle.Exclamation, g_myAppConsts.MsgCaption)
                Else
                    If Len(prompt) > 50 Then
                        If MsgBox("Text length for a single item may not exceed" & ControlChars.CrLf & "Do you want to trim the item to 50 characters?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, g_myAppConsts.MsgCaption) = MsgBoxResult.Yes Then
                            prompt = prompt.Substring(0, 50)
                            selectedtn.Text = prompt
                            selectedtn.ShortName = prompt
                            ' In the truncation path the panel label changes only when both an
                            ' external node and its image were supplied; the normal path needs
                            ' only the image.
                            If mNodeClickedFromElseWhere IsNot Nothing And mNiveauImage IsNot Nothing Then
                                mNiveauImage.ShortText = prompt
                            End If
                            g_bState_NodesDirty = True
                        Else
                            MsgBox("The name of the item will not be updated.", MsgBoxStyle.Exclamation, g_myAppConsts.MsgCaption)
                        End If
                    Else
                        g_bState_NodesDirty = True
                        selectedtn.Text = prompt
                        selectedtn.ShortName = prompt
                        If mNiveauImage IsNot Nothing Then
                            mNiveauImage.ShortText = prompt
                        End If
                    End If
                End If
            Else
                MsgBox("You must select an item first.", MsgBoxStyle.Information, g_myAppConsts.MsgCaption)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, g_myAppConsts.MsgCaption)
        End Try
        mNodeClickedFromElseWhere = Nothing
        mNiveauImage = Nothing
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        If oTv.SelectedNode IsNot Nothing Or mNodeClickedFromElseWhere IsNot Nothing Then
            Dim selectedtn As TreeNoteInterface = getTreeNode(mNodeClickedFromElseWhere)

            ' `DefaultButton2` makes No the default, so pressing Enter does not delete.
            If MsgBox("Er du sikker på at du vil fjerne elementet '" & selectedtn.Text & "'?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, g_myAppConsts.MsgCaption) = MsgBoxResult.Yes Then
                CTree.DeleteNode(selectedtn)
                g_bState_NodesDirty = True

                ' Presence is recomputed because deleting the last node leaves the tree empty.
                If oTv.GetNodeCount(True) > 0 Then
                    g_bState_NodesPresent = True
                Else
                    g_bState_NodesPresent = False
                End If

                g_bState_NodeSelected = False
                oTv.SelectedNode = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads from storage through `LoadTreeView`, so unsaved changes are lost and the image
    ''' holder is recreated.
    ''' </summary>
    Private Sub mnuOpdate_Click(sender As Object, e As EventArgs) Handles mnuOpdate.Click
        LoadTreeView(mUserControlNavigation, mUserControlPropertyPage)
    End Sub

    Private Sub mnuCollapseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCollapseAll.Click
        oTv.CollapseAll()
    End Sub

    Private Sub mnuExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExpandAll.Click
        oTv.ExpandAll()
    End Sub


    Private Sub nh_DeleteNiveauImage() Handles nh.DeleteNiveauImage

        MsgBox("DeleteNiveauImage")

    End Sub

    Private Sub nh_EditNiveauImage(ByVal mSelectedNiveauImage As NiveauImage) Handles nh.EditNiveauImage

        MsgBox("EditNiveauImage")

    End Sub

    Private Sub nh_NewNiveauImage(ByVal mPositionClicked As System.Drawing.Point) Handles nh.NewNiveauImage


    End Sub

    Private Sub nh_NiveauImageDoubleClicked(ByVal mSelectedNiveauImage As NiveauImage) Handles nh.NiveauImageDoubleClicked

    End Sub

    ''' <summary>
    ''' Only writes the current size to the console; it changes no layout.
    ''' </summary>
    Private Sub usrTreeView_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Console.WriteLine("usrTreeView_Resize Height=" + Me.Height.ToString + ", Width= " + Me.Width.ToString)
    End Sub

End Class
