Imports System.Data.SqlClient.SqlDataAdapter
Imports System.Reflection
Imports System.Text
Imports System.Data.ConnectionState
Imports Sydalor.Util.Data

''' <summary>
''' Holidays maps one row of the Holidays table to an object, with an ID of 0 marking an object that
''' has not been stored yet. HentFraId and HentAlle load rows through SolBase, and Gem chooses
''' between INSERT and UPDATE from the ID. The UPDATE only succeeds while the row still carries the
''' UpdateTimeStamp that was loaded. Each successful save reads that timestamp back so the next save
''' can match it.
''' </summary>
Public Class Holidays
    ''' <summary>
    ''' Assigning Nothing to these value-type fields gives their defaults: 0 for mID and
    ''' Date.MinValue for the dates. A new object therefore starts with ID 0, which Gem treats as
    ''' unsaved.
    ''' </summary>
    Private mID As Long = Nothing
    Private mDateOfHoliday As Date = Nothing
    Private mHoliday As String = Nothing
    Private mCreateDate As Date = Nothing
    Private mUpdateTimeStamp As Date = Nothing

    Property ID() As Long
        Get
            Return mID
        End Get
        Set(ByVal Value As Long)
            mID = Value
        End Set
    End Property
    Property DateOfHoliday() As Date
        Get
            Return mDateOfHoliday
        End Get
        Set(ByVal Value As Date)
            mDateOfHoliday = Value
        End Set
    End Property
    Property Holiday() As String
        Get
            Return mHoliday
        End Get
        Set(ByVal Value As String)
            mHoliday = Value
        End Set
    End Property
    Property CreateDate() As Date
        Get
            Return mCreateDate
        End Get
        Set(ByVal Value As Date)
            mCreateDate = Value
        End Set
    End Property
    Property UpdateTimeStamp() As Date
        Get
            Return mUpdateTimeStamp
        End Get
        Set(ByVal Value As Date)
            mUpdateTimeStamp = Value
        End Set
    End Property

    ''' <summary>
    ''' This constructor leaves mID at 0, so the first Gem call on an object built here inserts a
    ''' new row.
    ''' </summary>
    Public Sub New(ByVal pDateOfHoliday As Date, ByVal pHoliday As String, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)
        mDateOfHoliday = pDateOfHoliday
        mHoliday = pHoliday
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp
    End Sub
    Private Sub New()

    End Sub
    Private Sub new(ByVal pID As Long, ByVal pDateOfHoliday As Date, ByVal pHoliday As String, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)
        mID = pID
        mDateOfHoliday = pDateOfHoliday
        mHoliday = pHoliday
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp
    End Sub


    Public Shared Function HentFraId(ByVal pId As Long) As Holidays
        Dim aReturn As Holidays
        ' The id is concatenated into the SQL text, and the reader returns the columns in the
        ' order that GetByDr reads them by index.
        Dim dr As IDataReader = SolBase.GetInstance.OpenDataAdapter("SELECT ID,DateOfHoliday,Holiday,CreateDate,UpdateTimeStamp FROM Holidays WHERE ID = " & pId.ToString).SelectCommand.ExecuteReader
        ' The reader is closed on both paths, and no row gives Nothing rather than an exception.
        If Not dr.Read Then
            Dr.Close()
            Return Nothing
        else
            Dim mHoliday As Holidays = New Holidays
            aReturn = GetByDr(dr)
            dr.Close()
        End If
        return aReturn
    End Function

    ''' <summary>
    ''' The reader must already be on a row, with its columns ordered ID, DateOfHoliday, Holiday,
    ''' CreateDate, UpdateTimeStamp. IIf evaluates both branches, and a DBNull maps to Nothing. That
    ''' makes a null ID 0, a null date Date.MinValue and a null Holiday Nothing.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As IDataReader) As Holidays
        Dim returnObj As New Holidays
        returnObj.mId = CLng(IIf(isDbNull(dr.GetValue(0)), nothing, dr.GetValue(0)))
        returnObj.mDateOfHoliday = CDate(IIf(isDbNull(dr.GetValue(1)), nothing, dr.GetValue(1)))
        returnObj.mHoliday = CStr(IIf(isDbNull(dr.GetValue(2)), nothing, dr.GetValue(2)))
        returnObj.mCreateDate = CDate(IIf(isDbNull(dr.GetValue(3)), nothing, dr.GetValue(3)))
        returnObj.mUpdateTimeStamp = CDate(IIf(isDbNull(dr.GetValue(4)), nothing, dr.GetValue(4)))
        Return returnObj
    End Function

    Public Function Gem() As Boolean
        Dim query As String
        ' Any ID other than 0 or -1 is treated as an existing row. The UPDATE also matches the
        ' loaded UpdateTimeStamp, so a row changed by another writer since loading affects 0 rows
        ' and Gem returns False without overwriting it.
        If (mID <> -1) And (mID <> 0) Then
            query = "UPDATE Holidays SET " & _
                "DateOfHoliday = " & sqlVal(mDateOfHoliday) & ", " & _
                "Holiday =" & sqlVal(mHoliday) & ", " & _
                "UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) " & _
                "WHERE ID = " & mId.ToString & _
                " AND UpdateTimeStamp = " & sqlVal(mUpdateTimeStamp)
            ' SetLastUpdateAfterInsertUpdate runs only on success, keeping the stored timestamp in
            ' step with the server-set value for the next update.
            Dim affects As Long = SolBase.GetInstance.ExecuteQuery(query, Nothing)
            If Not affects = 0 Then
                SetLastUpdateAfterInsertUpdate()
            End If
            Return Not affects = 0
        Else
            ' CreateDate is not written on either path. The batch returns @@IDENTITY, which
            ' becomes the new mID, so a later Gem on the same object updates instead of inserting
            ' again.
            query = "INSERT INTO Holidays (" & _
                "DateOfHoliday, Holiday, UpdateTimeStamp" & _
                ") VALUES (" & _
                sqlVal(mDateOfHoliday) & ", " & _
                sqlVal(mHoliday) & ", " & _
                "CONVERT(DATETIME, getdate(), 120)); " & _
                "SELECT   @@IDENTITY AS NewID;"
            ' mID must be set before SetLastUpdateAfterInsertUpdate, because that method looks the
            ' row up by mID.
            mID = CLng(SolBase.GetInstance.ExecuteScalar(query, nothing))
            If Not mID = 0 Then
                SetLastUpdateAfterInsertUpdate()
            End If
            Return Not mID = 0
        End If
    End Function

    Public Function Slet() As Boolean
        ' Only -1 is rejected here. Any other ID, including 0, sends the DELETE, and the method
        ' returns True when at least one row was removed.
        If mId = -1 Then
            Throw New InvalidOperationException("Unable to delete Holidays, as it doesn't have a primary key")
        End If
        Return Not SolBase.GetInstance.ExecuteQuery("DELETE FROM Holidays WHERE ID = " & mID.ToString, Nothing) = 0
    End Function

    Public Overrides Function ToString() As String
        Dim result As New StringBuilder
        result.Append(Me.GetType.Name)
        result.Append(" [")
        ' Reflection lists the private backing fields, giving output such as "Holidays [mID = 5,
        ' mHoliday = New Year, ...]".
        Dim fields() As FieldInfo = Me.GetType.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        For counter As Integer = 0 To fields.Length - 1
            If counter > 0 Then
                result.Append(", ")
            End If
            result.Append(fields(counter).Name)
            result.Append(" = ")
            result.Append(fields(counter).GetValue(Me))
        Next
        result.Append("]")
        Return result.ToString
    End Function

    ''' <summary>
    ''' This method turns a value into a SQL literal chosen by its lowercased runtime type name. For
    ''' example, a Long reports "system.int64" and is written unquoted, and Nothing becomes NULL.
    ''' </summary>
    Private Function sqlVal(ByVal vValue As Object) As String
        Dim vTempVal As String
        Dim vTemp As String
        If vValue Is Nothing Then
            Return "NULL"
        Else
            vTempVal = LCase(vValue.GetType.ToString)
            Select Case vTempVal
                Case "system.integer", "system.long", "system.int16", "system.int32", "system.int64", "system.single"
                    Return vValue.ToString
                Case "system.string"
                    ' Embedded quotes are doubled, so O'Brien becomes 'O''Brien'.
                    Return "'" & Replace(vValue.ToString(), "'", "''") & "'"
                Case "system.boolean"
                    Return IIf(CBool(vValue), "1", "0")
                ' Month and day are zero-padded to two digits, and milliseconds to three. For
                ' example, month 3, day 9 and 7 ms give "-03-09" and ".007". The time comes from
                ' the invariant HH:mm:ss format, and SQL Server style 120 then parses the
                ' yyyy-mm-dd hh:mi:ss text.
                Case "system.datetime"
                    Dim blanks As String = ""
                    Dim vYear As String = vValue.Year.ToString
                    Dim vMonth As String = vValue.Month.ToString
                    Dim vDay As String = vValue.Day.ToString
                    Dim vMilliseconds As String = vValue.Millisecond.ToString
                    Dim vTimeOfDay As String = CDate(vValue).ToString("HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
                    Dim vDateString As String
                    vMonth = IIf(vMonth.Length < 2, "0" & vMonth, vMonth)
                    vDay = IIf(vDay.Length < 2, "0" & vDay, vDay)
                    Select Case vMilliseconds.Length
                        Case 0
                            blanks = "000"
                        Case 1
                            blanks = "00"
                        Case 2
                            blanks = "0"
                        Case 3
                            blanks = ""
                    End Select
                    blanks &= vMilliseconds
                    vDateString = vYear & "-" & vMonth & "-" & vDay
                    Dim vTime As String
                    If vTimeOfDay.Length <> 8 Then
                        vTime = "00:00:00.000"
                    Else
                        vTime = vTimeOfDay & "." & blanks
                    End If
                    Return "CONVERT(DATETIME, '" & vDateString & " " & vTime & "', 120)"
                ' Types not listed, such as Decimal or Double, fall back to ToString and are
                ' inserted unquoted.
                Case Else
                    Return vValue.ToString
            End Select
        End If
    End Function

    ''' <summary>
    ''' This method reads back the UpdateTimeStamp the server just set, so the next UPDATE's
    ''' timestamp condition matches this row.
    ''' </summary>
    Private Sub SetLastUpdateAfterInsertUpdate()
        Dim query As String = "Select UpdateTimeStamp FROM Holidays WHERE ID = " & mId.ToString
        mUpdateTimeStamp = CDate(SolBase.GetInstance().ExecuteScalar(query, Nothing))
    End Sub

    ''' <summary>
    ''' The members mirror the table's columns. getVariableName turns one into the column name that
    ''' GetUniqueValues puts into SQL.
    ''' </summary>
    Public enum Variable
        ID
        DateOfHoliday
        Holiday
        CreateDate
        UpdateTimeStamp
    End Enum

    ''' <param name="pWhere">Ex. "ID > 0"</param>
    Public Shared Function HentAlle(Optional ByVal pWhere As String = "1 = 1") As ArrayList
        ' pWhere is inserted verbatim after WHERE, so it must be valid SQL over the Holidays
        ' columns. The default "1 = 1" returns every row.
        Dim myDataSet As New DataSet
        SolBase.GetInstance().FillDataSet("SELECT ID,DateOfHoliday,Holiday,CreateDate,UpdateTimeStamp FROM Holidays WHERE " & pWhere, myDataSet, "Holidays", True)
        Dim retArray As New ArrayList
        Return GetByDs(MyDataSet, "Holidays")
    End Function

    Private Shared Function GetByDs(ByVal dataset As DataSet, ByVal Holidays As String) As ArrayList
        Dim aReturn As New ArrayList
        ' The table is looked up by the fixed name "Holidays" that HentAlle used when filling the
        ' DataSet.
        Dim dt As DataTable = dataset.Tables("Holidays")
        For i As Integer = 0 To dt.Rows.Count - 1
            Dim mHolidays As Holidays = new Holidays
            ' Nulls are mapped the same way as in GetByDr: ID 0, dates Date.MinValue and Holiday
            ' Nothing.
            If IsDBNull(dt.Rows(i).Item(0)) Then
                mHolidays.ID = 0
            else
                mHolidays.ID = CLng(dt.Rows(i).Item(0))
            End If
            If IsDBNull(dt.Rows(i).Item(1)) Then
                mHolidays.DateOfHoliday = Nothing
            else
                mHolidays.DateOfHoliday = CDate(dt.Rows(i).Item(1))
            End If
            If IsDBNull(dt.Rows(i).Item(2)) Then
                mHolidays.Holiday = Nothing
            else
                mHolidays.Holiday = CStr(dt.Rows(i).Item(2))
            End If
            If IsDBNull(dt.Rows(i).Item(3)) Then
                mHolidays.CreateDate = Nothing
            else
                mHolidays.CreateDate = CDate(dt.Rows(i).Item(3))
            End If
            If IsDBNull(dt.Rows(i).Item(4)) Then
                mHolidays.UpdateTimeStamp = Nothing
            else
                mHolidays.UpdateTimeStamp = CDate(dt.Rows(i).Item(4))
            End If
            aReturn.Add(mHolidays)
        Next
        dt = Nothing
        Return aReturn
    End Function

    Private Shared Function getVariableName(ByVal vVariable As Variable) As String
        Select Case vVariable
            Case Variable.ID
                Return "ID"
            Case Variable.DateOfHoliday
                Return "DateOfHoliday"
            Case Variable.Holiday
                Return "Holiday"
            Case Variable.CreateDate
                Return "CreateDate"
            Case Variable.UpdateTimeStamp
                Return "UpdateTimeStamp"
            Case else
                ' An unmapped value yields an empty column name, which makes the query built in
                ' GetUniqueValues invalid.
                Return ""
        End Select
    End Function

    Public Shared Function GetUniqueValues(ByVal vVariable As Variable) As ArrayList
        Dim theArray As New ArrayList
        Dim myDataSet As New DataSet
        Dim variableName As String = getVariableName(vVariable)
        ' The column name is placed straight into the SQL, and the rows come back sorted by that
        ' column.
        Dim query As String = "SELECT DISTINCT " & variableName.ToString & " FROM Holidays "
        query &= " ORDER BY " & variableName.ToString
        SolBase.GetInstance().FillDataSet(query, myDataSet, "Holidays", True)
        Dim dt As DataTable = myDataSet.Tables("Holidays")
        For i As Integer = 0 To dt.Rows.Count - 1
            ' Null values become "" and all other values become their ToString text, so the list
            ' holds strings only.
            theArray.Add(IIf(IsDBNull(dt.Rows(i).Item(0)), "", dt.Rows(i).Item(0).ToString))
        Next
        dt = Nothing
        Return theArray
    End Function
End Class
