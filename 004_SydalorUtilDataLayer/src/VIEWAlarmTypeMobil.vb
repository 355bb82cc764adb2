Imports Sydalor.Util.Data

''' <summary>An alarm type a user gets by SMS (AlarmMobil with the AlarmType's text).</summary>
Public Class VIEWAlarmTypeMobil
    Public ID As Long
    Public AlarmType_ID As Long
    Public Bruger_ID As Long
    Public Alarm As String = ""

    ''' <summary>
    ''' The defaults "1 = 1" and pTop 0 select every row with no TOP; pTop 5 gives "SELECT TOP 5
    ''' ID,...".
    ''' </summary>
    Public Shared Function HentAlle(Optional ByVal pWhere As String = "1 = 1", Optional ByVal pTop As Int32 = 0) As ArrayList
        Dim ds As New DataSet
        ' The DataSet is new, so clearing the table has no effect here.
        SolBase.GetInstance.FillDataSet("SELECT " & If(pTop <> 0, "TOP " & pTop & " ", "") & "ID,AlarmType_ID,Bruger_ID,Alarm FROM VIEWAlarmTypeMobil WHERE " & pWhere, ds, "VIEWAlarmTypeMobil", True)
        Dim lList As New ArrayList
        For Each r As DataRow In ds.Tables("VIEWAlarmTypeMobil").Rows
            Dim v As New VIEWAlarmTypeMobil
            v.ID = r(0)
            v.AlarmType_ID = r(1)
            v.Bruger_ID = r(2)
            ' Only Alarm is checked for NULL; the other three columns are assigned directly.
            If Not IsDBNull(r(3)) Then v.Alarm = r(3)
            lList.Add(v)
        Next
        Return lList
    End Function
End Class
