Imports System.Data.SqlClient

''' <summary>
''' Auto udcheck stop periode logik
''' </summary>
Public Class AutoUdStopCheck
    ''' <summary>
    ''' Periods loaded for the last checked date, ordered by ID through AutoUdStopData.IDsort, so
    ''' two rows with the same ID count as one and only the first is kept. It stays Nothing until
    ''' the first Load, which is what needInit reports.
    ''' </summary>
    Protected list As SortedSet(Of AutoUdStopData) = Nothing
    Protected autoInt As AutoUdStopCheckInt = Nothing
    ''' <summary>
    ''' Result of the last DoCheckOut that completed. It keeps its old value when the string
    ''' overload swallows an exception.
    ''' </summary>
    Protected doStop As Boolean = False

    Public Sub New(ByVal aInt As AutoUdStopCheckInt)
        autoInt = aInt
    End Sub

    Public ReadOnly Property needInit() As Boolean
        Get
            Return (list Is Nothing)
        End Get
    End Property

    Public ReadOnly Property inStop() As Boolean
        Get
            Return doStop
        End Get
    End Property

    ''' <summary>
    ''' Logging is skipped entirely when no AutoUdStopCheckInt was given, so the class can run
    ''' without a sink.
    ''' </summary>
    Protected Sub Log(ByVal s As String)
        If autoInt Is Nothing Then Return
        autoInt.Log(s)
    End Sub

    Protected Sub Err(ByVal s As String)
        If autoInt Is Nothing Then Return
        autoInt.Err("AutoUdStopCheck " + s)
    End Sub

    ''' <summary>
    ''' Indlæser periodierlist
    ''' </summary>
    Protected Sub Load(ByVal comm As SqlCommand, ByVal dt As Date)
        ' The set is created once and then cleared on every later Load, so periods from a previous
        ' date never survive into the next check.
        If list Is Nothing Then
            list = New SortedSet(Of AutoUdStopData)(New AutoUdStopData.IDsort())
        Else
            list.Clear()
        End If
        ' The SQL already picks the rows for the date or its weekday. Only the hour window is left
        ' for DoNotRun to test.
        comm.CommandText = AutoUdStopData.SelOnDate(dt)
        Dim re As SqlDataReader = Nothing
        Try
            re = comm.ExecuteReader
            While (re.Read)
                Dim asd As AutoUdStopData = AutoUdStopData.Parse(re)
                ' Parse returns Nothing for rows with neither a date nor a weekday, and those rows
                ' are skipped here.
                If Not asd Is Nothing Then
                    Log("load " & asd.Dump())
                    list.Add(asd)
                End If
            End While
        Catch ex As Exception
            Err("Load " & ex.Message)
            ' The error is logged and then rethrown, so the caller still sees the failure; the
            ' Finally block still closes the reader.
            Throw
        Finally
            If Not (re Is Nothing) Then
                re.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Check om udcheck må køre
    ''' </summary>
    Public Function DoCheckOut(ByVal comm As SqlCommand, ByVal dt As Date) As Boolean
        Load(comm, dt)
        ' The Where is lazy, so each Count() and the For Each below re-evaluate DoNotRun over the
        ' list. For example, periods 08-10 and 14-16 at 15:30 give one match, so doStop becomes
        ' True.
        Dim stoplist = list.Where(Function(a) a.DoNotRun(dt))
        If Not autoInt Is Nothing Then
            Log("DoCheckOut " & stoplist.Count().ToString())
            For Each v In stoplist
                Log("DoCheckOut " + v.Dump())
            Next
        End If
        doStop = (stoplist.Count() > 0)
        Return doStop
    End Function

    Public Function DoCheckOut(ByVal conStr As String, ByVal dt As Date) As Boolean
        Dim comm As New SqlCommand()
        ' Defaults to True, so any failure to connect or read reports "stop" rather than letting
        ' check-out run.
        Dim ret As Boolean = True
        Try
            comm.Connection = New SqlConnection(conStr)
            comm.Connection.Open()
            ret = DoCheckOut(comm, dt)
        Catch ex As Exception
            Err("DoCheckOut " & ex.Message)
        Finally
            ' This runs even if Open failed, because the connection object was already assigned.
            If Not (comm.Connection Is Nothing) Then
                comm.Connection.Close()
            End If
        End Try
        Return ret
    End Function

End Class
