Option Explicit On 

Imports System.Data
Imports System.Text
Imports System.Reflection
Imports Sydalor.Util
Imports Sydalor.Util.Data

''' <summary>
''' Holds one row of the Faktura table and moves it to and from the database. The shared Hent
''' methods and GetUniqueValues read rows. Gem inserts or updates the row depending on mID, and Slet
''' deletes it. An mID of 0 (the default) or -1 means the object has no database row yet.
''' UpdateTimeStamp works as a row version: Gem only updates when the stored value still matches the
''' database, and reloads it after each successful write.
''' </summary>
Public Class Faktura

    '*** Felter ***
    Private mID As Long = 0
    Private mSelskab As String = Nothing
    Private mFakturaNavn As String = Nothing
    Private mFakturaAdresse As String = Nothing
    Private mFakturaPostNrBy As String = Nothing
    Private mFakturaLand As String = Nothing
    Private mDeresReference As String = Nothing
    Private mVorReference As String = Nothing
    ''' <summary>
    ''' Both percentages are whole numbers held as Long, so a fractional rate cannot be stored.
    ''' sqlVal writes them as bare digits, e.g. 25 becomes 25.
    ''' </summary>
    Private mAdmGebyrPct As Long = 0
    Private mMomsPct As Long = 0
    Private mEgenNavn As String = Nothing
    Private mEgenAfdeling As String = Nothing
    Private mEgenAdresse As String = Nothing
    Private mEgenTelefon As String = Nothing
    Private mEgenSENr As String = Nothing
    ''' <summary>
    ''' A Date set to Nothing is Date.MinValue, not a null. Gem never writes CreateDate, so this
    ''' only reflects the database after loading through HentFraId, HentFraSelskab or HentAlle.
    ''' </summary>
    Private mCreateDate As Date = Nothing
    ''' <summary>
    ''' Gem's UPDATE compares this value for equality in its WHERE clause. On a newly constructed
    ''' object it holds whatever the caller passed until the first successful insert reads the
    ''' server's value back.
    ''' </summary>
    Private mUpdateTimeStamp As Date = Nothing

    '*** Properties ***
    Public Property ID() As Long
        Get
            Return mID
        End Get
        Set(ByVal Value As Long)
            ' Any value other than 0 or -1 makes the next Gem issue an UPDATE for that ID instead
            ' of an INSERT.
            mID = Value
        End Set
    End Property
    Public Property Selskab() As String
        Get
            Return mSelskab
        End Get
        Set(ByVal Value As String)
            mSelskab = Value
        End Set
    End Property
    Public Property FakturaNavn() As String
        Get
            Return mFakturaNavn
        End Get
        Set(ByVal Value As String)
            mFakturaNavn = Value
        End Set
    End Property
    Public Property FakturaAdresse() As String
        Get
            Return mFakturaAdresse
        End Get
        Set(ByVal Value As String)
            mFakturaAdresse = Value
        End Set
    End Property
    Public Property FakturaPostNrBy() As String
        Get
            Return mFakturaPostNrBy
        End Get
        Set(ByVal Value As String)
            mFakturaPostNrBy = Value
        End Set
    End Property
    Public Property FakturaLand() As String
        Get
            Return mFakturaLand
        End Get
        Set(ByVal Value As String)
            mFakturaLand = Value
        End Set
    End Property
    Public Property DeresReference() As String
        Get
            Return mDeresReference
        End Get
        Set(ByVal Value As String)
            mDeresReference = Value
        End Set
    End Property
    Public Property VorReference() As String
        Get
            Return mVorReference
        End Get
        Set(ByVal Value As String)
            mVorReference = Value
        End Set
    End Property
    Public Property AdmGebyrPct() As Long
        Get
            Return mAdmGebyrPct
        End Get
        Set(ByVal Value As Long)
            mAdmGebyrPct = Value
        End Set
    End Property
    Public Property MomsPct() As Long
        Get
            Return mMomsPct
        End Get
        Set(ByVal Value As Long)
            mMomsPct = Value
        End Set
    End Property
    Public Property EgenNavn() As String
        Get
            Return mEgenNavn
        End Get
        Set(ByVal Value As String)
            mEgenNavn = Value
        End Set
    End Property
    Public Property EgenAfdeling() As String
        Get
            Return mEgenAfdeling
        End Get
        Set(ByVal Value As String)
            mEgenAfdeling = Value
        End Set
    End Property
    Public Property EgenAdresse() As String
        Get
            Return mEgenAdresse
        End Get
        Set(ByVal Value As String)
            mEgenAdresse = Value
        End Set
    End Property
    Public Property EgenTelefon() As String
        Get
            Return mEgenTelefon
        End Get
        Set(ByVal Value As String)
            mEgenTelefon = Value
        End Set
    End Property
    Public Property EgenSENr() As String
        Get
            Return mEgenSENr
        End Get
        Set(ByVal Value As String)
            mEgenSENr = Value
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

    '*** Constructors ***
    Public Sub New(ByVal pSelskab As String, _
                   ByVal pFakturaNavn As String, _
                   ByVal pFakturaAdresse As String, _
                   ByVal pFakturaPostNrBy As String, _
                   ByVal pFakturaLand As String, _
                   ByVal pDeresReference As String, _
                   ByVal pVorReference As String, _
                   ByVal pAdmGebyrPct As Long, _
                   ByVal pMomsPct As Long, _
                   ByVal pEgenNavn As String, _
                   ByVal pEgenAfdeling As String, _
                   ByVal pEgenAdresse As String, _
                   ByVal pEgenTelefon As String, _
                   ByVal pEgenSENr As String, _
                   ByVal pCreateDate As Date, _
                   ByVal pUpdateTimeStamp As Date)
        ' Leaves mID at 0, so the first Gem inserts a new row. The INSERT does not send
        ' pCreateDate, and it replaces pUpdateTimeStamp with the server's getdate() result, so
        ' those two arguments do not reach the database.
        MyBase.New()
        mSelskab = pSelskab
        mFakturaNavn = pFakturaNavn
        mFakturaAdresse = pFakturaAdresse
        mFakturaPostNrBy = pFakturaPostNrBy
        mFakturaLand = pFakturaLand
        mDeresReference = pDeresReference
        mVorReference = pVorReference
        mAdmGebyrPct = pAdmGebyrPct
        mMomsPct = pMomsPct
        mEgenNavn = pEgenNavn
        mEgenAfdeling = pEgenAfdeling
        mEgenAdresse = pEgenAdresse
        mEgenTelefon = pEgenTelefon
        mEgenSENr = pEgenSENr
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp
    End Sub
    ''' <summary>
    ''' Private, so only GetByDr and GetByDs create empty instances, which they then fill column by
    ''' column.
    ''' </summary>
    Private Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Same as the public constructor but also sets mID, so Gem treats the result as an existing
    ''' row whenever pID is neither 0 nor -1.
    ''' </summary>
    Private Sub New(ByVal pID As Long, _
                   ByVal pSelskab As String, _
                   ByVal pFakturaNavn As String, _
                   ByVal pFakturaAdresse As String, _
                   ByVal pFakturaPostNrBy As String, _
                   ByVal pFakturaLand As String, _
                   ByVal pDeresReference As String, _
                   ByVal pVorReference As String, _
                   ByVal pAdmGebyrPct As Long, _
                   ByVal pMomsPct As Long, _
                   ByVal pEgenNavn As String, _
                   ByVal pEgenAfdeling As String, _
                   ByVal pEgenAdresse As String, _
                   ByVal pEgenTelefon As String, _
                   ByVal pEgenSENr As String, _
                   ByVal pCreateDate As Date, _
                   ByVal pUpdateTimeStamp As Date)
        MyBase.New()
        mID = pID
        mSelskab = pSelskab
        mFakturaNavn = pFakturaNavn
        mFakturaAdresse = pFakturaAdresse
        mFakturaPostNrBy = pFakturaPostNrBy
        mFakturaLand = pFakturaLand
        mDeresReference = pDeresReference
        mVorReference = pVorReference
        mAdmGebyrPct = pAdmGebyrPct
        mMomsPct = pMomsPct
        mEgenNavn = pEgenNavn
        mEgenAfdeling = pEgenAfdeling
        mEgenAdresse = pEgenAdresse
        mEgenTelefon = pEgenTelefon
        mEgenSENr = pEgenSENr
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp
    End Sub

    '*** Data Access ***

    Public Shared Function HentFraId(ByVal pId As Long) As Faktura
        Dim rd As IDataReader
        Dim sql As String

        ' The column order here must match GetByDr's ordinal reads 0 to 16. pId is a Long, so only
        ' digits are concatenated into the statement.
        sql = "SELECT ID,Selskab,FakturaNavn,FakturaAdresse,FakturaPostNrBy,FakturaLand,DeresReference,VorReference,AdmGebyrPct,MomsPct,EgenNavn," & _
              "EgenAfdeling,EgenAdresse,EgenTelefon,EgenSENr,CreateDate,UpdateTimeStamp" & _
              " FROM Faktura WHERE ID = " & pId
        ' The reader comes from the adapter's SelectCommand and starts before the first row, so
        ' Read must be called before GetByDr.
        rd = SolBase.GetInstance().OpenDataAdapter(sql).SelectCommand.ExecuteReader()

        ' When no row has this ID, the method returns Nothing, and callers must test for that
        ' before using the result.
        If Not rd.Read Then
            rd.Close()
            Return Nothing
        Else
            Dim retval As New Faktura
            ' GetByDr maps only the current row. The reader is closed right after mapping on this
            ' path and on the empty path above.
            retval = Faktura.GetByDr(rd)
            rd.Close()
            Return retval
        End If
    End Function

    ''' <summary>
    ''' Reads the current reader row by ordinal position into a fresh instance. A DBNull column
    ''' becomes Nothing, which CType turns into 0 for Long fields, Nothing for String fields and
    ''' Date.MinValue for Date fields. So a NULL MomsPct loads as 0, the same as a stored 0.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As IDataReader) As Faktura
        Dim obj As Faktura
        obj = New Faktura()
        ' A NULL ID loads as 0, which Gem then treats as an unsaved object and inserts.
        obj.mID = CType(IIf(IsDBNull(dr.GetValue(0)), Nothing, dr.GetValue(0)), Long)
        obj.mSelskab = CType(IIf(IsDBNull(dr.GetValue(1)), Nothing, dr.GetValue(1)), String)
        obj.mFakturaNavn = CType(IIf(IsDBNull(dr.GetValue(2)), Nothing, dr.GetValue(2)), String)
        obj.mFakturaAdresse = CType(IIf(IsDBNull(dr.GetValue(3)), Nothing, dr.GetValue(3)), String)
        obj.mFakturaPostNrBy = CType(IIf(IsDBNull(dr.GetValue(4)), Nothing, dr.GetValue(4)), String)
        obj.mFakturaLand = CType(IIf(IsDBNull(dr.GetValue(5)), Nothing, dr.GetValue(5)), String)
        obj.mDeresReference = CType(IIf(IsDBNull(dr.GetValue(6)), Nothing, dr.GetValue(6)), String)
        obj.mVorReference = CType(IIf(IsDBNull(dr.GetValue(7)), Nothing, dr.GetValue(7)), String)
        obj.mAdmGebyrPct = CType(IIf(IsDBNull(dr.GetValue(8)), Nothing, dr.GetValue(8)), Long)
        obj.mMomsPct = CType(IIf(IsDBNull(dr.GetValue(9)), Nothing, dr.GetValue(9)), Long)
        obj.mEgenNavn = CType(IIf(IsDBNull(dr.GetValue(10)), Nothing, dr.GetValue(10)), String)
        obj.mEgenAfdeling = CType(IIf(IsDBNull(dr.GetValue(11)), Nothing, dr.GetValue(11)), String)
        obj.mEgenAdresse = CType(IIf(IsDBNull(dr.GetValue(12)), Nothing, dr.GetValue(12)), String)
        obj.mEgenTelefon = CType(IIf(IsDBNull(dr.GetValue(13)), Nothing, dr.GetValue(13)), String)
        obj.mEgenSENr = CType(IIf(IsDBNull(dr.GetValue(14)), Nothing, dr.GetValue(14)), String)
        obj.mCreateDate = CType(IIf(IsDBNull(dr.GetValue(15)), Nothing, dr.GetValue(15)), Date)
        obj.mUpdateTimeStamp = CType(IIf(IsDBNull(dr.GetValue(16)), Nothing, dr.GetValue(16)), Date)
        Return obj
    End Function

    ''' <summary>
    ''' Returns True when a row was written. It returns False when the UPDATE matched no row or the
    ''' INSERT produced key 0.
    ''' </summary>
    Public Function Gem() As Boolean

        ' Comparison binds tighter than Not, so this reads "mID is not -1 and mID is not 0". Both
        ' 0 and -1 fall through to the INSERT branch.
        If Not mID = -1 And mID <> 0 Then
            ' Optimistic concurrency: the WHERE clause requires both the ID and the
            ' UpdateTimeStamp loaded earlier. The server then sets a new stamp with getdate(), and
            ' CreateDate is left unchanged.
            Dim sql As String = "UPDATE Faktura SET " & _
                   "Selskab = " & sqlVal(mSelskab) & _
                   ", FakturaNavn =" & sqlVal(mFakturaNavn) & _
                   ", FakturaAdresse =" & sqlVal(mFakturaAdresse) & _
                   ", FakturaPostNrBy =" & sqlVal(mFakturaPostNrBy) & _
                   ", FakturaLand =" & sqlVal(mFakturaLand) & _
                   ", DeresReference =" & sqlVal(mDeresReference) & _
                   ", VorReference =" & sqlVal(mVorReference) & _
                   ", AdmGebyrPct =" & sqlVal(mAdmGebyrPct) & _
                   ", MomsPct =" & sqlVal(mMomsPct) & _
                   ", EgenNavn =" & sqlVal(mEgenNavn) & _
                   ", EgenAfdeling =" & sqlVal(mEgenAfdeling) & _
                   ", EgenAdresse =" & sqlVal(mEgenAdresse) & _
                   ", EgenTelefon =" & sqlVal(mEgenTelefon) & _
                   ", EgenSENr =" & sqlVal(mEgenSENr) & _
                   ", UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120)" & _
                   " WHERE ID = " & mID & _
                   " AND UpdateTimeStamp = " & sqlVal(mUpdateTimeStamp)

            Dim affected As Long
            ' If another writer saved the row since this object was loaded, or the row was
            ' deleted, the WHERE clause matches nothing. affected is then 0 and Gem returns False.
            ' mUpdateTimeStamp stays unchanged, so a retry fails the same way until the object is
            ' reloaded.
            affected = SolBase.GetInstance().ExecuteQuery(sql, Nothing)
            ' The server chose the new stamp, so it must be read back. Without this step the next
            ' Gem would compare against the old stamp and update nothing.
            If affected <> 0 Then SetLastUpdateAfterInsertUpdate()
            Return affected <> 0
        Else
            ' ID and CreateDate are left out of the column list. The batch ends with SELECT
            ' @@IDENTITY, so ExecuteScalar returns the key the server assigned to the new row.
            Dim sql As String = "INSERT INTO Faktura (" & _
                            "Selskab, " & _
                            "FakturaNavn, " & _
                            "FakturaAdresse, " & _
                            "FakturaPostNrBy, " & _
                            "FakturaLand, " & _
                            "DeresReference, " & _
                            "VorReference, " & _
                            "AdmGebyrPct, " & _
                            "MomsPct, " & _
                            "EgenNavn, " & _
                            "EgenAfdeling, " & _
                            "EgenAdresse, " & _
                            "EgenTelefon, " & _
                            "EgenSENr, " & _
                            "UpdateTimeStamp" & _
                            ") VALUES (" & _
                            sqlVal(mSelskab) & ", " & _
                            sqlVal(mFakturaNavn) & ", " & _
                            sqlVal(mFakturaAdresse) & ", " & _
                            sqlVal(mFakturaPostNrBy) & ", " & _
                            sqlVal(mFakturaLand) & ", " & _
                            sqlVal(mDeresReference) & ", " & _
                            sqlVal(mVorReference) & ", " & _
                            sqlVal(mAdmGebyrPct) & ", " & _
                            sqlVal(mMomsPct) & ", " & _
                            sqlVal(mEgenNavn) & ", " & _
                            sqlVal(mEgenAfdeling) & ", " & _
                            sqlVal(mEgenAdresse) & ", " & _
                            sqlVal(mEgenTelefon) & ", " & _
                            sqlVal(mEgenSENr) & ", " & _
                            "CONVERT(DATETIME, getdate(), 120)); SELECT   @@IDENTITY AS NewID;"

            ' The new key is stored in mID, so a later Gem takes the UPDATE branch. A returned key
            ' of 0 makes Gem report failure and keeps the object in insert mode.
            mID = CType(SolBase.GetInstance().ExecuteScalar(sql, Nothing), Long)
            ' Runs only after mID holds the new key, because SetLastUpdateAfterInsertUpdate looks
            ' the row up by mID.
            If mID <> 0 Then SetLastUpdateAfterInsertUpdate()
            Return mID <> 0
        End If
    End Function


    ''' <summary>
    ''' Deletes the row whose ID equals mID. Returns True when ExecuteQuery reports a nonzero count.
    ''' </summary>
    Public Function Slet() As Boolean
        Dim Succes As Long
        Succes = 0

        ' Only -1 is rejected here. An mID of 0 still runs the DELETE, which returns False unless
        ' a row with ID 0 exists.
        If mID = -1 Then Throw New InvalidOperationException("Unable to delete Faktura, as it doesn't have a primary key")

        Dim sql As String
        sql = "DELETE FROM Faktura WHERE ID = " & mID
        Succes = SolBase.GetInstance().ExecuteQuery(sql, Nothing)

        ' The object's fields, mID included, stay as they were. Calling Gem afterwards takes the
        ' UPDATE branch, finds no row and returns False.
        Return Succes <> 0
    End Function

    ''' <summary>
    ''' Lists every instance field through reflection, private ones included, so the output shows
    ''' backing names, e.g. "Faktura [mID = 5, mSelskab = ...]". Fields appear in the order
    ''' reflection returns them.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New StringBuilder
        sb.Append(Me.GetType.Name)
        sb.Append(" [")
        Dim fieldInfoArray() As FieldInfo = Me.GetType.GetFields(CType(BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance, BindingFlags))
        Dim i As Integer
        For i = 0 To (fieldInfoArray.Length - 1)
            If (i > 0) Then
                sb.Append(", ")
            End If
            sb.Append(fieldInfoArray(i).Name)
            sb.Append(" = ")
            ' Append(Object) adds nothing for a Nothing value, so an unset string shows as an
            ' empty value after "=".
            sb.Append(fieldInfoArray(i).GetValue(Me))
        Next
        sb.Append("]")
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Turns one field value into a SQL literal for the statements Gem builds. Nothing becomes
    ''' NULL, so a string left as Nothing is stored as NULL, while an empty string is stored as ''.
    ''' </summary>
    Private Function sqlVal(ByVal vValue As Object) As String
        If vValue Is Nothing Then
            Return "NULL"
        Else
            ' Dispatches on the lowercased full runtime type name. A Long field boxes to
            ' System.Int64, so it matches "system.int64".
            Select Case LCase(vValue.GetType.ToString)
                Case "system.integer", "system.long", "system.int16", "system.int32", "system.int64", "system.single"
                    ' Integer values are emitted unquoted, e.g. 25 becomes 25.
                    Return vValue.ToString
                Case "system.string"
                    ' Wraps the value in single quotes and doubles any embedded quote, so a'b
                    ' becomes 'a''b'.
                    Return "'" & Replace(vValue.ToString, "'", "''") & "'"
                Case "system.boolean"
                    ' Booleans become the bit literals 1 and 0.
                    Return CStr(IIf(CBool(vValue), "1", "0"))
                ' Builds text in the form yyyy-MM-dd HH:mm:ss.fff and wraps it in
                ' CONVERT(DATETIME, ..., 120). Milliseconds are kept because Gem compares
                ' UpdateTimeStamp for equality, and a stamp without its fraction would not match
                ' the stored value.
                Case "system.datetime"
                    Dim sFD As String
                    Dim sLD As String
                    Dim sFT As String
                    Dim sTimeStamp As String = ""
                    ' vValue is typed Object, so Year, Month, Day and Millisecond are late-bound
                    ' calls. These compile because the file turns on only Option Explicit.
                    Dim sYear As String = vValue.Year.ToString
                    Dim sMonth As String = vValue.Month.ToString
                    Dim sDay As String = vValue.Day.ToString
                    Dim sMS As String = vValue.Millisecond.ToString
                    Dim sLongTime As String = CDate(vValue).ToString("HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
                    ' Pads month and day to two digits, e.g. month 3 becomes "03", while day 12
                    ' stays "12".
                    sLD = CType(IIf(sMonth.Length < 2, "0" & sMonth, sMonth), String)
                    sFD = CType(IIf(sDay.Length < 2, "0" & sDay, sDay), String)
                    ' Left-pads milliseconds to three digits: 5 becomes "005", 45 becomes "045",
                    ' and 450 stays "450".
                    Select Case sMS.Length
                        Case 0
                            sTimeStamp = "000"
                        Case 1
                            sTimeStamp = "00"
                        Case 2
                            sTimeStamp = "0"
                        Case Else
                            sTimeStamp = ""
                    End Select
                    sTimeStamp = sTimeStamp & sMS
                    sFD = sYear & "-" & sLD & "-" & sFD
                    ' The time is formatted with the invariant culture as HH:mm:ss. Any result
                    ' that is not eight characters is replaced by midnight with zero milliseconds.
                    If sLongTime.Length <> 8 Then
                        sFT = "00:00:00.000"
                    Else
                        sFT = sLongTime & "." & sTimeStamp
                    End If
                    ' Example: year Y, month 3, day 7, time 14:05:09 and millisecond 5 give
                    ' CONVERT(DATETIME, 'Y-03-07 14:05:09.005', 120).
                    Return "CONVERT(DATETIME, '" & sFD & " " & sFT & "', 120)"
                Case Else
                    ' Any other type, such as Decimal or Double, falls back to its ToString text,
                    ' unquoted.
                    Return vValue.ToString
            End Select
        End If
    End Function
    ''' <summary>
    ''' Copies the UpdateTimeStamp the server just set on row mID into the field, so the next
    ''' UPDATE's WHERE clause matches. Gem calls it only after a write that reported success.
    ''' </summary>
    Private Sub SetLastUpdateAfterInsertUpdate()
        Dim sql As String
        sql = "Select UpdateTimeStamp FROM Faktura WHERE ID = " & mID
        mUpdateTimeStamp = CDate(SolBase.GetInstance().ExecuteScalar(sql, Nothing))
    End Sub
    ''' <summary>
    ''' pWhere is placed verbatim after WHERE, so callers pass a complete SQL condition such as
    ''' "MomsPct = 25" and must quote any text themselves. The default "1 = 1" returns every row. No
    ''' match yields an empty list.
    ''' </summary>
    Public Shared Function HentAlle(Optional ByVal pWhere As String = "1 = 1") As ArrayList
        Dim ds As DataSet
        Dim sql As String
        ds = New DataSet
        sql = "SELECT ID,Selskab,FakturaNavn,FakturaAdresse,FakturaPostNrBy,FakturaLand,DeresReference,VorReference,AdmGebyrPct,MomsPct,EgenNavn," & _
              "EgenAfdeling,EgenAdresse,EgenTelefon,EgenSENr,CreateDate,UpdateTimeStamp" & _
            " FROM Faktura WHERE " & pWhere
        ' The filled table is named "Faktura", which is the name GetByDs looks up.
        SolBase.GetInstance().FillDataSet(sql, ds, "Faktura", True)
        Dim retArray As ArrayList
        retArray = New ArrayList
        Return GetByDs(ds, "Faktura")
    End Function
    ''' <summary>
    ''' Turns each row of the DataSet table named "Faktura" into an instance through the public
    ''' property setters. It applies the same null rules as GetByDr: strings become Nothing, Long
    ''' fields 0, and dates Date.MinValue. The table is found by that literal name.
    ''' </summary>
    Private Shared Function GetByDs(ByVal dataset As DataSet, ByVal Faktura As String) As ArrayList
        Dim retArray As New ArrayList
        Dim i As Integer
        Dim objtable As DataTable
        objtable = dataset.Tables("Faktura")
        For i = 0 To (objtable.Rows.Count - 1)
            Dim obj As New Faktura
            ' Ordinals 0 to 16 follow HentAlle's SELECT list, so changing that list needs matching
            ' changes in every read below.
            If IsDBNull(objtable.Rows(i)(0)) Then
                obj.ID = 0
            Else
                obj.ID = CType(objtable.Rows(i)(0), Long)
            End If
            If IsDBNull(objtable.Rows(i)(1)) Then
                obj.Selskab = Nothing
            Else
                obj.Selskab = CType(objtable.Rows(i)(1), String)
            End If
            If IsDBNull(objtable.Rows(i)(2)) Then
                obj.FakturaNavn = Nothing
            Else
                obj.FakturaNavn = CType(objtable.Rows(i)(2), String)
            End If
            If IsDBNull(objtable.Rows(i)(3)) Then
                obj.FakturaAdresse = Nothing
            Else
                obj.FakturaAdresse = CType(objtable.Rows(i)(3), String)
            End If
            If IsDBNull(objtable.Rows(i)(4)) Then
                obj.FakturaPostNrBy = Nothing
            Else
                obj.FakturaPostNrBy = CType(objtable.Rows(i)(4), String)
            End If
            If IsDBNull(objtable.Rows(i)(5)) Then
                obj.FakturaLand = Nothing
            Else
                obj.FakturaLand = CType(objtable.Rows(i)(5), String)
            End If
            If IsDBNull(objtable.Rows(i)(6)) Then
                obj.DeresReference = Nothing
            Else
                obj.DeresReference = CType(objtable.Rows(i)(6), String)
            End If
            If IsDBNull(objtable.Rows(i)(7)) Then
                obj.VorReference = Nothing
            Else
                obj.VorReference = CType(objtable.Rows(i)(7), String)
            End If
            If IsDBNull(objtable.Rows(i)(8)) Then
                obj.AdmGebyrPct = 0
            Else
                obj.AdmGebyrPct = CType(objtable.Rows(i)(8), Long)
            End If
            If IsDBNull(objtable.Rows(i)(9)) Then
                obj.MomsPct = 0
            Else
                obj.MomsPct = CType(objtable.Rows(i)(9), Long)
            End If
            If IsDBNull(objtable.Rows(i)(10)) Then
                obj.EgenNavn = Nothing
            Else
                obj.EgenNavn = CType(objtable.Rows(i)(10), String)
            End If
            If IsDBNull(objtable.Rows(i)(11)) Then
                obj.EgenAfdeling = Nothing
            Else
                obj.EgenAfdeling = CType(objtable.Rows(i)(11), String)
            End If
            If IsDBNull(objtable.Rows(i)(12)) Then
                obj.EgenAdresse = Nothing
            Else
                obj.EgenAdresse = CType(objtable.Rows(i)(12), String)
            End If
            If IsDBNull(objtable.Rows(i)(13)) Then
                obj.EgenTelefon = Nothing
            Else
                obj.EgenTelefon = CType(objtable.Rows(i)(13), String)
            End If
            If IsDBNull(objtable.Rows(i)(14)) Then
                obj.EgenSENr = Nothing
            Else
                obj.EgenSENr = CType(objtable.Rows(i)(14), String)
            End If
            If IsDBNull(objtable.Rows(i)(15)) Then
                obj.CreateDate = Nothing
            Else
                obj.CreateDate = CType(objtable.Rows(i)(15), Date)
            End If
            If IsDBNull(objtable.Rows(i)(16)) Then
                obj.UpdateTimeStamp = Nothing
            Else
                obj.UpdateTimeStamp = CType(objtable.Rows(i)(16), Date)
            End If
            ' The list keeps the row order the database returned; HentAlle's query has no ORDER
            ' BY.
            retArray.Add(obj)
        Next i
        objtable = Nothing
        Return retArray
    End Function
    ''' <summary>
    ''' Member values 0 to 16 line up with the column positions in the SELECT lists. GetUniqueValues
    ''' takes a member to choose its column.
    ''' </summary>
    Public Enum Variable As Integer
        ID
        Selskab
        FakturaNavn
        FakturaAdresse
        FakturaPostNrBy
        FakturaLand
        DeresReference
        VorReference
        AdmGebyrPct
        MomsPct
        EgenNavn
        EgenAfdeling
        EgenAdresse
        EgenTelefon
        EgenSENr
        CreateDate
        UpdateTimeStamp
    End Enum
    ''' <summary>
    ''' Maps each member to its column name. An integer cast to Variable that matches no member
    ''' returns an empty string.
    ''' </summary>
    Private Shared Function getVariableName(ByVal vVariable As Variable) As String
        Select Case vVariable
            Case Variable.ID
                Return "ID"
            Case Variable.Selskab
                Return "Selskab"
            Case Variable.FakturaNavn
                Return "FakturaNavn"
            Case Variable.FakturaAdresse
                Return "FakturaAdresse"
            Case Variable.FakturaPostNrBy
                Return "FakturaPostNrBy"
            Case Variable.FakturaLand
                Return "FakturaLand"
            Case Variable.DeresReference
                Return "DeresReference"
            Case Variable.VorReference
                Return "VorReference"
            Case Variable.AdmGebyrPct
                Return "AdmGebyrPct"
            Case Variable.MomsPct
                Return "MomsPct"
            Case Variable.EgenNavn
                Return "EgenNavn"
            Case Variable.EgenAfdeling
                Return "EgenAfdeling"
            Case Variable.EgenAdresse
                Return "EgenAdresse"
            Case Variable.EgenTelefon
                Return "EgenTelefon"
            Case Variable.EgenSENr
                Return "EgenSENr"
            Case Variable.CreateDate
                Return "CreateDate"
            Case Variable.UpdateTimeStamp
                Return "UpdateTimeStamp"
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Returns the distinct values of one column, sorted by the database and converted to strings.
    ''' Sorting follows the column type, so MomsPct values 5 and 25 come back as "5", "25", not in
    ''' string order. NULL comes back as "", which looks the same as a real empty string.
    ''' </summary>
    Public Shared Function GetUniqueValues(ByVal vVariable As Variable) As ArrayList
        Dim retArray As New ArrayList
        Dim i As Integer
        Dim sql As String
        Dim strVariable As String
        Dim ds As New DataSet
        strVariable = Faktura.getVariableName(vVariable)
        ' The column name comes from the enum mapping, not from caller text, so only the listed
        ' column names can appear in this statement.
        sql = "SELECT DISTINCT " & strVariable.ToString & " FROM Faktura "
        sql = sql & " ORDER BY " & strVariable.ToString
        SolBase.GetInstance().FillDataSet(sql, ds, "Faktura", True)
        Dim objtable As DataTable = ds.Tables("Faktura")
        For i = 0 To (objtable.Rows.Count - 1)
            retArray.Add(IIf(IsDBNull(objtable.Rows(i)(0)), "", objtable.Rows(i)(0).ToString))
        Next i
        objtable = Nothing
        Return retArray
    End Function
    ''' <summary>
    ''' Looks up a row by Selskab, with embedded quotes doubled. If several rows share the value,
    ''' only the first row the reader returns is mapped. If none match, it returns Nothing.
    ''' </summary>
    Public Shared Function HentFraSelskab(ByVal pSelskab As String) As Faktura
        Dim rd As IDataReader
        Dim sql As String

        sql = "SELECT ID,Selskab,FakturaNavn,FakturaAdresse,FakturaPostNrBy,FakturaLand,DeresReference,VorReference,AdmGebyrPct,MomsPct,EgenNavn," & _
              "EgenAfdeling,EgenAdresse,EgenTelefon,EgenSENr,CreateDate,UpdateTimeStamp" & _
              " FROM Faktura WHERE Selskab = '" & Replace(pSelskab, "'", "''") & "'"
        ' Same reader flow as HentFraId: the reader is closed on both the empty path and the found
        ' path.
        rd = SolBase.GetInstance().OpenDataAdapter(sql).SelectCommand.ExecuteReader()

        If Not rd.Read Then
            rd.Close()
            Return Nothing
        Else
            Dim retval As New Faktura
            retval = Faktura.GetByDr(rd)
            rd.Close()
            Return retval
        End If
    End Function
End Class
