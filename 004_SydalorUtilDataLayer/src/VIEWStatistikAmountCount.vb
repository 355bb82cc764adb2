Imports System.Text
Imports System.Data.SqlClient

''' <summary>
''' Statistics readers. One lists the device members of statistic groups, and the other totals
''' payment amounts and counts per device per week.
''' </summary>
Public Class VIEWStatistikAmountCount : Inherits BasicData

    ''' <summary>
    ''' One object per group/device pair from the join. A group with three devices yields three
    ''' objects that share the same navn and pZone.
    ''' </summary>
    Public Class StatisticZoneDevice
        Private _navn As String
        Public ReadOnly Property navn As String
            Get
                Return _navn
            End Get
        End Property
        Private _pZone As String
        Public ReadOnly Property pZone As String
            Get
                Return _pZone
            End Get
        End Property
        Private _device As Long
        Public ReadOnly Property device As Long
            Get
                Return _device
            End Get
        End Property
        ''' <summary>
        ''' Protected, so outside code gets instances only through List.
        ''' </summary>
        Protected Sub New(ByVal n As String, ByVal z As String, ByVal d As Long)
            _navn = n
            _pZone = z
            _device = d
        End Sub
        Protected Shared ReadOnly Property selstr As String
            Get
                Return "SELECT StatistikGruppe.Navn, StatistikGruppe.PZone, StatistikGruppeDevices.Devices_ID " &
        " FROM StatistikGruppe INNER JOIN StatistikGruppeDevices ON StatistikGruppe.ID = StatistikGruppeDevices.StatistikGruppe_ID"
            End Get
        End Property
        ''' <summary>
        ''' Reads columns 0 and 1 as strings and column 2 as Int64. If any of these throws, for
        ''' example on a NULL or a different column type, the exception is caught and Nothing is
        ''' returned.
        ''' </summary>
        Protected Shared Function Parse(ByVal re As SqlDataReader) As StatisticZoneDevice
            Dim rtn As StatisticZoneDevice = Nothing
            Try
                rtn = New StatisticZoneDevice(re.GetString(0), re.GetString(1), re.GetInt64(2))

            Catch ex As Exception
            End Try
            Parse = rtn
        End Function
        ''' <summary>
        ''' Returns every readable group/device row. Rows where Parse returns Nothing are skipped.
        ''' If reading fails partway, the exception is caught and the rows collected so far are
        ''' returned.
        ''' </summary>
        Public Shared Function List() As List(Of StatisticZoneDevice)
            Dim local As New List(Of StatisticZoneDevice)
            Dim _s As Sydalor.Util.Data.SolBase = Sydalor.Util.Data.SolBase.GetInstance()
            Dim re As SqlDataReader = _s.OpenDataReader(selstr)
            ' No reader gives an empty list rather than Nothing.
            If re Is Nothing Then Return local
            Try
                Do While (re.Read())
                    Dim tmp As StatisticZoneDevice = Parse(re)
                    If Not tmp Is Nothing Then
                        local.Add(tmp)
                    End If
                Loop
            Catch ex As Exception

            Finally
                ' Runs on both normal and failed reads, so the reader is closed whenever one was
                ' opened.
                If (Not re Is Nothing) Then re.Close()
            End Try
            List = local
        End Function
    End Class

    ''' <summary>
    ''' One aggregated row from GetAmountCount: device, summed Amount100, number of payments, week
    ''' and year.
    ''' </summary>
    Public Class AmountCount
        Private mDevice As Long = 0
        Public ReadOnly Property devive As Long
            Get
                Return mDevice
            End Get
        End Property
        Private mAmount As Long = 0
        Public ReadOnly Property Amount As Long
            Get
                Return mAmount
            End Get
        End Property
        Private mAntal As Integer = 0
        Public ReadOnly Property Antal As Integer
            Get
                Return mAntal
            End Get
        End Property
        Private mAar As Integer = 0
        Public ReadOnly Property aar As Integer
            Get
                Return mAar
            End Get
        End Property
        Private mUge As Integer = 0
        Public ReadOnly Property Uge As Integer
            Get
                Return mUge
            End Get
        End Property
        Protected Sub New()
        End Sub
        ''' <summary>
        ''' The ordinals follow the select list of GetAmountCount, where uge (3) comes before aar
        ''' (4). Swapping them in the query without changing this method would exchange week and
        ''' year.
        ''' </summary>
        Public Shared Function Parse(ByVal re As SqlDataReader) As AmountCount
            Dim tmp As New AmountCount

            tmp.mDevice = CLng(BasicData.Data(re, 0))
            tmp.mAmount = CLng(BasicData.Data(re, 1))
            tmp.mAntal = CInt(BasicData.Data(re, 2))
            tmp.mUge = CInt(BasicData.Data(re, 3))
            tmp.mAar = CInt(BasicData.Data(re, 4))

            Parse = tmp
        End Function
    End Class

    ''' <summary>
    ''' pWhere is placed after BETWEEN in all four subqueries, so it must be a complete "low AND
    ''' high" expression, such as "'2020-01-01' and '2020-01-31'". The same range applies to every
    ''' source table.
    ''' </summary>
    Public Shared Function GetAmountCount(ByVal pWhere As String) As List(Of AmountCount)
        Dim tSQL As String

        ' Makes Monday the first day of the week, which decides where the DATEPART(wk) week
        ' numbers in the grouping change. Without it, week boundaries follow the session's default
        ' first day.
        tSQL = "set DATEFIRST 1; "
        tSQL = tSQL & "select DeviceID,SUM(amount100)as amount100,COUNT(*) as antal, DATEPART(wk,TransactionTimeStampDT) as uge,DATEPART(yy,TransactionTimeStampDT) as aar "
        tSQL = tSQL & "from (SELECT TransactionTimeStampDT, Amount100, DeviceID, tn FROM  "
        ' Only TransActionTable rows with ReturnCode = 0 are counted. Rows from the other three
        ' sources are taken without such a filter.
        tSQL = tSQL & "(SELECT TransactionTimeStampDT, Amount100, DeviceID, 'TransActionTable' AS tn "
        tSQL = tSQL & "FROM dbo.TransActionTable "
        tSQL = tSQL & "where ReturnCode = 0 and TransactionTimeStampDT between " & pWhere & " "
        tSQL = tSQL & " UNION ALL "
        tSQL = tSQL & "SELECT TransactionTimeStampDT, Amount100, DeviceID, 'NoneTransActionTable' AS tn "
        tSQL = tSQL & "FROM dbo.NoneTransActionTable "
        tSQL = tSQL & "where TransactionTimeStampDT between " & pWhere & " "
        tSQL = tSQL & " UNION ALL "
        ' Coin amounts are multiplied by 100 to match the Amount100 scale of the other sources.
        ' For example, Amount 5 becomes 500.
        tSQL = tSQL & "SELECT ClientTime AS TransactionTimeStampDT, Amount * 100 AS Amount100, Device_ID AS DeviceID, 'CoinEvents' AS tn "
        tSQL = tSQL & "FROM dbo.CoinEvents "
        tSQL = tSQL & "where ClientTime between " & pWhere & " "
        tSQL = tSQL & " UNION ALL "
        tSQL = tSQL & "SELECT paytime AS TransactionTimeStampDT, amount100, device AS deviceID, 'mobilepay' AS tn "
        tSQL = tSQL & "FROM dbo.mobilPayment "
        tSQL = tSQL & "where paytime between " & pWhere & " "
        tSQL = tSQL & ") AS DERIVEDTBL "
        tSQL = tSQL & ")as tt1 "
        ' Rows from all four sources are grouped together. Three payments by device 7 in week 12
        ' become one row with antal 3 and the summed amount100. Days of the same week that fall in
        ' different years produce separate rows, because year is part of the key.
        tSQL = tSQL & "group by DATEPART(yy,TransactionTimeStampDT),DATEPART(wk,TransactionTimeStampDT),DeviceID "
        tSQL = tSQL & "order by DATEPART(yy,TransactionTimeStampDT),DATEPART(wk,TransactionTimeStampDT),DeviceID "

        Dim tDr As SqlDataReader
        Dim list As New List(Of AmountCount)
        Dim tmp As Sydalor.Util.Data.SolBase = Sydalor.Util.Data.SolBase.GetInstance()
        tDr = tmp.OpenDataReader(tSQL)
        If tDr Is Nothing Then Return list
        Try
            Do While (tDr.Read())
                ' A failing Parse ends the loop through the Catch below, and the list keeps the
                ' rows added before it.
                list.Add(AmountCount.Parse(tDr))
            Loop
        Catch ex As Exception

        Finally
            If (Not tDr Is Nothing) Then tDr.Close()
        End Try

        GetAmountCount = list
    End Function
End Class
