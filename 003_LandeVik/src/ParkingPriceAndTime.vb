' Works out the price and paid minutes of a parking stay for one group from check-in to check-out.
' The constructor loads every price row, auto-out rule, free day and holiday, then calls
' BeregnParkeringsTid. BeregnPTid cuts the stay into calendar-day segments. HentPTid prices each
' segment with the group's first matching weekday or holiday row, and BeregnBetaltPtid takes the
' free time off it. Each segment adds hourly price × seconds / 3600 to Pris. Pris and the internal
' seconds total stay -1 when no segment was priced.
Imports Sydalor.Util.Functions
Imports Sydalor.Util.Functions.DateFunctions
Imports Sydalor.Util.DataLayer
Public Class ParkingPriceAndTime
    Private mHolidays As New SortedList(Of String, Holidays)()
    ''' <summary>
    ''' The key comes from FreedaysKey: group 42 becomes "______42" followed by the date string, so
    ''' free days apply per group.
    ''' </summary>
    Private mFreedays As New SortedList(Of String, FreeDays)()
    ''' <summary>
    ''' One PriceList per group ID.
    ''' </summary>
    Public prices As New SortedList(Of Long, PriceList)()

    ''' <summary>
    ''' Each source loads in its own Try, so a failure is passed to ErrorHandler and the remaining
    ''' sources still load. SortedList.Add throws on a duplicate key, which ends that source's loop
    ''' early.
    ''' </summary>
    Private Sub LoadHelligdagFreeday()
        Try
            Dim l As List(Of Price) = Price.HentAlle
            Dim item As PriceList = Nothing
            For Each p As Price In l
                item = Nothing
                ' Rows are appended in the order HentAlle returns them, and that order matters
                ' because HentPTid uses the first row that matches.
                If prices.TryGetValue(p.GroupID, item) Then
                    item.list.Add(p)
                    prices.Item(item.grp) = item
                Else
                    item = New PriceList(p)
                    prices.Item(item.grp) = item
                End If
            Next
        Catch ex As Exception
            ErrorHandler(ex.Message, "LoadHelligdagFreeday:glbALPrice")
        End Try
        Try
            Dim l As List(Of AutoUdPris) = AutoUdPris.HentAlle
            Dim item As PriceList = Nothing
            For Each p As AutoUdPris In l
                item = Nothing
                ' An auto-out rule is attached only to a group that already has price rows; rules
                ' for other groups are dropped.
                If prices.TryGetValue(p.GroupID, item) Then
                    item.grpRoule = p
                    prices.Item(item.grp) = item
                End If
            Next
        Catch ex As Exception
            ErrorHandler(ex.Message, "LoadHelligdagFreeday:glbALPrice")
        End Try
        Try
            ' All free days are loaded, so a stay that began on an earlier date is priced with
            ' them.
            Dim l As List(Of FreeDays) = FreeDays.HentAlle("(DateOfFreeDay IS NOT NULL)")
            For Each p As FreeDays In l
                mFreedays.Add(FreedaysKey(p.Group_ID, p.DateOfFreeDay), p)
            Next
        Catch ex As Exception
            ErrorHandler(ex.Message, "LoadHelligdagFreeday:glbALFreedays")
        End Try
        Try
            ' As with free days, all holidays are loaded.
            Dim l As ArrayList = Holidays.HentAlle("([DateOfHoliday] IS NOT NULL)")
            For Each p As Holidays In l
                mHolidays.Add(FormatDateYYYYMMDD(p.DateOfHoliday), p)
            Next
        Catch ex As Exception
            ErrorHandler(ex.Message, "LoadHelligdagFreeday:glbALHolidays")
        End Try
    End Sub
    ''' <summary>
    ''' Holidays apply to every group, unlike free days.
    ''' </summary>
    Public Function IsHelligdag(ByVal pDate As DateTime) As Boolean
        Dim key As String = FormatDateYYYYMMDD(pDate)
        Return mHolidays.IndexOfKey(key) > -1
    End Function
    Private Function FreedaysKey(ByVal pGroup_Id As Long, ByVal pDate As DateTime) As String
        Return pGroup_Id.ToString.PadLeft(8, "_") & FormatDateYYYYMMDD(pDate)
    End Function
    Public Function IsFreeday(ByVal pGroup_Id As Long, ByVal pDate As DateTime) As Boolean
        Dim key As String = FreedaysKey(pGroup_Id, pDate)
        Return mFreedays.IndexOfKey(key) > -1
    End Function
    Public Function IsHelligdagFreeday(ByVal pGroup_Id As Long, ByVal pDate As DateTime) As Boolean
        If IsHelligdag(pDate) Then Return True
        Return IsFreeday(pGroup_Id, pDate)
    End Function

    Public ReadOnly Property Defined() As Boolean
        Get
            Return mDefined
        End Get
    End Property
    Public ReadOnly Property Pris() As Integer
        Get
            Return mPris
        End Get
    End Property

    ''' <summary>
    ''' Formats ParkeringsTid minutes as hours:minutes, so 125 gives 2 with remainder 5, shown as
    ''' "2:05". An unpriced stay shows "0:00", so Defined is what tells it apart.
    ''' </summary>
    Public ReadOnly Property BetaltTid() As String
        Get
            Dim R As Integer
            Dim P As Integer = Math.DivRem(ParkeringsTid, 60, R)
            Return P.ToString & ":" & R.ToString.PadLeft(2, "0")
        End Get
    End Property

    Public ReadOnly Property ParkeringsTid() As Integer
        Get
            ' The division is floating-point and the result rounds half to even: 150 s gives 2
            ' minutes, and 90 s also gives 2.
            Return mParkeringsTidSec / 60
        End Get
    End Property
    Public ReadOnly Property SlutTid() As DateTime
        Get
            Return mSlutTid
        End Get
    End Property

    Public Sub New(ByVal pGroup_ID As Long, ByVal pIncheckTime As DateTime, ByVal pOutcheckTime As DateTime)
        LoadHelligdagFreeday()
        mPris = -1
        mParkeringsTidSec = -1
        ' Every instance reloads all the tables before it calculates.
        BeregnParkeringsTid(pGroup_ID, pIncheckTime, pOutcheckTime)
    End Sub

    Private mPris As Long
    Private mParkeringsTidSec As Long
    Private mSlutTid As DateTime
    Private mDefined As Boolean

    ''' <summary>
    ''' Resets the results, then totals the segments. An unknown group leaves Defined False and Pris
    ''' -1.
    ''' </summary>
    Public Sub BeregnParkeringsTid(ByVal pGrp_ID As Long, ByVal pIncheckTime As DateTime, ByVal pOutcheckTime As DateTime)
        mSlutTid = pOutcheckTime
        Dim pList As PriceList = Nothing
        prices.TryGetValue(pGrp_ID, pList)
        mPris = -1
        mParkeringsTidSec = -1
        mDefined = False
        If pList IsNot Nothing Then
            ' mSlutTid comes back as the end of the last segment, which HentPTid may have pulled
            ' back to the rate's closing hour.
            For Each ptp As PTidPris In BeregnPTid(pList, pIncheckTime, pOutcheckTime, mSlutTid)
                ' A segment with price -1 (free day or no matching row) is skipped. A segment with
                ' 0 seconds still counts as priced.
                If ptp.pris > -1 Then
                    mDefined = True
                    If mPris < 0 Then mPris = 0
                    If mParkeringsTidSec < 0 Then mParkeringsTidSec = 0
                    Try
                        ' For example, 5400 s at 20 per hour adds 30. Each addition is rounded
                        ' into the Long total.
                        mPris += ptp.tidSec * ptp.pris / 3600
                    Catch ex As Exception

                    End Try
                    mParkeringsTidSec += ptp.tidSec
                End If
            Next
        End If
        If mDefined Then
            If mPris < 0 Then mPris = 0
            If mParkeringsTidSec < 0 Then mParkeringsTidSec = 0
        End If
    End Sub

    ''' <summary>
    ''' Hourly price (-1 when unpriced) and billable seconds for one segment.
    ''' </summary>
    Private Structure PTidPris
        Private sPris As Long
        Private sTid As Long
        Public Property pris() As Long
            Get
                Return sPris
            End Get
            Set(ByVal value As Long)
                sPris = value
            End Set
        End Property
        Public Property tidSec() As Long
            Get
                Return sTid
            End Get
            Set(ByVal value As Long)
                sTid = value
            End Set
        End Property
        Public Sub New(ByVal pPris As Long, ByVal pTid As Long)
            sPris = pPris
            sTid = pTid
        End Sub
    End Structure
    ''' <summary>
    ''' Day i runs from midnight to 23:59:59, cut to check-in on the first day and to check-out on
    ''' the last. For example, Mon 22:00 to Tue 02:00 gives two segments: Mon 22:00–23:59:59 and Tue
    ''' 00:00–02:00. zoneMin is the group's free minutes in seconds, shared across the days by
    ''' reference so it is used up only once.
    ''' </summary>
    Private Function BeregnPTid(ByVal pListe As PriceList, ByVal pStartDateTime As DateTime, ByVal pSlutDateTime As DateTime, ByRef slutT As DateTime) As List(Of PTidPris)
        Dim ptidList As New List(Of PTidPris)
        Dim sT As Boolean = True
        Dim i As Integer
        Dim zoneMin As Long = 0
        If pListe.grpRoule IsNot Nothing Then zoneMin = (pListe.grpRoule.FreeMinuts * 60)
        Dim start As DateTime
        Dim slut As DateTime
        Do While sT = True
            ' DateAdd keeps the time of day, and the next line cuts it back to midnight.
            start = DateAdd(DateInterval.Day, i, pStartDateTime)
            start = (start.Date)
            slut = start.Date.AddHours(23).AddMinutes(59).AddSeconds(59)
            If start < pStartDateTime Then start = pStartDateTime
            If slut >= pSlutDateTime Then
                slut = pSlutDateTime
                sT = False
            End If
            ' slut is passed by reference, so the ending hour HentPTid sets is what reaches slutT.
            ptidList.Add(HentPTid(pListe, start, slut, zoneMin))
            i += 1
        Loop
        slutT = slut
        Return ptidList
    End Function

    ''' <summary>
    ''' Returns (-1, -1) on the group's free days or when no row matches. On a holiday only holiday
    ''' rows match; otherwise only non-holiday rows for the weekday match.
    ''' </summary>
    Private Function HentPTid(ByVal pListe As PriceList, ByVal pStartDate As DateTime, ByRef pSlutDate As DateTime, ByRef zoneFree As Long) As PTidPris
        Dim R As New PTidPris(-1, -1)
        Dim ptid As Long
        Dim isHoliDay As Boolean = IsHelligdag(pStartDate)
        If IsFreeday(pListe.grp, pStartDate) = False Then
            For Each p As Price In pListe.list
                If (p.DayOfWeek = pStartDate.DayOfWeek And p.isHoliDay = False And isHoliDay = False) Or (p.isHoliDay = True And isHoliDay = True) Then
                    ' A row whose hours are empty or reversed, or a segment starting at or after
                    ' ToHour, is priced with zero seconds.
                    If p.FromHour >= p.ToHour Then
                        ptid = 0
                        R.pris = p.Price
                        R.tidSec = ptid
                        Exit For
                    ElseIf pStartDate.Hour >= p.ToHour Then
                        ptid = 0
                        R.pris = p.Price
                        R.tidSec = ptid
                        Exit For
                    End If
                    If pStartDate.Hour < p.FromHour Then
                        pStartDate = pStartDate.Date.AddHours(p.FromHour)
                    End If
                    ' The test is by hour only. With ToHour 18, an end of 18:30 stays 18:30 (Hour
                    ' 18 is not greater than 18), while 19:10 becomes 18:00.
                    If pSlutDate.Hour > p.ToHour Then
                        pSlutDate = pSlutDate.Date.AddHours(p.ToHour)
                    End If
                    If pStartDate > pSlutDate Then
                        ptid = 0
                    Else
                        ptid = DateDiff(DateInterval.Second, pStartDate, pSlutDate)
                    End If
                    If ptid > p.FreeMinStart Then
                        ptid = BeregnBetaltPtid(ptid, p.FreeMinStart, p.FreeMin, zoneFree)
                    End If
                    R.pris = p.Price
                    R.tidSec = ptid
                    Exit For
                End If
                p = Nothing
            Next

        End If
        Return R
    End Function
    ''' <summary>
    ''' Group free time is used first and carries over to the next day. With zoneFree 1800, a 1200 s
    ''' segment pays 0 and leaves 600; a 3000 s segment pays 1200 and leaves 0. The row's free
    ''' minutes apply only when no group free time is left. For example, with FreeMinStart 10 and
    ''' FreeMin 15, 3600 s deducts min(3600−900, 900) = 900 and pays 2700, while 1200 s deducts 300
    ''' and pays 900.
    ''' </summary>
    Private Function BeregnBetaltPtid(ByVal pPTid As Long, ByVal pFreeMinStart As Integer, ByVal pFreeMin As Integer, ByRef zoneFree As Long) As Long
        If zoneFree > 0 Then
            If pPTid > zoneFree Then
                pPTid = pPTid - zoneFree
                zoneFree = 0
            Else
                zoneFree = zoneFree - pPTid
                pPTid = 0
            End If
            Return pPTid
        Else
            If pPTid > pFreeMinStart * 60 Then
                Dim ti As Long = pPTid - (pFreeMin * 60)
                If ti > (pFreeMin * 60) Then ti = (pFreeMin * 60)
                If ti < 0 Then ti = 0
                pPTid -= ti
            End If
        End If
        Return pPTid
    End Function


    ''' <summary>
    ''' All price rows of one group in load order, plus an optional auto-out rule whose FreeMinuts
    ''' start the shared free time.
    ''' </summary>
    Public Class PriceList
        Public grp As Long
        Public grpRoule As AutoUdPris = Nothing
        Public list As New List(Of Price)
        Public Sub New(ByVal p As Price)
            grp = p.GroupID
            list.Add(p)
        End Sub
    End Class
End Class
