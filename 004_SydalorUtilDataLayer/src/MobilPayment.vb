Option Strict On
Option Explicit On
Imports System.Text
Imports Sydalor.Util.Data
Public Class MobilPayment
    ''' <summary>
    ''' -1 marks an instance not yet filled from a row; Parse overwrites it with the ID column.
    ''' </summary>
    Protected ID_ As Int64 = -1
    Protected device_ As Int64
    Protected OrderID_ As String
    Protected paytime_ As Date
    Protected amount100_ As Int64
    Protected parktime_ As Int64
    Protected mobilStatus_ As Int64
    Protected processed_ As Boolean
    Protected transactionID_ As String
    Protected createDate_ As Date
    Protected updateTime_ As Date

    Public ReadOnly Property ID As Int64
        Get
            Return ID_
        End Get
    End Property
    Public ReadOnly Property device As Int64
        Get
            Return device_
        End Get
    End Property
    Public ReadOnly Property OrderID As String
        Get
            Return OrderID_
        End Get
    End Property
    Public ReadOnly Property paytime As Date
        Get
            Return paytime_
        End Get
    End Property
    Public ReadOnly Property amount100 As Int64
        Get
            Return amount100_
        End Get
    End Property
    Public ReadOnly Property parktime As Int64
        Get
            Return parktime_
        End Get
    End Property
    Public ReadOnly Property mobilStatus As Int64
        Get
            Return mobilStatus_
        End Get
    End Property
    Public ReadOnly Property processed As Boolean
        Get
            Return processed_
        End Get
    End Property
    Public ReadOnly Property transactionID As String
        Get
            Return transactionID_
        End Get
    End Property
    Public ReadOnly Property createDate As Date
        Get
            Return createDate_
        End Get
    End Property
    Public ReadOnly Property updateTime As Date
        Get
            Return updateTime_
        End Get
    End Property
    ''' <summary>
    ''' Reads columns by position 0 to 10, so the reader must come from a query with selectStr's
    ''' column order. GetString and GetDateTime throw on NULL values. The Catch rethrows, so a bad
    ''' row raises an error instead of returning a partly filled object.
    ''' </summary>
    Public Shared Function Parse(re As SqlClient.SqlDataReader) As MobilPayment
        Dim tmp As MobilPayment = Nothing
        Try
            tmp = New MobilPayment
            tmp.ID_ = re.GetInt64(0)
            tmp.device_ = re.GetInt64(1)
            tmp.OrderID_ = re.GetString(2)
            tmp.paytime_ = re.GetDateTime(3)
            tmp.amount100_ = re.GetInt64(4)
            tmp.parktime_ = re.GetInt64(5)
            tmp.mobilStatus_ = re.GetInt64(6)
            tmp.processed_ = re.GetBoolean(7)
            tmp.transactionID_ = re.GetString(8)
            tmp.createDate_ = re.GetDateTime(9)
            tmp.updateTime_ = re.GetDateTime(10)
        Catch ex As Exception
            Throw

        End Try
        Return tmp
    End Function
    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a T-SQL string literal: 12'30 becomes
    ''' 12''30. Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return If(value, String.Empty).Replace("'", "''")
    End Function
    ''' <summary>
    ''' The processed=1 filter sits inside the derived table e, so callers can append their own
    ''' WHERE clause after this text without an AND.
    ''' </summary>
    Public Shared ReadOnly Property selectStr As String
        Get
            Return "SELECT * FROM (" &
                "SELECT ID,device,OrderID,paytime,amount100,parktime,mobilStatus,processed,transactionID,createDate,updateTime FROM mobilPayment WHERE processed=1" &
                ") AS e "
        End Get
    End Property

    ''' <summary>
    ''' Returns one entry per device, keyed by DeviceID and flagged withPart. Times are "HH:mm"
    ''' strings: ":00" is added to the start and ":59" to the end, so the defaults span 00:00:00 to
    ''' 23:59:59 inclusive. Style 105 reads the dd-MM-yyyy date part.
    ''' </summary>
    Public Shared Function HentCoinStatusByDate(ByVal pFromDate As Date, ByVal pToDate As Date, Optional pFromTime As String = "00:00", Optional pToTime As String = "23:59") As SortedList(Of Long, DeviceIDAndAmount)
        Dim tmpData As New SortedList(Of Int64, DeviceIDAndAmount)
        Dim sb As New StringBuilder
        sb.Append(DeviceIDAndAmount.SelectMobilePay)
        sb.Append("WHERE ")
        sb.Append("processed=1 AND ")
        sb.Append("([paytime] BETWEEN  ")
        sb.Append("CONVERT(DATETIME, '" & pFromDate.ToString("dd-MM-yyyy") & " " & SqlText(pFromTime) & ":00', 105) AND ")
        sb.Append("CONVERT(DATETIME, '" & pToDate.ToString("dd-MM-yyyy") & " " & SqlText(pToTime) & ":59', 105)) ")
        ' Grouping by device gives one row per device, so tmpData.Add, which throws on a duplicate
        ' key, sees each device once.
        sb.Append("GROUP BY [device] ")
        Dim ReaderMobil As SqlClient.SqlDataReader = Nothing
        Try
            ReaderMobil = SolBase.GetInstance().OpenDataReader(sb.ToString())
        Catch ex As Exception
            ReaderMobil = Nothing
        End Try
        If ReaderMobil Is Nothing Then
        Else
            Try
                Do While ReaderMobil.Read
                    Dim DIaA As DeviceIDAndAmount = DeviceIDAndAmount.Parse(ReaderMobil)
                    DIaA.withPart = True
                    tmpData.Add(DIaA.DeviceID, DIaA)
                Loop
            Catch ex As Exception
                ' Errors while reading are rethrown; Finally still closes the reader.
                Throw

            Finally
                ReaderMobil.Close()
            End Try
        End If
        Return tmpData
    End Function
    ''' <summary>
    ''' Sums amount100 and parktime and counts payments for each distinct paytime value over whole
    ''' days, tagging each row with 'mobilepayment' in column tn. An empty device list drops the
    ''' device filter, so all devices are included.
    ''' </summary>
    Public Shared Function TimeAmountCount(ByVal pALDeviceID As List(Of Long), ByVal pFromDate As Date, ByVal pToDate As Date) As List(Of VIEWAlleTransaktioner.TimeAmountCountTableName)
        Dim sqlStr As StringBuilder = New StringBuilder()
        sqlStr.Append("SELECT [paytime],")
        sqlStr.Append("SUM([amount100]) AS Amount, ")
        sqlStr.Append("COUNT(Device) AS Antal,'mobilepayment' as  tn , sum(parktime) as tt  FROM [mobilPayment] ")
        sqlStr.Append("WHERE ")
        sqlStr.Append("processed=1 AND ")
        sqlStr.Append("([paytime] BETWEEN  ")
        sqlStr.Append("CONVERT(DATETIME, '" & pFromDate.ToString("dd-MM-yyyy") & " 00:00:00', 105) AND ")
        sqlStr.Append("CONVERT(DATETIME, '" & pToDate.ToString("dd-MM-yyyy") & " 23:59:59', 105)) ")
        If pALDeviceID.Count > 0 Then
            Dim first = True
            sqlStr.Append(" and Device in(")
            For Each de As Long In pALDeviceID
                If first Then
                    first = False
                Else
                    sqlStr.Append(",")
                End If
                ' Device IDs are Long values written as digits, so no quoting is needed; {3, 8}
                ' gives " and Device in(3,8)".
                sqlStr.Append(de.ToString)
            Next

            sqlStr.Append(")")
        End If
        ' Grouping is on the exact timestamp, so payments combine only when their paytime values
        ' are identical.
        sqlStr.Append("GROUP BY [paytime]")
        Dim tmpData As New List(Of VIEWAlleTransaktioner.TimeAmountCountTableName)
        Dim ReaderMobil As SqlClient.SqlDataReader = Nothing
        Try
            ReaderMobil = SolBase.GetInstance().OpenDataReader(sqlStr.ToString())
        Catch ex As Exception
            ReaderMobil = Nothing
            ' Unlike the other readers in this class, a failure to open the reader here reaches
            ' the caller.
            Throw
        End Try
        If ReaderMobil Is Nothing Then
        Else
            Try
                ' A failure during reading is swallowed, so the caller receives the rows parsed up
                ' to that point.
                Do While ReaderMobil.Read
                    Dim tm = VIEWAlleTransaktioner.TimeAmountCountTableName.Parse(ReaderMobil, True)
                    tmpData.Add(tm)
                Loop
            Catch ex As Exception

            Finally
                ReaderMobil.Close()
            End Try
        End If
        Return tmpData
    End Function
    ''' <summary>
    ''' Returns processed payments for the given devices whose paytime falls between the two bounds,
    ''' built as in HentCoinStatusByDate. An empty device list returns an empty list without
    ''' querying.
    ''' </summary>
    Public Shared Function HentAlle(devs As List(Of Int64), fromDate As Date, toDate As Date, Optional fromTime As String = "00:00", Optional toTime As String = "23:59") As List(Of MobilPayment)
        Dim tmp As New List(Of MobilPayment)
        If devs.Count < 1 Then
            Return tmp
        End If
        Dim sb As New StringBuilder
        sb.Append(selectStr)
        sb.Append(" WHERE ")
        sb.Append("(device ")
        ' One device uses "=" and several use IN: {4} gives "(device =4)" and {4, 7} gives
        ' "(device  in(4,7))".
        If devs.Count = 1 Then
            sb.Append("=" & devs(0).ToString)
        Else
            sb.Append(" in(")
            Dim first = True
            For Each de As Long In devs
                If first Then
                    first = False
                Else
                    sb.Append(",")
                End If
                sb.Append(de.ToString)
            Next
            sb.Append(")")
        End If
        sb.Append(") AND ")
        sb.Append("([paytime] BETWEEN  ")
        sb.Append("CONVERT(DATETIME, '" & fromDate.ToString("dd-MM-yyyy") & " " & SqlText(fromTime) & ":00', 105) AND ")
        sb.Append("CONVERT(DATETIME, '" & toDate.ToString("dd-MM-yyyy") & " " & SqlText(toTime) & ":59', 105)) ")
        Dim reMobil As SqlClient.SqlDataReader = Nothing
        Try
            reMobil = SolBase.GetInstance().OpenDataReader(sb.ToString())
        Catch ex As Exception
            ' A failure to open the reader is swallowed and the result is empty. A failure while
            ' reading keeps the payments parsed so far.
            reMobil = Nothing
        End Try
        If reMobil Is Nothing Then
        Else
            Try
                While reMobil.Read()
                    Dim m1 As MobilPayment = Parse(reMobil)
                    tmp.Add(m1)
                End While
            Catch ex As Exception
            Finally
                reMobil.Close()
            End Try
        End If
        Return tmp
    End Function
    ''' <summary>
    ''' Both arguments are raw SQL fragments. dateTimeStr must complete a condition on payTime, such
    ''' as a BETWEEN clause. strDev must be a condition on device, such as "= 5" or "in(1,2)", and
    ''' callers are responsible for getting both right. An empty strDev leaves all devices in.
    ''' </summary>
    Public Shared Function HentAlleDevAmount(ByVal dateTimeStr As String, ByVal strDev As String) As List(Of DeviceIDAndAmountGebyr)
        Dim straction As String = DeviceIDAndAmountGebyr.SelectMobilePay & " WHERE processed=1 and payTime " & dateTimeStr
        If Not String.IsNullOrEmpty(strDev) Then
            straction = straction & " AND (device " & strDev & ")"
        End If
        straction = straction & " order by payTime "
        Dim tmp As New List(Of DeviceIDAndAmountGebyr)
        ' If OpenDataReader returns Nothing, the result is an empty list; an exception from it is
        ' not caught here and reaches the caller. A failure while reading returns the rows parsed
        ' so far, in payTime order.
        Dim re As SqlClient.SqlDataReader = SolBase.GetInstance.OpenDataReader(straction)
        If re Is Nothing Then
            Return tmp
        Else
            Try
                Dim d As DeviceIDAndAmountGebyr
                While re.Read
                    d = DeviceIDAndAmountGebyr.ParseMobil(re)
                    tmp.Add(d)
                End While
            Catch ex As Exception
            Finally
                re.Close()
            End Try
            Return tmp
        End If

    End Function
End Class
