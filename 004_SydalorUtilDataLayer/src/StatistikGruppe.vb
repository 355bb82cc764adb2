' Maps rows of the StatistikGruppe table to objects and back. HentFraId and HentAlle run a SELECT
' and pass each row to GetByDr, which fills the fields by column position. Gem writes the object
' with INSERT or UPDATE, and Slet removes it. The value of mID chooses the path: 0 or -1 means the
' row is not in the database yet, and a successful insert stores the new identity so the next Gem
' updates instead. After either write, SetLastUpdateAfterInsertUpdate re-reads UpdateTimeStamp so
' the object holds the database's value.
Imports Sydalor.Util.Data

Public Class StatistikGruppe
    Inherits BasicData

    ''' <summary>
    ''' Stays 0 until the row is loaded or inserted; Gem treats 0 and -1 as not yet stored, while
    ''' Slet rejects only -1.
    ''' </summary>
    Private mID As Long = 0
    ReadOnly Property ID As Long
        Get
            Return mID
        End Get
    End Property
    Private mNavn As String = Nothing
    Public Property Navn As String
        Get
            Return mNavn
        End Get
        Set(ByVal value As String)
            mNavn = value
        End Set
    End Property
    Private mPZone As String = Nothing
    Public Property PZone As String
        Get
            Return mPZone
        End Get
        Set(ByVal value As String)
            mPZone = value
        End Set
    End Property
    ''' <summary>
    ''' Gem never writes CreateDate, so setting it on the object does not reach the database;
    ''' UpdateTimeStamp is refreshed from the row only after a write.
    ''' </summary>
    Private mCreateDate As DateTime = DateTime.MinValue
    Public Property CreateDate As DateTime
        Get
            Return mCreateDate
        End Get
        Set(ByVal value As DateTime)
            mCreateDate = value
        End Set
    End Property
    Private mUpdateTimeStamp As DateTime = DateTime.MinValue
    Public Property UpdateTimeStamp As DateTime
        Get
            Return mUpdateTimeStamp
        End Get
        Set(ByVal value As DateTime)
            mUpdateTimeStamp = value
        End Set
    End Property
    '/// <summary>     
    '/// A new StatistikGruppe instance will not be created in the database instantly.
    '/// </summary>
    '/// <returns>A new StatistikGruppe instance</returns>
    Public Sub New(ByVal pNavn As String,
                  ByVal pPZone As String,
                  ByVal pCreateDate As DateTime,
                  ByVal pUpdateTimeStamp As DateTime)
        ' mID stays 0, so the first Gem on this instance inserts a new row.
        Me.mNavn = pNavn
        Me.mPZone = pPZone
        Me.mCreateDate = pCreateDate
        Me.mUpdateTimeStamp = pUpdateTimeStamp
    End Sub
    Private Sub New()
    End Sub
    Private Sub New(ByVal pID As Long,
                  ByVal pNavn As String,
                  ByVal pPZone As String,
                  ByVal pCreateDate As DateTime,
                  ByVal pUpdateTimeStamp As DateTime)
        Me.mID = pID
        Me.mNavn = pNavn
        Me.mPZone = pPZone
        Me.mCreateDate = pCreateDate
        Me.mUpdateTimeStamp = pUpdateTimeStamp
    End Sub

    ''' <summary>
    ''' Returns Nothing when no row has the given ID; otherwise the first row is converted by
    ''' GetByDr, and the reader is closed on both paths.
    ''' </summary>
    Public Shared Function HentFraId(ByVal pId As Long) As StatistikGruppe

        Dim selStr = "SELECT ID,Navn,PZone,CreateDate,UpdateTimeStamp FROM StatistikGruppe WHERE ID = " & pId

        Dim dr As SqlClient.SqlDataReader
        dr = SolBase.GetInstance.OpenDataReader(selStr, Nothing)
        If Not dr.Read() Then
            dr.Close()
            Return Nothing
        End If
        Dim statistikGruppeData As New StatistikGruppe
        Dim result = GetByDr(dr)
        dr.Close()
        Return result

    End Function

    ''' <summary>
    ''' The indexes 0 to 4 must follow the column order of the SELECT lists in HentFraId and
    ''' HentAlle.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlClient.SqlDataReader) As StatistikGruppe
        Dim result = New StatistikGruppe
        result.mID = Data(dr, 0)
        result.mNavn = Data(dr, 1)
        result.mPZone = Data(dr, 2)
        result.mCreateDate = Data(dr, 3)
        result.mUpdateTimeStamp = Data(dr, 4)
        Return result
    End Function

    Public Function Gem() As Boolean
        If mID <> -1 And mID <> 0 Then
            Dim insStr = "UPDATE StatistikGruppe SET Navn = " & sqlVal(mNavn, False) & ", PZone =" & sqlVal(mPZone, False) & ", UpdateTimeStamp = getdate() WHERE ID = " & mID
            Dim antal = SolBase.GetInstance.ExecuteQuery(insStr, Nothing)
            If antal Then
                SetLastUpdateAfterInsertUpdate()
            End If

            Return antal
        Else
            Dim insStr = "INSERT INTO StatistikGruppe (Navn,PZone) VALUES (" + sqlVal(mNavn, False) + ", " + sqlVal(mPZone, False) + "); SELECT   @@IDENTITY AS NewID;"
            mID = SolBase.GetInstance.ExecuteScalar(insStr, Nothing)
            ' A zero identity skips the timestamp refresh and leaves mID at 0, so the next Gem
            ' attempts another insert.
            If mID Then
                SetLastUpdateAfterInsertUpdate()
            End If

            Return mID
        End If

    End Function

    ''' <summary>
    ''' Only -1 is rejected; an unsaved object with mID 0 reaches the DELETE, which targets ID = 0.
    ''' </summary>
    Public Function Slet() As Boolean
        If mID = -1 Then
            Throw New InvalidOperationException("Unable to delete StatistikGruppe, as it doesn't have a primary key")
        End If
        Return SolBase.GetInstance.ExecuteQuery("DELETE FROM StatistikGruppe WHERE ID = " + CStr(mID), Nothing)
    End Function

    ''' <summary>
    ''' Builds the text from every instance field found by reflection, private ones included, as
    ''' name = value pairs.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim b As New Text.StringBuilder
        b.Append(Me.GetType().Name)
        b.Append(" [")
        Dim fields() = Me.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
        For loopC = 0 To fields.Length - 1
            If loopC > 0 Then
                b.Append(", ")
            End If
            b.Append(fields(loopC).Name)
            b.Append(" = ")
            b.Append(fields(loopC).GetValue(Me))
        Next
        b.Append("]")
        Return b.ToString()
    End Function

    ''' <summary>
    ''' Reads back the timestamp that the UPDATE set with getdate(), or the stored value after an
    ''' INSERT, so the object matches the row; mID must already point at an existing row.
    ''' </summary>
    Private Sub SetLastUpdateAfterInsertUpdate()
        Dim selStr = "Select UpdateTimeStamp " _
                    + "FROM StatistikGruppe " _
                    + "WHERE ID = " + CStr(mID)
        mUpdateTimeStamp = CDate(SolBase.GetInstance.ExecuteScalar(selStr, Nothing))
    End Sub

    ''' <summary>
    ''' The result is keyed by Navn, so two rows with the same name make SortedList.Add throw; a
    ''' Nothing reader yields an empty list.
    ''' </summary>
    Public Shared Function HentAlle() As SortedList(Of String, StatistikGruppe)
        Dim ds As New DataSet
        Dim dr As SqlClient.SqlDataReader
        Dim selstr As String
        selstr = "SELECT " _
                + " ID,Navn,PZone,CreateDate,UpdateTimeStamp" _
                + " FROM StatistikGruppe"
        Dim result As New SortedList(Of String, StatistikGruppe)
        dr = SolBase.GetInstance.OpenDataReader(selstr, Nothing)
        If dr Is Nothing Then Return result

        Try
            While dr.Read()
                Dim o As StatistikGruppe = GetByDr(dr)
                result.Add(o.Navn, o)
            End While
        Finally
            dr.Close()
        End Try
        Return result
    End Function

    Public Enum Variable As Integer
        ID = 0
        Navn = 1
        PZone = 2
        CreateDate = 3
        UpdateTimeStamp = 4
    End Enum

End Class
