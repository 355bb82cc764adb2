''' <summary>
''' Maps rows of the AlarmMobil table to objects and back, building SQL text by concatenation and
''' running it through the shared SolBase instance. HentFraId reads one row through a data reader
''' and GetByDr, HentAlle fills a DataSet and turns each row into an object through GetByDs, and
''' GetUniqueValues returns the distinct values of one column as strings. Gem inserts when ID is 0
''' or -1 and otherwise updates only if the stored UpdateTimeStamp still matches the row. After a
''' successful save it reads the server-set timestamp back, so the next Gem's check compares against
''' the current value. Slet deletes the row by ID.
''' </summary>
Public Class AlarmMobil

#Region "Properties"
    ''' <summary>
    ''' 0 marks an object not yet stored; Gem treats both 0 and -1 as new, while Slet only refuses
    ''' -1.
    ''' </summary>
    Private mID As Int64 = 0
    Public Property ID() As Int64
        Get
            Return mID
        End Get
        Set(ByVal value As Int64)
            mID = value
        End Set
    End Property
    Private mAlarmType_ID As Int64 = 0
    Public Property AlarmType_ID() As Int64
        Get
            Return mAlarmType_ID
        End Get
        Set(ByVal value As Int64)
            mAlarmType_ID = value
        End Set
    End Property
    Private mBruger_ID As Int64 = 0
    Public Property Bruger_ID() As Int64
        Get
            Return mBruger_ID
        End Get
        Set(ByVal value As Int64)
            mBruger_ID = value
        End Set
    End Property
    Private mCreateDate As DateTime = DateTime.MinValue
    Public Property CreateDate() As DateTime
        Get
            Return mCreateDate
        End Get
        Set(ByVal value As DateTime)
            mCreateDate = value
        End Set
    End Property
    ''' <summary>
    ''' Serves as a concurrency token: Gem's UPDATE matches the row only when this equals the
    ''' database value, so it must come from a load or from SetLastUpdateAfterInsertUpdate.
    ''' </summary>
    Private mUpdateTimeStamp As DateTime = DateTime.MinValue
    Public Property UpdateTimeStamp() As DateTime
        Get
            Return mUpdateTimeStamp
        End Get
        Set(ByVal value As DateTime)
            mUpdateTimeStamp = value
        End Set
    End Property
#End Region

#Region "Constructors"

    ''' <summary>
    ''' ID stays 0, so the first Gem inserts; neither INSERT nor UPDATE writes CreateDate, and
    ''' INSERT takes the timestamp from the server instead of pUpdateTimeStamp.
    ''' </summary>
    Public Sub New(ByVal pAlarmType_ID As Int64, ByVal pBruger_ID As Int64, ByVal pCreateDate As DateTime, ByVal pUpdateTimeStamp As DateTime)
        mAlarmType_ID = pAlarmType_ID
        mBruger_ID = pBruger_ID
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp
    End Sub

    ''' <summary>
    ''' Used by the readers, which fill the private fields directly after construction.
    ''' </summary>
    Private Sub New()
    End Sub

#End Region

#Region "Getters and finders"

#Region "Find By"

    Private Sub New(ByVal pID As Int64, ByVal pAlarmType_ID As Int64, ByVal pBruger_ID As Int64, ByVal pCreateDate As DateTime, ByVal pUpdateTimeStamp As DateTime)
        mID = pID
        mAlarmType_ID = pAlarmType_ID
        mBruger_ID = pBruger_ID
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp
    End Sub
#End Region

#Region "Get by data"
    Public Shared Function HentFraId(ByVal pId As Int64) As AlarmMobil
        Dim oData As Sydalor.Util.Data.SolBase
        oData = Util.Data.SolBase.GetInstance

        Dim cmd As String
        cmd = "SELECT ID,AlarmType_ID,Bruger_ID,CreateDate,UpdateTimeStamp FROM AlarmMobil WHERE ID = " & pId
        Dim dataReader As IDataReader
        dataReader = oData.OpenDataReader(cmd, Nothing)
        ' When no row has the ID, the reader is closed and Nothing is returned, so callers must
        ' check for Nothing.
        If dataReader.Read = False Then
            dataReader.Close()
            Return Nothing
        End If
        Dim oAlarmMobil As New AlarmMobil
        oAlarmMobil = GetByDr(dataReader)
        dataReader.Close()
        Return oAlarmMobil
    End Function

    Private Shared Function GetByDr(ByVal dr As IDataReader) As AlarmMobil
        Dim oAlarmMobil As New AlarmMobil
        ' IIf evaluates both branches and returns Object; a DBNull gives Nothing, which converts
        ' to 0 for Int64 and DateTime.MinValue for DateTime. The indexes 0 to 4 must follow the
        ' column order of HentFraId's SELECT.
        oAlarmMobil.mID = IIf(IsDBNull(dr.GetValue(0)), Nothing, dr.GetValue(0))
        oAlarmMobil.mAlarmType_ID = IIf(IsDBNull(dr.GetValue(1)), Nothing, dr.GetValue(1))
        oAlarmMobil.mBruger_ID = IIf(IsDBNull(dr.GetValue(2)), Nothing, dr.GetValue(2))
        oAlarmMobil.mCreateDate = IIf(IsDBNull(dr.GetValue(3)), Nothing, dr.GetValue(3))
        oAlarmMobil.mUpdateTimeStamp = IIf(IsDBNull(dr.GetValue(4)), Nothing, dr.GetValue(4))
        Return oAlarmMobil
    End Function

#End Region

#End Region

#Region "Save"

    Public Function Gem() As Boolean
        Dim cmd As String

        ' Any ID other than 0 or -1 is taken to be an existing row.
        If mID <> -1 And mID <> 0 Then
            ' If another save changed UpdateTimeStamp since this object was loaded, the WHERE
            ' clause matches nothing and the row stays unchanged.
            cmd = "UPDATE AlarmMobil SET " _
            & "AlarmType_ID = " & sqlVal(mAlarmType_ID) _
            & ", Bruger_ID =" & sqlVal(mBruger_ID) _
            & ", UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) WHERE ID = " & mID & " AND UpdateTimeStamp = " & sqlVal(mUpdateTimeStamp)

            Dim numrows As Int64 = Util.Data.SolBase.GetInstance.ExecuteQuery(cmd, Nothing)
            ' A nonzero count means the row was written, so the new server timestamp is read back;
            ' on zero the old timestamp is kept.
            If numrows Then
                SetLastUpdateAfterInsertUpdate()
            End If
            ' The Int64 count converts to Boolean, so any nonzero count returns True and a failed
            ' concurrency match returns False.
            Return (numrows)
        Else
            ' The INSERT and SELECT @@IDENTITY run as one batch, so ExecuteScalar returns the key
            ' generated for the new row.
            cmd = "INSERT INTO AlarmMobil (AlarmType_ID, Bruger_ID, UpdateTimeStamp) VALUES (" _
            & sqlVal(mAlarmType_ID) _
            & ", " & sqlVal(mBruger_ID) _
            & ", CONVERT(DATETIME, getdate(), 120)); SELECT   @@IDENTITY AS NewID;"

            mID = Util.Data.SolBase.GetInstance.ExecuteScalar(cmd, Nothing)
            If mID <> 0 Then
                SetLastUpdateAfterInsertUpdate()
            End If

            ' The new ID converts to Boolean: True for any nonzero key, False when 0 came back.
            Return (mID)
        End If
    End Function
#End Region

#Region "Delete"
    Public Function Slet() As Boolean
        ' Only -1 is rejected; an unsaved object with ID 0 still sends a DELETE for ID 0.
        If mID = -1 Then
            Throw New InvalidOperationException("Unable to delete AlarmMobil, as it doesn't have a primary key")
        End If

        ' The result of ExecuteQuery is converted to Boolean, as in Gem, so a nonzero count gives
        ' True.
        Return Util.Data.SolBase.GetInstance.ExecuteQuery("DELETE FROM AlarmMobil WHERE ID = " & mID, Nothing)
    End Function

#End Region

#Region " Format to string functions "

    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append(Me.GetType().Name)
        sb.Append(" [")

        ' Reflection picks up the private m-prefixed fields, giving output such as "AlarmMobil
        ' [mID = 5, mAlarmType_ID = 2, ...]".
        Dim fields() As Reflection.FieldInfo = Me.GetType().GetFields(System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)
        Dim i As Int32

        For i = 0 To fields.Length - 1
            If i > 0 Then
                sb.Append(", ")
            End If
            sb.Append(fields(i).Name)
            sb.Append(" = ")
            sb.Append(fields(i).GetValue(Me))
        Next

        sb.Append("]")

        Return sb.ToString
    End Function

#End Region

#Region "Utility functions"
    ''' <summary>
    ''' Turns a value into SQL literal text for the concatenated UPDATE and INSERT; the Int64 fields
    ''' of this class land in the first Case and are written as plain digits.
    ''' </summary>
    Private Function sqlVal(ByVal vValue As Object) As String
        If vValue Is Nothing Then
            Return "NULL"
        End If

        Select Case LCase(vValue.GetType().ToString())
            Case "system.int32", "system.long", "system.int16", "system.int64", "system.single", "system.integer"
                Return vValue.ToString()
            Case "system.string"
                ' Single quotes are doubled so the value stays inside the string literal.
                Return "'" & vValue.ToString().Replace("'", "''") & "'"
            Case "system.boolean"
                Return IIf(vValue, "1", "0")
            Case "system.datetime"
                Dim strValue As String = ""
                Dim nadoString As String = ""
                Dim year, month, day, milliSec, timeString As String
                ' The parts are read late-bound from the Object, so this branch relies on vValue
                ' actually being a DateTime.
                year = vValue.Year.ToString
                month = vValue.Month.ToString
                day = vValue.Day.ToString
                milliSec = vValue.Millisecond.ToString
                timeString = CDate(vValue).ToString("HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
                ' Month and day are padded to two digits; month 3 and day 5 become "03" and "05".
                month = IIf(month.Length < 2, "0" & month, month)
                day = IIf(day.Length < 2, "0" & day, day)
                ' Milliseconds are left-padded to three digits, so 7 becomes "007" and 45 becomes
                ' "045".
                Select Case milliSec.Length
                    Case 0
                        strValue = "000"
                    Case 1
                        strValue = "00"
                    Case 2
                        strValue = "0"
                    Case Else
                        strValue = ""
                End Select
                strValue = strValue & milliSec
                nadoString = year & "-" & month & "-" & day
                ' The invariant "HH:mm:ss" format gives 8 characters; any other length falls back
                ' to midnight.
                If timeString.Length <> 8 Then
                    timeString = "00:00:00.000"
                Else
                    timeString = timeString & "." & strValue
                End If
                ' Produces text like CONVERT(DATETIME, 'yyyy-03-05 14:09:00.007', 120), with the
                ' year unpadded.
                Return "CONVERT(DATETIME, '" & nadoString & " " & timeString & "', 120)"
            Case Else
                ' Other types go out through ToString without quotes.
                Return vValue.ToString()
        End Select
    End Function

    ''' <summary>
    ''' Reads back the timestamp the server just set, so mUpdateTimeStamp matches the row for the
    ''' WHERE check of the next Gem.
    ''' </summary>
    Private Sub SetLastUpdateAfterInsertUpdate()
        'Bruger SQL-server funktion for at være sikker på at vi får den korrekte dato, ::DateTime.Now er utroværdig, pga tidsforskelle.
        Dim cmd As String
        cmd = "Select UpdateTimeStamp FROM AlarmMobil WHERE ID = " & mID

        Dim d As Object = Util.Data.SolBase.GetInstance.ExecuteScalar(cmd, Nothing)
        mUpdateTimeStamp = d

    End Sub

#End Region

#Region "Get values"

    ''' <summary>
    ''' pWhere is pasted into the SQL as raw text; the default "1 = 1" selects every row. pTop 0
    ''' means no limit, while pTop 10 gives "SELECT TOP 10 ...".
    ''' </summary>
    Public Shared Function HentAlle(Optional ByVal pWhere As String = "1 = 1", Optional ByVal pTop As Int32 = 0) As ArrayList

        Dim ds As New DataSet
        If pTop <> 0 Then
            Util.Data.SolBase.GetInstance.FillDataSet("SELECT TOP " & pTop & " ID,AlarmType_ID,Bruger_ID,CreateDate,UpdateTimeStamp FROM AlarmMobil WHERE " & pWhere, ds, "AlarmMobil", True)
        Else
            Util.Data.SolBase.GetInstance.FillDataSet("SELECT  ID,AlarmType_ID,Bruger_ID,CreateDate,UpdateTimeStamp FROM AlarmMobil WHERE " & pWhere, ds, "AlarmMobil", True)
        End If
        Dim alAlarmMobil As New ArrayList
        Return GetByDs(ds, "AlarmMobil")
    End Function
    ''' <summary>
    ''' Looks the table up by the literal name "AlarmMobil", the name HentAlle passes to
    ''' FillDataSet.
    ''' </summary>
    Private Shared Function GetByDs(ByVal dataset As DataSet, ByVal AlarmMobil As String) As ArrayList
        Dim arrayList As ArrayList = New ArrayList
        Dim t As DataTable = dataset.Tables("AlarmMobil")

        Dim i As Int32
        For i = 0 To t.Rows.Count - 1
            Dim oAlarmMobil As AlarmMobil = New AlarmMobil
            ' A DBNull column gets the same default as the field initializers (0 or
            ' DateTime.MinValue); CType throws if a value can't convert to Int64 or DateTime.
            If IsDBNull(t.Rows(i)(0)) Then
                oAlarmMobil.ID = 0
            Else
                oAlarmMobil.ID = CType(t.Rows(i)(0), Int64)
            End If
            If IsDBNull(t.Rows(i)(1)) Then
                oAlarmMobil.AlarmType_ID = 0
            Else
                oAlarmMobil.AlarmType_ID = CType(t.Rows(i)(1), Int64)
            End If
            If IsDBNull(t.Rows(i)(2)) Then
                oAlarmMobil.Bruger_ID = 0
            Else
                oAlarmMobil.Bruger_ID = CType(t.Rows(i)(2), Int64)
            End If
            If IsDBNull(t.Rows(i)(3)) Then
                oAlarmMobil.CreateDate = DateTime.MinValue
            Else
                oAlarmMobil.CreateDate = CType(t.Rows(i)(3), DateTime)
            End If
            If IsDBNull(t.Rows(i)(4)) Then
                oAlarmMobil.UpdateTimeStamp = DateTime.MinValue
            Else
                oAlarmMobil.UpdateTimeStamp = CType(t.Rows(i)(4), DateTime)
            End If

            arrayList.Add(oAlarmMobil)
        Next
        t = Nothing
        Return arrayList
    End Function

#Region "Get unique values"

    ''' <summary>
    ''' The numbers match the column positions in the SELECT lists of the readers.
    ''' </summary>
    Public Enum Variable As Integer
        ID = 0
        AlarmType_ID = 1
        Bruger_ID = 2
        CreateDate = 3
        UpdateTimeStamp = 4

    End Enum

    ''' <summary>
    ''' Values outside the enum give an empty string.
    ''' </summary>
    Private Shared Function getVariableName(ByVal vVariable As Variable) As String
        Select Case vVariable
            Case Variable.ID
                Return "ID"
            Case Variable.AlarmType_ID
                Return "AlarmType_ID"
            Case Variable.Bruger_ID
                Return "Bruger_ID"
            Case Variable.CreateDate
                Return "CreateDate"
            Case Variable.UpdateTimeStamp
                Return "UpdateTimeStamp"
            Case Else
                Return ""
        End Select
    End Function


    ''' <summary>
    ''' For Variable.Bruger_ID and the default filter the SQL is "SELECT DISTINCT Bruger_ID FROM
    ''' AlarmMobil WHERE 1 = 1 ORDER BY Bruger_ID"; pWhere is inserted unchanged.
    ''' </summary>
    Public Shared Function GetUniqueValues(ByVal vVariable As Variable, Optional ByVal pWhere As String = "1 = 1") As ArrayList
        Dim arrayList As ArrayList = New ArrayList
        Dim ds As DataSet = New DataSet
        Dim strVariableName As String = getVariableName(vVariable)
        Dim strSQL As String
        strSQL = "SELECT DISTINCT " & strVariableName.ToString() & " FROM AlarmMobil "
        strSQL = strSQL & "WHERE " & pWhere & " "
        strSQL = strSQL & "ORDER BY " & strVariableName.ToString
        Util.Data.SolBase.GetInstance.FillDataSet(strSQL, ds, "AlarmMobil", True)
        Dim t As DataTable = ds.Tables("AlarmMobil")
        Dim i As Int32
        For i = 0 To t.Rows.Count - 1
            ' Every value is returned as a string in the database's sort order, with NULL turned
            ' into "".
            arrayList.Add(IIf(IsDBNull(t.Rows(i)(0)), "", t.Rows(i)(0).ToString()))
        Next
        t = Nothing
        Return arrayList
    End Function

#End Region

#End Region

End Class
