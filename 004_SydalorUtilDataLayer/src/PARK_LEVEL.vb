Imports Sydalor.Util.Data
Imports System.Text

Public Class PARK_LEVEL

    ' --------------------------------------------------
    ' Felter
    ' --------------------------------------------------
    Private mID As Long = 0
    Private mDevice_ID As Long = 0
    Private mDateTime As Date = Nothing
    Private mCountNow As Long = 0
    Private mCountIn As Long = 0
    Private mCountOut As Long = 0
    Private mBaseDiff As Long = 0
    Private mCreateDate As Date = Nothing
    ''' <summary>
    ''' Concurrency token for Gem. The UPDATE only matches the row while the database value still
    ''' equals this field, and SetLastUpdateAfterInsertUpdate reloads it after each successful
    ''' insert or update.
    ''' </summary>
    Private mUpdateTimeStamp As Date = Nothing
    ' --------------------------------------------------
    ' Properties
    ' --------------------------------------------------
    Public Property ID() As Long
        Get
            Return mID
        End Get
        Set(ByVal vValue As Long)
            ' Setting ID to 0 or -1 makes the next Gem insert a new row. Any other value makes Gem
            ' and Slet target the row with that ID.
            mID = vValue
        End Set
    End Property
    Public Property Device_ID() As Long
        Get
            Return mDevice_ID
        End Get
        Set(ByVal vValue As Long)
            mDevice_ID = vValue
        End Set
    End Property
    Public Property DateTime() As Date
        Get
            Return mDateTime
        End Get
        Set(ByVal vValue As Date)
            mDateTime = vValue
        End Set
    End Property
    Public Property CountNow() As Long
        Get
            Return mCountNow
        End Get
        Set(ByVal vValue As Long)
            mCountNow = vValue
        End Set
    End Property
    Public Property CountIn() As Long
        Get
            Return mCountIn
        End Get
        Set(ByVal vValue As Long)
            mCountIn = vValue
        End Set
    End Property
    Public Property CountOut() As Long
        Get
            Return mCountOut
        End Get
        Set(ByVal vValue As Long)
            mCountOut = vValue
        End Set
    End Property
    Public Property BaseDiff() As Long
        Get
            Return mBaseDiff
        End Get
        Set(ByVal vValue As Long)
            mBaseDiff = vValue
        End Set
    End Property
    Public Property CreateDate() As Date
        Get
            Return mCreateDate
        End Get
        Set(ByVal vValue As Date)
            mCreateDate = vValue
        End Set
    End Property
    Public Property UpdateTimeStamp() As Date
        Get
            Return mUpdateTimeStamp
        End Get
        Set(ByVal vValue As Date)
            mUpdateTimeStamp = vValue
        End Set
    End Property
    ' --------------------------------------------------
    ' Constructor som normalt bruges til at initialisere vigtige
    ' parametre og felter i klassen
    ' --------------------------------------------------
    Public Sub New(ByVal pDevice_ID As Long, ByVal pDateTime As Date, ByVal pCountNow As Long, ByVal pCountIn As Long, ByVal pCountOut As Long, ByVal pBaseDiff As Long)
        ' ID stays 0 here, so the first Gem on such an object takes the INSERT branch. CreateDate
        ' and UpdateTimeStamp keep the default Date value until read back from the database.
        mDevice_ID = pDevice_ID
        mDateTime = pDateTime
        mCountNow = pCountNow
        mCountIn = pCountIn
        mCountOut = pCountOut
        mBaseDiff = pBaseDiff
    End Sub
    ' --------------------------------------------------
    ' Default constructor. Bruges især af GetByDs og GetByDr
    ' --------------------------------------------------
    Private Sub New()

    End Sub
    ' --------------------------------------------------
    ' Constructor som bruges til at initialisere alle parametre
    ' og alle felter i klassen. (ID sættes først til sidst)
    ' --------------------------------------------------
    Private Sub New(ByVal pID As Long, ByVal pDevice_ID As Long, ByVal pDateTime As Date, ByVal pCountNow As Long, ByVal pCountIn As Long, ByVal pCountOut As Long, ByVal pBaseDiff As Long)
        ' Fills every field the database accepts from code, including ID. CreateDate and
        ' UpdateTimeStamp are left at their defaults.
        mID = pID
        mDevice_ID = pDevice_ID
        mDateTime = pDateTime
        mCountNow = pCountNow
        mCountIn = pCountIn
        mCountOut = pCountOut
        mBaseDiff = pBaseDiff
    End Sub
    ' --------------------------------------------------
    ' Funktion der henter fra ID
    ' -------------------------------------------------
    Public Shared Function HentFraId(ByVal pId As Long) As PARK_LEVEL
        ' The column order here must match the positional indexes 0 to 8 that GetByDr reads.
        Dim SQL As String = "SELECT ID,Device_ID,DateTime,CountNow,CountIn,CountOut,BaseDiff,CreateDate,UpdateTimeStamp FROM PARK_LEVEL WHERE ID = " & pId

        ' The reader is closed on both return paths below, whether or not a row was found.
        Dim dr As IDataReader = SolBase.GetInstance().OpenDataAdapter(SQL).SelectCommand.ExecuteReader()
        ' When no row has that ID, the caller gets Nothing rather than an exception.
        If Not dr.Read() Then
            dr.Close()
            Return Nothing
        End If
        ' Only the row the reader is currently on is mapped; no further Read is done.
        Dim row As PARK_LEVEL = GetByDr(dr)
        dr.Close()
        Return row
    End Function
    ' --------------------------------------------------
    ' Stopper info fra et enkelt objekt i en datalæser
    ' ind i properties og felter i PARK_LEVEL klassen
    ' --------------------------------------------------
    Private Shared Function GetByDr(ByVal dr As IDataReader) As PARK_LEVEL
        ' Uses the private parameterless constructor and writes the fields directly, bypassing the
        ' property setters.
        Dim rPARK_LEVEL As New PARK_LEVEL()
        With rPARK_LEVEL
            ' A DBNull column yields Nothing, which converts to 0 for Long fields and to the
            ' default Date for Date fields. A stored NULL therefore cannot be told apart from a
            ' stored 0.
            .mID = IIf(IsDBNull(dr.GetValue(0)), Nothing, dr.GetValue(0))
            .mDevice_ID = IIf(IsDBNull(dr.GetValue(1)), Nothing, dr.GetValue(1))
            .mDateTime = IIf(IsDBNull(dr.GetValue(2)), Nothing, dr.GetValue(2))
            .mCountNow = IIf(IsDBNull(dr.GetValue(3)), Nothing, dr.GetValue(3))
            .mCountIn = IIf(IsDBNull(dr.GetValue(4)), Nothing, dr.GetValue(4))
            .mCountOut = IIf(IsDBNull(dr.GetValue(5)), Nothing, dr.GetValue(5))
            .mBaseDiff = IIf(IsDBNull(dr.GetValue(6)), Nothing, dr.GetValue(6))
            .mCreateDate = IIf(IsDBNull(dr.GetValue(7)), Nothing, dr.GetValue(7))
            .mUpdateTimeStamp = IIf(IsDBNull(dr.GetValue(8)), Nothing, dr.GetValue(8))
        End With
        Return rPARK_LEVEL
    End Function
    ' --------------------------------------------------
    ' Gemmer eller opdaterer data for det aktuelle objekt
    ' --------------------------------------------------
    Public Function Gem() As Boolean
        Dim sql As String
        ' The branch depends only on the ID. 0 (the public constructor's value) and -1 both mean
        ' "not yet stored", and any other ID is updated in place.
        If (mID <> -1 And mID <> 0) Then
            ' Opdaterer en eksisterende record
            sql = "UPDATE PARK_LEVEL SET Device_ID = " & sqlVal(mDevice_ID) & ", DateTime =" & sqlVal(mDateTime) & ", CountNow =" & sqlVal(mCountNow) & ", CountIn =" & sqlVal(mCountIn) & ", CountOut =" & sqlVal(mCountOut) & ", BaseDiff =" & sqlVal(mBaseDiff) & ", UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) WHERE ID = " & mID & " AND UpdateTimeStamp = " & sqlVal(mUpdateTimeStamp)
            ' If another writer has saved the row since this object last read UpdateTimeStamp, the
            ' WHERE no longer matches and no rows change. For example, the object holds stamp T1,
            ' someone else saves and the row gets T2, then this UPDATE finds no row with T1 and
            ' returns 0. Gem then returns False and leaves the object unchanged.
            Dim rowsaffected As Long = SolBase.GetInstance().ExecuteQuery(sql, Nothing)
            If (rowsaffected <> 0) Then
                ' Reloads the new database stamp so that a second Gem on the same object still
                ' matches the row.
                SetLastUpdateAfterInsertUpdate()
            End If
            Return rowsaffected <> 0
        Else
            ' Indsætter en ny record og opdaterer ID
            sql = "INSERT INTO PARK_LEVEL (Device_ID, DateTime, CountNow, CountIn, CountOut, BaseDiff, UpdateTimeStamp) VALUES (" & sqlVal(mDevice_ID) & ", " & sqlVal(mDateTime) & ", " & sqlVal(mCountNow) & ", " & sqlVal(mCountIn) & ", " & sqlVal(mCountOut) & ", " & sqlVal(mBaseDiff) & ", CONVERT(DATETIME, getdate(), 120)); SELECT   @@IDENTITY AS NewID;"
            ' The batch ends with SELECT @@IDENTITY, so the scalar is the identity value the
            ' INSERT just generated, stored as this object's new ID.
            mID = CType(SolBase.GetInstance().ExecuteScalar(sql, Nothing), Long)
            ' A non-zero new ID is treated as success. Only then is the database-assigned stamp
            ' read back.
            If (mID <> 0) Then
                SetLastUpdateAfterInsertUpdate()
            End If
            Return mID <> 0
        End If
    End Function
    ' --------------------------------------------------
    ' Sletter en eksisterende PARK_LEVEL fra databasen. 
    ' --------------------------------------------------
    Public Function Slet() As Boolean
        ' Only -1 is refused here. An object with ID 0 still reaches the DELETE, whose WHERE then
        ' uses ID = 0.
        If (mID = -1) Then
            Throw New InvalidOperationException("Unable to delete PARK_LEVEL, as it doesn't have a primary key")
        End If
        ' Returns True only when the DELETE removed at least one row.
        Return SolBase.GetInstance().ExecuteQuery("DELETE FROM PARK_LEVEL WHERE ID = " & mID, Nothing) <> 0
    End Function
    ' --------------------------------------------------
    ' Udskriv denne record. Kaldes implicit når record gøres til streng 
    ' --------------------------------------------------
    Public Overrides Function ToString() As String
        Dim sb As New StringBuilder()
        sb.Append(Me.GetType().Name)
        sb.Append(" [")
        ' Reflection collects the instance fields, both private and public, so the output shows
        ' the m-prefixed backing fields. They appear in whatever order GetFields returns, e.g.
        ' "PARK_LEVEL [mID = 5, mDevice_ID = 2, ...]".
        Dim fields As Reflection.FieldInfo() = Me.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
        For i As Integer = 0 To fields.Length - 1
            If i > 0 Then
                sb.Append(", ")
            End If
            sb.Append(fields(i).Name)
            sb.Append(" = ")
            ' Append(Object) uses each value's own ToString, so Date fields print in the current
            ' culture's format.
            sb.Append(fields(i).GetValue(Me))
        Next
        sb.Append("]")
        Return sb.ToString()
    End Function
    ' --------------------------------------------------
    ' Interne funktioner til SQL-generation mm.
    ' --------------------------------------------------
    Private Function sqlVal(ByVal vValue As Object) As String
        ' Long and Date fields reach this function boxed, so they are never Nothing. Only
        ' reference-type values can produce a SQL NULL here.
        If vValue Is Nothing Then
            Return "NULL"
        End If
        ' Dispatches on the lower-cased runtime type name. A Long reports System.Int64 and is
        ' matched by "system.int64", so it is written as a plain number.
        Select Case LCase(vValue.GetType().ToString())
            Case "system.integer", "system.long", "system.int16", "system.int32", "system.int64", "system.single"
                Return vValue.ToString()
            Case "system.string"
                ' Embedded single quotes are doubled so the value stays one SQL string literal,
                ' e.g. O'Neil becomes 'O''Neil'.
                Return "'" & vValue.ToString().Replace("'", "''") & "'"
            Case "system.boolean"
                ' Booleans are written as the bit literals 1 and 0.
                Return CType(IIf(CType(vValue, Boolean), "1", "0"), String)
            Case "system.datetime"
                Dim sDato As String
                Dim sTid As String
                Dim s_ms As String = ""

                'Adskiller dato og tid
                Dim sYear As String = vValue.Year.ToString()
                ' These members are resolved late-bound on the boxed Object, which is why Year,
                ' Month and Day can be read without casting.
                Dim sMonth As String = vValue.Month.ToString()
                Dim sDay As String = vValue.Day.ToString()
                Dim s_ms_ As String = vValue.Millisecond.ToString()
                ' "HH" with the invariant culture gives a 24-hour time with two digits in each
                ' part, e.g. 14:05:09.
                Dim now As String = CType(vValue, Date).ToString("HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)

                'Sikrer formatet bliver udfyldt korrekt
                Dim sshMonth As String = CType(IIf(sMonth.Length < 2, "0" & sMonth, sMonth), String)
                ' Together with the month line above, this pads single digits, so month 3 becomes
                ' "03" and day 7 becomes "07".
                Dim ssDay As String = CType(IIf(sDay.Length < 2, "0" & sDay, sDay), String)

                ' Left-pads the millisecond count to three digits by length, e.g. 7 becomes "007",
                ' 45 becomes "045", and 123 is kept as is.
                Select Case s_ms_.Length
                    Case 0
                        s_ms = "000"
                        Exit Select
                    Case 1
                        s_ms = "00"
                        Exit Select
                    Case 2
                        s_ms = "0"
                        Exit Select
                    Case Else
                        s_ms = ""
                        Exit Select
                End Select
                s_ms += s_ms_

                'Sætter datoen og tiden sammen på den ønskede måde
                sDato = sYear + " - " + sshMonth + " - " + ssDay
                ' The literal gets either the formatted time with milliseconds or a midnight
                ' value.
                If now.Length <> 8 Then
                    sTid = "00:00:00.000"
                Else
                    sTid = now + "." + s_ms
                End If

                ' For month 3, day 7, 14:05:09 and 45 ms this yields CONVERT(DATETIME, 'yyyy - 03
                ' - 07 14:05:09.045', 120), with the actual year in place of yyyy. Note the spaces
                ' around the dashes in the date part.
                Return "CONVERT(DATETIME, '" & sDato & " " & sTid & "', 120)"
            Case Else
                ' Any other type, such as Decimal or Double, is written with its own ToString. Its
                ' formatting follows the current culture.
                Return vValue.ToString()
        End Select
    End Function
    ' --------------------------------------------------
    ' Henter det tidsstempel som er sat af databasen
    ' efter en insert eller update, så objektet altid er synkroniseret med databasen
    ' Kaldes internt fra dette objekt.
    ' -------------------------------------------------- 
    Private Sub SetLastUpdateAfterInsertUpdate()
        Dim sql As String = "Select UpdateTimeStamp FROM PARK_LEVEL WHERE ID = " & mID
        ' Reads the stamp the database itself wrote, so mUpdateTimeStamp holds the exact value the
        ' next Gem's UPDATE will compare against.
        mUpdateTimeStamp = CType(SolBase.GetInstance().ExecuteScalar(sql, Nothing), Date)
    End Sub
    ' --------------------------------------------------
    ' Udfylder et ArrayList med alle objekter i databasen
    ' --------------------------------------------------
    Public Shared Function HentAlle(Optional ByVal pWhere As String = "1 = 1", Optional ByVal pTop As Integer = 0) As ArrayList
        Dim ds As New DataSet
        ' pTop of 0 means no row limit. pWhere is inserted verbatim after WHERE, and its default
        ' "1 = 1" selects every row.
        If pTop <> 0 Then
            SolBase.GetInstance().FillDataSet("SELECT TOP " & pTop & " ID,Device_ID,DateTime,CountNow,CountIn,CountOut,BaseDiff,CreateDate,UpdateTimeStamp FROM PARK_LEVEL WHERE " & pWhere, ds, "PARK_LEVEL", True)
        Else
            SolBase.GetInstance().FillDataSet("SELECT  ID,Device_ID,DateTime,CountNow,CountIn,CountOut,BaseDiff,CreateDate,UpdateTimeStamp FROM PARK_LEVEL WHERE " & pWhere, ds, "PARK_LEVEL", True)
        End If
        ' The table name passed here matches the name the DataSet was filled under.
        Return GetByDs(ds, "PARK_LEVEL")
    End Function
    ' --------------------------------------------------
    ' Udfylder et ArrayList med alle objekter i et dataset
    ' --------------------------------------------------
    Private Shared Function GetByDs(ByVal dataset As DataSet, ByVal PARK_LEVEL As String) As ArrayList
        Dim list As New ArrayList()
        Dim i As Integer
        ' The table is looked up by the literal name "PARK_LEVEL", the name both fill calls in
        ' this class use.
        With dataset.Tables("PARK_LEVEL")
            For i = 0 To .Rows.Count - 1
                Dim tPARK_LEVEL As New PARK_LEVEL()
                ' Columns are read by position, so this mapping relies on the SELECT column order
                ' in HentAlle. DBNull becomes Nothing, i.e. 0 for Long and the default Date.
                If IsDBNull(.Rows(i)(0)) Then
                    tPARK_LEVEL.ID = Nothing
                Else
                    tPARK_LEVEL.ID = (CType(.Rows(i)(0), Long))
                End If
                If IsDBNull(.Rows(i)(1)) Then
                    tPARK_LEVEL.Device_ID = Nothing
                Else
                    tPARK_LEVEL.Device_ID = (CType(.Rows(i)(1), Long))
                End If
                If IsDBNull(.Rows(i)(2)) Then
                    tPARK_LEVEL.DateTime = Nothing
                Else
                    tPARK_LEVEL.DateTime = (CType(.Rows(i)(2), Date))
                End If
                If IsDBNull(.Rows(i)(3)) Then
                    tPARK_LEVEL.CountNow = Nothing
                Else
                    tPARK_LEVEL.CountNow = (CType(.Rows(i)(3), Long))
                End If
                If IsDBNull(.Rows(i)(4)) Then
                    tPARK_LEVEL.CountIn = Nothing
                Else
                    tPARK_LEVEL.CountIn = (CType(.Rows(i)(4), Long))
                End If
                If IsDBNull(.Rows(i)(5)) Then
                    tPARK_LEVEL.CountOut = Nothing
                Else
                    tPARK_LEVEL.CountOut = (CType(.Rows(i)(5), Long))
                End If
                If IsDBNull(.Rows(i)(6)) Then
                    tPARK_LEVEL.BaseDiff = Nothing
                Else
                    tPARK_LEVEL.BaseDiff = (CType(.Rows(i)(6), Long))
                End If
                If IsDBNull(.Rows(i)(7)) Then
                    tPARK_LEVEL.CreateDate = Nothing
                Else
                    tPARK_LEVEL.CreateDate = (CType(.Rows(i)(7), Date))
                End If
                If IsDBNull(.Rows(i)(8)) Then
                    tPARK_LEVEL.UpdateTimeStamp = Nothing
                Else
                    tPARK_LEVEL.UpdateTimeStamp = (CType(.Rows(i)(8), Date))
                End If

                ' Rows are added in the order the query returned them; there is no ORDER BY unless
                ' pWhere supplies one.
                list.Add(tPARK_LEVEL)
            Next
        End With
        Return list
    End Function

    ' --------------------------------------------------
    ' Kendte variabler og deres værdier. Bruges til:
    ' GetUniqueValues()
    ' --------------------------------------------------
    Private Shared Function getVariableName(ByVal vVariable As Variable) As String
        ' Returns the database column name for each enum member. The SQL in GetUniqueValues uses
        ' this name directly.
        Select Case vVariable
            Case Variable.ID
                Return "ID"
            Case Variable.Device_ID
                Return "Device_ID"
            Case Variable.DateTime
                Return "DateTime"
            Case Variable.CountNow
                Return "CountNow"
            Case Variable.CountIn
                Return "CountIn"
            Case Variable.CountOut
                Return "CountOut"
            Case Variable.BaseDiff
                Return "BaseDiff"
            Case Variable.CreateDate
                Return "CreateDate"
            Case Variable.UpdateTimeStamp
                Return "UpdateTimeStamp"
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Each member corresponds to one column of the SELECT lists above, and getVariableName returns
    ''' the same text as the member name.
    ''' </summary>
    Public Enum Variable
        ID
        Device_ID
        DateTime
        CountNow
        CountIn
        CountOut
        BaseDiff
        CreateDate
        UpdateTimeStamp
    End Enum

    ' --------------------------------------------------
    ' Funktion som henter en samling af unikke værdier for en variabel/kolonne 
    ' tilbage i et ArrayList. Brugt typisk til at hente lister af enums fra
    ' databasen. Man kan også bruge GROUP BY for at få informationerne.
    ' --------------------------------------------------
    Public Shared Function GetUniqueValues(ByVal vVariable As PARK_LEVEL.Variable, Optional ByVal pWhere As String = "1 = 1") As ArrayList
        Dim arrRet As New ArrayList
        Dim lDs As New DataSet
        Dim sVariable As String = getVariableName(vVariable)
        ' For Variable.Device_ID with pWhere "CountNow > 0", the finished statement is SELECT
        ' DISTINCT Device_ID FROM PARK_LEVEL WHERE CountNow > 0 ORDER BY Device_ID.
        Dim sSQL As String = "SELECT DISTINCT " & sVariable.ToString() & " FROM PARK_LEVEL "
        sSQL &= "WHERE " & pWhere & " "
        sSQL &= "ORDER BY " & sVariable.ToString()
        SolBase.GetInstance().FillDataSet(sSQL, lDs, "PARK_LEVEL", True)
        Dim i As Integer
        With lDs.Tables("PARK_LEVEL")
            For i = 0 To .Rows.Count - 1
                ' Every value is returned as a string, with a database NULL becoming an empty
                ' string. Numeric or date columns therefore come back as text, in the order the
                ' database sorted them.
                arrRet.Add(IIf(IsDBNull(.Rows(i)(0)), "", .Rows(i)(0).ToString()))
            Next
        End With
        Return arrRet
    End Function

End Class
