' Fetches parking records for the checked devices and a date range from five tables (coin events,
' Incheck, both card transaction tables and mobile payments), turns each row into a start time and
' a duration in seconds, and sorts them into 15-minute or hourly buckets shown in a list view. The
' host calls ChangeMaster, which resets the control through Init. The update button then runs
' HentOgVisData, which fills mDataList and calls ShowData. Changing the display mode only regroups
' mDataList without querying again, and column widths are saved when the control is hidden.
Imports System.Data.SqlClient
Imports Sydalor.Util.Functions
Imports Sydalor.Util.Data
Imports System.Text
Namespace UserControls
Public Class UserControlBelaegning
    Implements PrintAndSave, MainUserinterface

    ''' <summary>
    ''' Host form interface, used here only to return the right panel to navigation when the close
    ''' picture is clicked.
    ''' </summary>
    Private mainInt As MainFormInterface
    ''' <summary>
    ''' Formatted copies of the picker dates, refreshed by Init and by each picker's ValueChanged
    ''' handler.
    ''' </summary>
    Private mFraDato As String
    Private mTilDato As String
    ''' <summary>
    ''' Filled from the checked devices on each update; an empty list makes ButtonUpdate_Click stop
    ''' before any query runs.
    ''' </summary>
    Private mALDeviceID As New List(Of Long)
    ''' <summary>
    ''' Set to True by every change of dates, display mode or device selection, and cleared after an
    ''' update completes.
    ''' </summary>
    Private mNewSelection As Boolean
    Private mUserControlName As String = "USERCONTROLBELAEGNING"
    ''' <summary>
    ''' Stays False until the control has been shown once, so hiding a control that was never
    ''' visible does not overwrite stored widths.
    ''' </summary>
    Private mSaveColumnWidth As Boolean = False

    Sub New(ByVal mi As MainFormInterface)
        mainInt = mi

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must run after InitializeComponent because it needs the list view and the group box; the
        ' group box Tag must be set, or ToString throws here.
        listContext = New ListViewContextMenu(ListViewBelaegning, GroupBoxBelaegning.Tag.ToString, Me)

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Arms width saving on show and saves the list view's column widths under mUserControlName on
    ''' hide.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            Me.mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                SaveColumnWidth(mUserControlName, ListViewBelaegning)
            End If
        End If
    End Sub
    Private Sub PictureClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub
    ''' <summary>
    ''' Called from ChangeMaster when the master or the change marker differs. It refills the device
    ''' list, shows the device count and resets the display mode to index 0 (15-minute buckets).
    ''' </summary>
    Private Sub Init()
        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)
        LabelAutomater.Text = LabelAutomater.Tag.ToString + " " + UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count.ToString


        mFraDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerFraDato.Value, DateFunctions.Delimiter.Dash)
        mTilDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerTilDato.Value, DateFunctions.Delimiter.Dash)
        ' This raises SelectedIndexChanged, but ChangeMaster clears mDataList before calling Init,
        ' so that handler does not redraw here.
        ComboBoxVisning.SelectedIndex = 0


    End Sub

    Private Sub DateTimePickerFraDato_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePickerFraDato.ValueChanged
        mFraDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerFraDato.Value, DateFunctions.Delimiter.Dash)
        mNewSelection = True
    End Sub

    Private Sub DateTimePickerTilDato_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePickerTilDato.ValueChanged
        mTilDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerTilDato.Value, DateFunctions.Delimiter.Dash)
        mNewSelection = True
    End Sub

    ''' <summary>
    ''' Needs at least one checked device and a chosen display mode; otherwise it restores the
    ''' cursor and returns without querying.
    ''' </summary>
    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click

        Me.Cursor = Cursors.WaitCursor
        LabelCount.Text = "0"
        mALDeviceID = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID()

        If mALDeviceID.Count = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If ComboBoxVisning.SelectedIndex = -1 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        HentOgVisData()


        mNewSelection = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds six columns in the same order as the cells from ParkeringInterval.Line. Each width is
    ''' looked up by control name and header text, so renaming a header loses its saved width.
    ''' </summary>
    Private Function MakeColumns() As ArrayList
        Dim columns As New ArrayList
        Dim tWidth As Integer

        tWidth = GetColumnWidth(mUserControlName, "Tid")
        columns.Add(New MyListView.ColumnStruct("Tid", tWidth, HorizontalAlignment.Center))

        tWidth = GetColumnWidth(mUserControlName, "Middel tid")
        columns.Add(New MyListView.ColumnStruct("Middel tid", tWidth, HorizontalAlignment.Right))

        tWidth = GetColumnWidth(mUserControlName, "Kortere end 0:30")
        columns.Add(New MyListView.ColumnStruct("Kortere end 0:30", tWidth, HorizontalAlignment.Right))

        tWidth = GetColumnWidth(mUserControlName, "0:30 - 1:00")
        columns.Add(New MyListView.ColumnStruct("0:30 - 1:00", tWidth, HorizontalAlignment.Right))

        tWidth = GetColumnWidth(mUserControlName, "1:00 - 3:00")
        columns.Add(New MyListView.ColumnStruct("1:00 - 3:00", tWidth, HorizontalAlignment.Right))

        tWidth = GetColumnWidth(mUserControlName, "Over 3:00")
        columns.Add(New MyListView.ColumnStruct("Over 3:00", tWidth, HorizontalAlignment.Right))

        Return columns

    End Function
    ''' <summary>
    ''' Marks which source a record came from; both card tables produce pre.
    ''' </summary>
    Public Enum Ptype
        coin
        pre
        post
        mobile
    End Enum
    ''' <summary>
    ''' Shared base of records and intervals, so both derive bucket keys from startTid in exactly
    ''' the same way and the lookup in ShowData matches.
    ''' </summary>
    Private Class ParkeringNull
        Public startTid As DateTime
        ''' <summary>
        ''' Rounds the minute down to a quarter hour, so a start at 14:37 gets the key ending in
        ''' "14:30". The zero-padded year-first format sorts chronologically as text.
        ''' </summary>
        Public Function key015() As String
            Dim retval As String
            If startTid.Minute < 15 Then
                retval = startTid.ToString("yyyy-MM-dd HH:") & "00"
            ElseIf startTid.Minute < 30 Then
                retval = startTid.ToString("yyyy-MM-dd HH:") & "15"
            ElseIf startTid.Minute < 45 Then
                retval = startTid.ToString("yyyy-MM-dd HH:") & "30"
            Else
                retval = startTid.ToString("yyyy-MM-dd HH:") & "45"
            End If
            Return retval
        End Function
        ''' <summary>
        ''' Hour key with minutes dropped, so 14:37 and 14:05 share the key ending in "14".
        ''' </summary>
        Public Function key100() As String
            Return startTid.ToString("yyyy-MM-dd HH")
        End Function
    End Class
    ''' <summary>
    ''' One parking record: device, start time and duration in seconds. Each Sel function builds a
    ''' query whose column order matches the indexes read by its Parse partner.
    ''' </summary>
    Private Class Parkering
        Inherits ParkeringNull
        Public type As Ptype
        Public device As Long
        ''' <summary>
        ''' Fractional seconds from TimeSpan.TotalSeconds are rounded when assigned to this Integer.
        ''' </summary>
        Public pTidSec As Integer
        ''' <summary>
        ''' The where argument comes from HentOgVisData as " AND (Device_ID IN (...))", and the
        ''' extra closing parenthesis there closes the one opened in this prefix.
        ''' </summary>
        Public Shared Function SelCoin(ByVal where As String) As String
            Return "SELECT  Device_ID, ClientTime,  Ptid,[startTid],[slutTid] FROM CoinEvents " +
                        "where (ClientTime BETWEEN @start and @slut) " + where
        End Function
        ''' <summary>
        ''' Without startTid, the start is ClientTime and the duration is Ptid minutes times 60, so
        ''' Ptid 45 gives 2700 s. Otherwise it runs from startTid to slutTid, or to now while
        ''' slutTid is null. Ptid must read as Int64; a failing row is skipped by the caller.
        ''' </summary>
        Public Shared Function ParseCoin(ByVal re As SqlDataReader) As Parkering
            Dim p As New Parkering
            p.device = re.GetInt64(0)
            If re.IsDBNull(3) Then
                p.startTid = re.GetDateTime(1)
                p.pTidSec = re.GetInt64(2) * 60
            Else
                p.startTid = re.GetDateTime(3)
                If re.IsDBNull(4) Then
                    p.pTidSec = Date.Now.Subtract(p.startTid).TotalSeconds
                Else
                    p.pTidSec = re.GetDateTime(4).Subtract(p.startTid).TotalSeconds
                End If
            End If
            p.type = Ptype.coin
            Return p
        End Function
        ''' <summary>
        ''' Incheck rows carry only a transaction time and a pay time.
        ''' </summary>
        Public Shared Function SelPost(ByVal where As String) As String
            Return "SELECT   DeviceID, TransactionTimeStampDT, PayTime FROM Incheck " +
                        "where (TransactionTimeStampDT BETWEEN @start and @slut) " + where
        End Function
        ''' <summary>
        ''' Duration runs from the transaction time to PayTime, or to now while PayTime is null; a
        ''' start at 10:00 paid at 11:15 gives 4500 s.
        ''' </summary>
        Public Shared Function ParsePost(ByVal re As SqlDataReader) As Parkering
            Dim p As New Parkering
            p.device = re.GetInt64(0)
            p.startTid = re.GetDateTime(1)
            Dim now As Date
            If re.IsDBNull(2) Then
                now = Date.Now
            Else
                now = re.GetDateTime(2)
            End If
            Dim dif As TimeSpan = now.Subtract(p.startTid)
            p.pTidSec = dif.TotalSeconds
            p.type = Ptype.post
            Return p
        End Function
        ''' <summary>
        ''' The flag chooses NoneTransActionTable (True) or TransActionTable (False); both are
        ''' limited to PaymentType 1.
        ''' </summary>
        Public Shared Function SelCard(ByVal where As String, ByVal none As Boolean) As String
            Dim ret As String
            ret = "SELECT [DeviceID],[TransactionTimeStampDT],[pTid],[startTid],[slutTid] FROM "
            If none Then
                ret = ret + "[dbo].[NoneTransActionTable] "
            Else
                ret = ret + "[dbo].[TransActionTable] "
            End If
            ret = ret + " where [PaymentType]=1 and " +
                        "([TransactionTimeStampDT]  BETWEEN @start and @slut) " + where
            Return ret
        End Function
        ''' <summary>
        ''' Same start and end logic as ParseCoin, but pTid is text. A value that TryParse rejects
        ''' leaves 0, so that record lands in the shortest duration band.
        ''' </summary>
        Public Shared Function ParseCard(ByVal re As SqlDataReader) As Parkering
            Dim p As New Parkering
            p.device = re.GetInt64(0)
            If re.IsDBNull(3) Then
                p.startTid = re.GetDateTime(1)
                Integer.TryParse(re.GetString(2), p.pTidSec)
                p.pTidSec *= 60
            Else
                p.startTid = re.GetDateTime(3)
                If re.IsDBNull(4) Then
                    p.pTidSec = Date.Now.Subtract(p.startTid).TotalSeconds
                Else
                    p.pTidSec = re.GetDateTime(4).Subtract(p.startTid).TotalSeconds
                End If
            End If
            p.type = Ptype.pre
            Return p
        End Function
        ''' <summary>
        ''' Mobile payments are filtered on paytime, not on startTid.
        ''' </summary>
        Public Shared Function SelMobile(ByVal where As String) As String
            Return "SELECT [device],[paytime],[parktime],[startTid],[slutTid] FROM [dbo].[mobilPayment] " +
            "where " +
            "([paytime] BETWEEN @start and @slut) " + where
        End Function
        ''' <summary>
        ''' Same rules as ParseCoin, with parktime in minutes as the fallback duration.
        ''' </summary>
        Public Shared Function ParseMobile(ByVal re As SqlDataReader) As Parkering
            Dim p As New Parkering
            p.device = re.GetInt64(0)
            If re.IsDBNull(3) Then
                p.startTid = re.GetDateTime(1)
                p.pTidSec = re.GetInt64(2) * 60
            Else
                p.startTid = re.GetDateTime(3)
                If re.IsDBNull(4) Then
                    p.pTidSec = Date.Now.Subtract(p.startTid).TotalSeconds
                Else
                    p.pTidSec = re.GetDateTime(4).Subtract(p.startTid).TotalSeconds
                End If
            End If
            p.type = Ptype.mobile
            Return p
        End Function

    End Class
    ''' <summary>
    ''' One time bucket, with its start in startTid. add keeps the running minute sum and four band
    ''' counters in step with the stored records.
    ''' </summary>
    Private Class ParkeringInterval
        Inherits ParkeringNull
        Public data As New ArrayList
        Private sumPtid As Long
        Private lLess05 As Long
        Private lFrom05to10 As Long
        Private lFrom10to30 As Long
        Private lMore30 As Long

        ''' <summary>
        ''' Six cells in the column order of MakeColumns: start time, average minutes, then the four
        ''' band counts.
        ''' </summary>
        Public Function Line() As ArrayList
            Return New ArrayList From {startTid.ToString("dd-MM-yyyy HH:mm"), MiddelPtid, Less05.ToString, From05to10.ToString, From10to30.ToString, More30.ToString}
        End Function
        Public Sub add(ByVal p As Parkering)
            data.Add(p)
            ' Each record adds its whole minutes rounded with CLng, so 2700 s adds 45 and 90 s
            ' (1.5) rounds to even, adding 2.
            sumPtid += CLng(p.pTidSec / 60)
            ' Bands are under 1800 s, under 3600 s, under 10800 s and the rest, matching the
            ' column headers; exactly 3600 s counts in "1:00 - 3:00".
            If p.pTidSec < 30 * 60 Then
                lLess05 += 1
            ElseIf p.pTidSec < 60 * 60 Then
                lFrom05to10 += 1
            ElseIf p.pTidSec < 60 * 180 Then
                lFrom10to30 += 1
            Else
                lMore30 += 1
            End If
        End Sub
        ''' <summary>
        ''' Averages the already rounded minutes and rounds again; 45 and 90 give 67.5, which CInt
        ''' rounds to even, 68. An empty bucket shows "-".
        ''' </summary>
        Public ReadOnly Property MiddelPtid As String
            Get
                Dim retval As String
                If data.Count > 0 Then
                    retval = CInt(sumPtid / data.Count).ToString()
                Else
                    retval = "-"
                End If
                Return retval
            End Get
        End Property
        Public ReadOnly Property Antal As Integer
            Get
                Return data.Count
            End Get
        End Property
        Public ReadOnly Property Less05 As Integer
            Get
                Return lLess05
            End Get
        End Property
        Public ReadOnly Property From05to10 As Integer
            Get
                Return lFrom05to10
            End Get
        End Property
        Public ReadOnly Property From10to30 As Integer
            Get
                Return lFrom10to30
            End Get
        End Property
        Public ReadOnly Property More30 As Integer
            Get
                Return lMore30
            End Get
        End Property
    End Class
    Private m_sMessage As String = ""
    ''' <summary>
    ''' Records from the last fetch, kept so a change of display mode can regroup them without new
    ''' queries.
    ''' </summary>
    Private mDataList As New List(Of Parkering)
    Private mProgressBarValue As Integer

    ''' <summary>
    ''' Clears the cached records and queries from midnight of the from-date to 23:59:59 of the
    ''' to-date. It runs five queries in turn on one command and ends by calling ShowData.
    ''' </summary>
    Private Sub HentOgVisData()

        mDataList.Clear()

        Dim startDato As DateTime = New DateTime(DateTimePickerFraDato.Value.Year, DateTimePickerFraDato.Value.Month, DateTimePickerFraDato.Value.Day, 0, 0, 0)
        Dim slutDato As DateTime = New DateTime(DateTimePickerTilDato.Value.Year, DateTimePickerTilDato.Value.Month, DateTimePickerTilDato.Value.Day, 23, 59, 59)

        ' Lets pending paint messages run before the blocking queries.
        Windows.Forms.Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        Dim AutomaterID As New List(Of Long)

        ' If nothing is checked, all devices are selected and read again.
        AutomaterID = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID()
        If AutomaterID.Count = 0 Then
            UserControlCheckedListBoxAutomater1.SelectAll()
            AutomaterID = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID
        End If

        ' Builds one BigInt parameter per device, so two devices give "IN (@device0,@device1))";
        ' the last parenthesis closes the one opened by each caller's column prefix.
        Dim first As Boolean = False
        Dim where As String = "IN ("
        Dim deviceParameters As New List(Of SqlParameter)
        For Each a As Long In AutomaterID
            Dim paramName As String = "@device" & deviceParameters.Count.ToString
            deviceParameters.Add(New SqlParameter(paramName, SqlDbType.BigInt) With {.Value = a})
            If first Then
                where += "," & paramName
            Else
                first = True
                where += (paramName)
            End If
        Next
        where += ("))")

        ' Shared connection object; it is opened here only when it is not open yet.
        Dim se As SolBase = SolBase.GetInstance
        Dim comm As New SqlCommand
        comm.Connection = se.DBConnection
        If Not se.IsOpen Then
            comm.Connection.Open()
        End If
        ' The date and device parameters are added once and reused by all five command texts, each
        ' of which names all of them.
        comm.Parameters.AddWithValue("@start", startDato)
        comm.Parameters.AddWithValue("@slut", slutDato)
        comm.Parameters.AddRange(deviceParameters.ToArray())


        Dim sel As String

        ' First source: coin events, filtered by ClientTime.
        sel = Parkering.SelCoin(" AND (Device_ID " + where)
        comm.CommandText = sel
        Dim rb As SqlDataReader = Nothing

        ' A failing query is swallowed and its reader closed in Finally, so the next query can
        ' reuse the connection; a row that fails to parse skips only that row.
        Try
            rb = comm.ExecuteReader
            While rb.Read()
                Try
                    Dim p As Parkering = Parkering.ParseCoin(rb)
                    mDataList.Add(p)
                Catch ex As Exception

                End Try
            End While
        Catch ex As Exception
            'Number wrong?
        Finally
            If Not rb Is Nothing Then
                rb.Close()
            End If
        End Try

        ' Second source: Incheck rows.
        sel = Parkering.SelPost(" AND (DeviceID " + where)
        comm.CommandText = sel
        rb = Nothing

        Try
            rb = comm.ExecuteReader
            While rb.Read()
                Try
                    Dim p As Parkering = Parkering.ParsePost(rb)
                    mDataList.Add(p)
                Catch ex As Exception

                End Try
            End While
        Catch ex As Exception
            'Number wrong?
        Finally
            If Not rb Is Nothing Then
                rb.Close()
            End If
        End Try

        ' Third source: NoneTransActionTable card rows.
        sel = Parkering.SelCard(" AND (DeviceID " + where, True)
        comm.CommandText = sel
        rb = Nothing

        Try
            rb = comm.ExecuteReader
            While rb.Read()
                Try
                    Dim p As Parkering = Parkering.ParseCard(rb)
                    mDataList.Add(p)
                Catch ex As Exception

                End Try
            End While
        Catch ex As Exception
            'Number wrong?
        Finally
            If Not rb Is Nothing Then
                rb.Close()
            End If
        End Try
        ' Fourth source: TransActionTable card rows, parsed like the third.
        sel = Parkering.SelCard(" AND (DeviceID " + where, False)
        comm.CommandText = sel
        rb = Nothing

        Try
            rb = comm.ExecuteReader
            While rb.Read()
                Try
                    Dim p As Parkering = Parkering.ParseCard(rb)
                    mDataList.Add(p)
                Catch ex As Exception

                End Try
            End While
        Catch ex As Exception
            'Number wrong?
        Finally
            If Not rb Is Nothing Then
                rb.Close()
            End If
        End Try
        ' Fifth source: mobile payments, whose device column is named Device.
        sel = Parkering.SelMobile(" AND (Device " + where)
        comm.CommandText = sel
        rb = Nothing

        Try
            rb = comm.ExecuteReader
            While rb.Read()
                Try
                    Dim p As Parkering = Parkering.ParseMobile(rb)
                    mDataList.Add(p)
                Catch ex As Exception

                End Try
            End While
        Catch ex As Exception
            'Number wrong?
        Finally
            If Not rb Is Nothing Then
                rb.Close()
            End If
        End Try

        ShowData()

    End Sub
    ''' <summary>
    ''' Creates every bucket for the whole range first, so empty intervals still appear as rows. One
    ''' day gives 96 rows in 15-minute mode and 24 hourly. Records are then matched by key.
    ''' </summary>
    Private Sub ShowData()
        Dim intervals As New SortedList(Of String, ParkeringInterval)
        Dim stop_time As DateTime = New DateTime(DateTimePickerFraDato.Value.Year, DateTimePickerFraDato.Value.Month, DateTimePickerFraDato.Value.Day, 0, 0, 0)
        Dim slut As DateTime = New DateTime(DateTimePickerTilDato.Value.Year, DateTimePickerTilDato.Value.Month, DateTimePickerTilDato.Value.Day, 23, 59, 59)
        Dim t As DateTime = stop_time
        Dim act_Int As ParkeringInterval
        If ComboBoxVisning.SelectedIndex = 0 Then
            While t < slut
                act_Int = New ParkeringInterval
                act_Int.startTid = t
                ' Add throws on a duplicate key; stepping t by exactly one bucket from midnight
                ' keeps keys unique.
                intervals.Add(act_Int.key015, act_Int)
                t = t.AddMinutes(15)
            End While
        Else
            While t < slut
                act_Int = New ParkeringInterval
                act_Int.startTid = t
                intervals.Add(act_Int.key100, act_Int)
                t = t.AddMinutes(60)
            End While
        End If
        ' Records whose start falls outside the created buckets find no key and are dropped, for
        ' example a start before the from-date with a payment time inside the range.
        For Each p As Parkering In mDataList
            act_Int = Nothing
            If ComboBoxVisning.SelectedIndex = 0 Then
                If intervals.TryGetValue(p.key015, act_Int) Then
                    act_Int.add(p)
                End If
            Else
                If intervals.TryGetValue(p.key100, act_Int) Then
                    act_Int.add(p)
                End If
            End If
        Next
        Dim liste As New ArrayList
        For Each a As ParkeringInterval In intervals.Values
            liste.Add(a.Line)
        Next
        ' A new MyListView is built on each call, so saved column widths are read again each time.
        listContext.ListViewShow = New MyListView(ListViewBelaegning, MakeColumns, liste)
        listContext.ListViewShow.Display(listContext)
        LabelCount.Text = ListViewBelaegning.Items.Count.ToString
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Resets the counter and sets Maximum; later UpdateProgressBar calls must not pass that
    ''' Maximum, or setting Value throws.
    ''' </summary>
    Private Sub InitProgressBar(ByVal pMaxCount As Integer)

        mProgressBarValue = 0
        With ProgressBar1
            .Minimum = 0
            .Maximum = pMaxCount
            .Value = mProgressBarValue
            .Visible = True
        End With

    End Sub

    Private Sub ExitProgressBar()

        ProgressBar1.Visible = False

    End Sub

    ''' <summary>
    ''' Advances by one and pumps messages so the bar repaints during long work.
    ''' </summary>
    Private Sub UpdateProgressBar()

        mProgressBarValue += 1

        ProgressBar1.Value = mProgressBarValue
        ProgressBar1.Refresh()
        Windows.Forms.Application.DoEvents()

    End Sub

    'Interface PrintAndSave
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader

        ' Builds an HTML header: date range, display mode text, then "Automater : " and
        ' comma-separated device names, with that line left out when no device is checked.
        Dim strBuild As New StringBuilder
        Dim sID As Integer
        Dim aSelectedAutomater As UserControlCheckedListBoxAutomater.SelectedDeviceID
        Dim aSelectedDeviceID As New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)

        strBuild.Append(DateTimePickerFraDato.Value.ToShortDateString() + " - " + DateTimePickerTilDato.Value.ToShortDateString() & "<br>")
        strBuild.Append(ComboBoxVisning.Text & "<br>")

        aSelectedDeviceID = UserControlCheckedListBoxAutomater1.GetSelectedAutomater

        For sID = 0 To aSelectedDeviceID.Count - 1
            If sID = 0 Then
                strBuild.Append("Automater : ")
            End If
            If sID > 0 Then
                strBuild.Append(", ")
            End If
            aSelectedAutomater = aSelectedDeviceID(sID)
            strBuild.Append(aSelectedAutomater.DeviceName)

        Next

        Return strBuild.ToString

    End Function

    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

    ''' <summary>
    ''' Created in the constructor; ShowData gives it a new list view model on each redraw.
    ''' </summary>
    Private listContext As ListViewContextMenu
    ''' <summary>
    ''' Regroups the cached records in the new bucket size; with no fetched records it only marks
    ''' the selection as changed.
    ''' </summary>
    Private Sub ComboBoxVisning_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxVisning.SelectedIndexChanged
        mNewSelection = True
        If mDataList.Count > 0 Then
            ShowData()
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is wired up from outside this class.
    ''' </summary>
    Private Sub MenuItemOpdater_Click(sender As Object, e As EventArgs)
        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)
    End Sub

    Private Sub UserControlCheckedListBoxAutomater1_Changed() Handles UserControlCheckedListBoxAutomater1.Changed
        mNewSelection = True
    End Sub
    ''' <summary>
    ''' Master and change marker from the previous ChangeMaster call, compared to decide whether to
    ''' reset.
    ''' </summary>
    Private currentMaster As String = ""
    Private lastChange As Long = -1
    ''' <summary>
    ''' Clears the list view and cached records and calls Init when the master or change marker
    ''' differs from the last call, then stores both. It returns this control for the host to show.
    ''' </summary>
    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        If (lastChange <> changeAt) Or (currentMaster <> master) Then
            listContext.ClearListView()
            mDataList.Clear()
            Me.Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function
End Class
End Namespace
