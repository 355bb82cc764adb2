Imports System.Text
Imports System.Data.SqlClient

''' <summary>
''' Follows the same pattern as Bruger for the BrugerGruppe table. The difference is that Gem writes
''' only Navn and makes the UPDATE conditional on the stored timestamp.
''' </summary>
Public Class BrugerGruppe
    Inherits BasicData
    ''' <summary>
    ''' mID stays 0, so Gem inserts. pCreateDate is not written to the database by either Gem path.
    ''' </summary>
    Public Sub New(ByVal pNavn As String, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)


        mNavn = pNavn
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp

    End Sub

    Private Sub New()
    End Sub

    Private Sub New(ByVal pID As Long, ByVal pNavn As String, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)

        mID = pID
        mNavn = pNavn
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp

    End Sub


    ''' <summary>
    ''' Returns Nothing when no row has the given ID. The Long pId is appended as plain digits.
    ''' </summary>
    Public Shared Function HentFraId(ByVal pId As Long) As BrugerGruppe

        Dim db As Util.Data.SolBase = Util.Data.SolBase.GetInstance
        Dim sSQL As String = "SELECT ID,Navn,CreateDate,UpdateTimeStamp FROM BrugerGruppe WHERE ID = " & pId
        Dim reader As SqlDataReader
        Dim sqlParams As ArrayList = Nothing

        reader = db.OpenDataReader(sSQL, sqlParams)


        If Not reader.Read Then
            reader.Close()
            Return Nothing
        End If
        Dim objekt As New BrugerGruppe
        objekt = GetByDr(reader)
        reader.Close()

        Return objekt

    End Function


    ''' <summary>
    ''' Ordinals 0 to 3 follow the SELECT column order in HentFraId and HentAlle, matching the
    ''' Variable enum values.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlDataReader) As BrugerGruppe

        Dim objekt As New BrugerGruppe

        objekt.mID = CType(Data(dr, 0), Long)
        objekt.mNavn = CType(Data(dr, 1), String)
        objekt.mCreateDate = CType(Data(dr, 2), Date)
        objekt.mUpdateTimeStamp = CType(Data(dr, 3), Date)

        Return objekt

    End Function


    Public Function Gem() As Boolean

        Dim cmdText As String


        ' Both 0 and -1 count as unsaved and lead to INSERT.
        If Not mID = -1 And Not mID = 0 Then

            ' The row is only changed if its UpdateTimeStamp still equals the value this object
            ' loaded or last reloaded. If another save has changed it meanwhile, zero rows are
            ' affected, Gem returns False and mUpdateTimeStamp is left as it was. A retry then
            ' needs a fresh object from HentFraId.
            cmdText = "UPDATE BrugerGruppe SET Navn = " & sqlVal(mNavn, False) & ", UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) " & _
            "WHERE ID = " & mID & " AND UpdateTimeStamp = " & sqlVal(mUpdateTimeStamp, False)
            Dim RowsAffected As Long = Util.Data.SolBase.GetInstance.ExecuteQuery(cmdText, Nothing)
            ' Reloading the timestamp after a successful save is what lets the next Gem on the
            ' same object pass the timestamp condition above.
            If RowsAffected Then SetLastUpdateAfterInsertUpdate()
            Return RowsAffected

        Else

            ' Both statements run as one batch. ExecuteScalar returns the identity from SELECT
            ' @@IDENTITY, which is converted to Long and stored in mID.
            cmdText = "INSERT INTO BrugerGruppe (Navn, UpdateTimeStamp) VALUES (" & sqlVal(mNavn, False) & ", CONVERT(DATETIME, getdate(), 120)); SELECT   @@IDENTITY AS NewID;"

            mID = Util.Data.SolBase.GetInstance.ExecuteScalar(cmdText, Nothing)

            If mID Then SetLastUpdateAfterInsertUpdate()

            Return mID

        End If

    End Function


    Public Function Slet() As Boolean

        Dim cmdText As String


        ' Only -1 is refused. The result is True when at least one row was deleted.
        If mID = -1 Then _
        Throw New InvalidOperationException("Unable to delete BrugerGruppe, as it doesn't have a primary key")

        cmdText = "DELETE FROM BrugerGruppe WHERE ID = " & mID
        Dim RowsAffected As Long = Util.Data.SolBase.GetInstance.ExecuteQuery(cmdText, Nothing)

        Return RowsAffected
    End Function


    ''' <summary>
    ''' Builds "BrugerGruppe [" followed by Name = value for each instance field of the runtime
    ''' type, separated by commas.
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
    ''' Must run after every successful write, because the UPDATE's WHERE clause compares against
    ''' this value.
    ''' </summary>
    Private Sub SetLastUpdateAfterInsertUpdate()

        Dim SQL As String
        SQL = "Select UpdateTimeStamp FROM BrugerGruppe WHERE ID = " & CType(mID, String)
        mUpdateTimeStamp = Util.Data.SolBase.GetInstance.ExecuteScalar(SQL, Nothing)
    End Sub
    ''' <summary>
    ''' The query has no filter and no ordering. An empty table yields an empty list.
    ''' </summary>
    Public Shared Function HentAlle() As List(Of BrugerGruppe)

        Dim arr As New List(Of BrugerGruppe)

        Dim db As Util.Data.SolBase = Util.Data.SolBase.GetInstance
        Dim sSQL As String = "SELECT ID,Navn,CreateDate,UpdateTimeStamp FROM BrugerGruppe "
        Dim reader As SqlDataReader
        Dim objekt As BrugerGruppe
        Dim sqlParams As ArrayList = Nothing

        reader = db.OpenDataReader(sSQL, sqlParams)


        While reader.Read()

            objekt = GetByDr(reader)
            arr.Add(objekt)

        End While

        reader.Close()

        Return arr


    End Function

    #Region "Variable Declarations"
    ''' <summary>
    ''' 0 means the object has not been stored yet.
    ''' </summary>
    Private mID As Long = 0
    Private mNavn As String = Nothing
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

    Public Property Navn() As String
        Get
            Return mNavn
        End Get
        Set(ByVal Value As String)
            mNavn = Value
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
    Public Enum Variable
        ID = 0
        Navn = 1
        CreateDate = 2
        UpdateTimeStamp = 3
    End Enum
    #End Region

End Class
