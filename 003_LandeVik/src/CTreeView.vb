' Loads a hierarchy of items from the TreeViewItems table into a tree control, tracks deletions
' made in the tree, and writes the tree back to that table. PopulateTree reads the rows in iSort
' order, attaches each row under the parent it names, and records every row with a nonzero
' Device_ID in the devices list that the name lookups read. DeleteNode only queues nodes; nothing
' is removed from the database until SaveNodeCollection runs. SaveNodeCollection first deletes the
' queued rows, then saves the whole tree depth-first. Each saved node's Tag holds its row ID, and
' its children's iParentID is read from that Tag.
Imports System.Text
Imports System.Data.SqlClient
Public Class CTreeView

    ''' <summary>
    ''' Used only by SaveNodeToDb through ConnectToDB_CTreeView and DisConnectToDB; loading and
    ''' device queries go through CDataSvcs instead.
    ''' </summary>
    Private mConnection As New SqlConnection()
    ''' <summary>
    ''' Nodes removed from the tree since the last load or save, including all their descendants;
    ''' SaveNodeCollection reads their Tags to delete the matching rows.
    ''' </summary>
    Private m_collDeletedNodes As Collection

    ''' <summary>
    ''' Device_ID to name information, rebuilt by each PopulateTree call and read by the
    ''' getDeviceNameById and getParentAndDeviceNameById lookups.
    ''' </summary>
    Private devices As New SortedList(Of Long, StructureDevice)
    ''' <summary>
    ''' One device row: its Device_ID, its node's ShortName and the name of the node directly above
    ''' it in the path.
    ''' </summary>
    Private Structure StructureDevice
        Dim deviceId As Long
        Dim deviceName As String
        Dim parentName As String

        Public Sub New(ByRef pDevice_ID As Long, ByRef pDeviceName As String, pParentName As String)
            deviceId = pDevice_ID
            deviceName = pDeviceName
            parentName = pParentName
        End Sub
    End Structure

    ''' <summary>
    ''' Builds the connection string from the global2 customer settings; the connection is not
    ''' opened here.
    ''' </summary>
    Public Sub New()
        m_collDeletedNodes = New Collection
        Dim cUserId = global2.CUSTOMER_USERID
        Dim cPassword = global2.CUSTOMER_PASSWORD
        Dim cDataSource = global2.CUSTOMER_DATASOURCE
        Dim cInitialCatalog = global2.CUSTOMER_INITIALCATALOG
        Dim sb As New StringBuilder()

        'Databaseforbindelse
        sb.Append("packet size=16384;")
        sb.Append("user id=" & cUserId & ";")
        sb.Append("password=" & cPassword & ";")
        sb.Append("data source=" & cDataSource & ";")
        sb.Append("persist security info=False;")
        sb.Append("initial catalog=" & cInitialCatalog)
        mConnection.ConnectionString = sb.ToString()
    End Sub

    ''' <summary>
    ''' Opens the connection only if it is closed and reports whether it ended up open; open errors
    ''' are swallowed, so a False result is the only sign of failure.
    ''' </summary>
    Private Function ConnectToDB_CTreeView() As Boolean


        '*********  Forbinder til database  ***********
        If mConnection.State = ConnectionState.Closed Then
            Try
                mConnection.Open()
            Catch ex As Exception
            End Try
        End If

        ConnectToDB_CTreeView = (mConnection.State = ConnectionState.Open)

    End Function

    ''' <summary>
    ''' Closes the connection if it is open; close errors are ignored.
    ''' </summary>
    Public Sub DisConnectToDB()


        If mConnection.State = ConnectionState.Open Then
            Try
                mConnection.Close()
            Catch ex As Exception
            End Try
        End If

        'GC.Collect undgår OLE-fejl i forbindelse
        'med ClickOnce
        GC.Collect()

    End Sub


    ''' <summary>
    ''' Removes a node from the tree and queues it and all its descendants for deletion from the
    ''' database at the next SaveNodeCollection.
    ''' </summary>
    Public Sub DeleteNode(tnStart As TreeNoteInterface)

        Dim tnParent As TreeNoteInterface
        ' Read before the node is removed so the former parent can still be checked below.
        tnParent = tnStart.Parent

        ' Descendants are queued before the node itself.
        Call DeleteNodeRecursive(tnStart)

        'Mark the selected node for deletion
        m_collDeletedNodes.Add(tnStart)
        'Delete the node
        tnStart.Remove()

        If Not tnParent Is Nothing Then
            ' A parent left with no children keeps its place but gets image index 3, unless it is
            ' a top-level node.
            If tnParent.GetNodeCount(False) = 0 Then
                'Do NOT remove it, but change the icons!!!
                If tnParent.Parent Is Nothing Then
                    Exit Sub
                End If
                tnParent.ImageIndex = 3
                tnParent.SelectedImageIndex = 3
            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds every descendant of the given node to the deletion queue, depth-first, with each
    ''' child's own descendants queued before the child.
    ''' </summary>
    Private Sub DeleteNodeRecursive(tnParent As TreeNoteInterface)

        Dim tnNode As TreeNoteInterface
        tnNode = Nothing

        Try
            If tnParent.GetNodeCount(False) > 0 Then

                tnNode = tnParent.Nodes(0)

                ' Walks the siblings from the first child through NextNode, recursing into any
                ' child that has children.
                Do While Not tnNode Is Nothing
                    'Now check for child nodes
                    If tnNode.GetNodeCount(False) > 0 Then
                        Call DeleteNodeRecursive(tnNode)
                    End If
                    'Just add the node to the collection
                    m_collDeletedNodes.Add(tnNode)
                    tnNode = tnNode.NextNode
                Loop
            End If
        Catch ex As Exception
            ' Any error is shown to the user and stops the walk; nodes already queued stay queued.
            MsgBox(ex.Message, MsgBoxStyle.Critical, g_myAppConsts.MsgCaption)
        End Try

    End Sub

    ''' <summary>
    ''' Refuses a drop when the target is the dragged node itself or lies anywhere below it, which
    ''' would make a node its own ancestor. Example: dragging A onto A\B\C walks C, B, A, finds A
    ''' and returns False; dropping it onto D walks D and then Nothing and returns True.
    ''' </summary>
    Public Function IsDropAllowed(tnStart As TreeNoteInterface, tnDrop As TreeNoteInterface) As Boolean

        Dim tnDropParent As TreeNoteInterface
        tnDropParent = tnDrop
        Do While Not tnDropParent Is Nothing
            'If one of the drop target's parents is the start node
            'then bail...
            If tnDropParent Is tnStart Then
                IsDropAllowed = False
                Exit Function
            End If
            tnDropParent = tnDropParent.Parent
        Loop

        IsDropAllowed = True

    End Function


    ''' <summary>
    ''' Int16 overload; the ID is widened to Long so both overloads share one lookup.
    ''' </summary>
    Public Function getDeviceNameById(ByRef pDeviceID As Int16) As String
        Dim pid As Long = pDeviceID
        Return getDeviceNameByIdLng(pid)
    End Function

    Public Function getDeviceNameById(ByRef pDeviceID As Long) As String
        Return getDeviceNameByIdLng(pDeviceID)
    End Function

    ''' <summary>
    ''' Returns the stored device name, or an empty string when the ID is unknown, which includes
    ''' every ID before PopulateTree has run.
    ''' </summary>
    Private Function getDeviceNameByIdLng(ByRef pDeviceID As Long) As String

        Dim device As New StructureDevice

        If devices.TryGetValue(pDeviceID, device) Then
            Return device.deviceName
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Int16 overload; widened to Long like getDeviceNameById.
    ''' </summary>
    Public Function getParentAndDeviceNameById(ByRef pDeviceID As Int16) As String
        Dim pid As Long = pDeviceID
        Return getParentAndDeviceNameByIdLng(pid)
    End Function

    Public Function getParentAndDeviceNameById(ByRef pDeviceID As Long) As String
        Return getParentAndDeviceNameByIdLng(pDeviceID)
    End Function

    ''' <summary>
    ''' Joins the parent name and device name with a space, e.g. parent Hall and device Pump give
    ''' "Hall Pump"; with no parent name only the device name is returned, and an unknown ID gives
    ''' an empty string.
    ''' </summary>
    Private Function getParentAndDeviceNameByIdLng(ByRef pDeviceID As Long) As String
        Dim device As New StructureDevice

        If devices.TryGetValue(pDeviceID, device) Then
            If String.IsNullOrEmpty(device.parentName) Then
                Return device.deviceName
            Else
                Return device.parentName + " " + device.deviceName
            End If
        Else
            Return ""
        End If

    End Function


    ''' <summary>
    ''' Rebuilds the tree nodes, the devices list and an empty deletion queue from the TreeViewItems
    ''' table, adding nodes to oTv; existing nodes in oTv are not cleared here.
    ''' </summary>
    Public Sub PopulateTree(ByRef oTv As TreeViewInterface)


        ' Initialisérer ny DeletedNodes-samling
        m_collDeletedNodes = Nothing
        ' Deletions queued before a reload are discarded.
        m_collDeletedNodes = New Collection


        ' Henter alle Nodes fra TreeviewItems-tabellen
        If Not CDataSvcs.ConnectToDB_CDataServices() Then
            MessageBox.Show("Ingen forbindelse til Master", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' Ordering by iSort matters: a child row can only be attached if its parent row was read
        ' earlier, and SaveNodeCollectionRecursive numbers iSort so parents come first.
        Dim myReader As SqlDataReader = CDataSvcs.GetReader("SELECT * FROM [TreeViewItems] ORDER By iSort;")

        ' Maps each loaded row ID to its node so later rows can find their parent through
        ' iParentID.
        Dim nodesById As SortedList(Of Long, TreeNoteInterface)
        nodesById = New SortedList(Of Long, TreeNoteInterface)
        devices.Clear()

        ' No reader means no rows; the connection is released and the tree stays as it is.
        If myReader Is Nothing Then
            CDataSvcs.DisConnectToDB()
            Exit Sub
        End If
        Do While myReader.Read()

            ' Root rows go straight into the control's top-level nodes; every other row is placed
            ' under an already loaded parent.
            If myReader("bRoot") Then
                Dim tnNewNode As TreeNoteInterface
                tnNewNode = New TreeNoteInterface()

                tnNewNode.Text = myReader("sName")
                ' The node is added before the fields are set so FullPath, used below for the
                ' device parent name, reflects its place in the tree.
                oTv.Nodes.Add(tnNewNode)

                With tnNewNode
                    Dim test As Boolean
                    ' Reads the ID column and falls back to a column named UID when reading ID
                    ' throws.
                    Try
                        .ID = myReader("ID")
                        test = True
                    Catch ex As Exception
                        test = False
                    End Try

                    If Not test Then

                        .ID = myReader("UID")

                    End If
                    ' The Tag holds the row ID as text; SaveNodeToDb uses it both to choose update
                    ' over insert and as iParentID for the children.
                    .Tag = CStr(.ID)
                    .ImageIndex = myReader("iImageIndex")
                    .SelectedImageIndex = myReader("iSelectedImageIndex")
                    .ImageCordX = myReader("ImageCordX")
                    .ImageCordY = myReader("ImageCordY")
                    If Not IsDBNull(myReader("ImagePath")) Then
                        .ImagePath = myReader("ImagePath")
                    Else
                        ' Missing image and icon paths are replaced by fixed texts, not left
                        ' empty.
                        .ImagePath = "INTET BILLEDE"
                    End If
                    If Not IsDBNull(myReader("IconPath")) Then
                        .IconPath = myReader("IconPath")
                    Else
                        .IconPath = "INTET ICON"
                    End If
                    If Not IsDBNull(myReader("Device_ID")) Then
                        .Device_ID = myReader("Device_ID")
                    Else
                        .Device_ID = 0
                    End If
                    .ShortName = myReader("sname")
                    If Not IsDBNull(myReader("ItemType")) Then
                        ' An item type of MP104, in any letter case, is loaded as ST609; every
                        ' other type is kept as stored.
                        If CStr(myReader("ItemType")).ToUpper = "MP104" Then
                            .ItemType = "ST609"
                        Else
                            .ItemType = myReader("ItemType")
                        End If

                    Else
                        .ItemType = ""
                    End If
                    If Not IsDBNull(myReader("Comment")) Then
                        .Comment = myReader("Comment")
                    Else
                        .Comment = ""
                    End If
                    Try
                        If Not IsDBNull(myReader("Active")) Then
                            .Active = myReader("Active")
                        Else
                            .Active = False
                        End If
                    Catch ex As Exception
                        .Active = False
                    End Try
                    If Not IsDBNull(myReader("CreateDate")) Then
                        .CreateDate = myReader("CreateDate")
                    Else
                        ' Missing dates default to today's date.
                        .CreateDate = Today
                    End If
                    If Not IsDBNull(myReader("UpdateTimeStamp")) Then
                        .UpdateTimeStamp = myReader("UpdateTimeStamp")
                    Else
                        .UpdateTimeStamp = Today
                    End If

                    ' Only rows with a nonzero Device_ID are registered as devices.
                    If .Device_ID <> 0 Then
                        ' load dictionary of all devices as we want to populate names in devices in alarms

                        Dim splitPath As String() = .FullPath.Split("\")

                        Dim parentName As String
                        ' FullPath is split on backslashes and the second-to-last part is taken as
                        ' the parent name. Example: Plant\Hall\Pump gives Hall; Plant\Pump has
                        ' only two parts and gives an empty parent name.
                        If splitPath.GetLength(0) > 2 Then
                            parentName = splitPath(splitPath.GetLength(0) - 2)
                        Else
                            parentName = ""
                        End If

                        Dim deviceEntry = New StructureDevice(.Device_ID, .ShortName, parentName)
                        ' Device_ID is the key, so a second row with the same Device_ID makes Add
                        ' throw.
                        devices.Add(deviceEntry.deviceId, deviceEntry)
                    End If

                End With
                Try
                    ' A duplicate row ID is reported and the node stays in the tree, but it is not
                    ' registered as a parent for later rows.
                    nodesById.Add(tnNewNode.ID, tnNewNode)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, g_myAppConsts.MsgCaption)
                End Try


            Else
                Try
                    Dim tnParent As TreeNoteInterface
                    Dim lParentID As Long
                    Dim tnNewNode As TreeNoteInterface

                    ' Item throws when the parent ID has not been loaded yet; the catch below then
                    ' reports it and the row is skipped.
                    lParentID = myReader("iParentID")
                    tnParent = nodesById.Item(lParentID)
                    tnNewNode = New TreeNoteInterface()
                    tnNewNode.Text = myReader("sName")
                    ' As for roots, the node is attached before FullPath is read.
                    tnParent.Nodes.Add(tnNewNode)
                    With tnNewNode
                        Dim test As Boolean
                        Try
                            .ID = myReader("ID")
                            test = True

                        Catch ex As Exception
                            test = False
                        End Try
                        If Not test Then

                            .ID = myReader("uID")

                        End If
                        .Tag = CStr(.ID)
                        .ImageIndex = CInt(myReader("iImageIndex"))
                        .SelectedImageIndex = CInt(myReader("iSelectedImageIndex"))
                        .ImageCordX = CInt(myReader("ImageCordX"))
                        .ImageCordY = CInt(myReader("ImageCordY"))
                        If Not IsDBNull(myReader("ImagePath")) Then
                            .ImagePath = myReader("ImagePath")
                        Else
                            .ImagePath = "INTET BILLEDE"
                        End If
                        If Not IsDBNull(myReader("IconPath")) Then
                            .IconPath = myReader("IconPath")
                        Else
                            .IconPath = "INTET ICON"
                        End If
                        If Not IsDBNull(myReader("Device_ID")) Then
                            .Device_ID = CLng(myReader("Device_ID"))
                        Else
                            .Device_ID = 0
                        End If
                        .ShortName = myReader("sname")
                        If Not IsDBNull(myReader("ItemType")) Then
                            If CStr(myReader("ItemType")).ToUpper = "MP104" Then
                                .ItemType = "ST609"
                            Else
                                .ItemType = myReader("ItemType")
                            End If

                        Else
                            .ItemType = ""
                        End If
                        If Not IsDBNull(myReader("Comment")) Then
                            .Comment = myReader("Comment")
                        Else
                            .Comment = ""
                        End If
                        Try
                            If Not IsDBNull(myReader("Active")) Then
                                .Active = CBool(myReader("Active"))
                            Else
                                .Active = False
                            End If
                        Catch ex As Exception
                            .Active = False
                        End Try
                        If Not IsDBNull(myReader("CreateDate")) Then
                            .CreateDate = CDate(myReader("CreateDate"))
                        Else
                            .CreateDate = Today
                        End If
                        If Not IsDBNull(myReader("UpdateTimeStamp")) Then
                            .UpdateTimeStamp = CDate(myReader("UpdateTimeStamp"))
                        Else
                            .UpdateTimeStamp = Today
                        End If


                        If .Device_ID <> 0 Then
                            ' load dictionary of all devices as we want to populate names in devices in alarms

                            Dim splitPath As String() = .FullPath.Split("\")

                            Dim parentName As String
                            If splitPath.GetLength(0) > 2 Then
                                parentName = splitPath(splitPath.GetLength(0) - 2)
                            Else
                                parentName = ""
                            End If

                            Dim deviceEntry = New StructureDevice(.Device_ID, .ShortName, parentName)
                            ' A duplicate Device_ID throws here and the catch below reports it;
                            ' the node remains in the tree but is not added to nodesById, so its
                            ' children cannot attach.
                            devices.Add(deviceEntry.deviceId, deviceEntry)
                        End If

                    End With
                    nodesById.Add(tnNewNode.ID, tnNewNode)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try


            End If


        Loop
        ' The reader is closed before CDataSvcs releases its connection.
        myReader.Close()

        CDataSvcs.DisConnectToDB()
    End Sub


    ''' <summary>
    ''' Persists pending changes: first deletes the rows of every queued node, then saves tnRootNode
    ''' and everything below it with fresh iSort numbers.
    ''' </summary>
    Public Sub SaveNodeCollection(tnRootNode As TreeNoteInterface)

        Dim iTmpID As Integer

        Dim i As Integer
        Dim iDelItems As Integer
        Dim oTmpNode As TreeNoteInterface

        'Start with node deletion...
        iDelItems = m_collDeletedNodes.Count
        ' A Visual Basic Collection is indexed from 1.
        For i = 1 To iDelItems

            oTmpNode = m_collDeletedNodes(i)

            ' An empty Tag means the node was never saved, so there is no row to delete.
            If Trim(oTmpNode.Tag) = "" Then
                'This node has never been saved to the database in the first place
                'so nothing else to do here but continue...
            Else

                'If this node was loaded from a database table,
                'it will have an ID stored in the Tag property.

                'Convert value from String Datatype to Long Datatype
                'and create a SQL statement which deletes the values
                'in the database table, corresponding to the selected
                'node...

                iTmpID = oTmpNode.Tag

                ' The Tag text has been converted to an Integer row ID for the delete.
                CDataSvcs.DeleteRecord(iTmpID)

            End If

        Next

        ' The queue is only emptied when a root is given; with Nothing, the deletions run again on
        ' the next call.
        If Not tnRootNode Is Nothing Then
            m_collDeletedNodes = Nothing
            m_collDeletedNodes = New Collection

            'The big job begins here...
            Call SaveNodeToDb(tnRootNode, 1)

            ' The root is saved with iSort 1 and the recursion numbers all descendants after it.
            Call SaveNodeCollectionRecursive(tnRootNode, 1)
        End If

    End Sub

    ''' <summary>
    ''' Saves all descendants depth-first, each parent before its children, so every child finds its
    ''' parent's row ID in the parent's Tag. Because iSort is ByRef, one counter runs through the
    ''' whole walk: root R=1, its child A=2, A's child A1=3, R's next child B=4.
    ''' </summary>
    Private Sub SaveNodeCollectionRecursive(tnParent As TreeNoteInterface, ByRef iSort As Integer)
        Dim tnNode As TreeNoteInterface

        If tnParent.GetNodeCount(False) > 0 Then
            tnNode = tnParent.Nodes(0)
        Else
            tnNode = Nothing
        End If
        Do While Not tnNode Is Nothing
            ' Incremented before each save, so every node gets the next number after the previous
            ' one in the walk.
            iSort = iSort + 1
            SaveNodeToDb(tnNode, iSort)
            'Now check for child nodes
            If tnNode.GetNodeCount(False) > 0 Then
                Call SaveNodeCollectionRecursive(tnNode, iSort)
            End If
            tnNode = tnNode.NextNode
        Loop

    End Sub

    ''' <summary>
    ''' Inserts the node as a new row when its Tag is empty and stores the new ID in the Tag;
    ''' otherwise updates the row whose ID is in the Tag. The default iSort of 9999 leaves the
    ''' stored iSort unchanged on update.
    ''' </summary>
    Public Sub SaveNodeToDb(ByRef tn As TreeNoteInterface, Optional iSort As Integer = 9999)
        Dim oCmd As SqlCommand
        Dim lParentID As Integer
        Dim lID As Integer
        Dim bRoot As Boolean

        ' Without an open connection the node is not saved and the user is told.
        If Not ConnectToDB_CTreeView() Then
            MessageBox.Show("Ingen forbindelse til Master", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        oCmd = mConnection.CreateCommand()

        ' The parent's Tag must already hold its row ID, which holds when parents are saved before
        ' children; a root gets iParentID -1.
        If Not tn.Parent Is Nothing Then
            lParentID = tn.Parent.Tag
            bRoot = False
        Else
            lParentID = -1       'Does not exist
            bRoot = True
        End If
        ' Nothing values become empty strings before they are passed as parameters.
        Dim tmpName As String = If(tn.ShortName, "")
        Dim tmpFullPath As String = If(tn.FullPath, "")
        Dim tmpImagePath As String = If(tn.ImagePath, "")
        Dim tmpIconPath As String = If(tn.IconPath, "")
        Dim tmpComment As String = If(tn.Comment, "")
        Dim tmpItemType As String = If(tn.ItemTypeSQL, "")

        oCmd.Parameters.AddWithValue("@bRoot", bRoot)
        oCmd.Parameters.AddWithValue("@iImageIndex", tn.ImageIndex)
        oCmd.Parameters.AddWithValue("@iParentID", lParentID)
        oCmd.Parameters.AddWithValue("@iSelectedImageIndex", tn.SelectedImageIndex)
        oCmd.Parameters.AddWithValue("@ImageCordY", tn.ImageCordY)
        oCmd.Parameters.AddWithValue("@ImageCordX", tn.ImageCordX)
        oCmd.Parameters.AddWithValue("@ImagePath", tmpImagePath)
        oCmd.Parameters.AddWithValue("@IconPath", tmpIconPath)
        oCmd.Parameters.AddWithValue("@sName", tmpName)
        oCmd.Parameters.AddWithValue("@Device_ID", tn.Device_ID)
        oCmd.Parameters.AddWithValue("@ItemType", tmpItemType)
        oCmd.Parameters.AddWithValue("@Comment", tmpComment)
        oCmd.Parameters.AddWithValue("@Active", tn.Active)
        oCmd.Parameters.AddWithValue("@sFullName", tmpFullPath)

        ' An empty or blank Tag marks a node that has no row yet.
        If Trim(tn.Tag) = "" Then

            oCmd.CommandText = "INSERT INTO [TreeViewItems] (bRoot, dLastModified, iImageIndex, iParentID, iSelectedImageIndex, iSort, ImageCordY, ImageCordX, ImagePath, IconPath, sName, Device_ID, ItemType, Comment, Active, sFullName) VALUES (@bRoot, @dLastModified, @iImageIndex, @iParentID, @iSelectedImageIndex, @iSort, @ImageCordY, @ImageCordX, @ImagePath, @IconPath, @sName, @Device_ID, @ItemType, @Comment, @Active, @sFullName)"
            oCmd.Parameters.AddWithValue("@dLastModified", Now)
            oCmd.Parameters.AddWithValue("@iSort", iSort)
            ' SCOPE_IDENTITY returns the identity created by this INSERT in the same batch, read
            ' back through ExecuteScalar.
            oCmd.CommandText &= "; SELECT CAST(SCOPE_IDENTITY() AS int)"

            Try
                lID = CInt(oCmd.ExecuteScalar())
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, g_myAppConsts.MsgCaption)
                ' When the insert fails the Tag stays empty, so the node is treated as new again
                ' on the next save.
                Exit Sub
            End Try

            ' The new row's ID is the identity generated by this insert. It goes into Tag, so the
            ' children saved after this node use it as their iParentID.
            tn.Tag = CStr(lID)
        Else

            ' With the default 9999 the iSort column is left out of the UPDATE, keeping the row's
            ' current position.
            If iSort = 9999 Then
                oCmd.CommandText = "UPDATE [TreeViewItems] SET sName=@sName, bRoot=@bRoot, iImageIndex=@iImageIndex, iParentID=@iParentID, iSelectedImageIndex=@iSelectedImageIndex, ImageCordY = @ImageCordY, ImageCordX = @ImageCordX, ImagePath = @ImagePath, IconPath = @IconPath, Device_ID = @Device_ID, ItemType = @ItemType, Comment = @Comment, Active = @Active, sFullName = @sFullName, UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) WHERE ID = @ID"
            Else
                oCmd.CommandText = "UPDATE [TreeViewItems] SET sName=@sName, bRoot=@bRoot, iImageIndex=@iImageIndex, iParentID=@iParentID, iSelectedImageIndex=@iSelectedImageIndex, iSort=@iSort, ImageCordY = @ImageCordY, ImageCordX = @ImageCordX, ImagePath = @ImagePath, IconPath = @IconPath, Device_ID = @Device_ID, ItemType = @ItemType, Comment = @Comment, Active = @Active, sFullName = @sFullName, UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) WHERE ID = @ID"
                oCmd.Parameters.AddWithValue("@iSort", iSort)
            End If
            ' The Tag text is converted to the row ID that selects the row to update.
            oCmd.Parameters.AddWithValue("@ID", CInt(tn.Tag))

            Try
                oCmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, g_myAppConsts.MsgCaption)
            End Try

            ' The connection is closed after an update; the insert path returns with it still
            ' open, and ConnectToDB_CTreeView reuses it.
            Call DisConnectToDB()
        End If

    End Sub

    ''' <summary>
    ''' Returns the full path of the node selected in usrTreeView.g_oTv, or an empty string when
    ''' nothing is selected.
    ''' </summary>
    Public Function getSelectedDeviceName() As String

        Dim selectedNode As New TreeNode
        selectedNode = usrTreeView.g_oTv.SelectedNode

        If Not selectedNode Is Nothing Then

            Return selectedNode.FullPath
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Returns the nonzero Device_IDs of the selected node's row and of every row whose stored full
    ''' name lies under that node's path, sorted by Device_ID; the list is empty when nothing is
    ''' selected or on failure.
    ''' </summary>
    Public Function getSelectedDevices() As List(Of Long)

        ' This local list hides the devices field inside this function.
        Dim devices As New List(Of Long)

        Dim selectedNode As New TreeNode
        selectedNode = usrTreeView.g_oTv.SelectedNode

        If Not selectedNode Is Nothing Then
            ' Single quotes are doubled so the path can sit inside a SQL string literal.
            Dim sqlPath As String = Replace(selectedNode.FullPath, "'", "''")
            ' LIKE wildcards are wrapped in brackets so they match literally. Example: the path
            ' A_1 becomes the pattern A[_]1 and then A[_]1\% in the query.
            Dim likePath As String = Replace(Replace(Replace(sqlPath, "[", "[[]"), "%", "[%]"), "_", "[_]")
            ' The exact match finds the node's own row; the backslash-percent suffix finds rows
            ' anywhere below it.
            Dim cmdText As String = ("SELECT Device_ID FROM TreeViewItems WHERE (sFullName = N'" + sqlPath + "' OR sFullName LIKE N'" + likePath + "\%') AND Device_ID <> 0 AND NOT Device_ID IS NULL ORDER BY Device_ID")

            If Not CDataSvcs.ConnectToDB_CDataServices() Then
                MessageBox.Show("Ingen forbindelse til Master", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else

                Dim myReader As SqlDataReader = CDataSvcs.GetReader(cmdText.ToString())

                ' Any error while reading is swallowed, and the IDs read up to that point are
                ' returned.
                Try

                    While myReader.Read()
                        ' GetInt64 reads the column as a 64-bit integer with no conversion.
                        Dim myDevice As Long = myReader.GetInt64(0)
                        devices.Add(myDevice)
                    End While
                    myReader.Close()
                Catch ex As Exception
                End Try

                CDataSvcs.DisConnectToDB()
            End If

        End If


        Return devices

    End Function

End Class
