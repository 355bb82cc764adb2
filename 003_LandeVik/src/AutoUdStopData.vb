Imports System.Data.SqlClient

''' <summary>
''' Auto udcheck stop klasse
''' </summary>
Public Class AutoUdStopData
    ''' <summary>
    ''' Upper and lower bounds used by Invalid. Rows read by Parse skip the setters' clamping, so
    ''' hour values outside 0..24 are only caught there.
    ''' </summary>
    Private Shared t24 As New Timespan(24, 0, 0)
    Private Shared t00 As New Timespan(0, 0, 0)
    Private start_ As Timespan
    Private slut_ As Timespan
    ''' <summary>
    ''' Nothing whenever the day text was rejected. Type then gives undef, dag gives "", and Invalid
    ''' is True.
    ''' </summary>
    Private dag_ As AutoUdStopTid = Nothing
    Private id_ As Long = -1

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returnere type
    ''' </summary>
    Public Function Type() As AutoUdStopTid.AutoUdStopType
        If dag_ Is Nothing Then
            Return AutoUdStopTid.AutoUdStopType.undef
        Else
            Return dag_.type
        End If
    End Function

    ''' <summary>
    ''' Returnere ugedag
    ''' </summary>
    Public Property dag As String
        Get
            If dag_ Is Nothing Then
                Return ""
            Else
                Return dag_.Dag
            End If
        End Get
        Set(value As String)
            ' A fresh AutoUdStopTid is built on every assignment. If it does not accept the text,
            ' the previous day is discarded rather than kept.
            dag_ = New AutoUdStopTid()
            dag_.Dag = value
            If Not dag_.OK Then
                dag_ = Nothing
            End If
        End Set
    End Property
    Public Property start As String
        Get
            ' Shows whole hours padded to two digits, so 8 hours gives "08" and 24 hours gives
            ' "24".
            Return ((CInt(start_.TotalHours)).ToString()).PadLeft(2, "0"c)
        End Get
        Set(value As String)
            Dim v As Short = -1
            ' When parsing fails, TryParse overwrites v with 0, so non-numeric text becomes hour
            ' 0. Values above 24 are clamped, so "30" becomes 24:00.
            Short.TryParse(value, v)
            If v > 24 Then
                start_ = New Timespan(24, 0, 0)
            ElseIf v < 0 Then
                start_ = New Timespan(0, 0, 0)
            Else
                start_ = New Timespan(CInt(v), 0, 0)
            End If
        End Set
    End Property

    Public Property slut As String
        Get
            Return ((CInt(slut_.TotalHours)).ToString()).PadLeft(2, "0"c)
        End Get
        Set(value As String)
            Dim v As Short = -1
            Short.TryParse(value, v)
            If v > 24 Then
                slut_ = New Timespan(24, 0, 0)
            ElseIf v < 0 Then
                slut_ = New Timespan(0, 0, 0)
            Else
                slut_ = New Timespan(CInt(v), 0, 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Skal udcheckopadteringner stoppes f.eksempel pga. dagabningstid
    ''' </summary>
    Public Function DoNotRun(ByVal dt As Date) As Boolean
        ' Compares only the time of day, inclusive at both ends. With start 08 and slut 17,
        ' 17:00:00 is a stop but 17:30 is not. slut 24 covers the rest of the day.
        Return ((start_ <= dt.TimeOfDay) And (slut_ >= dt.TimeOfDay))
    End Function

    ''' <summary>
    ''' Er stop aktivt
    ''' </summary>
    Public Function Active(ByVal dt As Date) As Boolean
        ' Delegates the date test to the AutoUdStopTid held in dag_.
        Return dag_.Active(dt)
    End Function

    ''' <summary>
    ''' Er data valid
    ''' </summary>
    Public Function Invalid() As Boolean
        If dag_ Is Nothing Then
            Return True
        ElseIf start_ < t00 Then
            Return True
        ElseIf start_ > t24 Then
            Return True
        ElseIf slut_ < t00 Then
            Return True
        ElseIf slut_ > t24 Then
            Return True
        ElseIf start_ > slut_ Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function Dump(t As Timespan) As String
        ' Only a full 24-hour value has Days > 0, and it prints as "1 00:00". Everything else
        ' prints as "hh:mm", for example "08:00".
        If t.Days > 0 Then
            Return t.ToString("d\ hh\:mm")
        End If
        Return t.ToString("hh\:mm")
    End Function

    Public Function Dump() As String
        If dag_ Is Nothing Then
            Return "-- start= " & Dump(start_) & ", slut= " & Dump(slut_)
        End If
        Return dag_.Dag & " start= " & Dump(start_) & ", slut= " & Dump(slut_)
    End Function

    ''' <summary>
    ''' Builds a 1-based row label plus Dump. The "start before slut" text is added only when slut
    ''' is not after start, so other invalid cases show just the label and the values.
    ''' </summary>
    Public Function InvalidStr(ByVal i As Integer) As String
        Dim st As String = "Nr =" & i.ToString() & " " & Dump()
        If slut_ <= start_ Then
            If Not String.IsNullOrEmpty(st) Then
                st = st + " "
            End If
            st = st & "start skal være før slut"
        End If
        Return st
    End Function
    Public Shared ReadOnly Property sqlSel As String
        Get
            ' The column order ID, dato, ugedag, fra, til is the order Parse reads by index.
            Return "SELECT [ID],[dato],[ugedag],[fra],[til] FROM [dbo].[automatiskUdcheckStop]"
        End Get

    End Property

    Public Shared Function Parse(ByVal re As SqlDataReader) As AutoUdStopData
        Dim asd As New AutoUdStopData()
        ' ID is set before the null checks, so an existing row keeps its ID and SaveStr will
        ' UPDATE it.
        asd.id_ = re.GetInt64(0)
        If re.IsDBNull(1) Then
            If re.IsDBNull(2) Then
                Return Nothing
            End If
            asd.dag = re.GetString(2)
        Else
            ' When both columns are filled, the date wins over the weekday. It is formatted
            ' dd-MM-yyyy before going through the dag setter's validation.
            asd.dag = re.GetDateTime(1).ToString("dd-MM-yyyy")
        End If
        ' The hours are taken straight from the smallint columns without clamping.
        asd.start_ = New Timespan(CInt(re.GetInt16(3)), 0, 0)
        asd.slut_ = New Timespan(CInt(re.GetInt16(4)), 0, 0)
        Return asd
    End Function

    Public Function SaveStr() As String
        ' Comparing the enum with Nothing tests for its default value. Such an item yields an
        ' empty string and no statement is produced for it.
        If Type() = Nothing Then
            Return "" 'skal ikke gemmes
        End If
        Dim st As String
        ' id_ stays -1 for items created in memory, so those get an INSERT. Loaded items get an
        ' UPDATE by their ID.
        If id_ > -1 Then
            st = "UPDATE [automatiskUdcheckStop] SET "
            If Type() = AutoUdStopTid.AutoUdStopType.dag Then
                st = st + "[dato] = null ,[ugedag] ='" & dag_.Dag & "'"
            Else
                ' Style 105 makes SQL Server read the text as dd-mm-yyyy, matching the format
                ' Parse writes.
                st = st + "[dato] =convert(date,'" & dag_.Dag & "',105) ,[ugedag] =null"
            End If
            st = st + ",[fra] =" & start.ToString() & ", [til] = " & slut.ToString() _
                & ",[UpdateTimeStamp] = getdate() WHERE [id]=" & id_.ToString()
        Else
            st = "INSERT INTO [dbo].[automatiskUdcheckStop]" _
                       & "([dato],[ugedag],[fra],[til])" _
                   & "VALUES("
            If Type() = AutoUdStopTid.AutoUdStopType.dag Then
                st = st & "null " & ",'" & dag_.Dag & "'"
            Else
                st = st & "convert(date,'" & dag_.Dag & "',105) " & ",null"
            End If
            ' start and slut give padded hour text such as "08", which SQL reads as the number 8.
            st = st + "," & start.ToString() & "," & slut.ToString() & ")"
        End If
        Return st
    End Function

    Shared Friend Function DelStr(ByVal dStr As String) As String
        If String.IsNullOrEmpty(dStr) Then
            Return ""
        End If
        ' dStr is inserted verbatim into the IN list, so "3,7" produces "... WHERE ID in(3,7)".
        ' Empty input produces no statement.
        Return "DELETE FROM [dbo].[automatiskUdcheckStop] WHERE ID in(" & dStr & ")"
    End Function

    Public Shared Function SelOnDate(ByVal dt As Date) As String
        ' Matches either a dated row for exactly dt with no weekday, or a weekday row for dt's day
        ' name with no date. Combined rows match neither branch.
        Return sqlSel + " WHERE ([ugedag]is null and [dato]=CONVERT(datetime,'" + dt.ToString("dd-MM-yyyy") + "',105))" _
                + "  or([ugedag]='" + AutoUdStopTid.DagNavn(dt) + "' and [dato] is null)"

    End Function
    Friend Function ID() As String
        Return (id_).ToString()
    End Function

    Class IDsort
        Implements IComparer(Of AutoUdStopData)
        Public Function Compare(x As AutoUdStopData, y As AutoUdStopData) As Integer Implements IComparer(Of AutoUdStopData).Compare
            ' Orders by ID through the difference of the two IDs, and equal IDs compare as 0.
            Return CInt(x.id_ - y.id_)
        End Function
    End Class
End Class
