Imports System.Data.SqlClient

Namespace Classes
''' <summary>
''' Previous incehck data
''' </summary>
Public Class InCheck
    ''' <summary>
    ''' -1 marks an item built by ParseRegnr, which never sets ID. ParseInchk fills it from the
    ''' Incheck row.
    ''' </summary>
    Public ID As Long = -1
    Public device As Long
    Public runNr As String ' korloebnummer
    Public regnr As String
    Public maxTime As Date
    Public inTime As Date ' su12-incheck time
    Public isInchk As Boolean = False ' InCheck, regnr i parkeringsperioden
    Public isForud As Boolean = False ' forudbetalt, ikke npok forud
    ''' <summary>
    ''' Set from the 'co', 'mo' or 'ca' tag in the prepaid query. It stays undef for check-in rows.
    ''' </summary>
    Public forudType As fotudE = fotudE.undef
    Public isReeft As Boolean = False
    Public takstType As String ' kortets kortue taksttype
    Public rabatKode As String ' SB kode
    Public rabatType As String
    ''' <summary>
    ''' Stays -1 for check-in rows, since only ParseRegnr reads an amount.
    ''' </summary>
    Public amount100 As Long = -1

    Public Enum fotudE
        undef
        co
        mo
        ca
    End Enum

    Public ReadOnly Property forudTxt() As String
        Get
            Select Case forudType
                Case fotudE.ca
                    Return "kort"
                Case fotudE.co
                    Return "mønt"
                Case fotudE.mo
                    Return "MobilePay"
                Case Else
                    Return "forud"
            End Select
        End Get
    End Property

    Public ReadOnly Property inTimeStr() As String
        Get
            Return inTime.ToString("dd-MM-yyyy HH:mm:ss")
        End Get
    End Property
    Public ReadOnly Property maxTimeStr() As String
        Get
            ' A near-zero maxTime is how ParseInchk stores a NULL maxTime, so it is shown as "-".
            If maxTime.Ticks < 100 Then
                Return "-"
            End If
            Return maxTime.ToString("dd-MM-yyyy HH:mm:ss")
        End Get
    End Property

    Public Function KeyRegnr() As String
        ' The plate is left-padded to 10 characters before "x" and the formatted in-time, so
        ' "AB123" gets five leading spaces. Longer plates are not cut.
        Return regnr.PadLeft(10, " "c) + "x" + inTimeStr
    End Function

    Private Shared ReadOnly Property selInchkVars() As String
        Get
            Return "SELECT ID,DeviceID, RunningNbr, regnumber, TransactionTimeStampdt, maxTime,takstType,[rabatKode],[rabatType] FROM Incheck "
        End Get
    End Property

    Public Shared Function devList(ByVal devs As List(Of Long)) As String
        ' One device gives "= 5". Several give " IN (5,7)". An empty list gives just ")".
        If devs.Count() = 1 Then
            Return "= " + devs(0).ToString()
        End If
        Dim s As String = ""
        For Each d In devs
            If String.IsNullOrEmpty(s) Then
                s = " IN (" + d.ToString
            Else
                s += ("," + d.ToString)
            End If
        Next
        Return s + ")"
    End Function

    Private Shared Function selectStrInchk(ByVal devs As List(Of Long)) As String
        ' Takes only unprocessed check-ins. RunningNbr is cast so that, for example, "10" sorts
        ' after "9" within each device.
        Return selInchkVars + " WHERE (Processed Is NULL) And (DeviceID " + devList(devs) + ")" +
            " ORDER BY DeviceID, CAST(RunningNbr AS int)"
    End Function

    Public Shared Function ParseInchk(ByVal re As SqlDataReader) As InCheck
        Dim ic As New InCheck()
        ic.ID = re.GetInt64(0)
        ic.device = re.GetInt64(1)
        ic.runNr = re.GetString(2)
        If re.IsDBNull(3) Then
            ic.regnr = ""
        Else
            ic.regnr = re.GetString(3)
        End If
        ic.inTime = re.GetDateTime(4)
        If re.IsDBNull(5) Then
            ' A NULL maxTime becomes tick 0, which maxTimeStr shows as "-" and IncheckList counts
            ' as having no max time.
            ic.maxTime = New DateTime(0)
        Else
            ic.maxTime = re.GetDateTime(5)
        End If
        If re.IsDBNull(6) Then
            ic.takstType = ""
        Else
            ic.takstType = re.GetString(6)
        End If
        If re.IsDBNull(7) Then
            ic.rabatKode = ""
        Else
            ic.rabatKode = re.GetString(7)
        End If
        If re.IsDBNull(8) Then
            ic.rabatType = ""
        Else
            ic.rabatType = re.GetString(8)
        End If

        ic.isInchk = True
        Return ic
    End Function

    Public Shared Function IncheckList(ByVal devs As List(Of Long), ByRef hasMaxTime As Boolean) As List(Of InCheck)
        Dim list As New List(Of InCheck)
        Dim solDb As Sydalor.Util.Data.SolBase = Sydalor.Util.Data.SolBase.GetInstance()
        Dim sqlIncKk = selectStrInchk(devs)
        Dim re As SqlDataReader = solDb.OpenDataReader(sqlIncKk, Nothing)
        If (re Is Nothing) Then
            Return list
        End If
        Try
            While (re.Read())
                Dim ic = ParseInchk(re)
                If Not (ic Is Nothing) Then
                    ' The first row ignores the caller's incoming value. After that the flag stays
                    ' True once any row has a maxTime. With no rows, the flag is left unchanged.
                    hasMaxTime = (list.Count > 0 AndAlso hasMaxTime) OrElse (ic.maxTime.Ticks > 10)
                    list.Add(ic)
                End If
            End While
        Finally
            re.Close()
        End Try
        Return list
    End Function

    Public Shared Function selectStrRegNumbers(ByVal devs As List(Of Long)) As String
        Dim s As String = devList(devs)

        ' A union of coin, mobile and card payments (PaymentType 1) whose period has not ended
        ' yet. The 'tn' tag feeds forudType, and coin amounts are scaled by 100 to match
        ' Amount100.
        Return "SELECT [Device_ID] as device,[regNumber],[startTid],[slutTid],[takstType],[rabatKode] ,[rabatType], 'co' as tn, Amount*100 as Amount100  FROM [CoinEvents] where slutTid >GETDATE() and [Device_ID] " + s + "union " _
            + " SELECT[device] ,[regNumber],[startTid],[slutTid],[takstType],[rabatKode] ,[rabatType] , 'mo' as tn , Amount100 FROM [dbo].[mobilPayment]  where slutTid >GETDATE() and [device] " + s + "union" _
        + " SELECT [DeviceID] as device ,[regNumber],[startTid],[slutTid],[takstType],[rabatKode],[rabatType], 'ca' as tn  , Amount100 FROM [dbo].[TransActionTable]  where [PaymentType]=1 and slutTid >GETDATE() and [DeviceID] " + s
    End Function

    ''' <summary>
    ''' startTid and regNr are raw SQL fragments. startTid must complete a predicate that starts
    ''' with the startTid column, and regNr is appended after the device condition of each branch.
    ''' </summary>
    Public Shared Function selectStrRegNumbers(ByVal devs As List(Of Long), ByVal startTid As String, ByVal regNr As String) As String
        Dim s As String = devList(devs)

        Return "SELECT [Device_ID] as device,[regNumber],[startTid],[slutTid],[takstType],[rabatKode] ,[rabatType], 'co' as tn , Amount*100 as Amount100 " _
            + "FROM [CoinEvents] where (startTid " + startTid + " ) And [Device_ID] " + s + " " + regNr + "union  " _
            + "SELECT[device] ,[regNumber],[startTid],[slutTid],[takstType],[rabatKode] ,[rabatType] , 'mo' as tn ,  Amount100 FROM [dbo].[mobilPayment] " _
            + " where (startTid " + startTid + " ) and [device] " + s + " " + regNr + "union " _
            + "SELECT [DeviceID] as device ,[regNumber],[startTid],[slutTid],[takstType],[rabatKode],[rabatType], 'ca' as tn , Amount100 " _
            + " FROM [dbo].[TransActionTable]  where [PaymentType]=1 and (startTid " + startTid + " ) and [DeviceID] " + s + " " + regNr
    End Function

    Public Shared Function ParseRegnr(ByVal re As SqlDataReader) As InCheck
        Dim ic As New InCheck()
        ic.isForud = True
        ic.device = re.GetInt64(0)
        ic.runNr = ""
        ic.regnr = re.GetString(1)
        ' inTime takes the payment's start time and maxTime its end time.
        ic.inTime = re.GetDateTime(2)
        ic.maxTime = re.GetDateTime(3)

        If re.IsDBNull(4) Then
            ic.takstType = ""
        Else
            ic.takstType = re.GetString(4)
        End If
        If re.IsDBNull(5) Then
            ic.rabatKode = ""
        Else
            ic.rabatKode = re.GetString(5)
        End If
        If re.IsDBNull(6) Then
            ic.rabatType = ""
        Else
            ic.rabatType = re.GetString(6)
        End If
        If Not re.IsDBNull(7) Then
            ' Ignores case, so "co" gives fotudE.co. On unrecognised text TryParse leaves the
            ' default value.
            [Enum].TryParse(re.GetString(7), True, ic.forudType)
        End If
        ic.amount100 = re.GetInt64(8)
        Return ic
    End Function

    Public Shared Function RegnrList(ByVal devs As List(Of Long)) As List(Of InCheck)
        Dim list As New List(Of InCheck)
        Dim solDb = Sydalor.Util.Data.SolBase.GetInstance()
        Dim sqlRegnr = selectStrRegNumbers(devs)
        Dim re = solDb.OpenDataReader(sqlRegnr, Nothing)
        If (re Is Nothing) Then
            Return list
        End If
        Try
            While (re.Read())
                Dim ic = ParseRegnr(re)
                If Not (ic Is Nothing) Then
                    list.Add(ic)
                End If
            End While
        Finally
            re.Close()
        End Try
        Return list
    End Function


    Public Shared Function RegnrList(ByVal devs As List(Of Long), ByVal startTid As String, ByVal regNr As String) As List(Of InCheck)
        Dim list As New List(Of InCheck)
        Dim solDb = Sydalor.Util.Data.SolBase.GetInstance()
        Dim sqlRegnr = selectStrRegNumbers(devs, startTid, regNr)
        Dim re = solDb.OpenDataReader(sqlRegnr, Nothing)
        If (re Is Nothing) Then
            Return list
        End If
        While (re.Read())
            Dim ic = ParseRegnr(re)
            If Not (ic Is Nothing) Then
                list.Add(ic)
            End If
        End While
        re.Close()
        Return list
    End Function
    Public Sub CheckMaxTime(ByVal ic As InCheck)
        ' Keeps the later of the two end times. Merging an item that ends 12:00 into one that ends
        ' 10:00 moves maxTime to 12:00.
        If maxTime < ic.maxTime Then
            maxTime = ic.maxTime
        End If
    End Sub

    Friend Class RegNrSoter
        Implements IComparer(Of InCheck)

        Public Function Compare(x As InCheck, y As InCheck) As Integer Implements IComparer(Of InCheck).Compare
            ' Sorts by plate ignoring case, then by in-time ascending for the same plate.
            Dim r As Integer = String.Compare(x.regnr, y.regnr, StringComparison.InvariantCultureIgnoreCase)
            If (r = 0) Then
                r = Date.Compare(x.inTime, y.inTime)
            End If
            Return r
        End Function
    End Class



End Class
End Namespace
