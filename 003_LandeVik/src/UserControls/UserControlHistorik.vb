' Shows one device's send history for a chosen span of whole days, colouring each record by the
' gap in seconds before it. ChangeMaster calls Init when the master or change stamp differs; Init
' creates the SP_Historik query object, limits the date pickers and fills the device list.
' ButtonUpdate checks the dates and requires exactly one selected device, then HentOgVisData loads
' the records, rates each gap against mPingTid, fills the list view and lists every timeout in the
' combo box. Picking a combo entry scrolls to its row, and column widths are saved whenever the
' control is hidden after having been shown.
Imports LandeVik.Classes
Imports Sydalor.Util.DataLayer

Namespace UserControls
Public Class UserControlHistorik
    Inherits System.Windows.Forms.UserControl
    Implements PrintAndSave, MainUserinterface

    ''' <summary>
    ''' Key under which column widths are read and saved, also returned as UserControlName.
    ''' </summary>
    Private mUserControlName As String = "USERCONTROLHISTORIK"
    ''' <summary>
    ''' Becomes True on first show and is never reset, so every later hide saves the column widths.
    ''' </summary>
    Private mSaveColumnWidth As Boolean = False
    Private listContext As ListViewContextMenu
    ''' <summary>
    ''' Lower bound for both date pickers and for the checks in ButtonUpdate.
    ''' </summary>
    Private mOldestDate As Date
    ''' <summary>
    ''' Gap threshold in seconds: a gap above it is a timeout. It is set per device by SetPingTid
    ''' before any gap is rated.
    ''' </summary>
    Private mPingTid As Integer

    ''' <summary>
    ''' Only the legend uses these fields; row colours come from the shared fields in
    ''' KnownColorAndDiff, so both sets must be changed together to keep legend and rows matching.
    ''' </summary>
    Private mKnownColorOK As Drawing.KnownColor = Drawing.KnownColor.Window
    Private mKnownColorErrorLE1800 As Drawing.KnownColor = Drawing.KnownColor.Orange
    Private mKnownColorErrorGT1800 As Drawing.KnownColor = Drawing.KnownColor.Red

    Private mainInt As MainFormInterface

    Public Sub New(ByVal mi As MainFormInterface)
        mainInt = mi
        InitializeComponent()
        ' Must follow InitializeComponent, because it needs ListViewHistorik and a non-Nothing
        ' GroupBoxHistorik.Tag.
        listContext = New ListViewContextMenu(ListViewHistorik, GroupBoxHistorik.Tag.ToString, Me)
    End Sub


    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        If Visible Then
            Me.mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                SaveColumnWidth(mUserControlName, ListViewHistorik)
            End If
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

    Private Sub PictureClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    Private Sub Init()
        mSpHistorik = New SP_Historik(ConnectionString)
        Dim yesterDay As DateTime = DateAdd(DateInterval.Day, -1, Now).Date

        ' The pickers stop at yesterday, so today's records can't be requested. MinDate is set
        ' afterwards by SetOldestDate, and a DateTimePicker rejects a MinDate later than its
        ' MaxDate.
        Me.DateTimePickerFromDate.Value = yesterDay
        Me.DateTimePickerToDate.Value = yesterDay
        Me.DateTimePickerFromDate.MaxDate = yesterDay
        Me.DateTimePickerToDate.MaxDate = yesterDay

        Me.UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)
        Me.UserControlCheckedListBoxAutomater1.OnlyOneSelection = True
        ' The label's Tag must be set in the designer, or ToString throws here.
        Me.LabelAutomater.Text = Me.LabelAutomater.Tag.ToString & " " & Me.UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count.ToString

        SetOldestDate()
    End Sub

    Private Sub SetOldestDate()
        mOldestDate = mSpHistorik.MinDate
        Me.DateTimePickerFromDate.MinDate = mOldestDate
        Me.DateTimePickerToDate.MinDate = mOldestDate
    End Sub


    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click
        ' A date below mOldestDate shows a message and aborts the update before any query runs.
        If Me.DateTimePickerFromDate.Value < mOldestDate Then
            MessageBox.Show("Fra dato er for gammel. Der er kun log data tilbage til " & mOldestDate, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return
        End If

        If Me.DateTimePickerToDate.Value < mOldestDate Then
            MessageBox.Show("Til dato er for gammel. Der er kun log data tilbage til " & mOldestDate, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return
        End If

        Dim lSelectedAutomat As UserControlCheckedListBoxAutomater.SelectedDeviceID
        Dim lSelectedDeviceIDList As New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)

        Cursor = Cursors.WaitCursor
        Me.LabelCount.Text = "0"

        lSelectedDeviceIDList = Me.UserControlCheckedListBoxAutomater1.GetSelectedAutomater
        ' Zero or several selected devices end the update silently; the cursor is restored first
        ' so it isn't left as a wait cursor.
        If lSelectedDeviceIDList.Count = 0 Then
            Cursor = Cursors.Default
            Return
        Else
            If lSelectedDeviceIDList.Count > 1 Then
                'Mere end et device - ik tilladt
                Cursor = Cursors.Default
                Return

            Else
                lSelectedAutomat = CType(lSelectedDeviceIDList.Item(0), UserControlCheckedListBoxAutomater.SelectedDeviceID)
            End If
        End If
        HentOgVisData(lSelectedAutomat.Device_ID)

        Cursor = Cursors.Default
    End Sub

    Private Sub SetLegend()
        ' The 1800 in these names is seconds, which is why the labels say 30 minutes.
        PanelLE18000.BackColor = Drawing.Color.FromKnownColor(mKnownColorErrorLE1800)
        LabelLE18000.Text = "mindre end 30 min."


        PanelGT18000.BackColor = Drawing.Color.FromKnownColor(mKnownColorErrorGT1800)
        LabelGT18000.Text = "størrer end 30 min."
    End Sub

    Private Sub HentOgVisData(ByVal pDevice_ID As Long)
        Dim lListViewItem As MyListView.ListViewItemStruct
        Dim lItems As New ArrayList
        Dim lMyColumns As ArrayList
        Dim lListHead As New ArrayList

        ' Lets pending UI work, such as the wait cursor and reset label, run before the blocking
        ' query.
        Windows.Forms.Application.DoEvents()

        Me.ComboBoxTimeOut.Items.Clear()
        Me.ComboBoxTimeOut.Text = ""
        Me.ComboBoxTimeOut.SelectedIndex = -1

        ' Must run before the loop, because GetKnownColorAndDiff compares every gap with mPingTid.
        SetPingTid(pDevice_ID)
        SetLegend()


        Cursor = Cursors.WaitCursor
        Me.LabelCount.Text = "0"
        Dim DetailDatetime As String
        Dim lColWidth As Integer

        ' Widths are looked up by column title, and the columns must stay in the same order as the
        ' values added to lMyColumns below.
        lColWidth = GetColumnWidth(mUserControlName, "Automat ID")
        lListHead.Add(New MyListView.ColumnStruct("Automat ID", lColWidth, HorizontalAlignment.Left))
        lColWidth = GetColumnWidth(mUserControlName, "Sendt")
        lListHead.Add(New MyListView.ColumnStruct("Sendt", lColWidth, HorizontalAlignment.Left))
        lColWidth = GetColumnWidth(mUserControlName, "Tidspunkt")
        lListHead.Add(New MyListView.ColumnStruct("Tidspunkt", lColWidth, HorizontalAlignment.Left))

        Dim sb As New System.Text.StringBuilder
        Dim lFromDate As String = Me.DateTimePickerFromDate.Value.Date.ToString("yyyy-MM-dd")
        Dim lToDate As String = Me.DateTimePickerToDate.Value.Date.ToString("yyyy-MM-dd")
        ' The pickers' times are dropped, so the range always covers whole days from midnight of
        ' the first to 23:59:59 of the last.
        Dim lHistorikDatas As List(Of SP_Historik.HistorikData) = mSpHistorik.getSenderDatetime(pDevice_ID, lFromDate & " 00:00:00", lToDate & " 23:59:59")
        Dim lLastDatetime As DateTime = New Date(0L)

        Dim lLine As String
        Dim lKnowColorAndDiff As KnownColorAndDiff

        Dim lShow As Boolean = False
        ' Example with mPingTid 700: records at 08:00, 08:10, 08:25 and 09:30. The first gap is
        ' 28800 s from midnight (red), then 600 s (OK), 900 s (orange) and 3900 s (red). The last
        ' record is red, so its gap to the end of the day is not checked.
        For lHistorikDataCounter As Integer = 0 To lHistorikDatas.Count - 1 Step 1
            Dim lHistorikData As SP_Historik.HistorikData = lHistorikDatas.Item(lHistorikDataCounter)

            lLine = GetCommand(lHistorikData.command)
            ' The first record is measured from midnight of its own day, and the last record is
            ' measured from the previous record and, if that gap is OK, to 23:59:59 of its day.
            ' With a single record only the midnight branch runs.
            If lHistorikDataCounter = 0 Then
                lKnowColorAndDiff = GetFirstKnownColorAndDiff(lHistorikData.tidDT)
            ElseIf lHistorikDataCounter = lHistorikDatas.Count - 1 Then
                lKnowColorAndDiff = GetKnownColorAndDiff(lHistorikData.tidDT, lLastDatetime)
                If lKnowColorAndDiff.satstus = KnownColorAndDiff.Status.OK Then
                    lKnowColorAndDiff = GetLastKnownColorAndDiff(lHistorikData.tidDT)
                End If
            Else
                lKnowColorAndDiff = GetKnownColorAndDiff(lHistorikData.tidDT, lLastDatetime)
            End If
            ' Updated for every record, hidden or not, so gaps are always between consecutive
            ' records rather than between shown rows.
            lLastDatetime = lHistorikData.tidDT

            lShow = False
            If CheckBoxOnlyShowTimeOut.Checked Then
                If lKnowColorAndDiff.satstus <> KnownColorAndDiff.Status.OK Then
                    lShow = True
                End If
            Else
                lShow = True
            End If

            If lShow Then
                lMyColumns = New ArrayList
                lMyColumns.Add(lHistorikData.sender)
                lMyColumns.Add(lLine)
                lMyColumns.Add(lHistorikData.tidStr)
                DetailDatetime = lHistorikData.tidStr

                lListViewItem = New MyListView.ListViewItemStruct(lMyColumns, Drawing.Color.FromKnownColor(lKnowColorAndDiff.KnownColor), DetailDatetime)
                lListViewItem.TagObject = lHistorikData
                lItems.Add(lListViewItem)
            End If
            ' A record that isn't OK is always shown whether or not the filter is on, so
            ' lItems.Count - 1 is exactly its row index.
            If lKnowColorAndDiff.satstus <> KnownColorAndDiff.Status.OK Then
                'Med i timeout combourbox
                Me.ComboBoxTimeOut.Items.Add(New LineAndDatetimeAndDiff(lItems.Count - 1, lHistorikData.tidStr, lKnowColorAndDiff.Diff))
            End If
        Next

        Me.listContext.ListViewShow = New MyListView(ListViewHistorik, StdHeader, lListHead, lItems, 1)
        Me.listContext.ListViewShow.Display(Me.listContext)
        ' Shown as rows displayed over records loaded, for example "3/40" when only timeouts are
        ' shown.
        Me.LabelCount.Text = lItems.Count & "/" & lHistorikDatas.Count

        If Me.ComboBoxTimeOut.Items.Count > 0 Then
            ' Selecting the first entry fires SelectedIndexChanged, which scrolls the list to that
            ' timeout.
            Me.ComboBoxTimeOut.SelectedIndex = 0
        Else
            Me.ComboBoxTimeOut.Text = "Ingen udfald"
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub SetPingTid(ByVal pDevice_ID As Long)
        ' An unknown device falls back to 700 seconds; otherwise 100 seconds are added to its
        ' PingTid, so a PingTid of 600 also gives 700.
        Dim lDevice As Devices = Devices.HentFraId(pDevice_ID)
        If lDevice Is Nothing Then
            mPingTid = 700
        Else
            mPingTid = lDevice.PingTid + 100
        End If
        Me.TextBoxPingtid.Text = FormatMM_SS(mPingTid)
    End Sub

    ''' <summary>
    ''' Splits seconds into minutes and zero-padded seconds: 700 gives "11:40 min." and 65 gives
    ''' "1:05 min.". Being Shared, it is also called by LineAndDatetimeAndDiff.
    ''' </summary>
    Private Shared Function FormatMM_SS(ByVal pValue As Integer) As String
        Dim lSeconds As Integer
        Dim lMinuter As Integer

        lSeconds = pValue Mod 60
        lMinuter = (pValue - lSeconds) \ 60

        Return lMinuter & ":" & lSeconds.ToString.PadLeft(2, "0"c) & " min."
    End Function

    ''' <summary>
    ''' Combo box entry for one timeout: Line is the row index in the list view, and ToString shows
    ''' the time with the gap, such as "[15:00 min.]" for 900.
    ''' </summary>
    Private Class LineAndDatetimeAndDiff
        Private mLine As Integer
        Private mDatetime As String
        Private mDiff As Integer

        Public ReadOnly Property Line As Integer
            Get
                Return Me.mLine
            End Get
        End Property

        Public ReadOnly Property Datetime As String
            Get
                Return Me.mDatetime
            End Get
        End Property

        Public ReadOnly Property Diff As Integer
            Get
                Return Me.mDiff
            End Get
        End Property

        Public Sub New(ByVal pLine As Integer, ByVal pDatetime As String, ByVal pDiff As Integer)
            mLine = pLine
            mDatetime = pDatetime
            mDiff = pDiff
        End Sub

        Public Overrides Function ToString() As String
            Return mDatetime & " - [" & FormatMM_SS(mDiff) & "]"
        End Function

    End Class

    ''' <summary>
    ''' Pairs a gap in seconds with its rating; the rating decides the row colour and whether the
    ''' record counts as a timeout.
    ''' </summary>
    Private Class KnownColorAndDiff
        Enum Status
            OK
            Error1800
            Error3600
        End Enum
        Public Shared knownColorOK As Drawing.KnownColor = Drawing.KnownColor.Window
        Public Shared knownColorErrorLE1800 As Drawing.KnownColor = Drawing.KnownColor.Orange
        Public Shared knownColorErrorGT1800 As Drawing.KnownColor = Drawing.KnownColor.Red

        Private mDiff As Integer
        Private mStatus As Status
        Public ReadOnly Property KnownColor As Drawing.KnownColor
            Get
                Select Case mStatus
                    Case Status.OK
                        Return knownColorOK
                    Case Status.Error1800
                        Return knownColorErrorLE1800
                    Case Status.Error3600
                        Return knownColorErrorGT1800
                End Select
            End Get
        End Property

        Public ReadOnly Property Diff As Integer
            Get
                Return mDiff
            End Get
        End Property

        Public ReadOnly Property satstus As Status
            Get
                Return mStatus
            End Get
        End Property

        Public Sub New(pStatus As Status, pDiff As Integer)
            Me.mStatus = pStatus
            mDiff = pDiff
        End Sub
    End Class
    ''' <summary>
    ''' A gap up to mPingTid is OK, above it and up to 1800 is Error1800, and above 1800 is
    ''' Error3600. When mPingTid is 1800 or more, Error1800 can never occur.
    ''' </summary>
    Private Function GetKnownColorAndDiff(ByVal pDatetime As Date, ByVal pLastDatetime As Date) As KnownColorAndDiff
        Dim lDiff As Integer = CInt(DateDiff(DateInterval.Second, pLastDatetime, pDatetime))
        If lDiff > mPingTid Then
            If lDiff > 1800 Then
                Return New KnownColorAndDiff(KnownColorAndDiff.Status.Error3600, lDiff)
            Else
                Return New KnownColorAndDiff(KnownColorAndDiff.Status.Error1800, lDiff)
            End If
        Else
            Return New KnownColorAndDiff(KnownColorAndDiff.Status.OK, lDiff)
        End If
    End Function
    ''' <summary>
    ''' Measures the first record from midnight of its own day, so an 08:00 record has a gap of
    ''' 28800 s.
    ''' </summary>
    Private Function GetFirstKnownColorAndDiff(ByVal lDatetime As DateTime) As KnownColorAndDiff
        Return GetKnownColorAndDiff(lDatetime, lDatetime.Date)
    End Function
    ''' <summary>
    ''' Measures from the record to 23:59:59 of its own day.
    ''' </summary>
    Private Function GetLastKnownColorAndDiff(ByVal lDatetime As DateTime) As KnownColorAndDiff
        Dim lEndOfDay As Date = lDatetime.Date

        lEndOfDay = lEndOfDay.AddHours(23)
        lEndOfDay = lEndOfDay.AddMinutes(59)
        lEndOfDay = lEndOfDay.AddSeconds(59)

        Return GetKnownColorAndDiff(lEndOfDay, lDatetime)
    End Function

    Private Sub ComboBoxTimeOut_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxTimeOut.SelectedIndexChanged
        ' Clearing the items in HentOgVisData sets the index to -1 and fires this handler, which
        ' must then do nothing.
        If Me.ComboBoxTimeOut.SelectedIndex <> -1 Then
            Dim lLineAndDatetime As LineAndDatetimeAndDiff = CType(Me.ComboBoxTimeOut.SelectedItem, LineAndDatetimeAndDiff)
            ' Line is the record's position in lItems and is used directly as the list view row
            ' index.
            Me.ListViewHistorik.EnsureVisible(lLineAndDatetime.Line)
            Me.ListViewHistorik.Items.Item(lLineAndDatetime.Line).Selected = True
        End If
    End Sub
    ''' <summary>
    ''' Created in Init; SetOldestDate and HentOgVisData need it, so Init must have run first.
    ''' </summary>
    Dim mSpHistorik As SP_Historik

    Public Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        ' The print header is always empty for this control.
        Return ""
    End Function
    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property
    Private Function GetCommand(ByVal pCommand As String) As String
        Dim lCommandNo As Long = -1
        Dim lRet As String

        ' A numeric command such as "12" is described through the numeric lookup; any other text
        ' uses the string lookup.
        If Long.TryParse(pCommand, lCommandNo) Then
            lRet = glb_Global_Commands.GetDescription(lCommandNo)
        Else
            lRet = glb_Global_Commands.GetDescription(pCommand)
        End If
        Return lRet
    End Function


    ''' <summary>
    ''' Last master and change stamp seen by ChangeMaster. A first call with "" and -1 matches these
    ''' starting values and won't run Init.
    ''' </summary>
    Dim currentMaster As String = ""
    Dim lastChange As Long = -1

    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        ' Either a new master or a new change stamp rebuilds the control: the list is cleared and
        ' Init reloads devices and date limits.
        If Me.lastChange <> changeAt Or Me.currentMaster <> master Then
            listContext.ClearListView()
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function
End Class
End Namespace
