Imports System.Data.SqlClient
Imports System.Text
Imports Sydalor.Util
Imports Sydalor.Util.Data

'DAL class for SwippPayments
Public Class SwippPayment
#Region "DAL Properties"
    Protected ID_ As Int64
    Protected device_ As Int64
    Protected phone_ As Int64
    Protected orderId_ As String
    Protected payTime_ As Date
    Protected amount_ As Int64
    Protected parkTime_ As Int64 'TID parkeret
    Protected swippStatus_ As String
    ''' <summary>
    ''' Filled from a database boolean via CLng, so Proccessed is -1 when the column is true and 0
    ''' when it is false, not 1 and 0.
    ''' </summary>
    Protected proccessed_ As Int64
    ''' <summary>
    ''' Held as a number although the column is read as text; Parse converts it with CLng, so text
    ''' that is not numeric fails the conversion inside Parse's Try.
    ''' </summary>
    Protected transActionId_ As Int64
    Protected createDate_ As Date
    Protected updateTime_ As Date


#End Region
#Region "DAL Methods"
    Public ReadOnly Property ID As Int64
        Get
            Return ID_
        End Get
    End Property
    Public ReadOnly Property Device As Int64
        Get
            Return device_
        End Get
    End Property

    Public ReadOnly Property Phone As Int64
        Get
            Return phone_
        End Get
    End Property


    Public ReadOnly Property OrderId As String
        Get
            Return orderId_
        End Get
    End Property

    Public ReadOnly Property PayTime As Date
        Get
            Return payTime_
        End Get
    End Property

    Public ReadOnly Property Amount As Int64
        Get
            Return amount_
        End Get
    End Property


    Public ReadOnly Property ParkTime As Int64
        Get
            Return parkTime_
        End Get
    End Property


    Public ReadOnly Property SwippStatus As String
        Get
            Return swippStatus_
        End Get
    End Property

    Public ReadOnly Property Proccessed As Int64
        Get
            Return proccessed_
        End Get
    End Property

    Public ReadOnly Property TransactionId As Int64
        Get
            Return transActionId_
        End Get
    End Property

    Public ReadOnly Property CreateDate As Date
        Get
            Return createDate_
        End Get
    End Property

    Public ReadOnly Property UpdateTime As Date
        Get
            Return updateTime_
        End Get
    End Property
    ''' <summary>
    ''' Reads one row by ordinal, in the column order of selectStr (0 ID through 10 updateTime).
    ''' phone_ is never read here, so Phone stays 0 on every parsed object.
    ''' </summary>
    Public Shared Function Parse(re As SqlDataReader) As SwippPayment
        Dim sp As SwippPayment = Nothing
        ' The object is created before any column is read, so if a read or conversion throws, the
        ' exception is swallowed. Fields up to the failing column keep their values, the rest keep
        ' their defaults, and that half-filled object is still returned.
        Try
            sp = New SwippPayment
            sp.ID_ = re.GetInt64(0)
            sp.device_ = re.GetInt64(1)

            sp.orderId_ = re.GetString(2)
            sp.payTime_ = re.GetDateTime(3)
            sp.amount_ = re.GetInt64(4)
            sp.parkTime_ = re.GetInt64(5)
            ' Column 6 is read as Int64 and turned into text, e.g. 3 becomes "3", so SwippStatus
            ' compares as a string.
            sp.swippStatus_ = CStr(re.GetInt64(6))
            ' CLng(True) is -1 in Visual Basic, so a processed row gives -1.
            sp.proccessed_ = CLng(re.GetBoolean(7))
            ' Column 8 comes back as a string and is parsed to Long, e.g. "123" becomes 123.
            sp.transActionId_ = CLng(re.GetString(8))
            sp.createDate_ = re.GetDateTime(9)
            sp.updateTime_ = re.GetDateTime(10)
        Catch ex As Exception

        End Try
        Return sp
    End Function
    ''' <summary>
    ''' The column order here is the contract for Parse's ordinals. Adding, removing or reordering a
    ''' column means changing Parse to match.
    ''' </summary>
    Public Shared ReadOnly Property selectStr As String
        Get
            Return "SELECT ID,device,OrderID,paytime,amount100,parktime,swippStatus,processed,transactionID,createDate,updateTime FROM swippPayment "
        End Get
    End Property
    ''' <summary>
    ''' Returns one DeviceIDAndAmount per device whose payments fall in the range, keyed by device
    ''' ID. The range is built as text in dd-MM-yyyy HH:mm:ss form, which SQL Server style 105 reads
    ''' as day-month-year.
    ''' </summary>
    Public Shared Function HentCoinStatusByDate(pFromDate As DateTime,
                                    pToDate As DateTime,
                                    Optional pFromTime As String = "00:00",
                                    Optional pToTime As String = "23:59") As SortedList(Of Long, DeviceIDAndAmount)
        Dim Statuser As New SortedList(Of Long, DeviceIDAndAmount)
        Dim sSQL As New StringBuilder
        sSQL.Append(DeviceIDAndAmount.SelectSwippPay)
        sSQL.Append("WHERE ")
        sSQL.Append("([paytime] BETWEEN  ")
        sSQL.Append("CONVERT(DATETIME, @fromTime, 105) AND ")
        sSQL.Append("CONVERT(DATETIME, @toTime, 105)) ")
        ' Grouping by device is what keeps the keys unique for the SortedList.Add below.
        sSQL.Append("GROUP BY [device] ")
        Dim dr As SqlDataReader = Nothing
        Try
            ' The adapter's SelectCommand carries the SQL text and connection, and is taken so the
            ' two range parameters can be bound before executing.
            Dim cmd As SqlCommand = SolBase.GetInstance.OpenDataAdapter(sSQL.ToString).SelectCommand
            ' Seconds are appended to the hh:mm option: a pFromTime of "08:30" becomes "08:30:00".
            cmd.Parameters.AddWithValue("@fromTime", pFromDate.ToString("dd-MM-yyyy") + " " + pFromTime + ":00")
            ' The end gets ":59" so the whole last minute is included: a pToTime of "17:00"
            ' becomes "17:00:59", and the default "23:59" becomes "23:59:59".
            cmd.Parameters.AddWithValue("@toTime", pToDate.ToString("dd-MM-yyyy") + " " + pToTime + ":59")
            dr = cmd.ExecuteReader()
        Catch ex As Exception
            ' Any failure to build or run the command ends in an empty result rather than an
            ' exception.
            dr = Nothing
        End Try
        If dr Is Nothing Then Return Statuser
        Try
            While dr.Read
                Dim PayReportsLine As DeviceIDAndAmount = DeviceIDAndAmount.Parse(dr)
                PayReportsLine.withPart = True
                ' SortedList.Add throws on a repeated device ID. The Catch below would then stop
                ' reading and keep only the rows added so far.
                Statuser.Add(PayReportsLine.DeviceID, PayReportsLine)
            End While
        Catch ex As Exception
        Finally
            ' Finally closes the reader whether the loop completes or throws, so the connection's
            ' reader is released in both cases.
            dr.Close()
        End Try
        Return Statuser
    End Function
    ''' <summary>
    ''' Sums amount100, counts rows and sums parktime per distinct paytime. The range runs over
    ''' whole days, from 00:00:00 on pFromDate to 23:59:59 on pToDate. Each row is tagged with the
    ''' constant 'swipppayment' in column tn.
    ''' </summary>
    Public Shared Function TimeAmountCount(pALDeviceID As List(Of Int64),
                                        pFromDate As DateTime,
                                      pToDate As DateTime, showOre As Boolean) As List(Of VIEWAlleTransaktioner.TimeAmountCountTableName)


        Dim sSQL As New StringBuilder
        sSQL.Append("SELECT [paytime],")
        sSQL.Append("SUM([amount100]) AS Amount, ")
        sSQL.Append("COUNT(Device) AS Antal,'swipppayment' as  tn , sum(parktime) as tt  FROM [swippPayment] ")
        sSQL.Append("WHERE ")
        sSQL.Append("([paytime] BETWEEN  ")
        sSQL.Append("CONVERT(DATETIME, '" + pFromDate.ToString("dd-MM-yyyy") + " 00:00:00', 105) AND ")
        sSQL.Append("CONVERT(DATETIME, '" + pToDate.ToString("dd-MM-yyyy") + " 23:59:59', 105)) ")
        Dim sqlParams As New ArrayList
        ' An empty device list adds no filter, so all devices are counted. This is unlike
        ' HentAlle, which returns nothing for an empty list.
        If pALDeviceID.Count > 0 Then
            sSQL.Append("AND device IN (")
            For i As Integer = 0 To pALDeviceID.Count - 1
                ' One parameter per device: for three IDs the clause reads "device IN
                ' (@Device0,@Device1,@Device2)", and each name is paired with its value in
                ' sqlParams.
                sSQL.Append(If(i > 0, ",", "") & "@Device" & i)
                sqlParams.Add(New SqlParameter("@Device" & i, pALDeviceID(i)))
            Next
            sSQL.Append(") ")
        End If
        ' Grouping is by the exact timestamp, so only payments sharing the same paytime are merged
        ' into one row.
        sSQL.Append("GROUP BY [paytime]")
        Dim l As New List(Of VIEWAlleTransaktioner.TimeAmountCountTableName)
        Dim dr As SqlDataReader = Nothing
        Try
            ' OpenDataReader receives the collected parameters. A failure there yields the empty
            ' list below.
            dr = SolBase.GetInstance.OpenDataReader(sSQL.ToString, sqlParams)
        Catch ex As Exception
            dr = Nothing
        End Try
        If dr Is Nothing Then Return l
        Try
            While dr.Read
                Dim n As VIEWAlleTransaktioner.TimeAmountCountTableName = VIEWAlleTransaktioner.TimeAmountCountTableName.Parse(dr, True)
                l.Add(n)
            End While
        Catch ex As Exception
        Finally
            dr.Close()
        End Try
        Return l
    End Function
    ''' <summary>
    ''' Loads full SwippPayment rows for the given devices within the date and time range. The time
    ''' strings get seconds appended exactly as in HentCoinStatusByDate.
    ''' </summary>
    Public Shared Function HentAlle(devs As list(Of Int64), fromDate As Date, toDate As Date, Optional ByVal fromTime As String = "00:00", Optional ByVal toTime As String = "23:59") As List(Of SwippPayment)

        Dim liste As New List(Of SwippPayment)
        ' No devices means no query at all and an empty list.
        If Not (devs.Count > 0) Then Return liste

        Dim dsStr As New StringBuilder
        dsStr.Append(selectStr)
        dsStr.Append(" WHERE ")
        dsStr.Append("(device ")
        ' One device uses an equality test and several use an IN list, with IDs written into the
        ' text as numbers. For {7, 12} the text becomes "(device  in(7,12)) AND", and for {7} it
        ' becomes "(device =7) AND".
        If devs.Count = 1 Then
            dsStr.Append("=" + devs.Item(0).ToString)

        Else
            dsStr.Append(" in(")
            ' The flag suppresses the comma before the first ID only.
            Dim first As boolean = True
            For Each dev As Int64 In devs
                If first Then
                    first = False
                Else
                    dsStr.Append(",")
                End If
                dsStr.Append(dev.ToString)
            Next
            dsStr.Append(")")
        End If

        ' This closes the parenthesis opened before "device", so both branches above must leave
        ' the text open at that point.
        dsStr.Append(") AND ")
        dsStr.Append("([paytime] BETWEEN  ")
        dsStr.Append("CONVERT(DATETIME, @fromTime, 105) AND ")
        dsStr.Append("CONVERT(DATETIME, @toTime, 105)) ")
        Dim dr As SqlDataReader = Nothing
        Try
            Dim cmd As SqlCommand = SolBase.GetInstance.OpenDataAdapter(dsStr.ToString).SelectCommand
            cmd.Parameters.AddWithValue("@fromTime", fromDate.ToString("dd-MM-yyyy") + " " + fromTime + ":00")
            cmd.Parameters.AddWithValue("@toTime", toDate.ToString("dd-MM-yyyy") + " " + toTime + ":59")
            dr = cmd.ExecuteReader()
        Catch ex As Exception
            dr = Nothing
        End Try

        If dr Is Nothing Then Return liste
        Try
            While dr.Read
                Dim s As SwippPayment
                ' Parse may return an object with only some fields set if a column failed. It is
                ' added to the list regardless.
                s = Parse(dr)
                liste.Add(s)
            End While
        Catch ex As Exception
        Finally
            dr.Close()
        End Try
        Return liste


    End Function
#End Region
    ''' <summary>
    ''' Liste over deviceID og amount
    ''' </summary>
    Public Shared Function HentAlleDevAmount(Optional p1 As String = Nothing) As List(Of DeviceIDAndAmountGebyr)
        ' Without p1 every row of SelectSwippPay is returned. Otherwise p1 is appended as the text
        ' of the WHERE condition.
        Dim liste As New List(Of DeviceIDAndAmountGebyr)
        Dim dr As SqlDataReader

        Dim group As DeviceIDAndAmountGebyr
        If IsNothing(p1) Then
            ' OpenDataReader is called outside any Try here, so an exception from it reaches the
            ' caller instead of yielding an empty list.
            dr = SolBase.GetInstance.OpenDataReader(DeviceIDAndAmountGebyr.SelectSwippPay)
        Else
            dr = SolBase.GetInstance.OpenDataReader(DeviceIDAndAmountGebyr.SelectSwippPay & " WHERE " & p1)
        End If

        If dr Is Nothing Then Return liste
        Try
            While dr.Read
                ' Rows are parsed with ParseSwipp; a read error ends the loop through the Catch,
                ' keeping the rows already added.
                group = DeviceIDAndAmountGebyr.ParseSwipp(dr)
                liste.Add(group)
            End While
        Catch ex As Exception
        Finally
            dr.Close()
        End Try
        Return liste
    End Function


End Class
''' <summary>
''' Each row is indexed under two codes, Type and AltType, so either code finds the same object.
''' </summary>
Public Class TakstTyper
    Public ID As Int64
    Public Type As String
    Public Tekst As String
    Public AltType As String
    Public Shared Function Hent() As SortedList(Of String, TakstTyper)
        Dim typer As New SortedList(Of String, TakstTyper)
        Dim dr As SqlDataReader = SolBase.GetInstance.OpenDataReader(SelectStr)
        If dr Is Nothing Then Return typer
        Dim t As TakstTyper
        While dr.Read
            t = Parse(dr)
            If Not t Is Nothing Then
                ' The indexer setter replaces an existing entry instead of throwing. If a code
                ' repeats across rows, the last row read wins. If Type equals AltType, the row
                ' occupies a single key.
                typer.Item(t.Type) = t
                typer.Item(t.AltType) = t

            End If
        End While
        ' The close happens only when the loop finishes, because there is no Finally here.
        dr.Close()
        Return typer


    End Function
    Private Shared ReadOnly Property SelectStr As String
        Get
            Return "SELECT ID, Type, Tekst, AltType FROM TakstTyper"
        End Get
    End Property
    ''' <summary>
    ''' Ordinals follow SelectStr: ID, Type, Tekst, AltType.
    ''' </summary>
    Private Shared Function Parse(re As SqlDataReader) As TakstTyper
        Dim t As New TakstTyper
        t.ID = re.GetInt64(0)
        t.Type = re.GetString(1)
        t.Tekst = re.GetString(2)
        t.AltType = re.GetString(3)
        Return t
    End Function

End Class

#Region "DAL Class for CodeSmith Generated Table Devices"
''' <summary>
''' DAL Class for CodeSmith Generated Table Devices
''' </summary>
Public Class DeviceGrp
    Public ID As Int64 = 0
    Public Group_ID As Int64 = 0
    Public Shared ReadOnly Property SelStr As String
        Get
            ' Limits the rows to devices whose Type is 'MP104' or 'ST609'; the two ordinals match
            ' Parse.
            Return "SELECT  ID,Group_ID FROM Devices WHERE Type='MP104' or Type='ST609'"
        End Get
    End Property
    ''' <summary>
    ''' Another name for ID, used as the key in Devices.HentAlleSortGrp.
    ''' </summary>
    Public ReadOnly Property dev As Int64
        Get
            Return ID
        End Get
    End Property
    Public ReadOnly Property group As Int64
        Get
            Return Group_ID
        End Get
    End Property
    ''' <summary>
    ''' Reads ID from ordinal 0 and Group_ID from ordinal 1 of SelStr.
    ''' </summary>
    Public Shared Function Parse(r As SqlDataReader) As DeviceGrp
        Dim d As New DeviceGrp
        d.ID = r.GetInt64(0)
        d.Group_ID = r.GetInt64(1)
        Return d
    End Function
End Class
''' <summary>
''' sqlVal and Devices.Data used below are not declared in this class.
''' </summary>
Public Class Devices
    Inherits BasicData

#Region "Variables"
    ''' <summary>
    ''' An ID of 0 (or -1) marks an object not yet stored, and Gem takes the INSERT path for it.
    ''' </summary>
    Dim mID As Int64 = 0
    Dim mCustomerID As Int64 = 0
    Dim mGroup_ID As Int64 = 0
    Dim mType As String = Nothing
    Dim mName As String = Nothing
    Dim mAddress As String = Nothing
    Dim mLastOnLine As Date = Nothing
    Dim mLastKnownIP As String = Nothing
    Dim mClientHash As String = Nothing
    ''' <summary>
    ''' Assigning Nothing to a value type gives its default: 0 for PingTid, False for EB, and
    ''' Date.MinValue for the Date fields.
    ''' </summary>
    Dim mPingTid As Int32 = Nothing
    Dim mEB As Boolean = Nothing
    Dim mCreateDate As Date = Nothing
    ''' <summary>
    ''' Holds the row's stamp as last read from the database. Gem's UPDATE only matches while it
    ''' still equals the stored value.
    ''' </summary>
    Dim mUpdateTimeStamp As Date = Nothing

#End Region
#Region "Properties"
    Public Property ID() As Int64
        Get
            Return mID
        End Get
        Set(ByVal pValue As Int64)
            mID = pValue
        End Set
    End Property

    Public Property CustomerID() As Int64
        Get
            Return mCustomerID
        End Get
        Set(ByVal pValue As Int64)
            mCustomerID = pValue
        End Set
    End Property

    Public Property Group_ID() As Int64
        Get
            Return mGroup_ID
        End Get
        Set(ByVal pValue As Int64)
            mGroup_ID = pValue
        End Set
    End Property

    Public Property Type() As String
        Get
            Return mType
        End Get
        Set(ByVal pValue As String)
            mType = pValue
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal pValue As String)
            mName = pValue
        End Set
    End Property

    Public Property Address() As String
        Get
            Return mAddress
        End Get
        Set(ByVal pValue As String)
            mAddress = pValue
        End Set
    End Property

    Public Property LastOnLine() As Date
        Get
            Return mLastOnLine
        End Get
        Set(ByVal pValue As Date)
            mLastOnLine = pValue
        End Set
    End Property

    Public Property LastKnownIP() As String
        Get
            Return mLastKnownIP
        End Get
        Set(ByVal pValue As String)
            mLastKnownIP = pValue
        End Set
    End Property

    Public Property ClientHash() As String
        Get
            Return mClientHash
        End Get
        Set(ByVal pValue As String)
            mClientHash = pValue
        End Set
    End Property

    Public Property PingTid() As Int32
        Get
            Return mPingTid
        End Get
        Set(ByVal pValue As Int32)
            mPingTid = pValue
        End Set
    End Property

    Public Property EB() As Boolean
        Get
            Return mEB
        End Get
        Set(ByVal pValue As Boolean)
            mEB = pValue
        End Set
    End Property

    Public Property CreateDate() As Date
        Get
            Return mCreateDate
        End Get
        Set(ByVal pValue As Date)
            mCreateDate = pValue
        End Set
    End Property

    Public Property UpdateTimeStamp() As Date
        Get
            Return mUpdateTimeStamp
        End Get
        Set(ByVal pValue As Date)
            mUpdateTimeStamp = pValue
        End Set
    End Property

#End Region
#Region "Enum"
    ''' <summary>
    ''' getVariableName maps each member to the column name of the same spelling.
    ''' </summary>
    Public Enum Variable

        ID

        CustomerID

        Group_ID

        Type

        Name

        Address

        LastOnLine

        LastKnownIP

        ClientHash

        PingTid

        EB

        CreateDate

        UpdateTimeStamp

    End Enum

#End Region
#Region "Constructors"
    ''' <summary>
    ''' Leaves mID at 0, so the first Gem inserts. mCreateDate is stored, but Gem's INSERT does not
    ''' write CreateDate.
    ''' </summary>
    Public Sub New(ByVal pCustomerID As Int64, ByVal pGroup_ID As Int64, ByVal pType As String, ByVal pName As String, ByVal pAddress As String, ByVal pLastOnLine As Date, ByVal pLastKnownIP As String, ByVal pClientHash As String, ByVal pPingTid As Int32, ByVal pEB As Boolean, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)
        MyBase.New()
        Me.mCustomerID = pCustomerID
        Me.mGroup_ID = pGroup_ID
        Me.mType = pType
        Me.mName = pName
        Me.mAddress = pAddress
        Me.mLastOnLine = pLastOnLine
        Me.mLastKnownIP = pLastKnownIP
        Me.mClientHash = pClientHash
        Me.mPingTid = pPingTid
        Me.mEB = pEB
        Me.mCreateDate = pCreateDate
        Me.mUpdateTimeStamp = pUpdateTimeStamp
    End Sub

    ''' <summary>
    ''' Lets GetByDr start from an empty object and fill the fields directly.
    ''' </summary>
    Private Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Sets every field including ID, so an object built this way takes Gem's UPDATE path unless
    ''' pID is 0 or -1.
    ''' </summary>
    Private Sub New(ByVal pID As Int64, ByVal pCustomerID As Int64, ByVal pGroup_ID As Int64, ByVal pType As String, ByVal pName As String, ByVal pAddress As String, ByVal pLastOnLine As Date, ByVal pLastKnownIP As String, ByVal pClientHash As String, ByVal pPingTid As Int32, ByVal pEB As Boolean, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)
        MyBase.New()
        Me.mID = pID
        Me.mCustomerID = pCustomerID
        Me.mGroup_ID = pGroup_ID
        Me.mType = pType
        Me.mName = pName
        Me.mAddress = pAddress
        Me.mLastOnLine = pLastOnLine
        Me.mLastKnownIP = pLastKnownIP
        Me.mClientHash = pClientHash
        Me.mPingTid = pPingTid
        Me.mEB = pEB
        Me.mCreateDate = pCreateDate
        Me.mUpdateTimeStamp = pUpdateTimeStamp
    End Sub

#End Region
#Region "Shared Methods"

    ''' <summary>
    ''' The ID is written into the SQL as a number. When no row matches, the reader is closed and
    ''' Nothing is returned.
    ''' </summary>
    Public Shared Function HentFraId(pId As Int64) As Devices
        Dim dr As SqlDataReader = SolBase.GetInstance.OpenDataAdapter(selStr + " WHERE ID = " & pId).SelectCommand.ExecuteReader()
        If Not dr.Read Then
            dr.Close()
            Return Nothing
        End If
        Dim t As New Devices
        ' GetByDr builds its own object, so the instance created on the line above is replaced.
        t = GetByDr(dr)
        dr.Close()
        Return t
    End Function

    Private Shared ReadOnly Property selStr() As String
        Get
            Return "SELECT ID,CustomerID,Group_ID,Type,Name,Address,LastOnLine,LastKnownIP,ClientHash,PingTid,EB,CreateDate,UpdateTimeStamp FROM Devices"
        End Get
    End Property

    ''' <summary>
    ''' Ordinals 0 to 12 follow selStr's column order. A column added to selStr must be read here at
    ''' the same position.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlDataReader) As Devices
        Dim t As New Devices
        t.mID = Devices.Data(dr, 0)
        t.mCustomerID = Devices.Data(dr, 1)
        t.mGroup_ID = Devices.Data(dr, 2)
        t.mType = Devices.Data(dr, 3)
        t.mName = Devices.Data(dr, 4)
        t.mAddress = Devices.Data(dr, 5)
        t.mLastOnLine = Devices.Data(dr, 6)
        t.mLastKnownIP = Devices.Data(dr, 7)
        t.mClientHash = Devices.Data(dr, 8)
        t.mPingTid = Devices.Data(dr, 9)
        t.mEB = Devices.Data(dr, 10)
        t.mCreateDate = Devices.Data(dr, 11)
        t.mUpdateTimeStamp = Devices.Data(dr, 12)
        Return t
    End Function

#End Region
#Region "Public Methods"

    ''' <summary>
    ''' Chooses UPDATE or INSERT from mID and returns True when a row was written. For example, mID
    ''' 42 updates row 42, while mID 0 inserts a new row and takes the new identity.
    ''' </summary>
    Public Function Gem() As Boolean

        Dim pSQL As String

        ' The UPDATE succeeds only if the row still carries the UpdateTimeStamp this object last
        ' saw. If another writer saved in between, no row matches, Gem returns False and the local
        ' stamp is not refreshed.
        If Me.mID <> -1 And Me.mID <> 0 Then
            'Update record

            pSQL = "UPDATE Devices" &
                " SET CustomerID = " & sqlVal(Me.mCustomerID, False) &
                ", Group_ID =" & sqlVal(Me.mGroup_ID, False) &
                ", Type =" & sqlVal(Me.mType, False) &
                ", Name =" & sqlVal(Me.mName, False) &
                ", Address =" & sqlVal(Me.mAddress, False) &
                ", LastOnLine =" & sqlVal(Me.mLastOnLine, False) &
                ", LastKnownIP =" & sqlVal(Me.mLastKnownIP, False) &
                ", ClientHash =" & sqlVal(Me.mClientHash, False) &
                ", PingTid =" & sqlVal(Me.mPingTid, False) &
                ", EB =" & sqlVal(Me.mEB, False) &
                ", UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120)" &
                " WHERE ID = " & Me.mID &
                " AND UpdateTimeStamp = " & sqlVal(Me.mUpdateTimeStamp, False)

            ' The server sets the new stamp with getdate(), so the in-memory stamp is out of date
            ' until it is read back.
            Dim pLinesAffected As Int64 = SolBase.GetInstance.ExecuteQuery(pSQL, Nothing)
            If pLinesAffected <> 0 Then
                'Update mUpdateTimeStamp property of Devices Object
                SetLastUpdateAfterInsertUpdate()
            End If

            Return (pLinesAffected <> 0)
        Else
            'Insert record
            pSQL = "INSERT INTO Devices (CustomerID, Group_ID, Type, Name, Address, LastOnLine, LastKnownIP, ClientHash, PingTid, EB, UpdateTimeStamp)" &
                " VALUES (" & sqlVal(Me.mCustomerID, False) & ", " & sqlVal(Me.mGroup_ID, False) & ", " & sqlVal(Me.mType, False) & ", " & sqlVal(Me.mName, False) & ", " & sqlVal(Me.mAddress, False) & ", " & sqlVal(Me.mLastOnLine, False) & ", " & sqlVal(Me.mLastKnownIP, False) & ", " & sqlVal(Me.mClientHash, False) & ", " & sqlVal(Me.mPingTid, False) & ", " & sqlVal(Me.mEB, False) & "," &
                " CONVERT(DATETIME, getdate(), 120)); SELECT   @@IDENTITY AS NewID;"


            ' The batch inserts and then selects @@IDENTITY, so the scalar result is the new row's
            ' ID.
            Me.mID = SolBase.GetInstance.ExecuteScalar(pSQL, Nothing)

            ' Comparing an Int64 with Nothing compares with 0, so this checks for a nonzero ID.
            If Me.mID <> Nothing Then
                'Update mUpdateTimeStamp property of Devices Object
                SetLastUpdateAfterInsertUpdate()
            End If

            Return (Me.mID <> Nothing)
        End If

    End Function

    Public Function Slet() As Boolean

        ' Only -1 raises the exception; any other ID value is sent to the DELETE.
        If Me.mID = -1 Then
            Throw New InvalidOperationException("Unable to delete Devices, as it doesn't have a primary key")
        End If

        Dim pSQL As String = "DELETE FROM Devices WHERE ID = " & Me.mID
        Dim pLinesAffected As Int64 = SolBase.GetInstance.ExecuteQuery(pSQL, Nothing)
        ' True when at least one row was removed.
        Return (pLinesAffected <> 0)

    End Function

    ''' <summary>
    ''' Lists every instance field, public and non-public, found by reflection with its value, e.g.
    ''' "Devices [mID = 5, mCustomerID = 2, ...]". Reflection does not promise any field order.
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim pSB As System.Text.StringBuilder = New System.Text.StringBuilder
        pSB.Append(Me.GetType.Name)
        pSB.Append(" [")

        Dim pFI As System.Reflection.FieldInfo() = Me.GetType.GetFields(System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.NonPublic)
        Dim pField As Int32
        For pField = 0 To pFI.Length - 1
            If pField > 0 Then
                pSB.Append(", ")
            End If
            pSB.Append(pFI(pField).Name)
            pSB.Append(" = ")
            pSB.Append(pFI(pField).GetValue(Me))
        Next
        pSB.Append("]")
        Return pSB.ToString

    End Function

    ''' <summary>
    ''' Reads back the stamp the server assigned, so a later Gem's WHERE on UpdateTimeStamp matches
    ''' the stored value.
    ''' </summary>
    Private Sub SetLastUpdateAfterInsertUpdate()

        Dim pSQL As String
        pSQL = "Select UpdateTimeStamp FROM Devices WHERE ID = " & Me.mID
        Me.mUpdateTimeStamp = SolBase.GetInstance.ExecuteScalar(pSQL, Nothing)

    End Sub

    ''' <summary>
    ''' An empty or Nothing pWhere returns every device. Otherwise pWhere is appended as the WHERE
    ''' condition text.
    ''' </summary>
    Public Shared Function HentAlle(Optional pWhere As String = "") As List(Of Devices)

        Dim liste As New List(Of Devices)
        Dim dr As SqlDataReader = Nothing

        If String.IsNullOrEmpty(pWhere) Then
            dr = SolBase.GetInstance.OpenDataReader(selStr)
        Else
            dr = SolBase.GetInstance.OpenDataReader(selStr & " WHERE " & pWhere)
        End If

        If dr Is Nothing Then Return liste

        Dim group As Devices
        While dr.Read
            group = GetByDr(dr)
            liste.Add(group)
        End While
        ' The reader is closed only after the loop; a read error would propagate before this line.
        dr.Close()
        Return liste
    End Function
    ''' <summary>
    ''' Keyed by device ID, in ascending order. Add throws on a repeated ID, and nothing here
    ''' catches it.
    ''' </summary>
    Public Shared Function HentAlleSortGrp() As SortedList(Of Int64, DeviceGrp)
        Dim liste As New SortedList(Of Int64, DeviceGrp)
        Dim dr As SqlDataReader = Nothing


        dr = SolBase.GetInstance.OpenDataReader(DeviceGrp.selStr)


        If dr Is Nothing Then Return liste
        Dim group As DeviceGrp
        While dr.Read
            group = DeviceGrp.Parse(dr)
            liste.Add(group.dev, group)
        End While
        dr.Close()
        Return liste
    End Function
    ''' <summary>
    ''' Returns each Group_ID once, in ascending order, for devices with EB = 1 and MajorType
    ''' 'ST608'. GetInt64 requires the column to come back as bigint.
    ''' </summary>
    Public Shared Function HentAlleGroups() As List(Of Int64)

        Dim liste As New List(Of Int64)
        Dim dr As SqlDataReader = Nothing


        dr = SolBase.GetInstance.OpenDataReader("SELECT Group_ID FROM Devices WHERE EB=1 and MajorType='ST608'group BY Group_ID ORDER BY Group_ID")

        If dr Is Nothing Then Return liste

        While dr.Read
            liste.Add(dr.GetInt64(0))
        End While
        dr.Close()
        Return liste
    End Function

    ''' <summary>
    ''' Returns the column name for a Variable member, or an empty string for a value outside the
    ''' enum.
    ''' </summary>
    Private Shared Function getVariableName(
        ByVal vVariable As Variable) As String

        Select Case vVariable

            Case Variable.ID
                Return "ID"
            Case Variable.CustomerID
                Return "CustomerID"
            Case Variable.Group_ID
                Return "Group_ID"
            Case Variable.Type
                Return "Type"
            Case Variable.Name
                Return "Name"
            Case Variable.Address
                Return "Address"
            Case Variable.LastOnLine
                Return "LastOnLine"
            Case Variable.LastKnownIP
                Return "LastKnownIP"
            Case Variable.ClientHash
                Return "ClientHash"
            Case Variable.PingTid
                Return "PingTid"
            Case Variable.EB
                Return "EB"
            Case Variable.CreateDate
                Return "CreateDate"
            Case Variable.UpdateTimeStamp
                Return "UpdateTimeStamp"
            Case Else
                Return ""
        End Select

    End Function
#End Region
End Class
#End Region
