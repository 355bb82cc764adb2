Imports Sydalor.Util.Data

''' <summary>The number of the last fuel-card invoice made; the next one gets this plus 1.</summary>
Public Class FakturaNr
    Inherits BasicData

    Public ID As Long
    Public FakturaNr As Long
    Public CreateDate As Date
    Public UpdateTimeStamp As Date

    ''' <summary>
    ''' Only HentAlle uses this parameterless constructor, to build empty objects that it then fills
    ''' from a row.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' ID stays 0 here, so the first Gem inserts a new row.
    ''' </summary>
    Public Sub New(ByVal pFakturaNr As Long, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)
        FakturaNr = pFakturaNr
        CreateDate = pCreateDate
        UpdateTimeStamp = pUpdateTimeStamp
    End Sub

    ''' <summary>
    ''' pWhere is placed after WHERE exactly as given, so the caller must pass a whole condition,
    ''' such as "1 = 1" for every row. The list is empty when the reader could not be opened,
    ''' because OpenDataReader returns Nothing on error.
    ''' </summary>
    Public Shared Function HentAlle(ByVal pWhere As String) As ArrayList
        Dim lList As New ArrayList
        Dim lDR As SqlClient.SqlDataReader = SolBase.GetInstance.OpenDataReader("SELECT ID,FakturaNr,CreateDate,UpdateTimeStamp FROM FakturaNr WHERE " & pWhere, Nothing)
        If lDR Is Nothing Then Return lList
        While lDR.Read
            Dim f As New FakturaNr
            ' The column numbers follow the order of the SELECT list above.
            f.ID = Data(lDR, 0)
            f.FakturaNr = Data(lDR, 1)
            f.CreateDate = Data(lDR, 2)
            f.UpdateTimeStamp = Data(lDR, 3)
            lList.Add(f)
        End While
        ' The reader holds the program's one shared connection, which has no MARS setting, so it
        ' must be closed before the next command on SolBase can run.
        lDR.Close()
        Return lList
    End Function

    Public Function Gem() As Boolean
        If ID = 0 Then
            ' Only FakturaNr is written, so the table supplies CreateDate and UpdateTimeStamp. If
            ' the insert fails, ExecuteScalar gives Nothing, which becomes 0, and Gem returns
            ' False.
            ID = SolBase.GetInstance.ExecuteScalar("INSERT INTO FakturaNr (FakturaNr) VALUES (" & sqlVal(FakturaNr) & "); SELECT @@IDENTITY AS NewID;", Nothing)
            If ID = 0 Then Return False
        ElseIf SolBase.GetInstance.ExecuteQuery("UPDATE FakturaNr SET FakturaNr = " & sqlVal(FakturaNr) & ", UpdateTimeStamp = getdate() WHERE ID = " & ID, Nothing) < 1 Then
            Return False
        End If
        ' The timestamp is read back from the database, because the server sets it with getdate().
        UpdateTimeStamp = SolBase.GetInstance.ExecuteScalar("SELECT UpdateTimeStamp FROM FakturaNr WHERE ID = " & ID, Nothing)
        Return True
    End Function
End Class
