Imports Sydalor.Util.Data

''' <summary>A fixed time of day at which a device group's cars are checked out automatically.</summary>
Public Class FastAutoUdcheck
    Inherits BasicData

    ''' <summary>
    ''' SELECTSTR ends in WHERE, so callers pass only the condition.
    ''' </summary>
    Private Const SELECTSTR As String = "SELECT ID,Group_ID,DayOfWeek,Tid,CreateDate,UpdateTimeStamp FROM FastAutoUdcheck WHERE "

    Public ID As Long
    Public Group_ID As Long
    Public DayOfWeek As String = ""
    Public Tid As String = ""
    Public CreateDate As Date
    Public UpdateTimeStamp As Date

    Private Sub New()
    End Sub

    ''' <summary>
    ''' ID stays 0, so the first Gem inserts.
    ''' </summary>
    Public Sub New(ByVal pGroup_ID As Long, ByVal pDayOfWeek As String, ByVal pTid As String)
        Group_ID = pGroup_ID
        DayOfWeek = pDayOfWeek
        Tid = pTid
    End Sub

    ''' <summary>
    ''' The condition is appended as is. A reader that could not be opened gives an empty list. The
    ''' reader is closed before returning, to free the shared connection.
    ''' </summary>
    Public Shared Function HentAlle(ByVal pWhere As String) As List(Of FastAutoUdcheck)
        Dim lList As New List(Of FastAutoUdcheck)
        Dim lDR As SqlClient.SqlDataReader = SolBase.GetInstance.OpenDataReader(SELECTSTR & pWhere, Nothing)
        If lDR Is Nothing Then Return lList
        While lDR.Read
            Dim f As New FastAutoUdcheck
            f.ID = Data(lDR, 0)
            f.Group_ID = Data(lDR, 1)
            f.DayOfWeek = Data(lDR, 2)
            f.Tid = Data(lDR, 3)
            f.CreateDate = Data(lDR, 4)
            f.UpdateTimeStamp = Data(lDR, 5)
            lList.Add(f)
        End While
        lDR.Close()
        Return lList
    End Function

    ''' <summary>
    ''' The lookup uses the condition "ID = n" and gives Nothing when no row matches.
    ''' </summary>
    Public Shared Function HentFraId(ByVal pId As Long) As FastAutoUdcheck
        Dim lList As List(Of FastAutoUdcheck) = HentAlle("ID = " & pId)
        If lList.Count = 0 Then Return Nothing
        Return lList(0)
    End Function

    Public Function Gem() As Boolean
        If ID = 0 Then
            ' SELECT @@IDENTITY, run in the same batch, hands back the new key. On failure
            ' ExecuteScalar gives Nothing, which becomes 0, and Gem returns False.
            ID = SolBase.GetInstance.ExecuteScalar("INSERT INTO FastAutoUdcheck (Group_ID, DayOfWeek, Tid) VALUES (" & sqlVal(Group_ID) & ", " & sqlVal(DayOfWeek) & ", " & sqlVal(Tid) & "); SELECT @@IDENTITY AS NewID;", Nothing)
            If ID = 0 Then Return False
        ElseIf SolBase.GetInstance.ExecuteQuery("UPDATE FastAutoUdcheck SET Group_ID = " & sqlVal(Group_ID) & ", DayOfWeek = " & sqlVal(DayOfWeek) & ", Tid = " & sqlVal(Tid) & _
                ", UpdateTimeStamp = getdate() WHERE ID = " & ID, Nothing) < 1 Then
            Return False
        End If
        ' The row is reloaded so that the object gets the CreateDate and UpdateTimeStamp the
        ' database set.
        Dim lSaved As FastAutoUdcheck = HentFraId(ID)
        CreateDate = lSaved.CreateDate
        UpdateTimeStamp = lSaved.UpdateTimeStamp
        Return True
    End Function

    Public Function Slet() As Boolean
        ' The result is True only when at least one row was deleted. An ID of 0, a row already
        ' gone, or an error (-1) all give False.
        Return SolBase.GetInstance.ExecuteQuery("DELETE FROM FastAutoUdcheck WHERE ID = " & ID, Nothing) > 0
    End Function

    ''' <summary>
    ''' The members name the columns in the same order as SELECTSTR.
    ''' </summary>
    Public Enum Variable
        ID
        Group_ID
        DayOfWeek
        Tid
        CreateDate
        UpdateTimeStamp
    End Enum
End Class
