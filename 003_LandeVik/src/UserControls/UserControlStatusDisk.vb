' Shows disk status for a chosen set of devices, with one list row per device keyed by its ID. The
' update button or the "Hent igen" menu first writes a waiting row for each device, then sends the
' disk command through packetSender, passing Me as the handler for the result. Replies and
' timeouts arrive through ExecuteCall and TimeOutCall, which switch to the UI thread before they
' add or overwrite the device's row. ChangeMaster clears and reloads the view when the master or
' its change stamp differs. Column widths are saved when the control is hidden, but only after it
' has been shown once.
Imports LandeVik.Communication
Imports LandeVik.PostProcessing

Namespace UserControls
Public Class UserControlStatusDisk
    Inherits System.Windows.Forms.UserControl
    Implements IPostProcessing
    Implements PrintAndSave
    Implements MainUserinterface

    ''' <summary>
    ''' Matches ExecuteUpdate so that ExecuteCall can pass it to Control.Invoke, which runs it on
    ''' the UI thread.
    ''' </summary>
    Delegate Sub ExecuteUpdateCallback(ByVal orgPacket As ClientPacket, ByVal resPacket As DataPacket)
    ''' <summary>
    ''' Matches TimeOutUpdate for the same UI-thread marshalling in TimeOutCall.
    ''' </summary>
    Delegate Sub TimeOutCallback(ByVal pOriginalPacket As ClientPacket, ByVal sender As PacketSender)

    ''' <summary>
    ''' Holds the context menu and, in ListViewShow, the list wrapper that every row update goes
    ''' through; ListViewShow is assigned in InitStatusCoinsListView.
    ''' </summary>
    Private listContext As ListViewContextMenu
    Private mNewSelection As Boolean
    ''' <summary>
    ''' Key for saved column widths; UserControlName also returns it.
    ''' </summary>
    Private mUserControlName As String = "USERCONTROLSTATUSDISK"
    ''' <summary>
    ''' Stays False until the control has been visible, so hiding it before the first show saves no
    ''' widths.
    ''' </summary>
    Private mSaveColumnWidth As Boolean = False


    Public Sub New(ByVal mi As MainFormInterface)
        MyBase.New()

        mainInt = mi
        InitializeComponent()

        ' The menu title comes from the group box Tag. The refetch item sits between separators,
        ' and row deletion is appended after them.
        listContext = New ListViewContextMenu(ListViewStatusDisk, GroupBoxStatusCoins.Tag.ToString, Me)
        listContext.InsertMenu("-", Nothing, False)
        listContext.InsertMenu("Hent igen", AddressOf MenuItemHentIgen_Click, True)
        listContext.AddMenu("-", Nothing, False)

        listContext.AddMenu("Slet rækker", AddressOf MenuItemDeleteRows_Click, True)

    End Sub


    ''' <summary>
    ''' Set in the constructor before InitializeComponent and used for navigation and status resets.
    ''' </summary>
    Dim mainInt As MainFormInterface
    ''' <summary>
    ''' Assigned from outside; it must be set before an update or refetch sends a command.
    ''' </summary>
    Public Property packetSender As PacketSender

    ''' <summary>
    ''' Gemmer kolonnebredder for details listen, når vi går væk fra siden
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)

        If Me.Visible = True Then
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth = True Then
                [global].SaveColumnWidth(mUserControlName, ListViewStatusDisk)
            End If
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

    Private Sub PictureClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    ''' <summary>
    ''' Reloads the device checklist and shows how many devices it now holds; ChangeMaster calls it
    ''' after clearing the list.
    ''' </summary>
    Private Sub Init()

        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(True, Nothing)
        LabelAutomater.Text = LabelAutomater.Tag.ToString & " " & UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count
        LabelCount.Text = "0"
    End Sub

    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click

        Dim deviceIDs As New List(Of Long)
        Dim id As New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)
        id = UserControlCheckedListBoxAutomater1.GetSelectedAutomater()
        Dim i As UserControlCheckedListBoxAutomater.SelectedDeviceID

        ListViewStatusDisk.Items.Clear()

        LabelCount.Text = "0"
        ' Items were cleared just above, so this is always true and the columns are rebuilt on
        ' every update.
        If ListViewStatusDisk.Items.Count = 0 Then
            InitStatusCoinsListView()
        End If
        For Each i In id
            UpdateStatusCoins(i.Device_ID, i.DeviceName, "Venter på data")
            deviceIDs.Add(i.Device_ID)
        Next
        ListViewStatusDisk.Refresh()

        ' Passing Me routes replies to ExecuteCall and TimeOutCall; the status bar is reset only
        ' when the send reports True.
        If packetSender.SendCommandDisk(deviceIDs, Me) Then mainInt.ResetStatus()


    End Sub

    ''' <summary>
    ''' May be called off the UI thread. Invoke blocks until ExecuteUpdate has finished. The sender
    ''' argument is not forwarded.
    ''' </summary>
    Sub ExecuteCall(orgPacket As ClientPacket, resPacket As DataPacket, sender As PacketSender) Implements IPostProcessing.ExecuteCall
        If Me.InvokeRequired Then
            Dim d As New ExecuteUpdateCallback(AddressOf ExecuteUpdate)
            Me.Invoke(d, orgPacket, resPacket)
        Else
            ExecuteUpdate(orgPacket, resPacket)
        End If
    End Sub

    ''' <summary>
    ''' The device is the original packet's target (toID). ACK carries the disk text, and NACK or
    ''' unreachable give a short message. Any other command leaves the text empty, which becomes an
    ''' empty third column.
    ''' </summary>
    Sub ExecuteUpdate(orgPacket As ClientPacket, resPacket As DataPacket)
        Dim pDevice_ID As Long = orgPacket.toID
        Dim pDeviceName As String = UserControlCheckedListBoxAutomater1.GetAutomatNameByID(pDevice_ID)
        Dim pTextAck As String = ""
        Select Case resPacket.command
            Case (Commands.MP104_ACK)
                Dim msg As String = resPacket.DataInString
                pTextAck = msg
            Case (Commands.MP104_NACK)
                pTextAck = " klient svarede ikke"

            Case (Commands.MP104_CANT_REACH_CLIENT)
                ' fromID 0 gives the client wording and any other value the automat wording.
                If orgPacket.fromID = 0 Then
                    pTextAck = " klient svarede ikke"
                Else
                    pTextAck = " automat svarede ikke"
                End If

        End Select
        UpdateStatusDiskListView(pDevice_ID, pDeviceName, pTextAck)
        ' Shows the total number of rows, so waiting and timeout rows count as well.
        LabelCount.Text = ListViewStatusDisk.Items.Count.ToString
    End Sub

    ''' <summary>
    ''' Text with one line, such as an error message, goes whole into the third column. With more
    ''' lines, the first line ending in "/" is used, or else the second line. It is split on spaces
    ''' with empty parts dropped. Tokens 1 to 4 fill size, used, free and share, and each is taken
    ''' only if one more token follows it. For example "a 10 4 6 40% /" has 6 tokens and fills all
    ''' four, while "a 10 4 /" has 4 tokens and fills only size and used.
    ''' </summary>
    Private Sub UpdateStatusDiskListView(pDevice_ID As Long, pDeviceName As String, pData As String)

        Dim rowData As ArrayList
        Dim rows As String() = pData.Split(CChar(vbLf))

        rowData = New ArrayList
        rowData.Add(pDevice_ID)
        rowData.Add(pDeviceName)

        If rows.Length < 2 Then
            rowData.Add(rows(0))
        Else
            Dim diskInfo As String() = Nothing
            For Each r As String In rows
                If r.EndsWith("/") Then
                    diskInfo = r.Split(" ".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                    Exit For
                End If
            Next
            ' Used only when no line ends in "/". If that line has fewer than three tokens,
            ' nothing is added after the name.
            If diskInfo Is Nothing Then diskInfo = rows(1).Split(" ".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            If diskInfo.Length > 2 Then rowData.Add(diskInfo(1)) 'Size
            If diskInfo.Length > 3 Then rowData.Add(diskInfo(2)) 'Used
            If diskInfo.Length > 4 Then rowData.Add(diskInfo(3)) 'Free
            If diskInfo.Length > 5 Then rowData.Add(diskInfo(4)) 'Capacity
        End If
        Try
            ' Looks up the ID text in column 0; a negative result means no row yet. Adding or
            ' overwriting keeps one row per device.
            Dim row As Integer = listContext.ListViewShow.FindInListViewColumn(pDevice_ID.ToString, 0)
            If row < 0 Then
                listContext.ListViewShow.AddRowToListView(rowData, True, KnownColor.Window)
            Else
                listContext.ListViewShow.UpdateRowInListView(row, rowData, True, KnownColor.Window)
            End If
            listContext.ListViewShow.Refresh()
        Catch ex As Exception
            ' Failures are only written to the console, so one bad reply does not stop the others.
            Console.WriteLine(ex.Message & " Fejl UpdateStatusCoinsListView " & pDevice_ID.ToString)
        End Try

    End Sub
    Sub TimeOutCall(pOriginalPacket As ClientPacket, ByVal sender As PacketSender) Implements IPostProcessing.TimeOutCall
        If Me.InvokeRequired Then
            Dim d As New TimeOutCallback(AddressOf TimeOutUpdate)
            Me.Invoke(d, pOriginalPacket, sender)
        Else
            TimeOutUpdate(pOriginalPacket, sender)
        End If
    End Sub

    ''' <summary>
    ''' With a null packet nothing happens. Target ID 0 is labelled "Master", and any other ID is
    ''' named through the sender. The row then shows "Timeout" in the third column.
    ''' </summary>
    Sub TimeOutUpdate(pOriginalPacket As ClientPacket, ByVal sender As PacketSender)
        Dim s As String = "-"
        If pOriginalPacket IsNot Nothing Then
            If pOriginalPacket.toID = 0 Then
                s = "Master"
            Else
                s = sender.GetAutomatNameByID(pOriginalPacket.toID)
            End If
            Dim pDevice_ID As Long = pOriginalPacket.toID

            Dim rowData As New ArrayList
            rowData.Add(pDevice_ID)
            rowData.Add(s)
            rowData.Add("Timeout")
            Try
                Dim row As Integer = listContext.ListViewShow.FindInListViewColumn(pDevice_ID.ToString, 0)
                If row < 0 Then
                    listContext.ListViewShow.AddRowToListView(rowData, True, KnownColor.Window)
                Else
                    listContext.ListViewShow.UpdateRowInListView(row, rowData, True, KnownColor.Window)
                End If
                listContext.ListViewShow.Refresh()
            Catch ex As Exception
                Console.WriteLine(ex.Message & " Fejl UpdateStatusClientListView " & pDevice_ID.ToString)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Refetches the selected rows. IDs are read from column 0, and text that does not parse gives
    ''' 0. All IDs are collected before any row is updated, so the updates do not run while the
    ''' selection is still being read.
    ''' </summary>
    Private Sub HentIgen()
        Dim ids As New List(Of Long)
        Dim id As Long
        Dim name As String
        Dim i As Integer

        For i = 0 To ListViewStatusDisk.SelectedItems.Count - 1
            id = 0
            Long.TryParse(ListViewStatusDisk.SelectedItems(i).SubItems(0).Text, id)
            ids.Add(id)
        Next
        For i = 0 To ids.Count - 1
            id = ids(i)
            name = UserControlCheckedListBoxAutomater1.GetAutomatNameByID(id)
            UpdateStatusCoins(id, name, "Venter på data")
        Next
        ' Nothing is sent when no row is selected.
        If ids.Count > 0 Then
            If packetSender.SendCommandDisk(ids, Me) Then
                mainInt.ResetStatus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Replaces the list wrapper with six columns, starting with no rows. The ID column has width
    ''' 0, which hides it, but row lookups still use it. The other widths come from the values saved
    ''' under mUserControlName.
    ''' </summary>
    Private Sub InitStatusCoinsListView()
        Dim rowData As New ArrayList
        Dim columns As New ArrayList
        Dim width As Integer

        columns.Add(New MyListView.ColumnStruct("ID", 0, HorizontalAlignment.Left))
        width = [global].GetColumnWidth(mUserControlName, "Automat")
        columns.Add(New MyListView.ColumnStruct("Automat", width, HorizontalAlignment.Left))
        width = [global].GetColumnWidth(mUserControlName, "Størrelse")
        columns.Add(New MyListView.ColumnStruct("Størrelse", width, HorizontalAlignment.Right))
        width = [global].GetColumnWidth(mUserControlName, "Brugt")
        columns.Add(New MyListView.ColumnStruct("Brugt", width, HorizontalAlignment.Right))
        width = [global].GetColumnWidth(mUserControlName, "Fri")
        columns.Add(New MyListView.ColumnStruct("Fri", width, HorizontalAlignment.Right))
        width = [global].GetColumnWidth(mUserControlName, "Brugt andel")
        columns.Add(New MyListView.ColumnStruct("Brugt andel", width, HorizontalAlignment.Right))
        listContext.ListViewShow = New MyListView(ListViewStatusDisk, columns, rowData)
        listContext.ListViewShow.Display(listContext)

    End Sub


    ''' <summary>
    ''' Writes the given text, for example the waiting message, into the third column of the
    ''' device's row, adding the row if it is missing.
    ''' </summary>
    Private Sub UpdateStatusCoins(pDevice_ID As Long, pDeviceName As String, pAmount As String)

        Dim rowData As New ArrayList

        rowData.Add(pDevice_ID)
        rowData.Add(pDeviceName)
        rowData.Add(pAmount)

        Try
            Dim row As Integer = listContext.ListViewShow.FindInListViewColumn(pDevice_ID.ToString, 0)
            If row < 0 Then
                listContext.ListViewShow.AddRowToListView(rowData, False, KnownColor.Window)
            Else
                listContext.ListViewShow.UpdateRowInListView(row, rowData, False, KnownColor.Window)
            End If
            listContext.ListViewShow.Refresh()
        Catch ex As Exception
            Console.WriteLine(ex.Message & " Fejl UpdateStatusCards " & pDevice_ID)
        End Try
    End Sub


    ''' <summary>
    ''' The print header is only today's date in short format.
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim msg As New Text.StringBuilder
        msg.Append(Now().ToShortDateString())
        Return msg.ToString
    End Function


    Public ReadOnly Property UserControlName As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property


    Private Sub MenuItemOpdater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(True, Nothing)
    End Sub

    Private Sub MenuItemHentIgen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemHentIgen.Click
        HentIgen()
    End Sub

    Private Sub UserControlCheckedListBoxAutomater1_Changed() Handles UserControlCheckedListBoxAutomater1.Changed
        mNewSelection = True
    End Sub

    Private Sub MenuItemDeleteRows_Click(sender As Object, e As EventArgs) Handles MenuItemDeleteRows.Click
        ' Removes only the selected rows. A later reply for one of those devices adds its row
        ' again, because the lookup finds no match.
        listContext.ListViewShow.DeleteSelectedListViewItems()
    End Sub

    ''' <summary>
    ''' These two remember the last master and change stamp passed to ChangeMaster. The start value
    ''' -1 means any other stamp on the first call triggers a reset.
    ''' </summary>
    Dim currentMaster As String = ""
    Dim lastChange As Long = -1
    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster

        ' A reset happens if either value differs. Two calls with the same master and stamp 5
        ' reset only once, and the list is kept on the second call.
        If lastChange <> changeAt Or currentMaster <> master Then
            listContext.ClearListView()
            Init()
        End If

        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function

End Class
End Namespace
