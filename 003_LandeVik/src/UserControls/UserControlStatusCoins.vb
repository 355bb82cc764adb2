' Requests an amount from each device ticked in the embedded device checklist and shows one
' list-view row per device ID, with its name and an amount column headed kr. Requests go out
' through packetSender with this control as the IPostProcessing callback, so replies arrive in
' ExecuteCall and timeouts in TimeOutCall, and both are marshalled to the UI thread before a row
' is written. Every row writer looks up the device ID in the hidden first column and rewrites a
' matching row or appends a new one. packetSender must be assigned before a request is sent, and
' ChangeMaster resets the list and the checklist when the master changes.
Imports System.Text
Imports LandeVik.Communication
Imports LandeVik.PostProcessing
Imports Sydalor.Util
Imports LandeVik.UserControls.UserControlCheckedListBoxAutomater

Namespace UserControls
Public Class UserControlStatusCoins
    Implements PrintAndSave, MainUserinterface
    Implements IPostProcessing

    Public Property packetSender As PacketSender

    Private listContext As ListViewContextMenu
    ''' <summary>
    ''' Key used both to load and to save this control's column widths, and returned as
    ''' UserControlName.
    ''' </summary>
    Private mUserControlName As String = "USERCONTROLSTATUSCOINS"
    ''' <summary>
    ''' Set when the control becomes visible and never cleared, so widths are saved only on hides
    ''' that follow at least one show.
    ''' </summary>
    Private mSaveColumnWidth As Boolean = False
    Private mainInt As MainFormInterface
    Private currentMaster As String = ""
    ''' <summary>
    ''' Starts at -1 so the first ChangeMaster call normally counts as a change.
    ''' </summary>
    Private lastChange As Long = -1

    Public Sub New(ByVal mi As MainFormInterface)
        mainInt = mi
        InitializeComponent()
        ' The context menu wraps ListViewStatusCoins and later holds the MyListView that all row
        ' writers use.
        listContext = New ListViewContextMenu(ListViewStatusCoins, GroupBoxStatusCoins.Tag.ToString(), Me)
        listContext.InsertMenu("-", Nothing, False)
        listContext.InsertMenu("Hent igen", AddressOf MenuItemHentIgen_Click, True)
        listContext.AddMenu("-", Nothing, False)
        listContext.AddMenu("Slet rækker", AddressOf MenuItemDeleteRows_Click, True)
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            mSaveColumnWidth = True
        Else
            ' Persists widths the user may have dragged, which InitStatusCoinsListView reads back
            ' when it rebuilds the columns.
            If mSaveColumnWidth Then SaveColumnWidth(mUserControlName, ListViewStatusCoins)
        End If
    End Sub

    Private Sub PictureClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    Private Sub Init()
        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(True, Nothing)
        ' The label shows its Tag text followed by the number of devices loaded into the
        ' checklist.
        LabelAutomater.Text = LabelAutomater.Tag.ToString() & " " & UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count
        LabelCount.Text = "0"
    End Sub

    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click
        Dim AutomaterIDList As List(Of Long) = New List(Of Long)
        Dim indexList As New List(Of SelectedDeviceID)

        indexList = UserControlCheckedListBoxAutomater1.GetSelectedAutomater()
        ' The list is emptied first, so this condition always holds and the columns are rebuilt
        ' from the saved widths on every update.
        ListViewStatusCoins.Items.Clear()
        LabelCount.Text = "0"

        If ListViewStatusCoins.Items.Count = 0 Then
            InitStatusCoinsListView()
        End If

        ' Each selected device gets a placeholder row ("Venter på data") until its reply or
        ' timeout overwrites it.
        For Each s As SelectedDeviceID In indexList
            UpdateStatusCoins(s.Device_ID, s.DeviceName, "Venter på data")
            AutomaterIDList.Add(s.Device_ID)
        Next

        ListViewStatusCoins.Refresh()

        ' Status is reset only when the send reports success; replies come back asynchronously
        ' through ExecuteCall.
        If packetSender.SendCommandHentMontIndhold(AutomaterIDList, Me) Then
            mainInt.ResetStatus()
        End If

    End Sub

    Public Sub ExecuteCall(ByVal orgPacket As ClientPacket, ByVal resPacket As DataPacket, ByVal sender As PacketSender) Implements IPostProcessing.ExecuteCall
        'Invoke because we can't reach the UI from this thread
        If Me.InvokeRequired Then
            Dim d As New ExecuteUpdateCallback(AddressOf ExecuteUpdate)
            Me.Invoke(d, New Object() {orgPacket, resPacket})
        Else
            ExecuteUpdate(orgPacket, resPacket)
        End If
    End Sub

    Public Delegate Sub ExecuteUpdateCallback(ByVal orgPacket As ClientPacket, ByVal resPacket As DataPacket)

    Public Sub ExecuteUpdate(ByVal orgPacket As ClientPacket, ByVal resPacket As DataPacket)
        Dim Device_ID As Long
        Dim strAmount As String

        ' The reply is matched to a row by the ID the request was sent to, not by anything in the
        ' reply.
        Device_ID = orgPacket.toID
        Dim DeviceName As String = UserControlCheckedListBoxAutomater1.GetAutomatNameByID(Device_ID)
        strAmount = ""
        Select Case resPacket.command
            Case Communication.Commands.MP104_ACK
                ' Splitting on this string's characters breaks the text at every CR or LF; the
                ' repeated LF adds nothing, and RemoveEmptyEntries drops the blanks left between
                ' CR and LF.
                Dim sList As String = "" & Chr(13) & Chr(10) & Chr(10) & ""
                Dim arr() As String = resPacket.DataInString.Split(sList.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                Dim loadKr = ReadKr(arr)
                strAmount = loadKr.ToString()

            ' Any command other than the three handled here leaves strAmount empty, so the row
            ' shows a blank amount.
            Case Communication.Commands.MP104_NACK
                strAmount = " klient svarede ikke"

            Case Communication.Commands.MP104_CANT_REACH_CLIENT

                ' A sender ID of 0 is reported as the client not answering, and any other ID as
                ' the device not answering.
                If orgPacket.fromID = 0 Then
                    strAmount = " klient svarede ikke"
                Else
                    strAmount = " automat svarede ikke"
                End If

        End Select

        UpdateStatusCoinsListView(Device_ID, DeviceName, strAmount)
        ' Counts all rows, including those still waiting for data.
        LabelCount.Text = ListViewStatusCoins.Items.Count.ToString
    End Sub

    ''' <summary>
    ''' Sums the value of every "ticks" line; lines that do not match add 0. Example: lines "ticks
    ''' 50", "Ticks 20" and "status ok" give 70.
    ''' </summary>
    Private Function ReadKr(ByVal pAL() As String) As Integer
        Dim Total As Integer = 0
        For Each rec As String In pAL
            Total += GetTicksKr(rec.ToString())
        Next
        Return Total
    End Function

    Public Function GetTicksKr(ByVal pRecord As String) As Integer
        Dim Amount As Integer
        Dim arr() As String

        Amount = 0
        ' Runs of spaces are collapsed, so "ticks   25" still yields two tokens.
        arr = pRecord.Split(" ".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
        If arr.Length < 2 Then
            Return 0
        Else
            ' Matching is case-insensitive and by prefix, so "TICKS:" or "ticks2" also match.
            If arr(0).ToLower.StartsWith("ticks") = False Then
                Return 0
            Else
                ' TryParse leaves Amount at 0 on text that is not an integer or is out of range,
                ' e.g. "ticks abc" gives 0.
                Int32.TryParse(arr(1), Amount)
                Return Amount
            End If
        End If

    End Function

    Private Sub UpdateStatusCoinsListView(ByVal pDevice_ID As Long, ByVal pDeviceName As String, ByVal pAmount As String)
        Dim arr As ArrayList = New ArrayList()
        arr.Add(pDevice_ID)
        arr.Add(pDeviceName)
        arr.Add(pAmount)

        ' Errors are written to the console and swallowed, so a failed row update leaves the list
        ' as it was.
        Try
            Dim idx As Integer = listContext.ListViewShow.FindInListViewColumn(pDevice_ID.ToString, 0)
            If idx < 0 Then
                ' Differs from UpdateStatusCoins only in passing True instead of False as the
                ' second argument.
                listContext.ListViewShow.AddRowToListView(arr, True, KnownColor.Window)
            Else
                listContext.ListViewShow.UpdateRowInListView(idx, arr, True, KnownColor.Window)
            End If
            listContext.ListViewShow.Refresh()
        Catch ex As Exception
            Console.WriteLine(ex.Message & " Fejl UpdateStatusCoinsListView " & pDevice_ID)
        End Try
    End Sub

    Public Sub TimeOutCall(ByVal pOriginalPacket As ClientPacket, ByVal sender As PacketSender) Implements IPostProcessing.TimeOutCall
        If Me.InvokeRequired Then
            Dim d As New TimeOutCallback(AddressOf TimeOutUpdate)
            Me.Invoke(d, pOriginalPacket, sender)
        Else
            TimeOutUpdate(pOriginalPacket, sender)
        End If
    End Sub

    Public Delegate Sub TimeOutCallback(ByVal pOriginalPacket As ClientPacket, ByVal sender As PacketSender)

    ''' <summary>
    ''' A Nothing packet is ignored. Target ID 0 is shown as "Master"; otherwise the name comes from
    ''' the sender rather than from the checklist.
    ''' </summary>
    Public Sub TimeOutUpdate(ByVal pOriginalPacket As ClientPacket, ByVal sender As PacketSender)
        Dim DeviceName As String = "-"
        If pOriginalPacket Is Nothing = False Then
            If pOriginalPacket.toID = 0 Then
                DeviceName = "Master"
            Else
                DeviceName = sender.GetAutomatNameByID(pOriginalPacket.toID)
            End If

            Dim Device_ID As Long = pOriginalPacket.toID

            Dim arr As ArrayList = New ArrayList()
            arr.Add(Device_ID)
            arr.Add(DeviceName)
            arr.Add("Timeout")

            Try
                Dim idx As Integer = listContext.ListViewShow.FindInListViewColumn(Device_ID.ToString, 0)
                If idx < 0 Then
                    listContext.ListViewShow.AddRowToListView(arr, True, KnownColor.Window)
                Else
                    listContext.ListViewShow.UpdateRowInListView(idx, arr, True, KnownColor.Window)
                End If
                listContext.ListViewShow.Refresh()
            Catch ex As Exception
                Console.WriteLine(ex.Message & " Fejl UpdateStatusClientListView " & Device_ID.ToString())
            End Try
        End If
    End Sub

    Private Sub HentIgen()
        Dim Device_ID As Long
        Dim name As String
        Dim selectedRows As New List(Of Long)

        ' IDs are collected first so the loop over SelectedItems is finished before any row is
        ' rewritten; a first column that does not parse gives ID 0.
        For i As Integer = 0 To ListViewStatusCoins.SelectedItems.Count - 1
            Device_ID = 0
            Long.TryParse(ListViewStatusCoins.SelectedItems(i).SubItems(0).Text, Device_ID)
            selectedRows.Add(Device_ID)
        Next

        For i As Integer = 0 To selectedRows.Count - 1
            Device_ID = selectedRows(i)
            name = UserControlCheckedListBoxAutomater1.GetAutomatNameByID(Device_ID)
            UpdateStatusCoins(Device_ID, name, "Venter på data")
        Next

        ' Nothing is sent when no rows were selected.
        If selectedRows.Count > 0 Then
            If packetSender.SendCommandHentMontIndhold(selectedRows, Me) Then
                mainInt.ResetStatus()
            End If
        End If
    End Sub

    Private Sub InitStatusCoinsListView()
        Dim arr As ArrayList = New ArrayList()
        Dim arrCols As ArrayList = New ArrayList

        ' Width 0 keeps the ID column hidden while it still serves as the lookup key for every row
        ' update.
        arrCols.Add(New MyListView.ColumnStruct("ID", 0, HorizontalAlignment.Left))

        Dim Wid = GetColumnWidth(mUserControlName, "Automat")
        arrCols.Add(New MyListView.ColumnStruct("Automat", Wid, HorizontalAlignment.Left))
        Wid = GetColumnWidth(mUserControlName, "kr")
        arrCols.Add(New MyListView.ColumnStruct("kr", Wid, HorizontalAlignment.Right))

        ' Replaces the wrapper on every rebuild, which uses the empty row list arr.
        listContext.ListViewShow = New MyListView(ListViewStatusCoins, arrCols, arr)
        listContext.ListViewShow.Display(listContext)

    End Sub

    Private Sub UpdateStatusCoins(ByVal pDevice_ID As Long, ByVal pDeviceName As String, ByVal pAmount As String)

        Dim arr As ArrayList = New ArrayList()
        arr.Add(pDevice_ID)
        arr.Add(pDeviceName)
        arr.Add(pAmount)

        Try
            Dim idx As Integer = listContext.ListViewShow.FindInListViewColumn(pDevice_ID.ToString, 0)
            If idx < 0 Then
                listContext.ListViewShow.AddRowToListView(arr, False, KnownColor.Window)
            Else
                listContext.ListViewShow.UpdateRowInListView(idx, arr, False, KnownColor.Window)
            End If
            listContext.ListViewShow.Refresh()
        Catch ex As Exception
            Console.WriteLine(ex.Message & " Fejl UpdateStatusCards " & pDevice_ID)
        End Try


    End Sub

    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim Str As New StringBuilder
        ' The header holds only today's date in the current culture's short format.
        Str.Append(Now.ToShortDateString)

        Return Str.ToString()
    End Function

    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

    Private Sub MenuItemOpdater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(True, Nothing)
    End Sub

    Private Sub MenuItemHentIgen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HentIgen()
    End Sub

    Private Sub MenuItemDeleteRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        listContext.ListViewShow.DeleteSelectedListViewItems()
    End Sub

    Public Function ChangeMaster(ByVal master As String, ByVal changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        ' Reinitializes when either the master name or the change stamp differs from the previous
        ' call; repeated calls with the same pair keep the current rows.
        If lastChange <> changeAt Or currentMaster <> master Then                        ' Ny Master
            listContext.ClearListView()
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        ' Returns this control so the caller can display it.
        Return Me
    End Function

End Class
End Namespace
