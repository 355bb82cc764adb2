Imports Sydalor.Util.Data
Imports System.Text

Public Class AlarmType


    ''' <summary>
    ''' Names the columns that GetUniqueValues can query; getVariableName maps each one to its
    ''' column name.
    ''' </summary>
    Public Enum Variable
        ID
        Alarm
        Description
        CreateDate
        UpdateTimeStamp
    End Enum

    ''' <summary>
    ''' An mID of 0 or -1 makes Gem insert a new row rather than update one.
    ''' </summary>
    Dim mID As Long = 0
    Dim mAlarm As String = Nothing
    Dim mDescription As String = Nothing
    Dim mCreateDate As Date = Nothing
    Dim mUpdateTimeStamp As Date = Nothing

#Region "Konstruktorer"

    ''' <summary>
    ''' The public constructor leaves mID at 0, so the first call to Gem inserts the row.
    ''' </summary>
    Public Sub New(ByVal pAlarm As String, ByVal pDescription As String, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)
        mAlarm = pAlarm
        mDescription = pDescription
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp
    End Sub


    Private Sub New()
    End Sub

    Private Sub New(ByVal pID As Long, ByVal pAlarm As String, ByVal pDescription As String, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)
        mID = pID
        mAlarm = pAlarm
        mDescription = pDescription
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp
    End Sub
#End Region

#Region "Properties"

    Public Property ID() As Long
        Get
            Return mID
        End Get
        Set(ByVal value As Long)
            mID = value
        End Set
    End Property

    Public Property Alarm() As String
        Get
            Return mAlarm
        End Get
        Set(ByVal value As String)
            mAlarm = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

    Public Property CreateDate() As Date
        Get
            Return mCreateDate
        End Get
        Set(ByVal value As Date)
            mCreateDate = value
        End Set
    End Property

    Public Property UpdateTimeStamp() As Date
        Get
            Return mUpdateTimeStamp
        End Get
        Set(ByVal value As Date)
            mUpdateTimeStamp = value
        End Set
    End Property

#End Region

#Region "CRUD - Hent med Primary Key"

    ''' <summary>
    ''' Returns Nothing when no row has the ID. Otherwise it maps only the first row and closes the
    ''' reader on both paths.
    ''' </summary>
    Public Shared Function HentFraId(ByVal pId As Long) As AlarmType
        Dim cmd As IDbCommand = SolBase.GetInstance.OpenDataAdapter("SELECT ID,Alarm,Description,CreateDate,UpdateTimeStamp FROM AlarmType WHERE ID = " & pId).SelectCommand
        Dim dr As IDataReader = cmd.ExecuteReader

        If Not dr.Read() Then
            dr.Close()
            Return Nothing
        End If

        Dim tmp As New AlarmType

        tmp = GetByDr(dr)
        dr.Close()

        Return tmp
    End Function

#End Region

#Region "CRUD - Hent med Mere"

    ''' <summary>
    ''' DBNull becomes Nothing, which leaves the numeric and date fields at their type defaults: mID
    ''' becomes 0 and the dates become the default Date.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As IDataReader) As AlarmType
        Dim tmp As New AlarmType()
        tmp.mID = IIf(IsDBNull(dr.GetValue(0)), Nothing, dr.GetValue(0))
        tmp.mAlarm = IIf(IsDBNull(dr.GetValue(1)), Nothing, dr.GetValue(1))
        tmp.mDescription = IIf(IsDBNull(dr.GetValue(2)), Nothing, dr.GetValue(2))
        tmp.mCreateDate = IIf(IsDBNull(dr.GetValue(3)), Nothing, dr.GetValue(3))
        tmp.mUpdateTimeStamp = IIf(IsDBNull(dr.GetValue(4)), Nothing, dr.GetValue(4))

        Return tmp
    End Function

#End Region

#Region "CRUD - Insert - Update"
    ''' <summary>
    ''' An UPDATE is sent when mID is set and an INSERT when it is not. Both paths treat a nonzero
    ''' result as success and then reload UpdateTimeStamp from the row, so a later Gem compares
    ''' against the value the database now holds.
    ''' </summary>
    Public Function Gem() As Boolean
        'Ret False til gemt for langsom
        Dim sSql As String

        If mID <> -1 And mID <> 0 Then
            ' The WHERE clause also matches the UpdateTimeStamp this object last read, so the
            ' update finds no row if that stamp no longer matches the stored one. Alarm and
            ' Description are the only columns written; CreateDate is left as it is.
            sSql = "UPDATE AlarmType SET" & _
                         " Alarm = " & sqlVal(mAlarm) & "," & _
                         " Description =" & sqlVal(mDescription) & "," & _
                         " UpdateTimeStamp = " & "CONVERT(DATETIME, getdate(), 120)" & _
                         " WHERE ID = " & mID & _
                         " AND UpdateTimeStamp = " & sqlVal(mUpdateTimeStamp)
            Dim retval As Long = SolBase.GetInstance.ExecuteQuery(sSql, Nothing)
            If retval Then SetLastUpdateAfterInsertUpdate()
            Return retval

        Else
            ' CreateDate is not in the column list. The same batch returns the new identity, and
            ' that value becomes mID.
            sSql = "INSERT INTO AlarmType " & _
                          "(Alarm, Description, UpdateTimeStamp) " & _
                          "VALUES (" & _
                          sqlVal(mAlarm) & ", " & _
                         sqlVal(mDescription) & ", " & _
                          "CONVERT(DATETIME, getdate(), 120)" & _
                         "); " & _
                               "SELECT " & _
                         "  @@IDENTITY AS NewID;"
            mID = SolBase.GetInstance.ExecuteScalar(sSql, Nothing)
            If mID Then SetLastUpdateAfterInsertUpdate()
            Return mID
        End If
    End Function

#End Region

#Region "CRUD - Delete"
    ''' <summary>
    ''' Only an mID of -1 throws; an mID of 0 still sends a DELETE for ID 0. The method returns True
    ''' when the query result is nonzero.
    ''' </summary>
    Public Function Slet() As Boolean
        If mID = -1 Then
            Throw New InvalidOperationException("Unable to delete AlarmType, as it doesn't have a primary key")
        Else
            Return (SolBase.GetInstance.ExecuteQuery("DELETE FROM AlarmType WHERE ID = " & mID, Nothing) <> 0)
        End If
    End Function
#End Region

    ''' <summary>
    ''' Uses reflection to list every instance field, private ones included, as name = value pairs,
    ''' for example "AlarmType [mID = 5, mAlarm = ..., ...]".
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim s As StringBuilder = New StringBuilder

        s.Append(Me.GetType.Name)
        s.Append(" [")

        Dim prop As System.Reflection.FieldInfo() = Me.GetType.GetFields(System.Reflection.BindingFlags.Instance Or _
                                                                         System.Reflection.BindingFlags.Public Or _
                                                                         System.Reflection.BindingFlags.NonPublic)
        Dim i As Integer = 0
        For i = 0 To prop.Length - 1

            If (i > 0) Then s.Append(", ")

            s.Append(prop(i).Name)
            s.Append(" = ")
            s.Append(prop(i).GetValue(Me))

        Next

        s.Append("]")

        Return s.ToString

    End Function

#Region "SQL Formattering Function"

    ''' <summary>
    ''' Turns a value into SQL literal text. Nothing becomes NULL, strings are quoted with inner
    ''' quotes doubled, Booleans become 1 or 0, dates become a style-120 CONVERT, and any other type
    ''' uses its ToString.
    ''' </summary>
    Private Function sqlVal(ByVal vValue As Object) As String
        If vValue Is Nothing Then Return "NULL"
        Select Case LCase(vValue.GetType.ToString)
            Case "system.integer", "system.long", "system.int16", _
                    "system.int32", "system.int64", "system.single"
                Return vValue.ToString

            Case "system.string"
                Return "'" & vValue.ToString().Replace("'", "''") & "'"

            Case "system.boolean"
                Dim boolstr As String
                boolstr = IIf(vValue, "1", "0")
                Return boolstr

            ' Builds yyyy-MM-dd HH:mm:ss.fff. Month and day are zero-padded to two digits and
            ' milliseconds to three, so 5 ms becomes "005" and month 3 becomes "03".
            Case "system.datetime"
                Dim sdate As String = ""
                Dim sTime As String = ""

                Dim dYear As String = vValue.Year().ToString
                Dim dMonth As String = vValue.Month().ToString
                Dim sMonth As String = IIf(dMonth.Length < 2, "0" & dMonth, dMonth)
                Dim dDay As String = vValue.Day().ToString
                Dim sDay As String = IIf(dDay.Length < 2, "0" & dDay, dDay)
                Dim dMilli As String = vValue.Millisecond.ToString
                Dim ti As String = CDate(vValue).ToString("HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
                Select Case dMilli.Length
                    Case 0
                        sTime &= "000"
                    Case 1
                        sTime &= "00"
                    Case 2
                        sTime &= "0"

                    Case Else
                        sTime &= ""
                End Select
                sTime &= dMilli
                sdate = dYear & "-" & sMonth & "-" & sDay
                If ti.Length <> 8 Then
                    sTime = "00:00:00.000"
                Else
                    sTime = ti & "." & sTime
                End If
                Return "CONVERT(DATETIME, '" & sdate & " " & sTime & "', 120)"
            Case Else
                Return vValue.ToString
        End Select
    End Function

#End Region

    ''' <summary>
    ''' Reads the server-set UpdateTimeStamp back after a save, which the concurrency check in the
    ''' next Gem update depends on.
    ''' </summary>
    Private Sub SetLastUpdateAfterInsertUpdate()
        Dim sSql As String = "Select UpdateTimeStamp FROM AlarmType WHERE ID = " & mID
        mUpdateTimeStamp = SolBase.GetInstance.ExecuteScalar(sSql, Nothing)

    End Sub

#Region "CRUD - Hent alle - Med Where"
    ''' <summary>
    ''' pWhere is placed after WHERE exactly as given, so it must be valid SQL; the default 1 = 1
    ''' returns every row. A pTop of 0 means no TOP limit.
    ''' </summary>
    Public Shared Function HentAlle(Optional ByVal pWhere As String = "1 = 1", Optional ByVal pTop As Integer = 0) As ArrayList

        Dim ds As DataSet = New DataSet
        Dim result As Long

        If pTop <> 0 Then
            result = SolBase.GetInstance.FillDataSet("SELECT TOP " & pTop & " ID,Alarm,Description,CreateDate,UpdateTimeStamp FROM AlarmType WHERE " & pWhere, ds, "AlarmType", True)

        Else
            result = SolBase.GetInstance.FillDataSet("SELECT  ID,Alarm,Description,CreateDate,UpdateTimeStamp FROM AlarmType WHERE " & pWhere, ds, "AlarmType", True)
        End If

        Dim retval As ArrayList = New ArrayList

        retval = GetByDs(ds, "AlarmType")

        Return retval
    End Function

    ''' <summary>
    ''' Reads the table named "AlarmType" from the dataset whatever string is passed in. A NULL ID
    ''' becomes 0 and other NULL columns become Nothing.
    ''' </summary>
    Private Shared Function GetByDs(ByVal dataset As DataSet, ByVal AlarmType As String) As ArrayList

        Dim retval As ArrayList = New ArrayList
        Dim dtb As DataTable = dataset.Tables("AlarmType")

        For i As Integer = 0 To dtb.Rows.Count - 1
            Dim tmp As New AlarmType
            If IsDBNull(dtb.Rows(i).Item(0)) Then
                tmp.ID = 0
            Else
                tmp.ID = dtb.Rows(i).Item(0)
            End If
            If IsDBNull(dtb.Rows(i).Item(1)) Then
                tmp.Alarm = Nothing
            Else
                tmp.Alarm = dtb.Rows(i).Item(1)
            End If
            If IsDBNull(dtb.Rows(i).Item(2)) Then
                tmp.Description = Nothing
            Else
                tmp.Description = dtb.Rows(i).Item(2)
            End If
            If IsDBNull(dtb.Rows(i).Item(3)) Then
                tmp.CreateDate = Nothing
            Else
                tmp.CreateDate = dtb.Rows(i).Item(3)
            End If
            If IsDBNull(dtb.Rows(i).Item(4)) Then
                tmp.UpdateTimeStamp = Nothing
            Else
                tmp.UpdateTimeStamp = dtb.Rows(i).Item(4)
            End If
            retval.Add(tmp)
        Next

        dtb = Nothing

        Return retval
    End Function

#End Region

#Region "CRUD - Get Unique Values"

    Private Shared Function getVariableName(ByVal vVariable As Variable) As String
        Select Case vVariable
            Case Variable.ID
                Return "ID"
            Case Variable.Alarm
                Return "Alarm"
            Case Variable.Description
                Return "Description"
            Case Variable.CreateDate
                Return "CreateDate"
            Case Variable.UpdateTimeStamp
                Return "UpdateTimeStamp"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Returns the distinct values of one column, sorted by that column and filtered by pWhere,
    ''' each turned into a string, with NULL turned into an empty string.
    ''' </summary>
    Public Shared Function GetUniqueValues(ByVal vVariable As Variable, Optional ByVal pWhere As String = "1 = 1") As ArrayList

        Dim retval As ArrayList = New ArrayList
        Dim ds As DataSet = New DataSet
        Dim result As Long
        Dim fieldname As String = getVariableName(vVariable)
        Dim sSQL As String
        sSQL = "SELECT DISTINCT " & fieldname.ToString & " FROM AlarmType "
        sSQL &= "WHERE " & pWhere & " "
        sSQL &= "ORDER BY " & fieldname.ToString

        result = SolBase.GetInstance.FillDataSet(sSQL, ds, "AlarmType", True)
        Dim dtb As DataTable = ds.Tables("AlarmType")

        For i As Integer = 0 To dtb.Rows.Count - 1
            retval.Add(IIf(IsDBNull(dtb.Rows(i).Item(0)), "", dtb.Rows(i).Item(0).ToString()))
        Next

        dtb = Nothing
        Return retval

    End Function
#End Region

End Class
