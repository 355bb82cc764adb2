' Shows the status of the selected devices in a list view, asks for it through the PacketSender,
' and fills in the rows as replies or timeouts come back. ChangeMaster clears the view and runs
' Init when the master or change stamp differs. ButtonUpdate_Click and HentIgen first write
' placeholder rows, then pass Me to SendCommandStatus as the callback target. ExecuteCall and
' TimeOutCall move each result onto the UI thread and update the row whose hidden column 0 holds
' the device ID. The colour flags come from the ini file, and the menu can toggle one of them.
Imports LandeVik.Communication
Imports LandeVik.PostProcessing

Namespace UserControls
Public Class UserControlStatusClient
    Inherits UserControl
    Implements IPostProcessing, PrintAndSave, MainUserinterface

    ''' <summary>
    ''' Holds the MyListView wrapper (ListViewShow) that InitStatusClientListView creates; every
    ''' update method writes through it.
    ''' </summary>
    Dim listContext As ListViewContextMenu
    Dim mNewSelection As Boolean
    Dim mUserControlName As String = "USERCONTROLSTATUSCLIENT"
    ''' <summary>
    ''' Stays False until the control is first shown, so hiding it before then does not store column
    ''' widths.
    ''' </summary>
    Dim mSaveColumnWidth As Boolean = False
    Dim mColorMenu As MenuItem = Nothing
    Dim mColorMenuSep As MenuItem = Nothing
    Dim mainInt As MainFormInterface


    Public Sub New(mi As MainFormInterface)
        mainInt = mi
        InitializeComponent()
        ' Must follow InitializeComponent, because the list view and the group box tag are created
        ' there. The separator and the colour item are kept in fields so that Init can show and
        ' enable them later.
        listContext = New ListViewContextMenu(ListViewStatusClient, GroupBoxStatusClient.Tag.ToString(), Me)
        mColorMenuSep = listContext.InsertMenu("-", Nothing, False)
        mColorMenu = listContext.InsertMenu("Vis farve", New EventHandler(AddressOf MenuItemVisFarve_Click), True)
        listContext.InsertMenu("-", Nothing, False)
        listContext.InsertMenu("Hent igen", New EventHandler(AddressOf MenuItemHentIgen_Click), True)
    End Sub

    ''' <summary>
    ''' Matches ExecuteUpdate's signature so ExecuteCall can marshal the call with Invoke.
    ''' </summary>
    Public Delegate Sub ExecuteUpdateCallback(ByVal orgPacket As ClientPacket, ByVal resPacket As DataPacket)

    Private _packetSender As PacketSender
    Public Property packetSender() As PacketSender
        Get
            Return Me._packetSender
        End Get
        Set(value As PacketSender)
            Me._packetSender = value
        End Set
    End Property


    ''' <summary>
    ''' Once the control has been shown, the flag is never cleared, so every later hide saves the
    ''' current column widths under mUserControlName.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible = True Then
            mSaveColumnWidth = True
        Else
            If (mSaveColumnWidth) Then
                SaveColumnWidth(mUserControlName, ListViewStatusClient)
            End If
        End If
    End Sub

    Private Sub PictureClose_Click(sender As Object, e As EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub


    Dim useStatusColor As Boolean = False
    Dim showColor As Boolean = False
    ''' <summary>
    ''' Reloads the device check list and resets the counters. The two colour flags are only ever
    ''' raised here. showColor can be lowered again by the menu toggle, but useStatusColor keeps its
    ''' value for the control's lifetime.
    ''' </summary>
    Private Sub Init()
        mColorMenu.Visible = True
        mColorMenuSep.Visible = True
        mColorMenu.Enabled = True

        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(True, Nothing)
        LabelAutomater.Text = LabelAutomater.Tag.ToString() & " " & UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count
        LabelCount.Text = "0"
        If (glbNewIniFile.GetValueBySectionAndKey("GENEREL", "STATUS_COLOR").ToUpper() = "TRUE") Then
            useStatusColor = True
        End If
        If (glbNewIniFile.GetValueBySectionAndKey("GENEREL", "SHOW_STATUS_COLOR").ToUpper() = "TRUE") Then
            showColor = True
        End If
        mColorMenu.Checked = showColor
    End Sub


    ''' <summary>
    ''' The list is cleared just before the Count check, so the columns are rebuilt on every click
    ''' and pick up the saved widths.
    ''' </summary>
    Private Sub ButtonUpdate_Click(sender As Object, e As EventArgs) Handles ButtonUpdate.Click
        Dim pSelectedAutomater As New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)
        Dim devices As New List(Of Int64)

        pSelectedAutomater = UserControlCheckedListBoxAutomater1.GetSelectedAutomater()
        ListViewStatusClient.Items.Clear()
        LabelCount.Text = "0"

        If ListViewStatusClient.Items.Count = 0 Then
            InitStatusClientListView()
        End If
        ' Seven entries, one per status column. Because the first entry is neither TRUE nor FALSE,
        ' the update method copies them as they are. Passing False for colouring keeps these
        ' placeholder rows uncoloured.
        Dim strStatus As String() = {"Venter", " på ", "data", "", "", "", ""}
        For Each pSelectAutomat As UserControlCheckedListBoxAutomater.SelectedDeviceID In pSelectedAutomater
            UpdateStatusClientListView(pSelectAutomat.Device_ID, pSelectAutomat.DeviceName, strStatus, False)
            devices.Add(pSelectAutomat.Device_ID)
        Next

        ListViewStatusClient.Refresh()

        ' mainInt.ResetStatus runs only when SendCommandStatus reports True.
        If packetSender.SendCommandStatus(devices, Me) Then
            mainInt.ResetStatus()
        End If

    End Sub

    ''' <summary>
    ''' Re-requests status for the selected rows only. IDs are read back from hidden column 0; a row
    ''' whose text does not parse is sent as ID 0. Nothing is sent when no row is selected.
    ''' </summary>
    Private Sub HentIgen()
        Dim devices As New List(Of Int64)
        Dim automatname As String
        Dim automatID As Int64
        'get selected row's
        For index As Integer = 0 To ListViewStatusClient.SelectedItems.Count - 1
            automatID = 0
            Int64.TryParse(ListViewStatusClient.SelectedItems(index).SubItems(0).Text, automatID)
            devices.Add(automatID)
        Next
        Dim strStatus As String() = {"Venter", " på ", "data", "", "", "", ""}
        For index As Integer = 0 To devices.Count - 1
            automatID = devices(index)
            automatname = UserControlCheckedListBoxAutomater1.GetAutomatNameByID(automatID)
            UpdateStatusClientListView(automatID, automatname, strStatus, False)
        Next
        If devices.Count > 0 Then
            If packetSender.SendCommandStatus(devices, Me) Then
                mainInt.ResetStatus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The ID column has width 0, so it is hidden, yet it is the key column that the update methods
    ''' search. The other eight columns are the device name plus seven status columns, with widths
    ''' taken from the stored settings. The empty data list means the view starts with no rows.
    ''' </summary>
    Private Sub InitStatusClientListView()
        Dim data As New ArrayList()
        Dim columnsList As New ArrayList

        columnsList.Add(New MyListView.ColumnStruct("ID", 0, HorizontalAlignment.Left))
        Dim width As Integer = GetColumnWidth(mUserControlName, "Automat")
        columnsList.Add(New MyListView.ColumnStruct("Automat", width, HorizontalAlignment.Left))
        width = GetColumnWidth(mUserControlName, "230V")
        columnsList.Add(New MyListView.ColumnStruct("230V", width, HorizontalAlignment.Center))
        width = GetColumnWidth(mUserControlName, "Dør")
        columnsList.Add(New MyListView.ColumnStruct("Dør", width, HorizontalAlignment.Center))
        width = GetColumnWidth(mUserControlName, "I drift")
        columnsList.Add(New MyListView.ColumnStruct("I drift", width, HorizontalAlignment.Center))
        width = GetColumnWidth(mUserControlName, "Printer")
        columnsList.Add(New MyListView.ColumnStruct("Printer", width, HorizontalAlignment.Center))
        width = GetColumnWidth(mUserControlName, "Kortlæser")
        columnsList.Add(New MyListView.ColumnStruct("Kortlæser", width, HorizontalAlignment.Center))
        width = GetColumnWidth(mUserControlName, "Møntenhed")
        columnsList.Add(New MyListView.ColumnStruct("Møntenhed", width, HorizontalAlignment.Center))
        width = GetColumnWidth(mUserControlName, "Display")
        columnsList.Add(New MyListView.ColumnStruct("Display", width, HorizontalAlignment.Center))

        listContext.ListViewShow = New MyListView(ListViewStatusClient, columnsList, data)
        listContext.ListViewShow.Display(listContext)

    End Sub

    ''' <summary>
    ''' Builds an HTML-style header: today's date and "&lt;br&gt;", then the selected device names
    ''' separated by commas. For example, with A and B selected it gives "date&lt;br&gt;Automater :
    ''' A, B". With nothing selected it gives only the date line.
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader

        Dim s As New Text.StringBuilder

        s.Append(Now.ToShortDateString & "<br>")
        Dim pSelectedAutomater As New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)
        Dim pPrnText As UserControlCheckedListBoxAutomater.SelectedDeviceID

        pSelectedAutomater = UserControlCheckedListBoxAutomater1.GetSelectedAutomater()

        For index As Integer = 0 To pSelectedAutomater.Count - 1
            If index = 0 Then
                s.Append("Automater : ")
            End If


            If index > 0 Then
                s.Append(", ")
            End If
            pPrnText = pSelectedAutomater(index)
            s.Append(pPrnText.DeviceName)
        Next

        Return s.ToString

    End Function

    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

    Private Sub MenuItemHentIgen_Click(sender As Object, e As EventArgs)
        HentIgen()
    End Sub
    ''' <summary>
    ''' Flips the check mark and writes the new state to the ini file straight away. Existing rows
    ''' are not repainted, so the change only affects later updates.
    ''' </summary>
    Private Sub MenuItemVisFarve_Click(sender As Object, e As EventArgs)

        If Not IsNothing(mColorMenu) Then
            mColorMenu.Checked = Not mColorMenu.Checked
            showColor = mColorMenu.Checked
            If showColor Then
                glbNewIniFile.AddKey("SHOW_STATUS_COLOR", "TRUE", "GENEREL", False, Nothing)
            Else
                glbNewIniFile.AddKey("SHOW_STATUS_COLOR", "FALSE", "GENEREL", False, Nothing)
            End If
            glbNewIniFile.Save()
        End If


    End Sub

    Private Sub UserControlCheckedListBoxAutomater1_Changed() Handles UserControlCheckedListBoxAutomater1.Changed
        mNewSelection = True
    End Sub

    ''' <summary>
    ''' May be called from the sender's thread. Invoke blocks until ExecuteUpdate has run on the UI
    ''' thread.
    ''' </summary>
    Public Sub ExecuteCall(ByVal orgPacket As ClientPacket, resPacket As DataPacket, sender As PacketSender) Implements IPostProcessing.ExecuteCall
        If Me.InvokeRequired Then
            Dim d As New ExecuteUpdateCallback(AddressOf ExecuteUpdate)
            Me.Invoke(d, New Object() {orgPacket, resPacket})
        Else
            ExecuteUpdate(orgPacket, resPacket)
        End If
    End Sub

    ''' <summary>
    ''' The target device is read from the original request's toID. An ACK payload is split on ';'
    ''' and its first seven fields are used. The NACK and unreachable cases use fixed seven-entry
    ''' texts that are copied verbatim. If colouring is on, those fixed texts show red because none
    ''' of them is "OK". Other commands change no row, but the count label is still refreshed.
    ''' </summary>
    Public Sub ExecuteUpdate(ByVal orgPacket As ClientPacket, ByVal resPacket As DataPacket)
        Dim automatID As Int64 = orgPacket.toID
        Dim automatname As String = UserControlCheckedListBoxAutomater1.GetAutomatNameByID(automatID)
        Select Case resPacket.command
            Case Commands.MP104_ACK

                Dim strUpdate As String() = resPacket.DataInString().Split(";"c)
                UpdateStatusClientListView(automatID, automatname, strUpdate, True)
            Case Commands.MP104_NACK
                Dim strUpdate As String() = {"automat OFFLINE", "- -", "- -", "- -", "- -", "- -", "- -"}
                UpdateStatusClientListView(automatID, automatname, strUpdate, True)
            Case Commands.MP104_CANT_REACH_CLIENT

                Dim strUpdate As String() = {"Ingen", "forbindelse", "til", "automat", "- -", "- -", "- -"}
                UpdateStatusClientListView(automatID, automatname, strUpdate, True)
        End Select
        ' This count includes rows still showing the waiting placeholder.
        LabelCount.Text = ListViewStatusClient.Items.Count.ToString

    End Sub

    ''' <summary>
    ''' The comparison ignores case: "true" becomes "OK", "false" becomes "Fejl", and any other text
    ''' is returned unchanged.
    ''' </summary>
    Private Function StatusText(inStr As String) As String
        Select Case inStr.ToUpper
            Case "TRUE"
                Return "OK"
            Case "FALSE"
                Return "Fejl"
            Case Else
                Return inStr
        End Select

    End Function
    Public Sub UpdateStatusClientListView(ByVal pDevice_ID As Int64, ByVal pDevice_Name As String, ByVal pString As String(), Optional ByVal invorkeColor As Boolean = True)
        Dim dataSubItem As New ArrayList
        dataSubItem.Add(pDevice_ID)
        dataSubItem.Add(pDevice_Name)
        Dim data(6) As String
        If pString(0).ToUpper = "TRUE" Or pString(0).ToUpper = "FALSE" Then
            data(0) = StatusText(pString(0))
            data(1) = StatusText(pString(6))
            data(2) = StatusText(pString(5))
            data(3) = StatusText(pString(2))
            data(4) = StatusText(pString(1))
            data(5) = StatusText(pString(3))
            data(6) = StatusText(pString(4))
        Else
            pString.CopyTo(data, 0)
        End If
        dataSubItem.AddRange(data)
        Dim colors() As Drawing.KnownColor
        ' Colours are built only for calls made with colouring enabled while the menu flag is on.
        ' The first entry covers the ID and name columns. Each status cell then gets green if it
        ' reads "OK" and useStatusColor is set, the window colour if it reads "OK" without that
        ' flag, and red for anything else, including "Fejl".
        If invorkeColor And showColor Then


            Dim colorarray As New ArrayList
            colorarray.Add(Drawing.KnownColor.Window) 'Deviceid, name
            For Each c As String In data
                If c.ToUpper = "OK" Then
                    If useStatusColor Then
                        colorarray.Add(Drawing.KnownColor.Green)
                    Else
                        colorarray.Add(Drawing.KnownColor.Window)
                    End If

                Else
                    colorarray.Add(Drawing.KnownColor.Red)
                End If
            Next

            ' The upper bound is Count+1, so with eight collected colours the array has ten
            ' elements and the last two keep the enum default.
            colors = New Drawing.KnownColor(colorarray.Count + 1) {}
            colorarray.CopyTo(colors)

        Else
            colors = Nothing
        End If

        Try

            ' Rows are matched by device ID in column 0. A missing row is appended, and an
            ' existing one is replaced in place. Any exception is written to the console and not
            ' rethrown.
            Dim row As Integer = listContext.ListViewShow.FindInListViewColumn(pDevice_ID.ToString, 0)
            If row < 0 Then
                listContext.ListViewShow.AddRowToListView(dataSubItem, True, colors)
            Else
                listContext.ListViewShow.UpdateRowInListView(row, dataSubItem, True, colors)
            End If
            listContext.ListViewShow.Refresh()

        Catch ex As Exception
            Console.WriteLine(ex.Message + " Fejl UpdateStatusClientListView " & pDevice_ID)
        End Try

    End Sub

    ''' <summary>
    ''' Single-status overload. The colour flag is re-read from the ini file on each call, and only
    ''' the exact strings ONLINE and OFFLINE get green or red.
    ''' </summary>
    Public Sub UpdateStatusClientListView(ByVal pDevice_ID As Int64, ByVal pDevice_Name As String, ByVal pString As String)
        Dim data As New ArrayList
        data.Add(pDevice_ID)
        data.Add(pDevice_Name)
        data.Add(pString)

        Dim color As Drawing.KnownColor = Drawing.KnownColor.Window

        If (glbNewIniFile.GetValueBySectionAndKey("GENEREL", "STATUS_COLOR").ToUpper() = "TRUE") Then
            Select Case pString
                Case "ONLINE"
                    color = Drawing.KnownColor.Green
                Case "OFFLINE"
                    color = Drawing.KnownColor.Red
                Case Else
                    color = Drawing.KnownColor.Window
            End Select
        End If

        Try

            Dim row As Integer = listContext.ListViewShow.FindInListViewColumn(pDevice_ID.ToString, 0)
            If row < 0 Then
                listContext.ListViewShow.AddRowToListView(data, True, color)
            Else
                listContext.ListViewShow.UpdateRowInListView(row, data, True, color)
            End If
            listContext.ListViewShow.Refresh()

        Catch ex As Exception
            Console.WriteLine(ex.Message + " Fejl UpdateStatusClientListView " & pDevice_ID)
        End Try

    End Sub


    Public Delegate Sub TimeOutCallback(ByVal pOriginalPacket As ClientPacket)

    ''' <summary>
    ''' Same marshalling as ExecuteCall, but for a request that got no reply.
    ''' </summary>
    Public Sub TimeOutCall(pOriginalPacket As ClientPacket, sender As PacketSender) Implements IPostProcessing.TimeOutCall
        If Me.InvokeRequired Then
            Dim d As New TimeOutCallback(AddressOf TimeOutUpdate)
            Me.Invoke(d, New Object() {pOriginalPacket})
        Else
            TimeOutUpdate(pOriginalPacket)
        End If
    End Sub

    ''' <summary>
    ''' A null packet is ignored. ID 0 is labelled "Master", and other names come from packetSender
    ''' rather than the check list. The row gets "Timeout" in the first status column only. When
    ''' STATUS_COLOR is true it is coloured YellowGreen regardless of the menu toggle. The count
    ''' label is not updated here.
    ''' </summary>
    Public Sub TimeOutUpdate(ByVal pOriginalPacket As ClientPacket)
        Dim automatname As String = "-"
        If Not IsNothing(pOriginalPacket) Then
            If pOriginalPacket.toID = 0 Then
                automatname = "Master"
            Else
                automatname = packetSender.GetAutomatNameByID(pOriginalPacket.toID)
            End If

            Dim device_id As Int64 = pOriginalPacket.toID
            Dim dataSubItem As New ArrayList()
            dataSubItem.Add(device_id)
            dataSubItem.Add(automatname)
            dataSubItem.Add("Timeout")
            Dim color As Drawing.KnownColor = Drawing.KnownColor.Window
            If (glbNewIniFile.GetValueBySectionAndKey("GENEREL", "STATUS_COLOR").ToUpper() = "TRUE") Then
                color = Drawing.KnownColor.YellowGreen
            End If

            Try
                Dim row As Integer = listContext.ListViewShow.FindInListViewColumn(device_id.ToString, 0)
                If row < 0 Then
                    listContext.ListViewShow.AddRowToListView(dataSubItem, True, color)
                Else
                    listContext.ListViewShow.UpdateRowInListView(row, dataSubItem, True, color)
                End If
                listContext.ListViewShow.Refresh()
            Catch ex As Exception
                Console.WriteLine(ex.Message + " Fejl UpdateStatusClientListView " & device_id)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Starting at -1 and an empty master makes the first ChangeMaster call reinitialise, unless it
    ''' is called with exactly -1 and an empty string.
    ''' </summary>
    Dim lastChange As Int64 = -1
    Dim currentMaster As String = ""
    ''' <summary>
    ''' Clears the list and reruns Init only when the stamp or the master name changes, so repeated
    ''' calls with the same pair keep the rows on screen. Returns Me so the caller can host the
    ''' control.
    ''' </summary>
    Public Function ChangeMaster(master As String, changeAt As Int64) As UserControl Implements MainUserinterface.ChangeMaster

        If Not lastChange = changeAt Or Not currentMaster = master Then
            listContext.ClearListView()
            Init()
        End If

        lastChange = changeAt
        currentMaster = master
        Return Me

    End Function

End Class
End Namespace
