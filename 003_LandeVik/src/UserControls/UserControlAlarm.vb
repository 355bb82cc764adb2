' The control shows alarms for the devices the user checks, either only those not reset or all
' alarms within the window of the AllWithIn3Days mode, depending on a checkbox. The main form
' calls ChangeMaster. When the master or change stamp differs from the previous call, it clears
' the list view and refills the device list through Init. ButtonUpdate collects the device IDs,
' has StatusAlarm load and display the alarms, and stores the resulting list view back in the
' context menu. MakePrintHeader describes the current selection for printing.
Imports System.Text

Namespace UserControls
Public Class UserControlAlarm
    Inherits UserControl
    Implements PrintAndSave
    Implements MainUserinterface

    Private mALAlarm As New ArrayList
    Private mALRowsToListView As New ArrayList
    Private mUserControlName As String = "USERCONTROLALARM"
    Private mSaveColumnWidth As Boolean = False

    Private listContext As ListViewContextMenu
    Private mainInt As MainFormInterface
    Public Sub New(mi As MainFormInterface)

        mainInt = mi
        ' Dette kald er påkrævet af Windows Forms-designeren.
        InitializeComponent()
        ' The context menu is built after InitializeComponent because it needs ListViewAlarm and
        ' the group box tag, which must be set or ToString throws.
        listContext = New ListViewContextMenu(ListViewAlarm, GroupBoxAlarm.Tag.ToString(), Me)
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Visible Then
            ' Widths are saved only once the control has been shown, so hiding it before its first
            ' display cannot overwrite stored widths. The flag is never cleared, so every later
            ' hide saves again.
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                SaveColumnWidth(mUserControlName, ListViewAlarm)
            End If
        End If
    End Sub
    Private Sub PictureBoxClose_Click(sender As System.Object, e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    Private Sub Init()
        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)
        ' The label shows its tag text followed by the device count, e.g. a tag of "Automater:"
        ' with 12 devices gives "Automater: 12".
        LabelAutomater.Text = LabelAutomater.Tag.ToString() & " " & UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count.ToString()
    End Sub

    ''' <summary>
    ''' These hold the arguments of the last ChangeMaster call. Their initial values make the first
    ''' call reinitialise unless it passes an empty master and -1.
    ''' </summary>
    Dim currentMaster As String = ""
    Dim lastChange As Long = -1

    Private Sub ButtonUpdate_Click(sender As System.Object, e As System.EventArgs) Handles ButtonUpdate.Click
        Dim mSelectedDeviceIDs As New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)
        Dim mSelectedDeviceID As UserControlCheckedListBoxAutomater.SelectedDeviceID
        Dim mSelectedDeviceIDList As New List(Of Long)
        mSelectedDeviceIDs = UserControlCheckedListBoxAutomater1.GetSelectedAutomater()
        For Each mSelectedDeviceID In mSelectedDeviceIDs
            mSelectedDeviceIDList.Add(mSelectedDeviceID.Device_ID)
        Next
        ' With nothing checked, every device is checked and the selection is read again, so an
        ' empty choice means all devices.
        If mSelectedDeviceIDList.Count = 0 Then
            UserControlCheckedListBoxAutomater1.SelectAll()
            mSelectedDeviceIDs = UserControlCheckedListBoxAutomater1.GetSelectedAutomater()
            For Each mSelectedDeviceID In mSelectedDeviceIDs
                mSelectedDeviceIDList.Add(mSelectedDeviceID.Device_ID)
            Next
        End If

        Dim StatusAlarm As New StatusAlarm(Me, listContext.ListViewShow, mUserControlName, ListViewAlarm, mSelectedDeviceIDList)
        Me.Cursor = Cursors.WaitCursor
        If CheckBoxOnlyNotResat.Checked Then
            StatusAlarm.HentOgVisData(StatusAlarm.Mode.OnlyNotResat, listContext)
        Else
            StatusAlarm.HentOgVisData(StatusAlarm.Mode.AllWithIn3Days, listContext)
        End If
        ' The list view StatusAlarm produced is kept so the context menu acts on what is now
        ' displayed.
        listContext.ListViewShow = StatusAlarm.getmLV()
        Me.Cursor = Cursors.Default
    End Sub

    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim sb As New StringBuilder()
        If CheckBoxOnlyNotResat.Checked Then
            ' The header is HTML, with its lines separated by <br>.
            sb.Append(Now.ToString & " Kun ikke resat<br>")

        Else
            sb.Append(Now.ToString & " Alle<br>")
        End If
        Dim mSelectedDeviceIDs As New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)
        Dim mSelectedDeviceID As UserControlCheckedListBoxAutomater.SelectedDeviceID
        Dim i As Integer

        mSelectedDeviceIDs = UserControlCheckedListBoxAutomater1.GetSelectedAutomater()
        ' Names are comma-joined after a single prefix, e.g. devices A and B give "Automater : A,
        ' B". With no devices checked, no device text is added.
        For i = 0 To mSelectedDeviceIDs.Count - 1
            If i = 0 Then
                sb.Append("Automater : ")
            End If
            If i > 0 Then
                sb.Append(", ")
            End If
            mSelectedDeviceID = mSelectedDeviceIDs.Item(i)
            sb.Append(mSelectedDeviceID.DeviceName)
        Next

        Return sb.ToString
    End Function

#Region "Interface"
    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        If lastChange <> changeAt Or currentMaster <> master Then
            listContext.ClearListView()
            Init()
        End If
        ' The stamp and master are recorded on every call, even when nothing was reset.
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function
#End Region

End Class
End Namespace
