Option Strict On
Option Explicit On
Imports Sydalor.Util.Data
Public Class RegNumbers
    Public ReadOnly Property ID() As Long
        Get
            Return _ID
        End Get
    End Property

    Public ReadOnly Property deviceID() As Long
        Get
            Return _deviceID
        End Get
    End Property

    Public ReadOnly Property regNumber() As String
        Get
            Return _regNumber
        End Get
    End Property

    Public ReadOnly Property inTime() As DateTime
        Get
            Return _inTime
        End Get
    End Property

    Public ReadOnly Property pTime() As Long
        Get
            Return _pTime
        End Get
    End Property

    Public ReadOnly Property createDate() As DateTime
        Get
            Return _createDate
        End Get
    End Property
    Public ReadOnly Property Starttid() As DateTime
        Get
            Return _starttid
        End Get
    End Property

    Public ReadOnly Property sluttid() As DateTime
        Get
            Return _sluttid
        End Get
    End Property
    Private _ID As Long
    Private _deviceID As Long
    Private _regNumber As String
    Private _inTime As DateTime
    Private _pTime As Long
    Private _createDate As DateTime
    ''' <summary>
    ''' Holds OutTime when present, otherwise InTime plus pTime. It has no property and only feeds
    ''' the start and end times.
    ''' </summary>
    Private _outTime As DateTime
    Private _starttid As DateTime
    Private _sluttid As DateTime

    ''' <summary>
    ''' The column order fixes the ordinals that Parse reads. OutTime, at position 6, may be NULL.
    ''' </summary>
    Private Shared ReadOnly Property selStr() As String
        Get
            Return "SELECT ID, DeviceID, RegNumber, InTime, pTime, CreateDate,OutTime FROM RegNumbers"
        End Get
    End Property
    ''' <summary>
    ''' wh is raw SQL without the WHERE keyword; Nothing or an empty string returns the unfiltered
    ''' query.
    ''' </summary>
    Public Shared Function SelectStr(wh As String) As String
        If String.IsNullOrEmpty(wh) Then
            Return selStr
        Else
            Return selStr & " where " & wh
        End If
    End Function

    Private Shared Function Parse(ByVal re As SqlClient.SqlDataReader) As RegNumbers
        Dim tmp As RegNumbers = New RegNumbers
        tmp._ID = re.GetInt64(0)
        tmp._deviceID = re.GetInt64(1)
        tmp._regNumber = re.GetString(2)
        tmp._inTime = re.GetDateTime(3)
        tmp._pTime = re.GetInt64(4)
        tmp._createDate = re.GetDateTime(5)
        ' pTime is in seconds. With OutTime 12:00:00 and pTime 3600, sluttid is 12:00:00 and
        ' Starttid is 11:00:00. Without OutTime, InTime 10:00:00 and pTime 900 give Starttid
        ' 10:00:00 and sluttid 10:15:00.
        If Not re.IsDBNull(6) Then
            tmp._outTime = re.GetDateTime(6)
            tmp._sluttid = tmp._outTime
            tmp._starttid = DateAdd(DateInterval.Second, 0 - tmp._pTime, tmp._outTime)
        Else
            tmp._outTime = DateAdd(DateInterval.Second, tmp._pTime, tmp._inTime)
            tmp._sluttid = tmp._outTime
            tmp._starttid = tmp._inTime
        End If
        Return tmp
    End Function
    ''' <summary>
    ''' The 14-digit timestamp has a fixed width, so keys sort chronologically. Only entries within
    ''' the same second compare by device ID as text, where "10" sorts before "9".
    ''' </summary>
    Public Shared Function Key(ByVal dt As DateTime, ByVal dev As Long) As String
        Return dt.ToString("yyyyMMddHHmmss") & " " & dev.ToString
    End Function
    Public Function Key() As String
        Return Key(_inTime, _deviceID)
    End Function

    Public Shared Function RegnumberDatetime_a(ByVal devs As List(Of Long), ByVal startT As String, ByVal slutT As String) As SortedList(Of String, RegNumbers)

        ' Both bounds are strings read with style 105, so they must be in dd-mm-yyyy form with an
        ' optional time. Single quotes are doubled.
        Dim startSlutT As String = " between Convert(datetime,'" & If(startT, String.Empty).Replace("'", "''") & "',105) and Convert(datetime,'" & If(slutT, String.Empty).Replace("'", "''") & "',105) "
        Return RegnumberDatetime_a(devs, startSlutT)


    End Function

    ''' <summary>
    ''' An empty device list returns an empty result without querying. startSlutT must be a complete
    ''' condition tail for intime, such as the BETWEEN text built by the other overload.
    ''' </summary>
    Public Shared Function RegnumberDatetime_a(ByVal devs As List(Of Long), ByVal startSlutT As String) As SortedList(Of String, RegNumbers)

        Dim wh As String
        If devs.Count = 0 Then
            Return New SortedList(Of String, RegNumbers)
        End If
        If devs.Count > 1 Then
            wh = " deviceID in ( "
            Dim first As Boolean = True
            For Each l In devs
                If first Then
                    first = False
                Else
                    wh = wh & ","
                End If
                wh = wh & l.ToString
            Next
            wh = wh & ")"
        Else
            ' {5} gives " (deviceID = 5)" and {5, 9} gives " deviceID in ( 5,9)".
            wh = " (deviceID = " & devs(0).ToString & ")"
        End If
        wh = wh & " AND (intime " & startSlutT & " )"
        Return RegnumberDatetime_a(wh)


    End Function
    Public Shared Function RegnumberDatetime_a(ByVal wh As String) As SortedList(Of String, RegNumbers)
        Dim tmp As New SortedList(Of String, RegNumbers)
        Dim readerRegNum As SqlClient.SqlDataReader = SolBase.GetInstance.OpenDataReader(SelectStr(wh))
        If Not readerRegNum Is Nothing Then
            ' Finally closes the reader even when Read or Parse throws, and the exception still
            ' reaches the caller. A Nothing reader yields an empty result.
            Try
                Do While readerRegNum.Read
                    Dim rN As RegNumbers = Parse(readerRegNum)
                    ' Rows with the same InTime to the second and the same device share a key, so
                    ' the later row replaces the earlier one.
                    tmp(rN.Key()) = rN
                Loop
            Finally
                readerRegNum.Close()
            End Try
        End If
        Return tmp
    End Function
    ''' <summary>
    ''' Runs the same query as RegnumberDatetime_a but keeps every row, duplicates included, in
    ''' reader order.
    ''' </summary>
    Public Shared Function RegnumberList(ByVal wh As String) As List(Of RegNumbers)
        Dim tmp As New List(Of RegNumbers)
        Dim readerRegNum As SqlClient.SqlDataReader = SolBase.GetInstance().OpenDataReader(SelectStr(wh))
        If Not readerRegNum Is Nothing Then
            Try
                Do While readerRegNum.Read
                    Dim rN As RegNumbers = Parse(readerRegNum)
                    tmp.Add(rN)
                Loop
            Finally
                readerRegNum.Close()
            End Try
        End If
        Return tmp
    End Function

End Class
