' Represents one row of the Incheck table and loads rows through the shared SolBase data reader.
' Every instance comes from GetByDr, which maps the columns built by SelectStr by position.
' HentAlle, HentAlleFraId, HentFraId and Last differ only in the WHERE, ORDER BY or TOP clause
' they add before reading. UpdatePaytime and CheckOut write changes back with SQL built from the
' loaded fields. CheckOut touches Incheck, InCheckData, EBOUT and a base_udtjeklog row whose
' updatedOk flag records whether the later steps finished.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text

Public Class Incheck
    Inherits BasicData

#Region " Member Variables for Incheck"

    Private mID As Int64 = 0
    Private mDeviceID As Int64 = 0
    Private mCardNbr As String = Nothing
    ''' <summary>
    ''' Date fields set to Nothing hold Date.MinValue (Ticks = 0) until GetByDr fills them, and
    ''' mProcessed starts as False.
    ''' </summary>
    Private mTransactionTimeStampDT As Date = Nothing
    Private mRunningNbr As String = Nothing
    Private mTransactionID As String = Nothing
    Private mProcessed As Boolean = Nothing
    Private mRegnumber As String = Nothing
    Private mMaxTime As Date = Nothing
    Private mPaytime As Date = Nothing

#End Region

#Region " Properties for Incheck"

    Public ReadOnly Property ID() As Int64
        Get
            Return mID
        End Get
    End Property

    Public ReadOnly Property DeviceID() As Int64
        Get
            Return mDeviceID
        End Get
    End Property

    Public ReadOnly Property CardNbr() As String
        Get
            Return mCardNbr
        End Get
    End Property

    ''' <summary>
    ''' The dd-MM-yyyy HH:mm:ss format matches the CONVERT(datetime, ..., 105) calls in CheckOut,
    ''' which use this string to match InCheckTime.
    ''' </summary>
    Public ReadOnly Property TransactionTimeStampStr() As String
        Get
            Return mTransactionTimeStampDT.ToString("dd-MM-yyyy HH:mm:ss")
        End Get
    End Property

    Public ReadOnly Property TransactionTimeStampDT() As DateTime
        Get
            Return mTransactionTimeStampDT
        End Get
    End Property

    Public ReadOnly Property RunningNbr() As String
        Get
            Return mRunningNbr
        End Get
    End Property

    Public ReadOnly Property TransactionID() As String
        Get
            Return mTransactionID
        End Get
    End Property

    Public ReadOnly Property Processed() As Boolean
        Get
            Return mProcessed
        End Get
    End Property

    Public ReadOnly Property Regnumber() As String
        Get
            Return mRegnumber
        End Get
    End Property

    Public ReadOnly Property MaxTime() As DateTime
        Get
            Return mMaxTime
        End Get
    End Property

    Public ReadOnly Property Paytime() As DateTime
        Get
            Return mPaytime
        End Get
    End Property


    Private _rabatKode As String

    ''' <summary>
    ''' Unlike the read-only fields above, the three discount and tariff values have public setters.
    ''' GetByDr fills them from columns 10 to 12, and no code here writes them back.
    ''' </summary>
    Public Property rabatKode() As String
        Get
            Return _rabatKode
        End Get
        Set(ByVal value As String)
            _rabatKode = value
        End Set
    End Property
    Private _rabatType As String

    Public Property rabatType() As String
        Get
            Return _rabatType
        End Get
        Set(ByVal value As String)
            _rabatType = value
        End Set
    End Property
    Private _takstType As String

    Public Property takstType() As String
        Get
            Return _takstType
        End Get
        Set(ByVal value As String)
            _takstType = value
        End Set
    End Property

#End Region

#Region " Constructors for Incheck"


    ''' <summary>
    ''' Private, so instances can only be created by the shared loaders through GetByDr.
    ''' </summary>
    Private Sub New()

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' A minId of zero or less returns every row; for example, minId = 500 adds "where id &gt;
    ''' 500". Rows are always ordered by ascending ID.
    ''' </summary>
    Public Shared Function HentAlleFraId(Optional minId As Int64 = -1) As List(Of Incheck)
        Dim selStr As String = SelectStr()
        If minId > 0 Then selStr &= " where id > " & minId.ToString
        selStr &= " ORDER BY ID"

        Return FillArray(selStr)
    End Function

    ''' <summary>
    ''' Returns an empty list when no reader could be opened. If reading fails partway, the message
    ''' is written to the console and the rows read before the failure are still returned.
    ''' </summary>
    Private Shared Function FillArray(ByVal selStr As String) As List(Of Incheck)
        Dim retval As New List(Of Incheck)
        Dim myData As Sydalor.Util.Data.SolBase = Sydalor.Util.Data.SolBase.GetInstance()
        Dim dr As SqlDataReader = myData.OpenDataReader(selStr, Nothing)
        If (dr Is Nothing) Then
            Return retval
        End If
        Try
            While dr.Read()
                Dim Incheck As Incheck = GetByDr(dr)
                retval.Add(Incheck)
            End While
        Catch ex As Exception
            Console.WriteLine("Incheck FillArray: " & ex.Message)
        End Try
        dr.Close()
        Return retval
    End Function

    ''' <summary>
    ''' Returns Nothing when the reader cannot be opened or no row has the ID. Otherwise it maps
    ''' only the first row read.
    ''' </summary>
    Public Shared Function HentFraId(ByVal pId As Int64) As Incheck
        Dim myData As Sydalor.Util.Data.SolBase = Sydalor.Util.Data.SolBase.GetInstance()
        Dim selStr As String = SelectStr() & " WHERE ID = " & pId
        Dim dr As SqlDataReader = myData.OpenDataReader(selStr, Nothing)
        If dr Is Nothing Then Return Nothing

        If Not dr.Read() Then
            ' Somehow no record gets loaded.
            dr.Close()
            Return Nothing
        End If

        Dim retval As New Incheck()
        retval = GetByDr(dr)
        dr.Close()
        Return retval

    End Function

    ''' <summary>
    ''' The column order here must match the ordinals 0 to 12 read in GetByDr, so columns must be
    ''' added or reordered in both places together. A top greater than 0 adds TOP n.
    ''' </summary>
    Private Shared Function SelectStr(Optional ByVal top As Int64 = -1) As String
        If top > 0 Then
            Return ("SELECT top " & top.ToString & " ID,DeviceID,CardNbr,TransactionTimeStampdt,RunningNbr,TransactionID,Processed, regnumber,maxtime,Paytime ,[rabatKode],[rabatType],[takstType] FROM Incheck")
        Else
            Return ("SELECT ID,DeviceID,CardNbr,TransactionTimeStampdt,RunningNbr,TransactionID,Processed, regnumber,maxtime,Paytime,[rabatKode],[rabatType],[takstType] FROM Incheck")
        End If
    End Function

    ''' <summary>
    ''' Reads the current row only. The caller must already have called dr.Read() and still owns the
    ''' reader and closes it.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlDataReader) As Incheck

        Dim retval As New Incheck()
        retval.mID = Data(dr, 0)
        retval.mDeviceID = Data(dr, 1)
        retval.mCardNbr = Data(dr, 2)
        retval.mTransactionTimeStampDT = Data(dr, 3)
        retval.mRunningNbr = Data(dr, 4)
        retval.mTransactionID = Data(dr, 5)
        retval.mProcessed = Data(dr, 6)
        retval.mRegnumber = Data(dr, 7)
        retval.mMaxTime = Data(dr, 8)
        retval.mPaytime = Data(dr, 9)
        retval.rabatKode = Data(dr, 10)
        retval.rabatType = Data(dr, 11)
        retval.takstType = Data(dr, 12)

        Return retval

    End Function

    ''' <summary>
    ''' Uses reflection to list each instance field of the runtime type, public or not, as "name =
    ''' value", separated by commas inside brackets.
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim toStr As New StringBuilder
        toStr.Append(Me.GetType.Name)
        toStr.Append(" [")

        Dim fields() As FieldInfo = Me.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)

        For i = 0 To fields.Length - 1
            If i > 0 Then
                toStr.Append(", ")
            End If

            toStr.Append(fields(i).Name)
            toStr.Append(" = ")
            toStr.Append(fields(i).GetValue(Me))
        Next

        toStr.Append("]")

        Return toStr.ToString()

    End Function

    ''' <summary>
    ''' pWhere is appended unchanged after WHERE, so the caller must supply valid SQL with any
    ''' literals already escaped. Nothing or "" returns all rows, and no ORDER BY is added.
    ''' </summary>
    Public Shared Function HentAlle(Optional ByVal pWhere As String = "") As List(Of Incheck)
        Dim selStr As String = SelectStr()
        If pWhere IsNot Nothing AndAlso pWhere.Length > 0 Then
            selStr &= " WHERE " & pWhere
        End If

        Return FillArray(selStr)

    End Function

    Public Enum Variable
        ID
        DeviceID
        CardNbr
        TransactionTimeStamp
        RunningNbr
        TransactionID
        Processed
        Regnumber
        maxTime
        paytime
        rabatKode

        rabatType

        takstType
    End Enum

    ''' <summary>
    ''' Only the first eight members have a case. maxTime, paytime, rabatKode, rabatType and
    ''' takstType reach Case Else and return an empty string.
    ''' </summary>
    Private Shared Function getVariableName(ByVal vVariable As Variable) As String

        Select Case vVariable


            Case Variable.ID
                Return "ID"

            Case Variable.DeviceID
                Return "DeviceID"

            Case Variable.CardNbr
                Return "CardNbr"

            Case Variable.TransactionTimeStamp
                Return "TransactionTimeStamp"

            Case Variable.RunningNbr
                Return "RunningNbr"

            Case Variable.TransactionID
                Return "TransactionID"

            Case Variable.Processed
                Return "Processed"

            Case Variable.Regnumber
                Return "Regnummer"

            Case Else
                Return ""

        End Select
    End Function

#End Region
    ''' <summary>
    ''' TOP 1 combined with ORDER BY ID DESC selects the row with the highest ID. Returns Nothing
    ''' when the table is empty or no reader is available.
    ''' </summary>
    Public Shared Function Last() As Incheck
        Dim myData As Sydalor.Util.Data.SolBase = Sydalor.Util.Data.SolBase.GetInstance()
        Dim selStr As String = SelectStr(1) & " ORDER BY ID DESC"
        Dim dr As SqlDataReader = myData.OpenDataReader(selStr, Nothing)

        If dr Is Nothing Then
            Return Nothing
        Else
            Dim retval As Incheck = Nothing
            If dr.Read() Then
                retval = GetByDr(dr)
            End If
            dr.Close()
            Return retval
        End If
    End Function

    ''' <summary>
    ''' True when the card number is exactly the transaction timestamp written as 14 digits (year,
    ''' month, day, hour, minute, second).
    ''' </summary>
    Public ReadOnly Property isFictiv As Boolean
        Get
            Return (mCardNbr = mTransactionTimeStampDT.ToString("yyyyMMddHHmmss"))
        End Get
    End Property

    ''' <summary>
    ''' Sets the in-memory value before writing to the database, so the object shows the new time
    ''' even if the UPDATE fails.
    ''' </summary>
    Public Sub UpdatePaytime(ByVal timeSt As Date)
        mPaytime = timeSt
        Sydalor.Util.Data.SolBase.GetInstance.ExecuteQuery("UPDATE [dbo].[Incheck] SET [PayTime] = CONVERT(datetime,'" & timeSt.ToString("dd-MM-yyyy HH:mm:ss") & "',105) WHERE [id]=" & ID.ToString, Nothing)
    End Sub

    ''' <summary>
    ''' Phase one inserts a log row with updatedOk = 0 and reads its new id through scope_identity.
    ''' If that fails, klId stays 0 and the later steps still run.
    ''' </summary>
    Sub CheckOut(ByVal grp As Long, ByVal outDt As Date, ByVal am100 As Integer, ByVal userid As String, ByVal klienthash As String)
        Dim klId As ULong
        Try
            Dim Cmd As New SqlClient.SqlCommand
            Cmd.CommandType = CommandType.Text

            Cmd.CommandText = _
            "insert into base_udtjeklog (username,klienthash,incheckId,checkoutDate,checkoutAmount,updatedOk) " _
            & "values (@username,@klienthash,@incheckId,@checkoutDate,@checkoutAmount,0) ; select scope_identity()"

            Cmd.Connection = Sydalor.Util.Data.SolBase.GetInstance.DBConnection

            'Opret parametre:
            Cmd.Parameters.AddWithValue("@username", userid)
            Cmd.Parameters.AddWithValue("@klienthash", klienthash)
            Cmd.Parameters.AddWithValue("@incheckId", mID)
            Cmd.Parameters.AddWithValue("@checkoutDate", outDt)
            Cmd.Parameters.AddWithValue("@checkoutAmount", am100)
            klId = UInt64.Parse(Cmd.ExecuteScalar.ToString)

        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

        Try

            ' Marks the Incheck row as processed with TransactionID 'BASE'.
            Sydalor.Util.Data.SolBase.GetInstance.ExecuteQuery("UPDATE InCheck " & _
                " SET TransactionID=N'BASE', Processed = 1,UpdateTimeStamp=getDate()" & _
                " WHERE ID= '" & ID.ToString & "'", Nothing)

            ' Builds the InCheckData update. outDevice is set to this record's DeviceID.
            Dim updStr As String = "UPDATE [dbo].[InCheckData] SET [outDevice] = " & mDeviceID.ToString
            ' An unset Date (Ticks 0) means no checkout time was given, so the server's current
            ' time is used instead.
            If outDt.Ticks < 10 Then
                updStr &= ",[OutTime] =getdate() "
            Else
                updStr &= ",[OutTime] =convert(datetime,'" & outDt.ToString("dd-MM-yyyy HH:mm:ss") & "',105) "
            End If
            ' Passing -1 (or any negative amount) leaves Amount100 unchanged.
            If am100 > -1 Then updStr &= ",[Amount100] =" & am100.ToString
            ' Matches the InCheckData row on group, running number and check-in time. Single
            ' quotes are doubled so the values can sit inside SQL string literals.
            updStr &= "WHERE [GroupID] =" & grp.ToString & " and [runningNbr] ='" & Replace(mRunningNbr, "'", "''") & _
                "' and[InCheckTime] = convert(datetime,'" & TransactionTimeStampStr & "',105)"

            Dim myData As Sydalor.Util.Data.SolBase = Sydalor.Util.Data.SolBase.GetInstance()
            ' Reads CardCrypt again from the database because it is not part of the loaded fields.
            ' It decides what the cardNr column is expected to hold.
            Dim selStr As String = "SELECT [CardNbr],[CardCrypt] FROM [dbo].[Incheck] where [ID]=" & mID.ToString
            Dim dr As SqlDataReader = myData.OpenDataReader(selStr, Nothing)
            Dim cList As String = ""
            If Not (dr Is Nothing) Then
                Try
                    If dr.Read() AndAlso Not dr.IsDBNull(1) Then
                        cList = dr.GetString(1)
                    End If
                Finally
                    dr.Close()
                End Try
            End If

            ' Without CardCrypt, cardNr must equal the card number. With it, cardNr must equal
            ' CardCrypt, a comma and the card number; for example, CardCrypt "A" and CardNbr "7"
            ' match 'A,7'.
            If String.IsNullOrEmpty(cList) Then
                updStr &= " and [cardNr] = '" & Replace(mCardNbr, "'", "''") & "'"
            Else
                updStr &= " and [cardNr] = '" & Replace(cList & "," & mCardNbr, "'", "''") & "'"
            End If

            Sydalor.Util.Data.SolBase.GetInstance.ExecuteQuery(updStr, Nothing)

            ' Inserts one EBOUT row for each device in group grp, each carrying this check-in's
            ' running number.
            Sydalor.Util.Data.SolBase.GetInstance.ExecuteQuery( _
                "INSERT INTO [dbo].[EBOUT]([ToDeviceID],[RunningNbr])" & _
                "(SELECT [ID],'" & Replace(mRunningNbr, "'", "''") & "' FROM [dbo].[Devices] where [Group_ID]=" & grp.ToString & ")", Nothing)

            ' This step is reached only if every earlier statement in this block ran without
            ' throwing. Any failure is swallowed, so updatedOk stays 0 and marks an incomplete
            ' checkout.
            If klId > 0 Then
                Sydalor.Util.Data.SolBase.GetInstance.ExecuteQuery("update base_udtjeklog set updatedOk=1 where [id]=" & klId.ToString, Nothing)
            End If

        Catch ex As Exception
        End Try
    End Sub
End Class
