Option Explicit On
Option Strict Off

Imports System.Data.SqlClient
Imports System.Text
Imports System.Collections.Generic
Imports System.Reflection
Imports Sydalor.Util.Data

''' <summary>
''' Each instance mirrors one row of the Kode_fejl table. The shared Hent* functions load instances,
''' and Gem and Slet write the instance's own row back or remove it.
''' </summary>
Public Class Kode_fejl

    ''' <summary>
    ''' 0 marks an instance not yet stored, and -1 is also treated as unstored: Gem inserts in both
    ''' cases and updates otherwise.
    ''' </summary>
    Private mID As Long = 0
    Private mkode As String = Nothing
    Private mfejl As String = Nothing
    Private mCreateDate As Date = Nothing
    ''' <summary>
    ''' Holds the timestamp last read from the database. Gem's UPDATE matches on it, so it must
    ''' equal the stored value for the update to hit the row.
    ''' </summary>
    Private mUpdateTimeStamp As Date = Nothing

    Public Overloads Property ID() As Long
        Get
            Return mID
        End Get
        Set(ByVal Value As Long)
            mID = Value
        End Set
    End Property

    Public Property kode() As String
        Get
            Return mkode
        End Get
        Set(ByVal Value As String)
            mkode = Value
        End Set
    End Property

    Public Property fejl() As String
        Get
            Return mfejl
        End Get
        Set(ByVal Value As String)
            mfejl = Value
        End Set
    End Property

    Public Property CreateDate() As Date
        Get
            Return mCreateDate
        End Get
        Set(ByVal Value As Date)
            mCreateDate = Value
        End Set
    End Property

    Public Property UpdateTimeStamp() As Date
        Get
            Return mUpdateTimeStamp
        End Get
        Set(ByVal Value As Date)
            mUpdateTimeStamp = Value
        End Set
    End Property

    ''' <summary>
    ''' The ID is left at 0, so the first Gem on an object built here inserts a new row.
    ''' </summary>
    Public Sub New(ByVal pkode As String, ByVal pfejl As String, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)
        mkode = pkode
        mfejl = pfejl
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp
    End Sub
    Private Sub New()
    End Sub

    Private Sub New(ByVal pID As Long, ByVal pkode As String, ByVal pfejl As String, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)
        mID = pID
        mkode = pkode
        mfejl = pfejl
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp
    End Sub

    ''' <summary>
    ''' pId is a Long, so it is concatenated unquoted. Only the first row read is used.
    ''' </summary>
    Public Shared Function HentFraId(ByVal pId As Long) As Kode_fejl
        'FindById
        'Find en post ved dens Id =
        'Kaldes som: Dim [Lokalt objekt] as [Dette objekt] = [Dette objekt].HentFraId(***id)
        '*******************************************************************************************
        'VIRKNING:
        'Denne funktion returnerer NOTHING, hvis det valgte objekt ikke findes
        '*******************************************************************************************

        Dim mySqlCmd As SqlCommand
        Dim myReader As System.Data.IDataReader
        Dim mySQL As String

        ' Open Recordset
        mySQL = "SELECT ID,kode,fejl,CreateDate,UpdateTimeStamp FROM Kode_fejl WHERE ID = " & pId
        ' The adapter's SelectCommand is executed directly instead of filling a DataSet. The
        ' reader is closed on both branches before returning.
        mySqlCmd = SolBase.GetInstance().OpenDataAdapter(mySQL).SelectCommand
        myReader = mySqlCmd.ExecuteReader()
        ' Populate Business Object
        If myReader.Read Then
            Dim myObj As New Kode_fejl
            myObj = myObj.GetByDr(myReader)
            myReader.Close()
            Return myObj
        Else
            ' No row found
            myReader.Close()
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Maps columns by position 0–4, so any query feeding it must select ID, kode, fejl,
    ''' CreateDate, UpdateTimeStamp in that order. A DBNull becomes Nothing, which under Option
    ''' Strict Off turns into 0 for mID, Nothing for the strings and Date.MinValue for the dates.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As IDataReader) As Kode_fejl
        Dim myObj As New Kode_fejl
        myObj.mID = IIf(IsDBNull(dr.GetValue(0)), Nothing, dr.GetValue(0))
        myObj.mkode = IIf(IsDBNull(dr.GetValue(1)), Nothing, dr.GetValue(1))
        myObj.mfejl = IIf(IsDBNull(dr.GetValue(2)), Nothing, dr.GetValue(2))
        myObj.mCreateDate = IIf(IsDBNull(dr.GetValue(3)), Nothing, dr.GetValue(3))
        myObj.mUpdateTimeStamp = IIf(IsDBNull(dr.GetValue(4)), Nothing, dr.GetValue(4))
        Return myObj
    End Function

    ''' <summary>
    ''' Returns True when a row was written. Both branches finish by re-reading the server timestamp
    ''' so that a later Gem on the same object can match it again.
    ''' </summary>
    Public Function Gem() As Boolean
        'Update or insert a Kode_fejl
        'If ID is provided, the existing entry is updated.
        'ID is set to -1 on a delete

        Dim mySQL As String
        If mID <> -1 And mID <> 0 Then
            ' The WHERE clause requires both ID and the previously loaded UpdateTimeStamp. If
            ' another save changed the timestamp since this object was read, no row matches,
            ' RowsAffected is 0 and Gem returns False without updating mUpdateTimeStamp.
            mySQL = "UPDATE Kode_fejl SET kode = " & sqlVal(mkode) & ", fejl =" & sqlVal(mfejl) & ", UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) WHERE ID = " & mID & " AND UpdateTimeStamp = " & sqlVal(mUpdateTimeStamp)
            Dim RowsAffected As Long = SolBase.GetInstance().ExecuteQuery(mySQL, Nothing)
            ' A non-zero Long converts to True here and in the Boolean return below.
            If RowsAffected Then
                SetLastUpdateAfterInsertUpdate()
            End If
            Return RowsAffected
        Else
            ' The batch ends with SELECT @@IDENTITY, so ExecuteScalar returns the new row's
            ' identity value. CreateDate is not supplied, so its value comes from the table.
            mySQL = "INSERT INTO Kode_fejl (kode, fejl, UpdateTimeStamp) VALUES (" & sqlVal(mkode) & ", " & sqlVal(mfejl) & ", CONVERT(DATETIME, getdate(), 120)); SELECT   @@IDENTITY AS NewID;"
            ' The new ID replaces 0 or -1 here, so a second Gem on the same object takes the
            ' UPDATE branch.
            mID = SolBase.GetInstance().ExecuteScalar(mySQL, Nothing)
            If mID Then
                SetLastUpdateAfterInsertUpdate()
            End If
            Return mID
        End If
    End Function

    ''' <summary>
    ''' Deletes the row with the current ID and returns True when at least one row was removed. Only
    ''' -1 raises an error. An ID of 0 just runs a DELETE with ID = 0.
    ''' </summary>
    Public Function Slet() As Boolean
        'Deletes the Kode_fejl 
        If mID = -1 Then Throw New InvalidOperationException("Unable to delete Kode_fejl, as it doesn't have a primary key")
        Dim mySQL As String
        Dim RowsAffected As Long
        mySQL = "DELETE FROM Kode_fejl WHERE ID = " & mID
        RowsAffected = SolBase.GetInstance().ExecuteQuery(mySQL, Nothing)
        Return RowsAffected
    End Function

    ''' <summary>
    ''' Uses reflection to list every instance field, private ones included, giving e.g. "Kode_fejl
    ''' [mID = 5, mkode = 12, ...]". The field order follows GetFields, which does not promise
    ''' declaration order.
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim vMemberInfo As FieldInfo() = Me.GetType().GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        Dim vDescription As New StringBuilder

        vDescription.Append(Me.GetType().Name)
        vDescription.Append(" [")

        For vCounter As Integer = 0 To vMemberInfo.Length - 1
            If vCounter > 0 Then
                vDescription.Append(", ")
            End If

            vDescription.Append(vMemberInfo(vCounter).Name)
            vDescription.Append(" = ")
            vDescription.Append(vMemberInfo(vCounter).GetValue(Me))
        Next

        vDescription.Append("]")

        Return vDescription.ToString()

    End Function

    ''' <summary>
    ''' Turns a value into SQL literal text for the statements in Gem. Nothing becomes NULL, strings
    ''' are quoted with inner quotes doubled, Booleans become 1 or 0, dates become a CONVERT
    ''' expression, and anything else falls back to ToString. The type name is lower-cased before
    ''' matching, e.g. System.Int64 becomes system.int64.
    ''' </summary>
    Private Function sqlVal(ByVal vValue As Object) As String
        Dim vResult As String

        If vValue Is Nothing Then
            vResult = "NULL"
        Else
            Select Case LCase(vValue.GetType().ToString())
                Case "system.integer", "system.long", "system.int16", "system.int32", "system.int64", "system.single"
                    vResult = vValue.ToString
                Case "system.string"
                    vResult = "'" & Replace(vValue.ToString, "'", "''") & "'"
                Case "system.boolean"
                    vResult = IIf(CBool(vValue), "1", "0")
                Case "system.datetime"
                    ' New sqlVal format for DATETIME's
                    ' ISO Format: CONVERT(DATETIME, '2004-5-23 14:34:55.456', 120)
                    Dim vPkgDateTime As String = ""
                    ' Year, Month, Day and Millisecond are resolved late-bound on the Object,
                    ' which Option Strict Off allows.
                    Dim vPkgYear As String = vValue.Year.ToString
                    Dim vPkgMonth As String = vValue.Month.ToString
                    Dim vPkgDay As String = vValue.Day.ToString
                    Dim vPkgMilliSecs As String = vValue.Millisecond.ToString
                    Dim vTimePart As String = CDate(vValue).ToString("HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)

                    ' Pads to two digits, so month 3 becomes "03" and day 9 becomes "09".
                    vPkgMonth = IIf(vPkgMonth.Length < 2, "0" & vPkgMonth, vPkgMonth)
                    vPkgDay = IIf(vPkgDay.Length < 2, "0" & vPkgDay, vPkgDay)

                    ' Left-pads the milliseconds to three digits, e.g. 7 gives "007", 45 gives
                    ' "045" and 456 stays "456".
                    Select Case vPkgMilliSecs.Length
                        Case 0
                            vPkgDateTime = "000"
                        Case 1
                            vPkgDateTime = "00"
                        Case 2
                            vPkgDateTime = "0"
                        Case Else
                            vPkgDateTime = ""
                    End Select
                    vPkgDateTime = vPkgDateTime & vPkgMilliSecs
                    Dim vPkgDate As String = vPkgYear & "-" & vPkgMonth & "-" & vPkgDay
                    Dim vPkgTime As String
                    ' If the formatted time is not exactly eight characters, midnight with zero
                    ' milliseconds is used instead.
                    If vTimePart.Length <> 8 Then
                        vPkgTime = "00:00:00.000"
                    Else
                        vPkgTime = vTimePart & "." & vPkgDateTime
                    End If
                    ' Style 120 reads yyyy-mm-dd hh:mi:ss, so month 3, day 9, 14:05:00 and 7 ms
                    ' produce '...-03-09 14:05:00.007' inside the CONVERT call.
                    vResult = "CONVERT(DATETIME, '" & vPkgDate & " " & vPkgTime & "', 120)"
                Case Else
                    ' Defaults to String
                    vResult = vValue.ToString
            End Select
        End If
        Return vResult
    End Function

    ''' <summary>
    ''' The database sets UpdateTimeStamp with getdate(), so the in-memory copy is stale after an
    ''' insert or update. Reloading it keeps the concurrency check in the next Gem matching.
    ''' </summary>
    Private Sub SetLastUpdateAfterInsertUpdate()
        Dim mySQL As String
        mySQL = "Select UpdateTimeStamp FROM Kode_fejl WHERE ID = " & mID
        mUpdateTimeStamp = SolBase.GetInstance().ExecuteScalar(mySQL, Nothing)
    End Sub

    ''' <summary>
    ''' pWhere is appended verbatim after WHERE. The default "1 = 1" selects every row. Rows are
    ''' loaded into a DataSet table named "Kode_fejl" and turned into objects by GetByDs.
    ''' </summary>
    Public Shared Function HentAlle(Optional ByVal pWhere As String = "1 = 1") As System.Collections.ArrayList
        'Find alle poster i en tabel - og returner som en ArrayList af typen Kode_fejl
        'Kaldes som: Dim myVar As ArrayList = Kode_fejl.HentAlle()
        'Angiv evt. en Where-string

        'Deklarer variable
        Dim mySQL As String
        Dim objects As New ArrayList
        Dim ds As New DataSet

        mySQL = "SELECT ID,kode,fejl,CreateDate,UpdateTimeStamp FROM Kode_fejl WHERE " & pWhere

        ' Execute the command and get the data into the dataset
        SolBase.GetInstance.FillDataSet(mySQL, ds, "Kode_fejl", True)

        ' Populate the array list with new objects
        Return GetByDs(ds, "Kode_fejl")
    End Function

    ''' <summary>
    ''' Reads the DataTable named "Kode_fejl" and maps columns 0–4 by position, with the same DBNull
    ''' handling as GetByDr. The result holds one Kode_fejl per row, and is empty when there are no
    ''' rows.
    ''' </summary>
    Private Shared Function GetByDs(ByVal dataset As DataSet, ByVal Kode_fejl As String) As ArrayList
        Dim objects As New ArrayList
        ' Populate the array list with new objects
        Dim tbl As DataTable = dataset.Tables("Kode_fejl")
        For i As Integer = 0 To tbl.Rows.Count - 1
            Dim myObj As New Kode_fejl
            If (IsDBNull(tbl.Rows(i)(0))) Then
                myObj.mID = Nothing
            Else
                myObj.mID = tbl.Rows(i)(0)
            End If
            If (IsDBNull(tbl.Rows(i)(1))) Then
                myObj.mkode = Nothing
            Else
                myObj.mkode = tbl.Rows(i)(1)
            End If
            If (IsDBNull(tbl.Rows(i)(2))) Then
                myObj.mfejl = Nothing
            Else
                myObj.mfejl = tbl.Rows(i)(2)
            End If
            If (IsDBNull(tbl.Rows(i)(3))) Then
                myObj.mCreateDate = Nothing
            Else
                myObj.mCreateDate = tbl.Rows(i)(3)
            End If
            If (IsDBNull(tbl.Rows(i)(4))) Then
                myObj.mUpdateTimeStamp = Nothing
            Else
                myObj.mUpdateTimeStamp = tbl.Rows(i)(4)
            End If
            objects.Add(myObj)
        Next
        tbl = Nothing
        Return objects
    End Function

    ''' <summary>
    ''' Identifies a column of Kode_fejl for GetUniqueValues.
    ''' </summary>
    Public Enum Variable
        ID
        kode
        fejl
        CreateDate
        UpdateTimeStamp
    End Enum

    Private Shared Function getVariableName(ByVal vVariable As Variable) As String
        Dim vResult As String

        Select Case vVariable
            Case Variable.kode
                vResult = ""
            Case Else
                vResult = ""
        End Select
        Return vResult
    End Function

    ''' <summary>
    ''' Builds SELECT DISTINCT ... ORDER BY from the column name returned by getVariableName. The
    ''' values come back in database order as strings.
    ''' </summary>
    Public Shared Function GetUniqueValues(ByVal vVariable As Variable) As ArrayList
        'Find de unikke værdier af en variabel i tabellen - og returner som en ArrayList

        'Deklarer variable
        Dim vResult As New ArrayList 'Array
        Dim mySQL As String
        Dim VariableName As String
        Dim ds As New DataSet

        VariableName = getVariableName(vVariable)

        mySQL = "SELECT DISTINCT " & VariableName.ToString & " FROM Kode_fejl "
        mySQL = mySQL & " ORDER BY " & VariableName.ToString

        ' Execute the command and get the data into the dataset
        SolBase.GetInstance.FillDataSet(mySQL, ds, "Kode_fejl", True)

        ' Populate the array list with new objects
        Dim tbl As DataTable = ds.Tables("Kode_fejl")
        For i As Integer = 0 To tbl.Rows.Count - 1
            ' A NULL value is added as an empty string, and every other value as its ToString
            ' text.
            vResult.Add(IIf(IsDBNull(tbl.Rows(i)(0)), "", tbl.Rows(i)(0).ToString()))
        Next

        tbl = Nothing
        Return vResult
    End Function

    ''' <summary>
    ''' Quotes in pKode are doubled before the value is embedded. SELECT * relies on the table's
    ''' physical column order matching positions 0–4 below. If several rows share the kode, only the
    ''' first one returned is used.
    ''' </summary>
    Public Shared Function HentFraKode(ByVal pKode As String) As Kode_fejl
        'Find en post ved dens kode
        'Kaldes som: Dim [Lokalt objekt] as [Dette objekt] = [Dette objekt].HentFraKode(***kode)
        '*******************************************************************************************
        'VIRKNING:
        'Denne funktion returnerer NOTHING, hvis det valgte objekt ikke findes
        '*******************************************************************************************

        Dim mySqlCmd As SqlCommand
        Dim myReader As System.Data.IDataReader
        Dim mySQL As String

        ' Open Recordset
        mySQL = "SELECT * FROM Kode_fejl WHERE Kode = '" & Replace(pKode, "'", "''") & "'"
        mySqlCmd = SolBase.GetInstance().OpenDataAdapter(mySQL).SelectCommand
        myReader = mySqlCmd.ExecuteReader()

        ' Populate Business Object
        If myReader.Read Then
            Dim myObj As New Kode_fejl
            ' Same positional mapping and DBNull handling as GetByDr, written inline.
            myObj.mID = IIf(IsDBNull(myReader.GetValue(0)), Nothing, myReader.GetValue(0))
            myObj.mkode = IIf(IsDBNull(myReader.GetValue(1)), Nothing, myReader.GetValue(1))
            myObj.mfejl = IIf(IsDBNull(myReader.GetValue(2)), Nothing, myReader.GetValue(2))
            myObj.mCreateDate = IIf(IsDBNull(myReader.GetValue(3)), Nothing, myReader.GetValue(3))
            myObj.mUpdateTimeStamp = IIf(IsDBNull(myReader.GetValue(4)), Nothing, myReader.GetValue(4))
            myReader.Close()
            Return myObj
        Else
            ' No row found
            myReader.Close()
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Unlike HentAlle, rows are sorted numerically on kode, so "10" follows "9" rather than "1".
    ''' </summary>
    Public Shared Function HentAlleOrderByKode1() As System.Collections.ArrayList
        'Find alle poster i en tabel sorteret efter kode - og returner som en ArrayList af typen Kode_fejl

        'Deklarer variable
        Dim mySQL As String
        Dim objects As New ArrayList
        Dim ds As New DataSet

        ' CAST(kode AS integer) requires every kode in the table to be integer text; a single
        ' non-numeric value makes SQL Server fail the whole query with a conversion error.
        mySQL = "SELECT ID,kode,fejl,CreateDate,UpdateTimeStamp FROM Kode_fejl ORDER BY CAST(kode AS integer) "

        ' Execute the command and get the data into the dataset
        SolBase.GetInstance.FillDataSet(mySQL, ds, "Kode_fejl", True)

        ' Populate the array list with new objects
        Dim tbl As DataTable = ds.Tables("Kode_fejl")
        ' Same column-by-position mapping and DBNull handling as GetByDs, repeated here.
        For i As Integer = 0 To tbl.Rows.Count - 1
            Dim myObj As New Kode_fejl

            If (IsDBNull(tbl.Rows(i)(0))) Then
                myObj.mID = Nothing
            Else
                myObj.mID = tbl.Rows(i)(0)
            End If
            If (IsDBNull(tbl.Rows(i)(1))) Then
                myObj.mkode = Nothing
            Else
                myObj.mkode = tbl.Rows(i)(1)
            End If
            If (IsDBNull(tbl.Rows(i)(2))) Then
                myObj.mfejl = Nothing
            Else
                myObj.mfejl = tbl.Rows(i)(2)
            End If
            If (IsDBNull(tbl.Rows(i)(3))) Then
                myObj.mCreateDate = Nothing
            Else
                myObj.mCreateDate = tbl.Rows(i)(3)
            End If
            If (IsDBNull(tbl.Rows(i)(4))) Then
                myObj.mUpdateTimeStamp = Nothing
            Else
                myObj.mUpdateTimeStamp = tbl.Rows(i)(4)
            End If
            objects.Add(myObj)
        Next

        tbl = Nothing
        Return objects

    End Function
End Class
