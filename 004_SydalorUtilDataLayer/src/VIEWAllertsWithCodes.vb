Imports Sydalor.Util.Data

''' <summary>
''' A machine's alarm (AllertsTable) with the names of its unit and error code. Alarms sort by
''' machine, unit, error and time, so the alarms of one error of one machine stand together.
''' </summary>
Public Class VIEWAllertsWithCodes
    Inherits BasicData
    Implements IComparable(Of VIEWAllertsWithCodes)

    Private Const SELECTSTR As String = "SELECT ID,machinID,sName,enhedKode,enhed,fejlKode,fejl,error1,errorOn,clientTime,CreateDate FROM VIEWAllertsWithCodes WHERE "

    Public ID As Long
    Public machinID As Long
    Public sName As String = ""
    Public enhedKode As Long
    Public enhed As String = ""
    Public fejlKode As Long
    Public fejl As String = ""
    Public error1 As Short
    Public errorOn As Integer
    Public clientTime As Date
    Public CreateDate As Date

    Private Shared Function HentAlle(ByVal pWhere As String) As List(Of VIEWAllertsWithCodes)
        Dim lList As New List(Of VIEWAllertsWithCodes)
        Dim lDR As SqlClient.SqlDataReader = SolBase.GetInstance.OpenDataReader(SELECTSTR & pWhere & " ORDER BY clientTime DESC", Nothing)
        If lDR Is Nothing Then Return lList
        While lDR.Read
            Dim a As New VIEWAllertsWithCodes
            a.ID = Data(lDR, 0)
            a.machinID = Data(lDR, 1)
            a.sName = Data(lDR, 2)
            a.enhedKode = Data(lDR, 3)
            a.enhed = Data(lDR, 4)
            a.fejlKode = Data(lDR, 5)
            a.fejl = Data(lDR, 6)
            a.error1 = Data(lDR, 7)
            a.errorOn = Data(lDR, 8)
            a.clientTime = Data(lDR, 9)
            a.CreateDate = Data(lDR, 10)
            lList.Add(a)
        End While
        lDR.Close()
        Return lList
    End Function

    Private Shared Function DeviceWhere(ByVal pALDevice_ID As List(Of Long)) As String
        If pALDevice_ID.Count = 0 Then Return "1 = 1"
        Return "machinID IN (" & String.Join(",", pALDevice_ID) & ")"
    End Function

    ''' <summary>The alarms of the machines in the last three days.</summary>
    Public Shared Function HentAlleFraALDevice_ID(ByVal pALDevice_ID As List(Of Long)) As List(Of VIEWAllertsWithCodes)
        Return HentAlle(DeviceWhere(pALDevice_ID) & " AND clientTime >= " & SqlDate(Date.Today.AddDays(-3), "00:00"))
    End Function

    ''' <summary>The alarms that were switched on (pOn) or off (not pOn), sorted.</summary>
    Public Shared Function HentAlleErrorONFraALDevice_ID(ByVal pALDevice_ID As List(Of Long), ByVal pOn As Boolean) As SortedSet(Of VIEWAllertsWithCodes)
        Return New SortedSet(Of VIEWAllertsWithCodes)(HentAlle(DeviceWhere(pALDevice_ID) & If(pOn, " AND errorOn > 0", " AND errorOn <= 0")))
    End Function

    ''' <summary>An alarm after every other alarm of the same error of the same machine.</summary>
    Public ReadOnly Property maxSameError() As VIEWAllertsWithCodes
        Get
            Dim a As VIEWAllertsWithCodes = DirectCast(MemberwiseClone(), VIEWAllertsWithCodes)
            a.clientTime = Date.MaxValue
            a.ID = Long.MaxValue
            Return a
        End Get
    End Property

    Public Function CompareTo(ByVal other As VIEWAllertsWithCodes) As Integer Implements IComparable(Of VIEWAllertsWithCodes).CompareTo
        Dim c As Integer = machinID.CompareTo(other.machinID)
        If c = 0 Then c = enhedKode.CompareTo(other.enhedKode)
        If c = 0 Then c = fejlKode.CompareTo(other.fejlKode)
        If c = 0 Then c = clientTime.CompareTo(other.clientTime)
        If c = 0 Then c = ID.CompareTo(other.ID)
        Return c
    End Function

    ''' <summary>Sorts alarms by time, then machine.</summary>
    Public Class VIEWAllertsWithCodesSortDates
        Implements IComparer(Of VIEWAllertsWithCodes)

        Public Function Compare(ByVal x As VIEWAllertsWithCodes, ByVal y As VIEWAllertsWithCodes) As Integer Implements IComparer(Of VIEWAllertsWithCodes).Compare
            Dim c As Integer = x.clientTime.CompareTo(y.clientTime)
            If c = 0 Then c = x.machinID.CompareTo(y.machinID)
            If c = 0 Then c = x.ID.CompareTo(y.ID)
            Return c
        End Function
    End Class
End Class
