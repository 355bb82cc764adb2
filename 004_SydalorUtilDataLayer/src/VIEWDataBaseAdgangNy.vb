Imports System.Data.SqlClient

''' <summary>
''' Read-only record for one row of the VIEWDataBaseAdgangNy view. Because the constructor is
''' private, instances come only from the shared Hent* functions, which fill them through GetByDr.
''' </summary>
Public Class VIEWDataBaseAdgangNy : Inherits BasicData

    ''' <summary>
    ''' Filled from the ID column. It has no member in the Variable enum, so the enum ordinals sit
    ''' one below the column ordinals used in GetByDr.
    ''' </summary>
    Private mDatabaseID As Long
    Private mKlientHash As String
    Private mDatabaseNavn As String
    Private mSBS_MASTER_IP As String
    Private mSBS_PORTNR As String
    Private mDB_BRUGERNAVN As String
    Private mDB_INITIALCATALOG As String
    Private mDB_ADGANGSKODE As String
    Private mDB_DATASOURCE As String
    Private mInitialKey As String
    Private mMasterType As String
    Private mInUse As Boolean
    Private mHasData As Boolean

    ''' <summary>
    ''' Ordinals run from KlientHash = 0 to haData = 11. Each is one less than the reader column of
    ''' the same field, because column 0 is ID. For example, DB_ADGANGSKODE is 6 here but is read
    ''' from column 7.
    ''' </summary>
    Public Enum Variable
        KlientHash = 0
        DatabaseNavn
        SBS_MASTER_IP
        SBS_PORTNR
        DB_BRUGERNAVN
        DB_INITIALCATALOG
        DB_ADGANGSKODE
        DB_DATASOURCE
        InitialKey
        MasterType
        inUse
        haData
    End Enum

    Public ReadOnly Property databaseID() As Long
        Get
            databaseID = mDatabaseID
        End Get
    End Property
    Public ReadOnly Property KlientHash() As String
        Get
            KlientHash = mKlientHash
        End Get
    End Property
    Public ReadOnly Property DatabaseNavn() As String
        Get
            DatabaseNavn = mDatabaseNavn
        End Get
    End Property
    Public ReadOnly Property SBS_MASTER_IP() As String
        Get
            SBS_MASTER_IP = mSBS_MASTER_IP
        End Get
    End Property
    Public ReadOnly Property SBS_PORTNR() As String
        Get
            SBS_PORTNR = mSBS_PORTNR
        End Get
    End Property
    Public ReadOnly Property DB_BRUGERNAVN() As String
        Get
            DB_BRUGERNAVN = mDB_BRUGERNAVN
        End Get
    End Property
    Public ReadOnly Property DB_INITIALCATALOG() As String
        Get
            DB_INITIALCATALOG = mDB_INITIALCATALOG
        End Get
    End Property
    Public ReadOnly Property DB_ADGANGSKODE() As String
        Get
            DB_ADGANGSKODE = mDB_ADGANGSKODE
        End Get
    End Property
    Public ReadOnly Property DB_DATASOURCE() As String
        Get
            DB_DATASOURCE = mDB_DATASOURCE
        End Get
    End Property
    Public ReadOnly Property InitialKey() As String
        Get
            InitialKey = mInitialKey
        End Get
    End Property
    Public ReadOnly Property MasterType() As String
        Get
            MasterType = mMasterType
        End Get
    End Property
    Public ReadOnly Property inUse() As Boolean
        Get
            inUse = mInUse
        End Get
    End Property
    Public ReadOnly Property hasData() As Boolean
        Get
            hasData = mHasData
        End Get
    End Property
    ''' <summary>
    ''' A new MasterData is built from this record on every read of the property, so two reads give
    ''' two separate objects.
    ''' </summary>
    Public ReadOnly Property masterData() As MasterData
        Get
            masterData = New MasterData(Me)
        End Get
    End Property

    ''' <summary>
    ''' Private, so the only way to get an instance is GetByDr, reached through the shared lookup
    ''' functions below.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' The column order here defines the ordinals 0 to 12 that GetByDr reads. Callers append "
    ''' WHERE ..." directly after the trailing space, so reordering or inserting a column here means
    ''' changing GetByDr as well.
    ''' </summary>
    Protected Shared ReadOnly Property SelectString() As String
        Get
            SelectString = "SELECT ID,KlientHash,DatabaseNavn,SBS_MASTER_IP,SBS_PORTNR,DB_BRUGERNAVN,DB_INITIALCATALOG,DB_ADGANGSKODE,DB_DATASOURCE,InitialKey,MasterType,[InUse],[hasData] " &
                "FROM VIEWDataBaseAdgangNy "
        End Get
    End Property

    ''' <summary>
    ''' Reads the row the reader is currently positioned on, so the caller must already have had
    ''' Read() return True. Each column is converted to its field's type: 0 to Long, 1 to 10 to
    ''' String, and 11 and 12 to Boolean.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlDataReader) As VIEWDataBaseAdgangNy
        Dim tDatabaseAdgang As New VIEWDataBaseAdgangNy
        With tDatabaseAdgang
            .mDatabaseID = CType(BasicData.Data(dr, 0), Long)
            .mKlientHash = CType(BasicData.Data(dr, 1), String)
            .mDatabaseNavn = CType(BasicData.Data(dr, 2), String)
            .mSBS_MASTER_IP = CType(BasicData.Data(dr, 3), String)
            .mSBS_PORTNR = CType(BasicData.Data(dr, 4), String)
            .mDB_BRUGERNAVN = CType(BasicData.Data(dr, 5), String)
            .mDB_INITIALCATALOG = CType(BasicData.Data(dr, 6), String)
            .mDB_ADGANGSKODE = CType(BasicData.Data(dr, 7), String)
            .mDB_DATASOURCE = CType(BasicData.Data(dr, 8), String)
            .mInitialKey = CType(BasicData.Data(dr, 9), String)
            .mMasterType = CType(BasicData.Data(dr, 10), String)
            .mInUse = CBool(BasicData.Data(dr, 11))
            .mHasData = CBool(BasicData.Data(dr, 12))
        End With
        GetByDr = tDatabaseAdgang
    End Function

    ''' <summary>
    ''' Uses reflection to list the instance fields, public and non-public, as "name = value" pairs,
    ''' for example "VIEWDataBaseAdgangNy [mDatabaseID = 5, mKlientHash = ..., ...]". Reflection
    ''' does not promise any field order. Every field is included, mDB_ADGANGSKODE among them.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim tResult As New System.Text.StringBuilder()
        Dim n As Integer
        tResult.Append(Me.GetType().Name)
        tResult.Append(" [")
        Dim fields() As System.Reflection.FieldInfo = Me.GetType().GetFields(System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance)

        For n = 0 To fields.Length - 1
            ' Puts a separator before every field except the first, so the output has no leading
            ' comma.
            If n > 0 Then
                tResult.Append(", ")
            End If
            tResult.Append(fields(n).Name)
            tResult.Append(" = ")
            ' StringBuilder.Append(Object) appends nothing for a Nothing value, so an empty field
            ' shows as "name = ".
            tResult.Append(fields(n).GetValue(Me))
        Next
        tResult.Append("]")
        ToString = tResult.ToString()
    End Function

    ''' <summary>
    ''' Returns every row for the client, keyed and sorted by DatabaseNavn. When several rows share
    ''' a DatabaseNavn, only the first one the reader returns is kept. No matching rows gives an
    ''' empty list, never Nothing.
    ''' </summary>
    Public Shared Function HentAlleByKlientHash(ByVal pKlientHash As String) As SortedList(Of String, VIEWDataBaseAdgangNy)
        Dim tSQL As Sydalor.Util.Data.SolBase
        Dim tDr As SqlDataReader
        Dim tKlientHash As String

        ' Any exception from obtaining the SolBase instance or opening the reader is rethrown to
        ' the caller, so no list is returned in that case.
        Try
            tSQL = Sydalor.Util.Data.SolBase.GetInstance()
            ' Doubling single quotes keeps a quote inside the value from ending the SQL literal.
            ' For example, O'Hara becomes 'O''Hara'.
            tKlientHash = SelectString & " WHERE KlientHash = '" & Replace(pKlientHash, "'", "''") & "'"
            tDr = tSQL.OpenDataReader(tKlientHash)
        Catch ex As Exception
            tDr = Nothing
            Throw
        End Try
        HentAlleByKlientHash = New SortedList(Of String, VIEWDataBaseAdgangNy)
        ' A Nothing reader yields the empty list created just above.
        If tDr Is Nothing Then Return HentAlleByKlientHash

        Try
            Do While tDr.Read()
                Dim tDatabaseAdgang As VIEWDataBaseAdgangNy = GetByDr(tDr)
                ' If DatabaseNavn comes back as Nothing, IndexOfKey throws ArgumentNullException
                ' and the exception leaves the loop.
                If Not HentAlleByKlientHash.IndexOfKey(tDatabaseAdgang.DatabaseNavn) >= 0 Then HentAlleByKlientHash.Add(tDatabaseAdgang.DatabaseNavn, tDatabaseAdgang)
            Loop
            tDr.Close()
        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Looks up one access row by client and initial catalog. Only the first matching row is used,
    ''' and Nothing means no match. The reader is closed on both return paths.
    ''' </summary>
    Public Shared Function HentFraKlientHashANDINITIALCATALOG(ByVal pKlientHash As String, ByVal pINITIALCATALOG As String) As VIEWDataBaseAdgangNy
        Dim tSQL As Sydalor.Util.Data.SolBase = Sydalor.Util.Data.SolBase.GetInstance()
        Dim tKlientHash As String = SelectString & " WHERE KlientHash = '" & Replace(pKlientHash, "'", "''") & "' AND DB_INITIALCATALOG = '" & Replace(pINITIALCATALOG, "'", "''") & "'"
        Dim tDr As SqlDataReader = tSQL.OpenDataReader(tKlientHash)
        If Not tDr.Read() Then
            tDr.Close()
            Return Nothing
        End If
        Dim TDatabaseAdgang As New VIEWDataBaseAdgangNy()
        TDatabaseAdgang = GetByDr(tDr)
        tDr.Close()
        HentFraKlientHashANDINITIALCATALOG = TDatabaseAdgang
    End Function

    ''' <summary>
    ''' Works the same way as the catalog lookup but filters on InitialKey. Only the first match is
    ''' returned, or Nothing when there is none.
    ''' </summary>
    Public Shared Function HentFraKlientHashANDInitialKey(ByVal pKlientHash As String, ByVal pInitialKey As String) As VIEWDataBaseAdgangNy
        Dim tSQL As Sydalor.Util.Data.SolBase = Sydalor.Util.Data.SolBase.GetInstance()
        Dim tKlientHash As String = SelectString & " WHERE KlientHash = '" & Replace(pKlientHash, "'", "''") & "' AND InitialKey = '" & Replace(pInitialKey, "'", "''") & "'"
        Dim tDr As SqlDataReader = tSQL.OpenDataReader(tKlientHash)
        If Not tDr.Read() Then
            tDr.Close()
            Return Nothing
        End If
        Dim TDatabaseAdgang As New VIEWDataBaseAdgangNy()
        TDatabaseAdgang = GetByDr(tDr)
        tDr.Close()
        HentFraKlientHashANDInitialKey = TDatabaseAdgang
    End Function

    ''' <summary>
    ''' The id is numeric and is appended without quotes. For example, pId 42 adds "AND [id] = 42".
    ''' It returns the first match, or Nothing.
    ''' </summary>
    Public Shared Function HentFraKlientHashANDid(ByVal pKlientHash As String, ByVal pId As Long) As VIEWDataBaseAdgangNy
        Dim tSQL As Sydalor.Util.Data.SolBase = Sydalor.Util.Data.SolBase.GetInstance()
        Dim tKlientHash As String = SelectString & " WHERE KlientHash = '" & Replace(pKlientHash, "'", "''") & "' AND [id] = " & pId.ToString
        Dim tDr As SqlDataReader = tSQL.OpenDataReader(tKlientHash)
        If Not tDr.Read() Then
            tDr.Close()
            Return Nothing
        End If
        Dim TDatabaseAdgang As New VIEWDataBaseAdgangNy()
        TDatabaseAdgang = GetByDr(tDr)
        tDr.Close()
        HentFraKlientHashANDid = TDatabaseAdgang
    End Function

End Class
