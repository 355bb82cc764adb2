Imports System.Text
Imports System.Reflection
Imports Sydalor.Util.Data

''' <summary>
''' Maps rows of the TransActionTable database table to objects and runs the queries and summaries
''' built on that table. Row readers add a WHERE clause to SelectStr, open a reader through
''' SolBase.GetInstance(), and turn rows into objects with GetByDr, either one at a time or as an
''' ArrayList through FillArray. The summary methods choose their date and amount columns from
''' Global_function.MasterType, so one call produces different SQL under PSAM, TimePay and the other
''' master types. The constructor is private, so only the shared methods here create instances.
''' Nested types hold per-row results for card firm lists and daily card firm figures.
''' </summary>
Public Class TransActionTable
   Inherits BasicData
   ''' <summary>
   ''' Primary key of the row. Slet treats -1 as "no key", but assigning Nothing to a Long gives 0,
   ''' so an object that was never loaded starts at 0.
   ''' </summary>
   Private mID As Long = Nothing
   Private mCardFirm As String = Nothing
   Private mDeviceID As Long = Nothing
   Private mCardNbr As String = Nothing
   ''' <summary>
   ''' A default DateTime (Ticks = 0) means the time is unset, and TransactionTimeStampStr shows it
   ''' as an empty string. GetByDr fills this field from the TransactionTimeStampDT column.
   ''' </summary>
   Private mTransactionTimeStamp As DateTime = Nothing
   ''' <summary>
   ''' Amount in hundredths. Amount shows it in whole units.
   ''' </summary>
   Private mAmount100 As Long = Nothing
   Private mGebyr100 As Long = Nothing
   Private mRunningNbr As String = Nothing
   Private mPaymentType As String = Nothing
   Private mpTid As String = Nothing
   Private mCheckSum As String = Nothing
   Private mReturnText As String = Nothing
   Private mReturnCode As String = Nothing
   Private mTransactionID As String = Nothing
   ''' <summary>
   ''' mProcessed, mEncrypted, mCreateDate and mUpdateTimeStamp have no public properties. GetByDr
   ''' and SetLastUpdateAfterInsertUpdate set them, and ToString shows them.
   ''' </summary>
   Private mProcessed As Boolean = Nothing
   Private mEncrypted As Long = Nothing
   Private mCreateDate As DateTime = Nothing
   Private mUpdateTimeStamp As DateTime = Nothing


   Public Property ID As Long
       Get
           Return mID
       End Get
       Set(ByVal Value As Long)
           mID = Value
       End Set
   End Property
   Public Property CardFirm() As String
       Get
           Return mCardFirm
       End Get
       Set(ByVal Value As String)
           mCardFirm = Value
       End Set
   End Property
   Public Property DeviceID() As Long
       Get
           Return mDeviceID
       End Get
       Set(ByVal Value As Long)
           mDeviceID = Value
       End Set
   End Property
   Public Property CardNbr() As String
       Get
           Return mCardNbr
       End Get
       Set(ByVal Value As String)
           mCardNbr = Value
       End Set
   End Property
   Public ReadOnly Property TransactionTimeStampStr() As String
       Get
           ' Ticks below 1 can only be the default DateTime, so an unset time gives "" rather than
           ' the formatted minimum date.
           If mTransactionTimeStamp.Ticks < 1 Then
               Return ""
           Else
               ' Day first, a 24-hour clock and fixed two-digit parts, so every value is 19
               ' characters long.
               Return mTransactionTimeStamp.ToString("dd-MM-yyyy HH:mm:ss")
           End If
       End Get
   End Property
   Public Property TransactionTimeStampDT() As DateTime
       Get
           Return mTransactionTimeStamp
       End Get
       Set(ByVal Value As DateTime)
           mTransactionTimeStamp = Value
       End Set
   End Property
   Public ReadOnly Property Amount() As String
       Get
           ' Integer division truncates toward zero and drops the hundredths: 12345 gives "123",
           ' 99 gives "0", and -150 gives "-1".
           Return (mAmount100 \ 100).ToString
       End Get
   End Property
   Public Property Amount100() As Long
       Get
           Return mAmount100
       End Get
       Set(ByVal Value As Long)
           mAmount100 = Value
       End Set
   End Property
   Public Property Gebyr100() As Long
       Get
           Return mGebyr100
       End Get
       Set(ByVal Value As Long)
           mGebyr100 = Value
       End Set
   End Property
   Public Property RunningNbr() As String
       Get
           Return mRunningNbr
       End Get
       Set(ByVal Value As String)
           mRunningNbr = Value
       End Set
   End Property
   Public Property PaymentType() As String
       Get
           Return mPaymentType
       End Get
       Set(ByVal Value As String)
           mPaymentType = Value
       End Set
   End Property
   Public Property pTid() As String
       Get
           Return mpTid
       End Get
       Set(ByVal Value As String)
           mpTid = Value
       End Set
   End Property
   Public Property CheckSum() As String
       Get
           Return mCheckSum
       End Get
       Set(ByVal Value As String)
           mCheckSum = Value
       End Set
   End Property
   Public Property ReturnText() As String
       Get
           Return mReturnText
       End Get
       Set(ByVal Value As String)
           mReturnText = Value
       End Set
   End Property
   Public Property ReturnCode() As String
       Get
           Return mReturnCode
       End Get
       Set(ByVal Value As String)
           mReturnCode = Value
       End Set
   End Property
   Public Property TransactionID() As String
       Get
           Return mTransactionID
       End Get
       Set(ByVal Value As String)
           mTransactionID = Value
       End Set
   End Property

   ''' <summary>
   ''' Members are listed in the same order as the columns in SelectStr, ID = 0 through
   ''' UpdateTimeStamp = 17. GetByDr passes these values to Data, and getVariableName turns them
   ''' into column names.
   ''' </summary>
   Public Enum Variable
       ID
       CardFirm
       DeviceID
       CardNbr
       TransactionTimeStamp
       Amount100
       Gebyr100
       RunningNbr
       PaymentType
       pTid
       CheckSum
       ReturnText
       ReturnCode
       TransactionID
       Processed
       Encrypted
       CreateDate
       UpdateTimeStamp
   End Enum

   ''' <summary>
   ''' Private, so callers get instances only from HentFraId, HentAlle, HentFraPostPayment and the
   ''' other shared loaders.
   ''' </summary>
   Private Sub New()

   End Sub
   Private Shared Function SelectStr() As String
       ' The column list must stay in the same order as the Variable enum. Adding a column means
       ' changing both, and also GetByDr.
       Return "SELECT ID,CardFirm,DeviceID,CardNbr,TransactionTimeStampDT,Amount100,gebyr100,RunningNbr,PaymentType,pTid,CheckSum,ReturnText,ReturnCode,TransactionID,Processed,Encrypted,CreateDate,UpdateTimeStamp FROM TransActionTable"
   End Function

   ''' <summary>
   ''' Expects a reader already positioned on a row, meaning Read has returned True. Each field is
   ''' copied through the inherited Data helper, keyed by the Variable member for its column.
   ''' </summary>
   Private Shared Function GetByDr(ByVal dr As System.Data.SqlClient.SqlDataReader) As TransActionTable
       Dim oTransActionTable As TransActionTable = New TransActionTable()
       oTransActionTable.mID = Data(dr, Variable.ID)
       oTransActionTable.mCardFirm = Data(dr, Variable.CardFirm)
       oTransActionTable.mDeviceID = Data(dr, Variable.DeviceID)
       oTransActionTable.mCardNbr = Data(dr, Variable.CardNbr)
       oTransActionTable.mTransactionTimeStamp = Data(dr, Variable.TransactionTimeStamp)
       oTransActionTable.mAmount100 = Data(dr, Variable.Amount100)
       oTransActionTable.mGebyr100 = Data(dr, Variable.Gebyr100)
       oTransActionTable.mRunningNbr = Data(dr, Variable.RunningNbr)
       oTransActionTable.mPaymentType = Data(dr, Variable.PaymentType)
       oTransActionTable.mpTid = Data(dr, Variable.pTid)
       oTransActionTable.mCheckSum = Data(dr, Variable.CheckSum)
       oTransActionTable.mReturnText = Data(dr, Variable.ReturnText)
       oTransActionTable.mReturnCode = Data(dr, Variable.ReturnCode)
       oTransActionTable.mTransactionID = Data(dr, Variable.TransactionID)
       oTransActionTable.mProcessed = Data(dr, Variable.Processed)
       oTransActionTable.mEncrypted = Data(dr, Variable.Encrypted)
       oTransActionTable.mCreateDate = Data(dr, Variable.CreateDate)
       oTransActionTable.mUpdateTimeStamp = Data(dr, Variable.UpdateTimeStamp)
       Return oTransActionTable
   End Function

   Private Shared Function FillArray(ByVal selStr As String) As ArrayList
       Dim alTransActionTable As ArrayList = New ArrayList()
       ' If no reader comes back, the result is an empty list, not an exception.
       Dim dr As System.Data.SqlClient.SqlDataReader = SolBase.GetInstance().OpenDataReader(selStr)

       If dr Is Nothing Then
           Return alTransActionTable
       End If

       Try
           Dim oTransActionTable As TransActionTable
           While dr.Read
               oTransActionTable = GetByDr(dr)
               alTransActionTable.Add(oTransActionTable)
           End While
       Catch ex As Exception
           ' The error is logged and the reader closed before the original exception is rethrown,
           ' so the connection is released on both the failure and the success path.
           Console.WriteLine("TransActionTable FillArray: " & ex.Message.ToString())
           dr.Close()
           Throw
       End Try

       dr.Close()
       Return alTransActionTable
   End Function

   Public Shared Function HentFraId(ByVal pId As Long) As TransActionTable
       ' ID is a Long, so the appended text is digits only. If several rows match, only the first
       ' is used.
       Dim dr As System.Data.SqlClient.SqlDataReader = SolBase.GetInstance().OpenDataReader(SelectStr() & " WHERE ID = " & pId.ToString())
       ' Returns Nothing when no row has this ID. The reader is closed first.
       If Not dr.Read() Then
           dr.Close()
           Return Nothing
       End If
       Dim oTransActionTable As TransActionTable = New TransActionTable()
       oTransActionTable = GetByDr(dr)
       dr.Close()
       Return oTransActionTable
   End Function

   ' Delete one row in the database from this instance's primary key
   Public Function Slet() As Boolean
       ' -1 is the only value refused here. Any other ID, including 0, produces a DELETE.
       If (mID = -1) Then
           Throw New InvalidOperationException("Unable to delete TransActionTable, as it doesn't have a primary key")
       End If

       ' Returns True when ExecuteQuery reports a nonzero count, and False when the DELETE touched
       ' nothing.
       Return (SolBase.GetInstance().ExecuteQuery("DELETE FROM TransActionTable WHERE ID = " & mID, Nothing) <> 0)
   End Function

   Public Overrides Function ToString() As String
       Dim buf As New StringBuilder
       buf.Append(Me.GetType().Name)
       buf.Append(" [")

       ' Uses reflection, so every instance field of this type is listed, private ones included,
       ' in the form "TransActionTable [mID = 5, mCardFirm = ..., ...]". Reflection does not
       ' guarantee field order.
       Dim fields As FieldInfo() = Me.GetType().GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
       For i As Integer = 0 To fields.Length - 1
           If i > 0 Then
               buf.Append(", ")
           End If
           buf.Append(fields(i).Name)
           buf.Append(" = ")
           buf.Append(fields(i).GetValue(Me))
       Next
       buf.Append("]")
       Return buf.ToString()
   End Function

   Private Sub SetLastUpdateAfterInsertUpdate()
       ' Needs mID to identify the row just written. The stored UpdateTimeStamp is read back so
       ' the object holds the database's own value.
       Dim tmpSelect As String = "Select UpdateTimeStamp FROM TransActionTable WHERE ID = " & mID
       mUpdateTimeStamp = CDate(SolBase.GetInstance().ExecuteScalar(tmpSelect, Nothing))
   End Sub

   ''' <summary>
   ''' pWhere is appended verbatim after WHERE. Nothing or "" returns every row.
   ''' </summary>
   Public Shared Function HentAlle(Optional ByVal pWhere As String = "") As ArrayList
       Dim selStr As String = SelectStr()
       If Not pWhere Is Nothing AndAlso pWhere.Length > 0 Then
           selStr = selStr & " WHERE " & pWhere
       End If

       Return FillArray(selStr)
   End Function

   Public Shared Function HentAlleTransactionID(tanID As String) As ArrayList
       Dim sqlStr = SelectStr()
       If Not String.IsNullOrEmpty(tanID) Then
           ' Single quotes are doubled, and the value is sent as an N'...' Unicode literal, so A'B
           ' becomes N'A''B'. An empty or Nothing tanID drops the filter and returns all rows.
           sqlStr &= " WHERE TransactionID = N'" & Replace(tanID, "'", "''") & "'"
       End If

       Return FillArray(sqlStr)
   End Function


   ''' <summary>
   ''' Turns an enum member into the column name used by GetUniqueValues. For TransactionTimeStamp
   ''' this gives the TransactionTimeStamp column, not TransactionTimeStampDT. Case Else returns ""
   ''' and is reached only for values outside the enum.
   ''' </summary>
   Private Shared Function getVariableName(ByVal vVariable As Variable) As String

       Select Case vVariable
           Case Variable.ID
               Return "ID"
           Case Variable.CardFirm
               Return "CardFirm"
           Case Variable.DeviceID
               Return "DeviceID"
           Case Variable.CardNbr
               Return "CardNbr"
           Case Variable.TransactionTimeStamp
               Return "TransactionTimeStamp"
           Case Variable.Amount100
               Return "Amount100"
           Case Variable.Gebyr100
               Return "Gebyr100"
           Case Variable.RunningNbr
               Return "RunningNbr"
           Case Variable.PaymentType
               Return "PaymentType"
           Case Variable.pTid
               Return "pTid"
           Case Variable.CheckSum
               Return "CheckSum"
           Case Variable.ReturnText
               Return "ReturnText"
           Case Variable.ReturnCode
               Return "ReturnCode"
           Case Variable.TransactionID
               Return "TransactionID"
           Case Variable.Processed
               Return "Processed"
           Case Variable.Encrypted
               Return "Encrypted"
           Case Variable.CreateDate
               Return "CreateDate"
           Case Variable.UpdateTimeStamp
               Return "UpdateTimeStamp"
           Case Else
               Return ""
       End Select

   End Function


   Public Shared Function GetUniqueValues(ByVal vVariable As Variable) As ArrayList
       Dim arl As New ArrayList
       Dim ds As New DataSet
       Dim vName As String = getVariableName(vVariable)
       ' DISTINCT plus ORDER BY on the same column gives each value once, in the database's sort
       ' order.
       Dim selStr As String = "SELECT DISTINCT " & vName.ToString & " FROM TransActionTable "

       selStr = selStr & " ORDER BY " & vName.ToString
       SolBase.GetInstance().FillDataSet(selStr, ds, "TransActionTable", True)
       Dim dt As System.Data.DataTable = ds.Tables("TransActionTable")
       For i As Integer = 0 To dt.Rows.Count - 1
           ' Every value comes back as a string, and a NULL becomes "", so NULL and an empty
           ' string look the same to the caller.
           arl.Add(IIf(IsDBNull(dt.Rows(i)(0)), "", dt.Rows(i)(0).ToString))
       Next i
       dt = Nothing
       Return arl

   End Function

   Public Structure PZoneGruppeAmount
       Public PZone As String
       Public Navn As String
       Public Amount As Long
   End Structure

   ''' <summary>
   ''' Builds the shared filter for the summary queries: ReturnCode 0, a date range and a positive
   ''' amount. Under PSAM the result is " WHERE ReturnCode = 0 AND (TransactionTimeStampDT BETWEEN
   ''' &lt;from&gt; AND &lt;to&gt;) AND Amount100  &gt; 0 ". It ends with a space because callers
   ''' append GROUP BY straight after it.
   ''' </summary>
   Protected Shared Function StatusWhere(ByVal pFromDate As Date, ByVal pFromTime As String, ByVal pToDate As Date, ByVal pToTime As String) As String
       Dim MasterType As Global_function.MasterTypeE = Global_function.MasterType
       Dim sqlStr As New StringBuilder
       sqlStr.Append(" WHERE ReturnCode = 0 AND ")
       Select Case MasterType
           Case Global_function.MasterTypeE.TimePay
               ' Style 105 reads TransactionTimeStamp as dd-mm-yyyy text before the range test.
               sqlStr.Append("(CONVERT(DATETIME, TransactionTimeStamp, 105) BETWEEN  ")
           Case Global_function.MasterTypeE.PSAM
               sqlStr.Append("(TransactionTimeStampDT BETWEEN  ")
           Case Else
               sqlStr.Append("(UpdateTimeStamp BETWEEN  ")
       End Select
       ' SqlDate combines each date with its time string. The default times 00:00 and 23:59 cover
       ' whole days, ending at the start of the last minute.
       sqlStr.Append(SqlDate(pFromDate, pFromTime) & " AND ").Append(SqlDate(pToDate, pToTime) & ") AND ")
       If MasterType = Global_function.MasterTypeE.PSAM Then
           sqlStr.Append("Amount100  > 0 ")
       Else
           ' Outside PSAM, the amount filter casts the Amount column to integer instead of using
           ' Amount100.
           sqlStr.Append("CAST(Amount AS integer) > 0 ")
       End If

       Return sqlStr.ToString
   End Function
   ''' <summary>
   '''    Hente sum pr DeviceID
   ''' </summary>
   Public Shared Function HentTransActionStatusByDate(ByVal pFromDate As Date, ByVal pToDate As Date, Optional ByVal pFromTime As String = "00:00", Optional ByVal pToTime As String = "23:59") As SortedList(Of Long, DeviceIDAndAmount)
       ' Keyed by DeviceID, so the result is in ascending device order. GROUP BY DeviceID yields
       ' one row per device, and the indexer would overwrite a duplicate key in any case.
       Dim TransActionSumBydeviceID As New SortedList(Of Long, DeviceIDAndAmount)
       Dim sqlStr As New StringBuilder
       Dim MasterType As Global_function.MasterTypeE = Global_function.MasterType
       sqlStr.Append(DeviceIDAndAmount.SelectKreditCard)
       sqlStr.Append(StatusWhere(pFromDate, pFromTime, pToDate, pToTime))
       sqlStr.Append("GROUP BY DeviceID ")
       Dim dr As SqlClient.SqlDataReader = Nothing
       ' A failure while opening the reader is swallowed and gives an empty result. Errors raised
       ' while reading still reach the caller, and Finally closes the reader.
       Try
           dr = SolBase.GetInstance.OpenDataReader(sqlStr.ToString)
       Catch ex As Exception
           dr = Nothing
       End Try

       If dr Is Nothing Then
           Return TransActionSumBydeviceID
       End If
       Try
           While dr.Read
               Dim TransAction = DeviceIDAndAmount.Parse(dr)
               ' withPart is True only under PSAM, matching the PSAM branch of StatusWhere.
               TransAction.withPart = (MasterType = Global_function.MasterTypeE.PSAM)
               TransActionSumBydeviceID(TransAction.DeviceID) = TransAction
           End While
       Catch ex As Exception
           Throw
       Finally
           dr.Close()
       End Try
       Return TransActionSumBydeviceID

   End Function
   ''' <summary>
   '''    Hente sum pr CardFirm
   ''' </summary>
   Public Shared Function HentTransActionCardFirmSum(ByVal pFromDate As Date, ByVal pToDate As Date, Optional ByVal pFromTime As String = "00:00", Optional ByVal pToTime As String = "23:59") As SortedList(Of String, CardFirmAndAmount)
       ' Same flow as HentTransActionStatusByDate, but the rows are grouped and keyed by CardFirm.
       Dim TransActionCardFirmSum As New SortedList(Of String, CardFirmAndAmount)
       Dim sqlStr As New StringBuilder
       Dim MasterType As Global_function.MasterTypeE = Global_function.MasterType
       sqlStr.Append(CardFirmAndAmount.SelectKreditCard)
       sqlStr.Append(StatusWhere(pFromDate, pFromTime, pToDate, pToTime))
       sqlStr.Append("GROUP BY CardFirm ")
       Dim dr As SqlClient.SqlDataReader = Nothing
       Try
           dr = SolBase.GetInstance.OpenDataReader(sqlStr.ToString)
       Catch ex As Exception
           dr = Nothing
       End Try

       If dr Is Nothing Then
           Return TransActionCardFirmSum
       End If
       Try
           While dr.Read
               Dim TransAction = CardFirmAndAmount.Parse(dr)
               TransAction.withPart = (MasterType = Global_function.MasterTypeE.PSAM)
               ' One entry per card firm. The indexer replaces any earlier entry that has the same
               ' key.
               TransActionCardFirmSum(TransAction.CardFirm) = TransAction
           End While
       Catch ex As Exception
           Throw
       Finally
           dr.Close()
       End Try
       Return TransActionCardFirmSum

   End Function

   ''' <summary>
   ''' Looks up the payment for an Incheck and returns only the first matching row. If nothing
   ''' matches, it returns Nothing.
   ''' </summary>
   Public Shared Function HentFraIncheck(pIncheck As Incheck) As PostPayTransaction

       Dim dr As SqlClient.SqlDataReader = SolBase.GetInstance.OpenDataReader(PostPayTransaction.SelectStr(pIncheck, "TransActionTable"))
       Dim ppTransAction As PostPayTransaction = Nothing
       If dr.Read Then
           ppTransAction = PostPayTransaction.Parse(dr)
       End If
       dr.Close()
       If ppTransAction Is Nothing Then
           ' A second query runs only when the first finds nothing and the Incheck is processed
           ' with an unset Paytime (Ticks below 10). Both conditions are always evaluated, because
           ' this uses And rather than AndAlso.
           If pIncheck.Processed And pIncheck.Paytime.Ticks < 10 Then
               dr = SolBase.GetInstance.OpenDataReader(PostPayTransaction.SelectNonPayTimeStr(pIncheck, "TransActionTable"))
               If dr.Read Then
                   ppTransAction = PostPayTransaction.Parse(dr)
               End If
               dr.Close()
           End If
       End If

       Return ppTransAction


   End Function

   ''' <summary>
   ''' Returns the later of the newest TransactionTimeStampDT and the newest CreateDate, plus 5
   ''' days. If the maximum is 100 in both columns, the result is 105.
   ''' </summary>
   Public Shared Function LastTransaction() As DateTime
       Dim d As New DateTime(0)
       Dim dr As SqlClient.SqlDataReader = SolBase.GetInstance.OpenDataReader("SELECT max([TransactionTimeStampDT])as TransActionDate,MAX(CreateDate) as CreateDate  FROM [dbo].[TransActionTable]")
       ' On an empty table both MAX values are NULL, d keeps its zero value, and DateTime(0) is
       ' returned without the 5 days.
       If dr.Read Then
           If Not dr.IsDBNull(0) Then
               If d < dr.GetDateTime(0) Then
                   d = dr.GetDateTime(0)
               End If
           End If
           If Not dr.IsDBNull(1) Then
               If d < dr.GetDateTime(1) Then
                   d = dr.GetDateTime(1)
               End If
           End If

       End If
       If d.Ticks > 10 Then
           d = d.AddDays(5)
       End If
       dr.Close()
       Return d
   End Function

   ''' <summary>
   ''' Finds the row for a PostPayment by comparing four columns as text. Amount and
   ''' TransactionTimeStamp here are the text columns, not Amount100 or TransactionTimeStampDT.
   ''' Quotes in each value are doubled.
   ''' </summary>
   Public Shared Function HentFraPostPayment(pPostPayment As PostPayment) As TransActionTable
       Dim sqlStr As New StringBuilder
       With pPostPayment
           sqlStr.Append(" WHERE ")
           sqlStr.Append("CardNbr = N'" & Replace(.CardNbr, "'", "''") & "' AND ")
           sqlStr.Append("Amount = N'" & Replace(.Amount, "'", "''") & "' AND ")
           sqlStr.Append("TransactionTimeStamp = N'" & Replace(.TransactionTimeStampOutcheckStr, "'", "''") & "' AND ")
           sqlStr.Append("RunningNbr = N'" & Replace(.RunningNbr, "'", "''") & "'")
       End With
       Dim dr As System.Data.SqlClient.SqlDataReader = SolBase.GetInstance().OpenDataReader(SelectStr() & sqlStr.ToString)
       ' Only the first matching row is used. When nothing matches, the result is Nothing.
       If Not dr.Read() Then
           dr.Close()
           Return Nothing
       End If
       Dim oTransActionTable As TransActionTable = New TransActionTable()
       oTransActionTable = GetByDr(dr)
       dr.Close()

       Return oTransActionTable
   End Function


   ''' <summary>
   ''' dateTimeStr and strDev are raw SQL fragments placed after the column names. The caller must
   ''' therefore pass a complete predicate tail such as "BETWEEN ... AND ..." or "IN (1,2)". An
   ''' empty strDev skips the device filter.
   ''' </summary>
   Public Shared Function HentAlleDevAmount(ByVal dateTimeStr As String, ByVal strDev As String) As List(Of DeviceIDAndAmountGebyr)
       Dim sqlStr As String
       sqlStr = DeviceIDAndAmountGebyr.SelectCard + " WHERE ReturnCode = 0  AND  TransactionTimeStampDT " & dateTimeStr
       If Not String.IsNullOrEmpty(strDev) Then
           sqlStr &= " AND (DEVICEID " + strDev + ")"
       End If

       ' Rows come back in transaction time order, and the list keeps that order.
       sqlStr &= " ORDER BY TransactionTimeStampDT"

       Dim dr As System.Data.SqlClient.SqlDataReader = SolBase.GetInstance().OpenDataReader(sqlStr)
       Dim list = New List(Of DeviceIDAndAmountGebyr)
       If dr Is Nothing Then
           Return list
       End If
       While dr.Read()
           Dim record = DeviceIDAndAmountGebyr.Parse(dr)
           list.Add(record)
       End While
       dr.Close()
       Return list
   End Function


   ''' <summary>
   ''' A card firm definition. Parse reads by position, matching the first query in
   ''' HentCardFirmInfo: Name at 0, sort at 1 and Tekst at 2.
   ''' </summary>
   Public Class CardFirmInfo
       Public CardFirm As String
       Public Tekst As String
       Public sort As Integer
       Public Shared Function Parse(reader As SqlClient.SqlDataReader) As CardFirmInfo
           Dim cf = New CardFirmInfo()
           cf.CardFirm = reader.GetString(0)
           cf.sort = reader.GetInt32(1)
           cf.Tekst = reader.GetString(2)
           Return cf
       End Function


       Friend Class Comparer
           Implements IComparer(Of CardFirmInfo)

           ''' <summary>
           ''' Orders by sort ascending, then by CardFirm. When both are equal, Compare returns 0,
           ''' so a SortedSet using this comparer keeps only one of the two.
           ''' </summary>
           Public Function Compare(x As CardFirmInfo, y As CardFirmInfo) As Integer _
               Implements IComparer(Of CardFirmInfo).Compare
               If x.sort <> y.sort Then Return x.sort - y.sort
               Return String.Compare(x.CardFirm, y.CardFirm)
           End Function
       End Class
   End Class
   ''' <summary>
   ''' Hent unikale cardId
   ''' </summary>
   Public Shared Function HentCardFirmInfo(Optional pWhere As String = "") As SortedSet(Of CardFirmInfo)
       ' Step one loads every card firm definition from [SBS BASE] in sort order. Step two keeps
       ' only the firms that appear in TransActionTable. The pWhere parameter is not used in the
       ' body.
       Dim sqlStr As String = "select [SBS BASE].dbo.CardFirm.Name, [SBS BASE].dbo.CardFirm.sort, [SBS BASE].dbo.CardFirm.Tekst from [SBS BASE].dbo.CardFirm ORDER BY [SBS BASE].dbo.CardFirm.sort"
       Console.WriteLine("TransActionTable.HentCardFirmInfo " & DateTime.Now.ToString("dd-MM-yyyy HH:mm:ss"))
       Dim reader = SolBase.GetInstance.OpenDataReader(sqlStr)
       ' The set orders its entries with CardFirmInfo.Comparer, so the result comes out by sort
       ' and then by name.
       Dim TransAction As New SortedSet(Of CardFirmInfo)(New CardFirmInfo.Comparer())
       If reader Is Nothing Then
           Return TransAction
       End If
       Dim p As New SortedList(Of String, CardFirmInfo)
       Dim ppHour As CardFirmInfo
       While reader.Read
           ppHour = CardFirmInfo.Parse(reader)
           ' Keys are upper-cased so the later lookup ignores case. When two definitions differ
           ' only in case, the first one read, with the lower sort value, is kept.
           If Not p.ContainsKey(ppHour.CardFirm.ToUpper) Then
               p.Add(ppHour.CardFirm.ToUpper, ppHour)
           End If
       End While
       reader.Close()
       Console.WriteLine("TransActionTable.HentCardFirmInfo CardFirm " & DateTime.Now.ToString("dd-MM-yyyy HH:mm:ss"))
       sqlStr = "SELECT CardFirm from TransActionTable group by CardFirm"
       reader = SolBase.GetInstance.OpenDataReader(sqlStr)
       If reader Is Nothing Then
           Return TransAction
       End If
       While reader.Read
           Dim cf = reader.GetString(0)
           ppHour = Nothing
           ' Names that differ only in case map to the same definition, which is added once. Card
           ' firms with no definition are left out.
           If p.TryGetValue(cf.ToUpper, ppHour) AndAlso Not TransAction.Contains(ppHour) Then
               TransAction.Add(ppHour)
           End If
       End While
       reader.Close()
       Console.WriteLine("TransActionTable.HentCardFirmInfo " & DateTime.Now.ToString("dd-MM-yyyy HH:mm:ss"))
       Return TransAction
   End Function

   Public Enum CountType
       Amount
       Count
   End Enum
   ''' <summary>
   ''' Holds one day's total for one card firm. data is either a summed amount or a row count, as
   ''' chosen by CountType.
   ''' </summary>
   Public Class CardFirmData
       Public data As Long
       Public dato As DateTime
       Public CardFirm As String
       Public Shared Function Parse(reader As SqlClient.SqlDataReader, type As CountType) As CardFirmData
           Dim cf = New CardFirmData()
           ' Amount reads column 0 as a 64-bit integer and Count reads it as a 32-bit integer. The
           ' column type returned by the query must match, or the typed getter throws.
           If type = CountType.Amount Then
               cf.data = reader.GetInt64(0)
           Else
               cf.data = reader.GetInt32(0)
           End If

           cf.dato = reader.GetDateTime(1)
           cf.CardFirm = reader.GetString(2)
           Return cf
       End Function

   End Class

   ''' <summary>
   ''' Returns one row per day and card firm, ordered by day and then card firm, with only
   ''' ReturnCode 0 and positive Amount100 counted. A Nothing pWhere compares equal to "" in VB, so
   ''' it takes the no-filter branch.
   ''' </summary>
   Public Shared Function HentCardFirmData(type As CountType, Optional pWhere As String = "") As ArrayList

       Dim sqlStr As String = "SELECT "
       If type = CountType.Amount Then
           sqlStr &= " SUM(Amount100) "
       Else
           sqlStr &= " COUNT(*) "
       End If

       If Global_function.MasterType = Global_function.MasterTypeE.PSAM Then
           ' DATEDIFF counts whole days from day 0, and DATEADD adds them back, which drops the
           ' time of day from TransactionTimeStampDT.
           sqlStr &= " AS data, dateadd(dd,0, DATEDIFF(dd, 0,TransactionTimeStampDT))  AS date, CardFirm " & _
                   " FROM TransActionTable "
           If pWhere <> "" Then
               ' The caller's pWhere is placed before the fixed filters and joined with AND. It is
               ' not wrapped in parentheses, so an OR inside it binds looser than these filters.
               sqlStr &= "WHERE " + pWhere + " AND (ReturnCode = N'0') AND (Amount100 > 0)"
           Else
               sqlStr &= "WHERE (ReturnCode = N'0') AND (Amount100 > 0) "
           End If
           sqlStr &= "group by  dateadd(dd,0, DATEDIFF(dd, 0,TransactionTimeStampDT)),cardfirm order by  dateadd(dd,0, DATEDIFF(dd, 0,TransactionTimeStampDT)),cardfirm"
       Else
           ' Outside PSAM, the day is the first 10 characters of the text TransactionTimeStamp
           ' cast to datetime. This relies on the date coming first in that text.
           sqlStr &= " AS data, CAST(SUBSTRING(TransactionTimeStamp, 1, 10) AS  datetime) AS date, CardFirm " & _
                   " FROM TransActionTable "
           If pWhere <> "" Then
               sqlStr &= "WHERE " + pWhere + " AND (ReturnCode = N'0') AND (Amount100 > 0)"
           Else
               sqlStr &= "WHERE (ReturnCode = N'0') AND (Amount100 > 0) "
           End If
           sqlStr &= "GROUP BY CAST(SUBSTRING(TransactionTimeStamp, 1, 10) AS datetime), CardFirm ORDER BY CAST(SUBSTRING(TransactionTimeStamp, 1, 10) AS datetime), CardFirm"
       End If

       Dim dr As SqlClient.SqlDataReader = SolBase.GetInstance.OpenDataReader(sqlStr)
       Dim alCardFirmData As New ArrayList
       ' When no reader comes back, the result is an empty list rather than an exception.
       If dr Is Nothing Then
           Return alCardFirmData
       End If
       Dim ppHour As CardFirmData
       While dr.Read
           ppHour = CardFirmData.Parse(dr, type)
           alCardFirmData.Add(ppHour)
       End While
       dr.Close()
       Return alCardFirmData
   End Function


End Class
