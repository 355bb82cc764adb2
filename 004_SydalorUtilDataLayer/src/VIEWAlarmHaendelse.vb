Imports Sydalor.Util.Data

''' <summary>A machine's alarm event (AllertsTable) with its machine name, unit and error text.</summary>
Public Class VIEWAlarmHaendelse
    Inherits BasicData

    Public mMachinID As Long
    Public sName As String = ""
    Public enhed As String = ""
    Public fejl As String = ""
    Public mError1 As Integer
    Public mErrorOn As Integer
    Public mClientTime As Date
    Public UpdateTimeStamp As Date

    ''' <summary>The events of the machines (all when the list is empty) between the two times.</summary>
    Public Shared Function HentByTransactionTimeStampIncheck(ByVal pFromDate As Date, ByVal pToDate As Date, ByVal pFromTime As String, ByVal pToTime As String, ByVal pALDevice_ID As List(Of Long)) As List(Of VIEWAlarmHaendelse)
        ' The end bound is parsed with style 105 (dd-mm-yyyy), and ":59" is appended to an "HH:mm"
        ' time, so "17:30" includes the whole minute up to 17:30:59. Single quotes in both times
        ' are doubled.
        Dim lSQL As String = "SELECT mMachinID,sName,enhed,fejl,mError1,mErrorOn,mClientTime,UpdateTimeStamp FROM VIEWAlarmHaendelse WHERE mClientTime BETWEEN " & _
            SqlDate(pFromDate, Replace(pFromTime, "'", "''")) & " AND CONVERT(DATETIME, '" & pToDate.ToString("dd-MM-yyyy") & " " & Replace(pToTime, "'", "''") & ":59', 105)"
        ' An empty list adds no machine filter. The IDs 3 and 7 give "mMachinID IN (3,7)".
        If pALDevice_ID.Count > 0 Then lSQL &= " AND mMachinID IN (" & String.Join(",", pALDevice_ID) & ")"
        Dim lList As New List(Of VIEWAlarmHaendelse)
        ' Events come oldest first. A reader that failed to open gives an empty list.
        Dim lDR As SqlClient.SqlDataReader = SolBase.GetInstance.OpenDataReader(lSQL & " ORDER BY mClientTime", Nothing)
        If lDR Is Nothing Then Return lList
        While lDR.Read
            Dim a As New VIEWAlarmHaendelse
            a.mMachinID = Data(lDR, 0)
            a.sName = Data(lDR, 1)
            a.enhed = Data(lDR, 2)
            a.fejl = Data(lDR, 3)
            a.mError1 = Data(lDR, 4)
            a.mErrorOn = Data(lDR, 5)
            a.mClientTime = Data(lDR, 6)
            a.UpdateTimeStamp = Data(lDR, 7)
            lList.Add(a)
        End While
        lDR.Close()
        Return lList
    End Function
End Class
