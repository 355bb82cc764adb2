Imports System.Text
Imports System.Data.SqlClient

''' <summary>
''' Each instance mirrors one row of the Bruger table. mID stays 0 until the row is loaded or
''' inserted, and Gem uses that value to choose between UPDATE and INSERT.
''' </summary>
Public Class Bruger
    Inherits BasicData
    ''' <summary>
    ''' Leaves mID at its default 0, so the first Gem call on an object built here inserts a new
    ''' row. pCreateDate is kept in memory only, because neither the INSERT nor the UPDATE in Gem
    ''' writes CreateDate.
    ''' </summary>
    Public Sub New(ByVal pBrugerGruppe_ID As Long, ByVal pNavn As String, ByVal pFunk As String, ByVal pMobil As String, ByVal pBrugernavn As String, ByVal pAdgangskode As String, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)

        mBrugerGruppe_ID = pBrugerGruppe_ID
        mNavn = pNavn
        mFunk = pFunk
        mMobil = pMobil
        mBrugernavn = pBrugernavn
        mAdgangskode = pAdgangskode
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp

    End Sub

    ''' <summary>
    ''' Lets GetByDr create an empty object and then fill its fields directly.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Unlike the public constructor, this one also sets mID, so Gem on such an object takes the
    ''' UPDATE path unless pID is 0 or -1.
    ''' </summary>
    Private Sub New(ByVal pID As Long, ByVal pBrugerGruppe_ID As Long, ByVal pNavn As String, ByVal pFunk As String, ByVal pMobil As String, ByVal pBrugernavn As String, ByVal pAdgangskode As String, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)

        mID = pID
        mBrugerGruppe_ID = pBrugerGruppe_ID
        mNavn = pNavn
        mFunk = pFunk
        mMobil = pMobil
        mBrugernavn = pBrugernavn
        mAdgangskode = pAdgangskode
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp

    End Sub


    ''' <summary>
    ''' Returns Nothing when no row has the given ID. Otherwise it maps the first row through
    ''' GetByDr and closes the reader before returning.
    ''' </summary>
    Public Shared Function HentFraId(ByVal pId As Long) As Bruger

        Dim db As Util.Data.SolBase = Util.Data.SolBase.GetInstance
        ' pId is a Long, so the text appended here can only contain digits and a sign.
        Dim sSQL As String = "SELECT ID,BrugerGruppe_ID,Navn,Funk,Mobil,Brugernavn,Adgangskode,CreateDate,UpdateTimeStamp FROM Bruger WHERE ID = " & pId.ToString
        Dim reader As SqlDataReader
        Dim sqlParams As ArrayList = Nothing

        reader = db.OpenDataReader(sSQL, sqlParams)


        ' Read must succeed before GetByDr touches any column, and the reader is closed on both
        ' paths.
        If Not reader.Read Then
            reader.Close()
            Return Nothing
        End If
        Dim objekt As New Bruger
        objekt = GetByDr(reader)
        reader.Close()

        Return objekt

    End Function


    ''' <summary>
    ''' Reads by position, so ordinals 0 to 8 must follow the column order of the SELECT lists in
    ''' HentFraId, HentAlle and HentFraBrugerNavnAdgangskode, which the Variable enum also mirrors.
    ''' Adding a column means changing all three queries and this method together. The reader must
    ''' already be positioned on a row.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlDataReader) As Bruger

        Dim objekt As New Bruger

        objekt.mID = CType(Data(dr, 0), Long)
        objekt.mBrugerGruppe_ID = CType(Data(dr, 1), Long)
        objekt.mNavn = CType(Data(dr, 2), String)
        objekt.mFunk = CType(Data(dr, 3), String)
        objekt.mMobil = CType(Data(dr, 4), String)
        objekt.mBrugernavn = CType(Data(dr, 5), String)
        objekt.mAdgangskode = CType(Data(dr, 6), String)
        objekt.mCreateDate = CType(Data(dr, 7), Date)
        objekt.mUpdateTimeStamp = CType(Data(dr, 8), Date)

        Return objekt

    End Function


    ''' <summary>
    ''' Returns True when the UPDATE changed at least one row or the INSERT produced a nonzero
    ''' identity. In both cases the in-memory UpdateTimeStamp is then reloaded from the database.
    ''' </summary>
    Public Function Gem() As Boolean

        Dim cmdText As String


        ' Not binds looser than =, so this reads as mID <> -1 And mID <> 0. Both 0 (the default)
        ' and -1 count as an unsaved object and lead to INSERT.
        If Not mID = -1 And Not mID = 0 Then

            ' The row is matched by ID alone, and CreateDate is left untouched. The new
            ' UpdateTimeStamp comes from the database clock, not from mUpdateTimeStamp.
            cmdText = "UPDATE Bruger SET BrugerGruppe_ID = " & sqlVal(mBrugerGruppe_ID, False) & ", Navn =" & sqlVal(mNavn, False) & ", Funk =" & sqlVal(mFunk, False) & ", Mobil =" & sqlVal(mMobil, False) & ", Brugernavn =" & sqlVal(mBrugernavn, False) & ", Adgangskode =" & sqlVal(mAdgangskode, False) & ", UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) " & _
            "WHERE ID = " & mID
            Dim RowsAffected As Long = Util.Data.SolBase.GetInstance.ExecuteQuery(cmdText, Nothing)
            ' A Long converts to Boolean as nonzero = True, so the timestamp is only reloaded when
            ' a row actually changed. Zero rows, for example an ID that no longer exists, makes
            ' Gem return False.
            If RowsAffected Then SetLastUpdateAfterInsertUpdate()
            Return RowsAffected

        Else

            ' The batch runs the INSERT and then selects @@IDENTITY, so ExecuteScalar receives the
            ' identity value generated for the new row in this session.
            cmdText = "INSERT INTO Bruger (BrugerGruppe_ID, Navn, Funk, Mobil, Brugernavn, Adgangskode, UpdateTimeStamp) VALUES (" & sqlVal(mBrugerGruppe_ID, False) & ", " & sqlVal(mNavn, False) & ", " & sqlVal(mFunk, False) & ", " & sqlVal(mMobil, False) & ", " & sqlVal(mBrugernavn, False) & ", " & sqlVal(mAdgangskode, False) & ", getdate()); SELECT   @@IDENTITY AS NewID;"

            ' The scalar is converted to Long implicitly. For example, a returned identity of 42
            ' sets mID to 42, so the next Gem call updates rather than inserts.
            mID = Util.Data.SolBase.GetInstance.ExecuteScalar(cmdText, Nothing)

            ' An mID of 0 here means no identity came back; the timestamp is then not reloaded and
            ' Gem returns False.
            If mID Then SetLastUpdateAfterInsertUpdate()

            Return mID

        End If

    End Function


    Public Function Slet() As Boolean

        Dim cmdText As String


        ' Only -1 is rejected. The method returns True when the DELETE removed at least one row.
        If mID = -1 Then _
        Throw New InvalidOperationException("Unable to delete Bruger, as it doesn't have a primary key")

        cmdText = "DELETE FROM Bruger WHERE ID = " & mID
        Dim RowsAffected As Long = Util.Data.SolBase.GetInstance.ExecuteQuery(cmdText, Nothing)

        Return RowsAffected
    End Function


    ''' <summary>
    ''' Lists every instance field of the runtime type, public or not, as Name = value inside
    ''' brackets, for example "Bruger [mID = 5, ...]". Fields appear in the order reflection returns
    ''' them.
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim sb As New StringBuilder
        Dim k As Integer
        Dim countk As Integer
        Dim myFieldArray() As Reflection.FieldInfo = Me.GetType.GetFields(Reflection.BindingFlags.Public Or _
        Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

        sb.Append(Me.GetType.Name)
        sb.Append(" [")

        countk = CType(myFieldArray.Length - 1, Integer)
        For k = 0 To countk
            If k > 0 Then sb.Append(", ")
            sb.Append(myFieldArray(k).Name)
            sb.Append(" = ")
            sb.Append(myFieldArray(k).GetValue(Me))
        Next

        sb.Append("]")
        Return sb.ToString

    End Function

    ''' <summary>
    ''' Reads back the timestamp the server wrote, since getdate() is evaluated there and the object
    ''' would otherwise keep an old or default value. mID must already identify a stored row.
    ''' </summary>
    Private Sub SetLastUpdateAfterInsertUpdate()

        Dim SQL As String
        SQL = "Select UpdateTimeStamp FROM Bruger WHERE ID = " & CType(mID, String)
        mUpdateTimeStamp = Util.Data.SolBase.GetInstance.ExecuteScalar(SQL, Nothing)
    End Sub
    ''' <summary>
    ''' Loads every row of the table with no filter or ordering. An empty table gives an empty list,
    ''' not Nothing.
    ''' </summary>
    Public Shared Function HentAlle() As List(Of Bruger)

        Dim arr As New List(Of Bruger)

        Dim db As Util.Data.SolBase = Util.Data.SolBase.GetInstance
        Dim sSQL As String = "SELECT ID,BrugerGruppe_ID,Navn,Funk,Mobil,Brugernavn,Adgangskode,CreateDate,UpdateTimeStamp FROM Bruger"
        Dim reader As SqlDataReader
        Dim objekt As Bruger
        Dim sqlParams As ArrayList = Nothing

        reader = db.OpenDataReader(sSQL, sqlParams)


        While reader.Read()

            objekt = GetByDr(reader)
            arr.Add(objekt)

        End While

        reader.Close()

        Return arr


    End Function


    ''' <summary>
    ''' Single quotes in both arguments are doubled before being placed inside the string literals,
    ''' so a name like O'Brien stays one literal. Returns the first matching row, or Nothing when
    ''' the pair matches no row.
    ''' </summary>
    Public Shared Function HentFraBrugerNavnAdgangskode(ByVal pBrugernavn As String, pAdgangskode As String) As Bruger

        Dim db As Util.Data.SolBase = Util.Data.SolBase.GetInstance
        Dim sSQL As String = "SELECT ID,BrugerGruppe_ID,Navn,Funk,Mobil,Brugernavn,Adgangskode,CreateDate,UpdateTimeStamp FROM Bruger" & _
        " WHERE Brugernavn = '" & Replace(pBrugernavn, "'", "''") & "' AND Adgangskode = '" & Replace(pAdgangskode, "'", "''") & "'"
        Dim reader As SqlDataReader
        Dim sqlParams As ArrayList = Nothing

        reader = db.OpenDataReader(sSQL, sqlParams)

        If Not reader.Read Then
            reader.Close()
            Return Nothing
        End If
        Dim objekt As New Bruger
        objekt = GetByDr(reader)
        reader.Close()

        Return objekt


    End Function

    #Region "Variable Declarations"
    ''' <summary>
    ''' 0 marks an object that has not been stored yet; see Gem.
    ''' </summary>
    Private mID As Long = 0
    Private mBrugerGruppe_ID As Long = 0
    Private mNavn As String = Nothing
    Private mFunk As String = Nothing
    Private mMobil As String = Nothing
    Private mBrugernavn As String = Nothing
    Private mAdgangskode As String = Nothing
    Private mCreateDate As Date = Nothing
    Private mUpdateTimeStamp As Date = Nothing
    #End Region

    #Region "Get/Set Properties"
    Public Property ID() As Long
        Get
            Return mID
        End Get
        Set(ByVal Value As Long)
            mID = Value
        End Set
    End Property

    Public Property BrugerGruppe_ID() As Long
        Get
            Return mBrugerGruppe_ID
        End Get
        Set(ByVal Value As Long)
            mBrugerGruppe_ID = Value
        End Set
    End Property

    Public Property Navn() As String
        Get
            Return mNavn
        End Get
        Set(ByVal Value As String)
            mNavn = Value
        End Set
    End Property

    Public Property Funk() As String

        Get
            Return mFunk
        End Get
        Set(ByVal Value As String)
            mFunk = Value
        End Set
    End Property

    Public Property Mobil() As String
        Get
            Return mMobil
        End Get
        Set(ByVal Value As String)
            mMobil = Value
        End Set
    End Property

    Public Property Brugernavn() As String

        Get
            Return mBrugernavn
        End Get
        Set(ByVal Value As String)
            mBrugernavn = Value
        End Set
    End Property

    Public Property Adgangskode() As String

        Get
            Return mAdgangskode
        End Get
        Set(ByVal Value As String)
            mAdgangskode = Value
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

    #End Region

    ' Enums
    #Region "Enums"
    ''' <summary>
    ''' Values equal the column ordinals GetByDr reads, so Adgangskode = 6 is the seventh selected
    ''' column.
    ''' </summary>
    Public Enum Variable
        ID = 0
        BrugerGruppe_ID = 1
        Navn = 2
        Funk = 3
        Mobil = 4
        Brugernavn = 5
        Adgangskode = 6
        CreateDate = 7
        UpdateTimeStamp = 8
    End Enum
    #End Region

End Class
