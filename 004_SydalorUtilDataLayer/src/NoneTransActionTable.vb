Imports System.Text
Imports Sydalor.Util.Data
Public Class NoneTransActionTable
    Inherits BasicData
#Region " Constant variables "
#End Region

#Region " Private members for Property "

    Private mID As Long = 0
    Private mCardFirm As String = Nothing
    Private mDeviceID As Long = 0
    Private mCardNbr As String = Nothing
    ''' <summary>
    ''' Left at DateTime's default of zero ticks until set or loaded; TransactionTimeStampStr treats
    ''' zero ticks as no timestamp and returns an empty string.
    ''' </summary>
    Private mTransactionTimeStamp As DateTime
    Private mCardExpires As String = Nothing
    Private mTrack2 As String = Nothing
    ''' <summary>
    ''' Amount in hundredths of the unit that Amount reports. The -1 default marks a value that was
    ''' never set or loaded; Amount then reports "0", because -1 \ 100 truncates toward zero.
    ''' </summary>
    Private mAmount100 As Long = -1
    Private mRunningNbr As String = Nothing
    Private mPaymentType As String = Nothing
    Private mpTid As String = Nothing
    Private mCheckSum As String = Nothing
    Private mReturnText As String = Nothing
    Private mReturnCode As String = Nothing
    Private mTransactionID As String = Nothing
    Private mProcessed As Boolean = False
    Private mOriginal As String = Nothing
    Private mEncrypted As Long = 0
    ''' <summary>
    ''' Assigning Nothing to a DateTime gives DateTime.MinValue, the same zero-tick value an
    ''' unassigned field holds.
    ''' </summary>
    Private mCreateDate As DateTime = Nothing
    Private mUpdateTimeStamp As DateTime = Nothing

#End Region

#Region " Propertys "

    Public Property ID() As Long
        Get
            Return mID
        End Get
        Set(ByVal value As Long)
            mID = value
        End Set
    End Property

    Public Property CardFirm() As String
        Get
            Return mCardFirm
        End Get
        Set(ByVal value As String)
            mCardFirm = value
        End Set
    End Property

    Public Property DeviceID() As Long
        Get
            Return mDeviceID
        End Get
        Set(ByVal value As Long)
            mDeviceID = value
        End Set
    End Property

    Public Property CardNbr() As String
        Get
            Return mCardNbr
        End Get
        Set(ByVal value As String)
            mCardNbr = value
        End Set
    End Property

    ''' <summary>
    ''' Formats the timestamp day-first with a 24-hour clock. The default DateTime has zero ticks,
    ''' so the check below turns an unset timestamp into "" rather than the year-one date.
    ''' </summary>
    Public ReadOnly Property TransactionTimeStampStr As String
        Get
            If mTransactionTimeStamp.Ticks < 1 Then
                Return ""
            Else
                Return mTransactionTimeStamp.ToString("dd-MM-yyyy HH:mm:ss")
            End If
        End Get
    End Property

    Public Property TransactionTimeStampDT As DateTime
        Get
            Return mTransactionTimeStamp
        End Get
        Set(ByVal value As DateTime)
            mTransactionTimeStamp = value
        End Set
    End Property

    Public Property CardExpires() As String
        Get
            Return mCardExpires
        End Get
        Set(ByVal value As String)
            mCardExpires = value
        End Set
    End Property

    Public Property Track2() As String
        Get
            Return mTrack2
        End Get
        Set(ByVal value As String)
            mTrack2 = value
        End Set
    End Property

    ''' <summary>
    ''' Integer division drops the hundredths rather than rounding: Amount100 = 1299 gives "12", and
    ''' 99 gives "0". A value written back through this property loses its fractional part.
    ''' </summary>
    Public ReadOnly Property Amount() As String
        Get
            Return (mAmount100 \ 100).ToString
        End Get
    End Property

    Public Property Amount100() As Long
        Get
            Return mAmount100
        End Get
        Set(ByVal value As Long)
            mAmount100 = value
        End Set
    End Property

    Public Property RunningNbr() As String
        Get
            Return mRunningNbr
        End Get
        Set(ByVal value As String)
            mRunningNbr = value
        End Set
    End Property

    Public Property PaymentType() As String
        Get
            Return mPaymentType
        End Get
        Set(ByVal value As String)
            mPaymentType = value
        End Set
    End Property

    Public Property pTid() As String
        Get
            Return mpTid
        End Get
        Set(ByVal value As String)
            mpTid = value
        End Set
    End Property

    Public Property CheckSum() As String
        Get
            Return mCheckSum
        End Get
        Set(ByVal value As String)
            mCheckSum = value
        End Set
    End Property

    Public Property ReturnText() As String
        Get
            Return mReturnText
        End Get
        Set(ByVal value As String)
            mReturnText = value
        End Set
    End Property

    Public Property ReturnCode() As String
        Get
            Return mReturnCode
        End Get
        Set(ByVal value As String)
            mReturnCode = value
        End Set
    End Property

    Public Property TransactionID() As String
        Get
            Return mTransactionID
        End Get
        Set(ByVal value As String)
            mTransactionID = value
        End Set
    End Property

    Public Property Processed() As Boolean
        Get
            Return mProcessed
        End Get
        Set(ByVal value As Boolean)
            mProcessed = value
        End Set
    End Property

    Public Property Original() As String
        Get
            Return mOriginal
        End Get
        Set(ByVal value As String)
            mOriginal = value
        End Set
    End Property

    Public Property Encrypted() As Long
        Get
            Return mEncrypted
        End Get
        Set(ByVal value As Long)
            mEncrypted = value
        End Set
    End Property

    Public Property CreateDate() As DateTime
        Get
            Return mCreateDate
        End Get
        Set(ByVal value As DateTime)
            mCreateDate = value
        End Set
    End Property

    Public Property UpdateTimeStamp() As DateTime
        Get
            Return mUpdateTimeStamp
        End Get
        Set(ByVal value As DateTime)
            mUpdateTimeStamp = value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' With the constructor private, only this class's own shared methods can create instances,
    ''' mainly GetByDr when it maps a data row.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' getVariableName turns each member into a column name, which GetUniqueValues then puts
    ''' straight into its SELECT DISTINCT.
    ''' </summary>
    Public Enum Variable
        ID
        CardFirm
        DeviceID
        CardNbr
        CardExpires
        Track2
        TransactionTimeStamp
        Amount
        RunningNbr
        PaymentType
        pTid
        CheckSum
        ReturnText
        ReturnCode
        TransactionID
        Processed
        Original
        Encrypted
        CreateDate
        UpdateTimeStamp
    End Enum

#Region " Public methods "

    ''' <summary>
    ''' HentByKortFirma compares CardFirm with the member's ToString text, so each member name must
    ''' match the stored value exactly, underscore included, as in 'Hydro_Texaco'.
    ''' </summary>
    Public Enum KortFirma
        Hydro_Texaco
        OK
        METAX
        Q8
    End Enum
    ''' <summary>
    ''' Kept by hand equal to the number of KortFirma members; adding a member means updating this
    ''' too.
    ''' </summary>
    Public Const KortFirmaCount As Integer = 4
    ''' <summary>
    ''' Returns the row with the given primary key, or Nothing when no row matches. SelectStr ends
    ''' with a space, so the WHERE clause can be appended directly.
    ''' </summary>
    Public Shared Function HentFraId(ByVal pId As Long) As NoneTransActionTable
        Dim dr As SqlClient.SqlDataReader
        dr = SolBase.GetInstance.OpenDataAdapter(SelectStr() & "WHERE ID = " & pId).SelectCommand.ExecuteReader()

        ' An empty result closes the reader here, because the Try/Finally below covers only the
        ' mapping path.
        If Not dr.Read() Then
            dr.Close()
            Return Nothing
        End If

        ' The instance created here is replaced at once by the one GetByDr builds.
        Dim _NoneTransActionTable As New NoneTransActionTable
        Try
            _NoneTransActionTable = NoneTransActionTable.GetByDr(dr)
        Finally
            dr.Close()
        End Try
        Return _NoneTransActionTable

    End Function

    ''' <summary>
    ''' The column order here fixes the ordinals GetByDr reads, so adding or moving a column means
    ''' renumbering there too. The trailing space lets callers append WHERE or further clauses
    ''' directly.
    ''' </summary>
    Private Shared Function SelectStr() As String
        Return "SELECT " & _
        "ID,CardFirm,DeviceID,CardNbr,CardExpires,Track2,TransactionTimeStampdt,Amount100,RunningNbr,PaymentType,pTid,CheckSum,ReturnText,ReturnCode,TransactionID,Processed,Original,Encrypted,CreateDate,UpdateTimeStamp FROM NoneTransActionTable "
    End Function

    ''' <summary>
    ''' Maps the reader's current row by ordinal, not by name. Ordinal 6 is TransactionTimeStampdt
    ''' and is assigned before ordinals 4 and 5, but only the ordinal-to-field pairing matters.
    ''' Amount100 fills mAmount100 directly, so Amount derives from the stored hundredths.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlClient.SqlDataReader) As NoneTransActionTable
        Dim _NoneTransActionTable As New NoneTransActionTable
        _NoneTransActionTable.mID = CType(Data(dr, 0), Long)
        _NoneTransActionTable.mCardFirm = CType(Data(dr, 1), String)
        _NoneTransActionTable.mDeviceID = CType(Data(dr, 2), Long)
        _NoneTransActionTable.mCardNbr = CType(Data(dr, 3), String)
        _NoneTransActionTable.mTransactionTimeStamp = CType(Data(dr, 6), DateTime)
        _NoneTransActionTable.mCardExpires = CType(Data(dr, 4), String)
        _NoneTransActionTable.mTrack2 = CType(Data(dr, 5), String)
        _NoneTransActionTable.mAmount100 = CType(Data(dr, 7), Long)
        _NoneTransActionTable.mRunningNbr = CType(Data(dr, 8), String)
        _NoneTransActionTable.mPaymentType = CType(Data(dr, 9), String)
        _NoneTransActionTable.mpTid = CType(Data(dr, 10), String)
        _NoneTransActionTable.mCheckSum = CType(Data(dr, 11), String)
        _NoneTransActionTable.mReturnText = CType(Data(dr, 12), String)
        _NoneTransActionTable.mReturnCode = CType(Data(dr, 13), String)
        _NoneTransActionTable.mTransactionID = CType(Data(dr, 14), String)
        _NoneTransActionTable.mProcessed = CType(Data(dr, 15), Boolean)
        _NoneTransActionTable.mOriginal = CType(Data(dr, 16), String)
        _NoneTransActionTable.mEncrypted = CType(Data(dr, 17), Long)
        _NoneTransActionTable.mCreateDate = CType(Data(dr, 18), DateTime)
        _NoneTransActionTable.mUpdateTimeStamp = CType(Data(dr, 19), DateTime)

        Return _NoneTransActionTable
    End Function

    ''' <summary>
    ''' Runs any full SELECT built from SelectStr and maps every row into an instance. If
    ''' OpenDataReader returns Nothing, the result is an empty list rather than an error.
    ''' </summary>
    Private Shared Function FillArray(ByVal selStr As String) As ArrayList
        Dim ra As New ArrayList
        Dim dr As SqlClient.SqlDataReader
        dr = SolBase.GetInstance.OpenDataReader(selStr, Nothing)

        If dr Is Nothing Then
            Return ra
        End If

        Dim _NoneTransActionTable As NoneTransActionTable
        Try
            While dr.Read()
                _NoneTransActionTable = GetByDr(dr)
                ra.Add(_NoneTransActionTable)
            End While
        Catch exp As Exception
            Console.WriteLine("NoneTransActionTable FillArray: " & exp.Message)
            Throw
        Finally
            dr.Close()
        End Try

        Return ra
    End Function

    ''' <summary>
    ''' Deletes this row by primary key and returns True when at least one row was removed. Only an
    ''' ID of -1 is rejected before the query runs.
    ''' </summary>
    Public Function Slet() As Boolean
        If mID = -1 Then
            Throw New InvalidOperationException("Unable to delete NoneTransActionTable, as it doesn't have a primary key")
        End If
        Dim i As Integer = SolBase.GetInstance().ExecuteQuery("DELETE FROM NoneTransActionTable" & _
   " WHERE ID = " & mID, Nothing)
        Return i <> 0
    End Function
    ''' <summary>
    ''' Uses reflection over every instance field, private ones included, to build text like
    ''' "NoneTransActionTable [mID = 5, mCardFirm = OK, ...]". A field holding Nothing appends
    ''' nothing after " = ". The output includes card number and track data exactly as held.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim out As New StringBuilder
        out.Append(Me.GetType.Name)
        out.Append(" [")
        Dim i As Integer
        Dim fields As System.Reflection.FieldInfo() = Me.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
        For i = 0 To fields.Length - 1
            If i > 0 Then
                out.Append(", ")
            End If
            Dim t As System.Reflection.FieldInfo = fields(i)
            out.Append(t.Name)
            out.Append(" = ")
            out.Append(t.GetValue(Me))
        Next
        out.Append("]")
        Return out.ToString
    End Function

    ''' <summary>
    ''' Reads the database's current UpdateTimeStamp for this ID back into the field.
    ''' GemRedigering's optimistic check compares against that field, so it must hold the row's
    ''' latest value before that save.
    ''' </summary>
    Private Sub SetLastUpdateAfterInsertUpdate()
        Dim selStr As String = "Select " & _
        "UpdateTimeStamp " & _
        "FROM NoneTransActionTable WHERE ID = " & mID
        ' CType to Date fails if ExecuteScalar returns no value or DBNull for this ID.
        mUpdateTimeStamp = CType(SolBase.GetInstance.ExecuteScalar(selStr, Nothing), Date)
    End Sub

    ''' <summary>
    ''' pWhere is inserted verbatim after WHERE, for example "DeviceID = 7". Nothing or an empty
    ''' string returns every row.
    ''' </summary>
    Public Shared Function HentAlle(Optional ByVal pWhere As String = "") As ArrayList
        Dim sqlStr As String = SelectStr()

        If Not pWhere Is Nothing AndAlso pWhere.Length > 0 Then
            sqlStr &= " WHERE " & pWhere
        End If

        Return FillArray(sqlStr)
    End Function
#End Region

    ''' <summary>
    ''' Maps each Variable member to the column name used in SQL. Amount and TransactionTimeStamp
    ''' map to those column names, not to the Amount100 and TransactionTimeStampdt columns that
    ''' SelectStr reads. Case Else gives "", which would leave GetUniqueValues with an incomplete
    ''' SELECT.
    ''' </summary>
    Private Shared Function getVariableName(ByVal vVariable As Variable) As String
        Select Case vVariable
            Case Variable.ID
                getVariableName = "ID"
            Case Variable.Amount
                getVariableName = "Amount"
            Case Variable.CreateDate
                getVariableName = "CreateDate"
            Case Variable.CardExpires
                getVariableName = "CardExpires"
            Case Variable.CardFirm
                getVariableName = "CardFirm"
            Case Variable.CardNbr
                getVariableName = "CardNbr"
            Case Variable.CheckSum
                getVariableName = "CheckSum"
            Case Variable.DeviceID
                getVariableName = "DeviceID"
            Case Variable.Encrypted
                getVariableName = "Encrypted"
            Case Variable.Original
                getVariableName = "Original"
            Case Variable.PaymentType
                getVariableName = "PaymentType"
            Case Variable.Processed
                getVariableName = "Processed"
            Case Variable.ReturnCode
                getVariableName = "ReturnCode"
            Case Variable.ReturnText
                getVariableName = "ReturnText"
            Case Variable.RunningNbr
                getVariableName = "RunningNbr"
            Case Variable.TransactionID
                getVariableName = "TransactionID"
            Case Variable.TransactionTimeStamp
                getVariableName = "TransactionTimeStamp"
            Case Variable.Track2
                getVariableName = "Track2"
            Case Variable.UpdateTimeStamp
                getVariableName = "UpdateTimeStamp"
            Case Variable.pTid
                getVariableName = "pTid"
            Case Else
                getVariableName = ""
        End Select
    End Function
    ''' <summary>
    ''' Returns the distinct values of one column, sorted by SQL Server, as strings. A NULL becomes
    ''' "" and, in ascending order, comes first in the list.
    ''' </summary>
    Public Shared Function GetUniqueValues(ByVal vVariable As Variable) As ArrayList
        Dim ra As New ArrayList
        Dim _memDS As New DataSet
        Dim cVariabel As String = getVariableName(vVariable)
        Dim sql As String = "SELECT DISTINCT " & cVariabel.ToString & " FROM NoneTransActionTable "
        sql = sql & " ORDER BY " & cVariabel.ToString
        SolBase.GetInstance().FillDataSet(sql, _memDS, "NoneTransActionTable", True)
        Dim i As Integer
        ' The table is fetched under the same name passed to FillDataSet above; the two names must
        ' stay the same.
        Dim _dt As DataTable = _memDS.Tables("NoneTransActionTable")
        For i = 0 To _dt.Rows.Count - 1
            ra.Add(IIf(IsDBNull(_dt.Rows(i).Item(0)), "", _dt.Rows(i).Item(0).ToString))
        Next
        _dt = Nothing
        Return ra
    End Function
    ''' <summary>
    ''' Both arguments are day strings; appending 00:00:00 and 23:59:59 makes the range cover whole
    ''' days inclusively, so passing the same day twice returns that whole day. Single quotes are
    ''' doubled before they go into the literal.
    ''' </summary>
    Public Shared Function HentByDato1(ByVal pFromDate As String, ByVal pToDate As String) As ArrayList

        Dim _ds As New DataSet
        Return FillArray(SelectStr() & " WHERE (TransactionTimeStampdt BETWEEN N'" & Replace(pFromDate, "'", "''") & " 00:00:00' AND N'" & Replace(pToDate, "'", "''") & " 23:59:59')")
    End Function
    ''' <summary>
    ''' Returns one aggregate per DeviceID for successful transactions, meaning an empty ReturnText,
    ''' within the time window. The window is inclusive: the default "00:00" and "23:59" become
    ''' 00:00:00 and 23:59:59. Card numbers containing '*' are excluded.
    ''' </summary>
    Public Shared Function HentNoneTransActionStatusByDate(ByVal pFromDate As Date, _
       ByVal pToDate As Date, Optional pFromTime As String = "00:00", Optional pToTime As String = "23:59") As SortedList(Of Long, DeviceIDAndAmount)
        Dim sql As New Text.StringBuilder
        Dim _sortedListDeviceIDAndAmount As New SortedList(Of Long, DeviceIDAndAmount)

        sql.Append(DeviceIDAndAmount.SelectDebitCard)
        sql.Append("WHERE ReturnText = N'' AND ")
        ' This parenthesis stays open until the CardNbr filter is appended, so the time range and
        ' the card filter form one group.
        sql.Append("(CAST(TransactionTimeStamp AS datetime) BETWEEN  ")
        ' Style 105 is dd-mm-yyyy, which matches the ToString pattern; changing one without the
        ' other would swap days and months or fail conversion.
        sql.Append("CONVERT(DATETIME, '" & pFromDate.ToString("dd-MM-yyyy") & " " & Replace(pFromTime, "'", "''") & ":00', 105) AND ")
        sql.Append("CONVERT(DATETIME, '" & pToDate.ToString("dd-MM-yyyy") & " " & Replace(pToTime, "'", "''") & ":59', 105) AND ")

        sql.Append("CardNbr NOT LIKE '%*%' ")

        sql.Append(") ")
        sql.Append("GROUP BY DeviceID ")
        Dim dr As SqlClient.SqlDataReader = Nothing
        ' A failure to open the reader is swallowed, and the method then returns an empty list
        ' instead of throwing.
        Try
            dr = SolBase.GetInstance().OpenDataReader(sql.ToString, Nothing)
        Catch ex As Exception
            dr = Nothing
        End Try
        If dr Is Nothing Then Return _sortedListDeviceIDAndAmount

        Try
            Dim masterType As Sydalor.Util.Data.Global_function.MasterTypeE = Sydalor.Util.Data.Global_function.MasterType
            Do While dr.Read
                Dim _DeviceIDAndAmount As DeviceIDAndAmount = DeviceIDAndAmount.Parse(dr)

                ' withPart is True only when the global master type is PSAM; it is read once
                ' before the loop and applied to every row.
                _DeviceIDAndAmount.withPart = masterType = Sydalor.Util.Data.Global_function.MasterTypeE.PSAM
                ' Indexer assignment overwrites any existing key, so with GROUP BY DeviceID each
                ' device keeps exactly one entry, sorted by DeviceID.
                _sortedListDeviceIDAndAmount(_DeviceIDAndAmount.DeviceID) = _DeviceIDAndAmount
            Loop
        Catch ex As Exception
            Throw
        Finally
            dr.Close()
        End Try

        Return _sortedListDeviceIDAndAmount
    End Function
    ''' <summary>
    ''' Like HentNoneTransActionStatusByDate, but groups by CardFirm, and the master type chooses
    ''' the time column and amount test. TimePay converts the text TransactionTimeStamp with style
    ''' 105, PSAM uses TransactionTimeStampDT, and any other type uses UpdateTimeStamp.
    ''' </summary>
    Public Shared Function HentNoneTransActionCardFirmSum(ByVal pFromDate As Date, _
    ByVal pToDate As Date, Optional pFromTime As String = "00:00", Optional pToTime As String = "23:59") As SortedList(Of String, CardFirmAndAmount)
        Dim sql As New Text.StringBuilder
        Dim _sortedListDeviceIDAndAmount As New SortedList(Of String, CardFirmAndAmount)

        sql.Append(CardFirmAndAmount.SelectDebitCard)
        sql.Append("WHERE ReturnText = N'' AND ")
        Dim masterType1 As Sydalor.Util.Data.Global_function.MasterTypeE = Sydalor.Util.Data.Global_function.MasterType
        Select Case masterType1

            Case Sydalor.Util.Data.Global_function.MasterTypeE.TimePay
                sql.Append("(CONVERT(DATETIME, TransactionTimeStamp, 105) BETWEEN  ")
            Case Sydalor.Util.Data.Global_function.MasterTypeE.PSAM
                sql.Append("(TransactionTimeStampDT BETWEEN  ")

            Case Else
                sql.Append("(UpdateTimeStamp BETWEEN  ")
        End Select

        sql.Append("CONVERT(DATETIME, '" & pFromDate.ToString("dd-MM-yyyy") & " " & Replace(pFromTime, "'", "''") & ":00', 105) AND ")
        ' The double closing parenthesis ends both the CONVERT and the BETWEEN group that the
        ' Select Case above opened.
        sql.Append("CONVERT(DATETIME, '" & pToDate.ToString("dd-MM-yyyy") & " " & Replace(pToTime, "'", "''") & ":59', 105)) AND ")
        ' PSAM rows are filtered on the numeric Amount100; other types cast the Amount column to
        ' integer, which fails on any row whose Amount text is not numeric.
        If masterType1 = Sydalor.Util.Data.Global_function.MasterTypeE.PSAM Then
            sql.Append("(Amount100 > 0) ")
        Else
            sql.Append("(CAST(Amount AS integer) > 0) ")
        End If

        sql.Append("GROUP BY CardFirm ")
        Dim dr As SqlClient.SqlDataReader = Nothing
        Try
            dr = SolBase.GetInstance().OpenDataReader(sql.ToString, Nothing)
        Catch ex As Exception
            dr = Nothing
        End Try
        If dr Is Nothing Then Return _sortedListDeviceIDAndAmount

        Try
            Do While dr.Read
                Dim _CardFirmAndAmount As CardFirmAndAmount = CardFirmAndAmount.Parse(dr)

                _CardFirmAndAmount.withPart = masterType1 = Sydalor.Util.Data.Global_function.MasterTypeE.PSAM
                ' Keyed by CardFirm, so results come back sorted by firm name, with one entry per
                ' firm because of the GROUP BY.
                _sortedListDeviceIDAndAmount(_CardFirmAndAmount.CardFirm) = _CardFirmAndAmount
            Loop
        Catch ex As Exception
            Throw
        Finally
            dr.Close()
        End Try

        Return _sortedListDeviceIDAndAmount
    End Function
    ''' <summary>
    ''' Returns a firm's rows over whole days, keeping only positive amounts, an empty ReturnText
    ''' and unmasked card numbers. The firm filter is the enum name, so KortFirma.Q8 produces
    ''' CardFirm = 'Q8'.
    ''' </summary>
    Public Shared Function HentByKortFirma(ByVal pKortFirma As NoneTransActionTable.KortFirma, ByVal pFromDate As String, ByVal pToDate As String) As ArrayList
        Dim _ds As New DataSet
        Return FillArray(SelectStr() & " WHERE (TransactionTimeStampdt BETWEEN N'" & Replace(pFromDate, "'", "''") & " 00:00:00' AND N'" & Replace(pToDate, "'", "''") & " 23:59:59' AND Cast (Amount as integer) > 0 AND ReturnText = N'' )" & _
                         " AND CardFirm = '" & pKortFirma.ToString & "' AND CardNbr not like '%*%'")
    End Function
    ''' <summary>
    ''' Tries PostPayTransaction's main query first. Only if it finds nothing, the incheck is
    ''' Processed and its Paytime is effectively unset (under 10 ticks) does it try the non-pay-time
    ''' query. It returns Nothing when neither matches, and only the first row of either query is
    ''' used.
    ''' </summary>
    Public Shared Function HentFraIncheck(ByVal pIncheck As Incheck) As PostPayTransaction
        Dim dr As SqlClient.SqlDataReader
        dr = SolBase.GetInstance.OpenDataReader(PostPayTransaction.SelectStr(pIncheck, "NoneTransActionTable"), Nothing)
        Dim res As PostPayTransaction = Nothing
        If dr.Read() Then
            res = PostPayTransaction.Parse(dr)
        End If
        dr.Close()
        If (res Is Nothing) Then
            If pIncheck.Processed And pIncheck.Paytime.Ticks < 10 Then
                dr = SolBase.GetInstance.OpenDataReader(PostPayTransaction.SelectNonPayTimeStr(pIncheck, "NoneTransActionTable"), Nothing)
                If dr.Read() Then
                    res = PostPayTransaction.Parse(dr)
                End If
                dr.Close()
            End If
        End If

        Return res
    End Function
    ''' <summary>
    ''' Takes the later of the newest TransactionTimeStampDT and the newest CreateDate, ignoring
    ''' NULLs, and adds five days. For example, a newest timestamp T1 with a later CreateDate T2
    ''' gives T2 + 5 days. An empty table leaves both NULL and returns the zero-tick DateTime,
    ''' without the five days.
    ''' </summary>
    Public Shared Function LastTransaction() As DateTime
        Dim rDate As New DateTime(0)
        Dim dr As SqlClient.SqlDataReader
        dr = SolBase.GetInstance.OpenDataReader("SELECT max([TransactionTimeStampDT])as TransActionDate,MAX(CreateDate) as CreateDate  FROM [dbo].[NoneTransActionTable]", Nothing)

        If (dr.Read()) Then
            If Not dr.IsDBNull(0) AndAlso rDate < (dr.GetDateTime(0)) Then
                rDate = dr.GetDateTime(0)
            End If
            If Not dr.IsDBNull(1) AndAlso rDate < (dr.GetDateTime(1)) Then
                rDate = dr.GetDateTime(1)
            End If
        End If
        If rDate.Ticks > 10 Then
            rDate = rDate.AddDays(5)
        End If

        dr.Close()

        Return rDate

    End Function
    ''' <summary>
    ''' Writes TransactionTimeStamp, Original and Amount back only when the stored UpdateTimeStamp
    ''' still matches, so it returns False if the row changed after loading. Amount is written in
    ''' whole units: Amount100 = 1250 writes "12". When ID is -1 or 0, no query runs and the
    ''' function returns Boolean's default, False.
    ''' </summary>
    Public Function GemRedigering() As Boolean
        If Not (mID = -1) And (mID <> 0) Then
            Dim sqlCmd As String = "UPDATE NoneTransActionTable" & _
               " SET TransactionTimeStamp =" & sqlVal(mTransactionTimeStamp, False) & ", Original =" & sqlVal(mOriginal, False) & ", Amount =" & sqlVal(CStr(mAmount100 \ 100), False) & "  WHERE ID = " & mID & " AND UpdateTimeStamp = " & sqlVal(mUpdateTimeStamp, False)

            Return SolBase.GetInstance().ExecuteQuery(sqlCmd, Nothing) <> 0

        End If
    End Function
    ''' <summary>
    ''' Finds the row whose text columns CardNbr, Amount, TransactionTimeStamp and RunningNbr
    ''' exactly equal the PostPayment's values; the timestamp is compared with its
    ''' TransactionTimeStampOutcheckStr text. It returns the first match or Nothing.
    ''' </summary>
    Public Shared Function HentFraPostPayment(ByVal pPostPayment As PostPayment) As NoneTransActionTable
        Dim sqlStr As New System.Text.StringBuilder
        Dim dr As SqlClient.SqlDataReader
        With pPostPayment
            ' The leading space matters only as a separator; SelectStr already ends with one.
            sqlStr.Append(" WHERE ")
            sqlStr.Append("CardNbr = N'" & Replace(.CardNbr, "'", "''") & "' AND ")
            sqlStr.Append("Amount = N'" & Replace(.Amount, "'", "''") & "' AND ")
            sqlStr.Append("TransactionTimeStamp = N'" & Replace(.TransactionTimeStampOutcheckStr, "'", "''") & "' AND ")
            sqlStr.Append("RunningNbr = N'" & Replace(.RunningNbr, "'", "''") & "'")
        End With

        dr = SolBase.GetInstance.OpenDataReader(SelectStr() & sqlStr.ToString, Nothing)
        If Not dr.Read() Then
            dr.Close()
            Return Nothing
        End If

        Dim _NoneTransActionTable As New NoneTransActionTable
        _NoneTransActionTable = NoneTransActionTable.GetByDr(dr)

        dr.Close()
        Return _NoneTransActionTable
    End Function
    ''' <summary>
    ''' True only when some row exists and its ID is non-null and positive. GetInt64 requires ID to
    ''' be a bigint column; without ORDER BY, TOP 1 returns an arbitrary row.
    ''' </summary>
    Public Shared Function HasData() As Boolean
        Dim dr As SqlClient.SqlDataReader
        dr = SolBase.GetInstance.OpenDataReader("SELECT top 1 ID FROM NoneTransActionTable", Nothing)
        If dr Is Nothing Then Return False
        Dim hasD As Boolean = False
        If dr.Read Then
            If Not dr.IsDBNull(0) AndAlso dr.GetInt64(0) > 0 Then hasD = True
        End If
        dr.Close()

        Return hasD
    End Function
    ''' <summary>
    ''' dateTimeStr and strDev are raw SQL fragments placed after a column name, such as "BETWEEN
    ''' ... AND ..." or "IN (1,2)". An empty strDev leaves out the device filter, and rows come back
    ''' in timestamp order.
    ''' </summary>
    Public Shared Function HentAlleDevAmount(ByVal dateTimeStr As String, ByVal strDev As String) As List(Of DeviceIDAndAmountGebyr)
        Dim sql As String = DeviceIDAndAmountGebyr.SelectNoneCard & " WHERE TransactionTimeStampDT " & dateTimeStr
        If Not String.IsNullOrEmpty(strDev) Then
            sql = sql & " AND (DEVICEID " & strDev & ")"
        End If
        sql = sql & " ORDER BY TransactionTimeStampDT"

        Dim dr As SqlClient.SqlDataReader
        dr = SolBase.GetInstance.OpenDataReader(sql, Nothing)
        Dim out As New List(Of DeviceIDAndAmountGebyr)
        If dr Is Nothing Then Return out

        Dim _DeviceIDAndAmount As DeviceIDAndAmountGebyr
        While dr.Read
            _DeviceIDAndAmount = DeviceIDAndAmountGebyr.Parse(dr)

            out.Add(_DeviceIDAndAmount)
        End While
        dr.Close()

        Return out
    End Function
    ''' <summary>
    ''' Lists groups of rows that share DeviceID, RunningNbr and TransactionTimeStampDT more than
    ''' once after pTime; DeleteExtra takes this list. The reader is closed on both the normal and
    ''' the exception path.
    ''' </summary>
    Public Shared Function HentCountGT1(ByVal pTime As Date) As List(Of NoneTransActionTableCount)
        Dim _r As New List(Of NoneTransActionTableCount)
        Dim dr As SqlClient.SqlDataReader = Nothing
        Try
            dr = SolBase.GetInstance.OpenDataReader(NoneTransActionTableCount.Selstr(pTime), Nothing)
            If dr Is Nothing Then Return _r
            Dim _t As NoneTransActionTableCount
            While dr.Read
                _t = NoneTransActionTableCount.Parse(dr)
                _r.Add(_t)
            End While

            dr.Close()
        Catch ex As Exception
            If dr IsNot Nothing Then dr.Close()
            Throw
        End Try

        Return _r
    End Function

End Class
''' <summary>
''' Holds one duplicate group: the shared DeviceID, RunningNbr and timestamp, with Antal as the
''' number of rows in the group.
''' </summary>
Public Class NoneTransActionTableCount
#Region " Private members for Property "

    Private mAntal As Integer = 0
    Private mDeviceID As Long = 0
    Private mRunningNbr As String = Nothing
    Private mTimeStamp As Date = Nothing

#End Region

#Region " Propertys "

    Public Property Antal() As Integer
        Get
            Return mAntal
        End Get
        Set(ByVal value As Integer)
            mAntal = value
        End Set
    End Property

    Public Property DeviceID() As Long
        Get
            Return mDeviceID
        End Get
        Set(ByVal value As Long)
            mDeviceID = value
        End Set
    End Property

    Public Property RunningNbr() As String
        Get
            Return mRunningNbr
        End Get
        Set(ByVal value As String)
            mRunningNbr = value
        End Set
    End Property

    Public Property TimeStamp() As Date
        Get
            Return mTimeStamp
        End Get
        Set(ByVal value As Date)
            mTimeStamp = value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' HAVING keeps only groups with two or more rows whose timestamp is after dt. The date is
    ''' formatted to match style 105 so SQL Server reads it day-first.
    ''' </summary>
    Public Shared Function Selstr(ByVal dt As Date) As String
        Return "SELECT COUNT(*) as Antal, DeviceID, RunningNbr, TransactionTimeStampDT" & _
            " FROM NoneTransActionTable" & _
            " GROUP BY DeviceID, RunningNbr, TransactionTimeStampDT HAVING COUNT(*) > 1" & _
            " AND TransactionTimeStampDT > CONVERT(datetime,'" & dt.ToString("dd-MM-yyyy HH:mm:ss") & "',105) "
    End Function
    ''' <summary>
    ''' Ordinals follow Selstr's column order. COUNT(*) is int, so GetInt32 is used, while DeviceID
    ''' must be bigint for GetInt64. GetString throws on a NULL RunningNbr.
    ''' </summary>
    Public Shared Function Parse(ByVal reader As System.Data.SqlClient.SqlDataReader) As NoneTransActionTableCount
        Dim _NoneTransActionTableCount As New NoneTransActionTableCount
        With _NoneTransActionTableCount
            .mAntal = reader.GetInt32(0)
            .mDeviceID = reader.GetInt64(1)
            .mRunningNbr = reader.GetString(2)
            .mTimeStamp = reader.GetDateTime(3)

        End With
        Return _NoneTransActionTableCount
    End Function
    ''' <summary>
    ''' Builds a DELETE that removes every row of this group except the one with the smallest ID.
    ''' For example, IDs 10, 15 and 22 keep 10 and delete 15 and 22. The timestamp is matched at
    ''' whole-second precision through the same dd-MM-yyyy HH:mm:ss text.
    ''' </summary>
    Private Function DeleteExtra() As String
        Return "DELETE FROM [dbo].[NoneTransActionTable]" & _
                " WHERE DeviceID=" & mDeviceID.ToString & " AND RunningNbr='" & Replace(mRunningNbr, "'", "''") & "' AND TransactionTimeStampDT=CONVERT(datetime,'" & mTimeStamp.ToString("dd-MM-yyyy HH:mm:ss") & "',105)" & _
                " AND ID >( Select min([ID]) FROM [dbo].[NoneTransActionTable] where DeviceID=" & mDeviceID.ToString & " AND RunningNbr='" & Replace(mRunningNbr, "'", "''") & "' AND TransactionTimeStampDT=CONVERT(datetime,'" & mTimeStamp.ToString("dd-MM-yyyy HH:mm:ss") & "',105) )"
    End Function
    ''' <summary>
    ''' Runs one DELETE per group in turn and ignores the affected-row counts; there is no
    ''' transaction around the loop, so a failure partway leaves earlier groups already cleaned.
    ''' </summary>
    Public Shared Sub DeleteExtra(ByVal rArr As List(Of NoneTransActionTableCount))
        For Each _NoneTransActionTableCount As NoneTransActionTableCount In rArr
            SolBase.GetInstance.ExecuteQuery(_NoneTransActionTableCount.DeleteExtra(), Nothing)
        Next
    End Sub
End Class
