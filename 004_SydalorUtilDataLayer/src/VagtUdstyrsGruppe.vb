' Maps rows of the VagtUdstyrsGruppe table to mutable objects and saves them through the shared
' SolBase instance. HentFraId and HentAlle read ID, Navn, CreateDate and UpdateTimeStamp in that
' order and build objects with GetByDr. Gem inserts when ID is 0 or -1 and updates otherwise.
' After a successful save, SetLastUpdateAfterInsertUpdate re-reads the server-set UpdateTimeStamp.
' Slet deletes by ID. Only Navn is ever written by Gem; the timestamps come from the server side.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text
Imports Sydalor.Util.Data

Public Class VagtUdstyrsGruppe
    Inherits BasicData

    '''<summary>
    ''' 	Property(ID), Type(System.Int64),  ColumnSize(8), Table(VagtUdstyrsGruppe), Column(ID)
    '''</summary>
    Private mID As Long = 0

    '''<summary>
    ''' 	Property(Navn), Type(System.String),  ColumnSize(250), Table(VagtUdstyrsGruppe), Column(Navn)
    '''</summary>
    Private mNavn As String = Nothing

    '''<summary>
    ''' 	Property(CreateDate), Type(System.DateTime),  ColumnSize(8), Table(VagtUdstyrsGruppe), Column(CreateDate)
    '''</summary>
    Private mCreateDate As DateTime = Nothing

    '''<summary>
    ''' 	Property(UpdateTimeStamp), Type(System.DateTime),  ColumnSize(8), Table(VagtUdstyrsGruppe), Column(UpdateTimeStamp)
    '''</summary>
    Private mUpdateTimeStamp As DateTime = Nothing
    ''' <summary>
    ''' Members follow the column order of the SELECT used by HentFraId and HentAlle.
    ''' </summary>
    Public Enum Variable
        ID
        Navn
        CreateDate
        UpdateTimeStamp
    End Enum

    ''' <summary>
    ''' A value other than 0 or -1 makes Gem update that row instead of inserting.
    ''' </summary>
    Public Property ID() As Long
        Get
            Return Me.mID
        End Get
        Set
            Me.mID = Value
        End Set
    End Property

    Public Property Navn() As String
        Get
            Return Me.mNavn
        End Get
        Set
            Me.mNavn = Value
        End Set
    End Property

    Public Property CreateDate() As DateTime
        Get
            Return Me.mCreateDate
        End Get
        Set
            Me.mCreateDate = Value
        End Set
    End Property

    Public Property UpdateTimeStamp() As DateTime
        Get
            Return Me.mUpdateTimeStamp
        End Get
        Set
            Me.mUpdateTimeStamp = Value
        End Set
    End Property

    '''<summary>
    ''' Constructs a new VagtUdstyrsGruppe
    '''</summary>
    Public Sub New(pNavn As String, pCreateDate As Date, pUpdateTimeStamp As Date)
        ' ID stays 0, so the first Gem inserts. The given CreateDate and UpdateTimeStamp are not
        ' sent, and the timestamp is replaced after a successful insert.
        Me.mNavn = pNavn
        Me.mCreateDate = pCreateDate
        Me.mUpdateTimeStamp = pUpdateTimeStamp
    End Sub

    '''<summary>
    ''' Constructs a new VagtUdstyrsGruppe
    '''</summary>
    Private Sub New()
    End Sub

    Private Sub New(pID As Long, pNavn As String, pCreateDate As Date, pUpdateTimeStamp As Date)
        Me.mID = pID
        Me.mNavn = pNavn
        Me.mCreateDate = pCreateDate
        Me.mUpdateTimeStamp = pUpdateTimeStamp
    End Sub

    '''<summary>
    ''' Retrieves a single VagtUdstyrsGruppe based on pId
    '''</summary>
    Public Shared Function HentFraId(pId As Long) As VagtUdstyrsGruppe

        ' The reader's result is not tested for Nothing here, so this method relies on
        ' OpenDataReader returning a reader.
        Dim lsa As SolBase = SolBase.GetInstance()
        Dim lsSql As String
        Dim lDr As SqlDataReader

        lsSql = "SELECT ID,Navn,CreateDate,UpdateTimeStamp FROM VagtUdstyrsGruppe WHERE ID = " & pId

        lDr = lsa.OpenDataReader(lsSql, Nothing)

        ' No matching row: the reader is closed and Nothing is returned, so callers must check for
        ' Nothing.
        If (lDr.Read() = False) Then
            lDr.Close()
            Return Nothing
        End If

        Dim lVagtUdstyrsGruppe As New VagtUdstyrsGruppe

        lVagtUdstyrsGruppe = GetByDr(lDr)

        lDr.Close()

        Return lVagtUdstyrsGruppe
    End Function

    '''<summary>
    ''' Helper method to load a VagtUdstyrsGruppe object with data from the database
    '''</summary>
    Private Shared Function GetByDr(dr As SqlDataReader) As VagtUdstyrsGruppe
        ' Reads the current row by index 0 to 3, so every query passed in must list ID, Navn,
        ' CreateDate, UpdateTimeStamp in that order. The reader is neither advanced nor closed.
        Dim lVagtUdstyrsGruppe As New VagtUdstyrsGruppe

        lVagtUdstyrsGruppe.mID = CLng(Data(dr, 0))
        lVagtUdstyrsGruppe.mNavn = CStr(Data(dr, 1))
        lVagtUdstyrsGruppe.mCreateDate = CDate(Data(dr, 2))
        lVagtUdstyrsGruppe.mUpdateTimeStamp = CDate(Data(dr, 3))

        Return lVagtUdstyrsGruppe
    End Function

    '''<summary>
    ''' Inserts or updates a VagtUdstyrsGruppe
    '''</summary>
    Public Function Gem() As Boolean
        Dim lsSql As String
        ' Equivalent to ID <> -1 And ID <> 0. For example, ID 0 inserts, and ID 9 updates row 9.
        If (Not Me.mID = -1 And Me.mID <> 0) Then
            ' The update matches on ID alone, unlike a timestamp-checked update. It overwrites
            ' Navn whatever UpdateTimeStamp this object holds and lets the server stamp the new
            ' time.
            lsSql = "UPDATE VagtUdstyrsGruppe SET " &
                    "Navn = " & sqlVal(mNavn, False) & ", " &
                    "UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) " &
                    "WHERE ID = " & CStr(mID)

            Dim llRowsAffected As Long
            llRowsAffected = SolBase.GetInstance().ExecuteQuery(lsSql, Nothing)
            If (llRowsAffected <> 0) Then
                ' Refreshing the timestamp keeps the object in step with the row it just wrote.
                SetLastUpdateAfterInsertUpdate()
            End If
            Return (llRowsAffected <> 0)
        Else
            ' @@IDENTITY in the same batch returns the ID generated by this INSERT, which
            ' ExecuteScalar reads back as the first column of the first row.
            lsSql = "INSERT INTO VagtUdstyrsGruppe (Navn, UpdateTimeStamp) VALUES (" &
                    sqlVal(mNavn, False) & ", CONVERT(DATETIME, getdate(), 120)); SELECT   @@IDENTITY AS NewID;"

            ' Storing the new ID turns the next Gem into an UPDATE. An ID of 0 is reported as
            ' failure.
            Me.mID = CLng(SolBase.GetInstance().ExecuteScalar(lsSql, Nothing))
            If (Me.mID <> 0) Then
                Me.SetLastUpdateAfterInsertUpdate()
            End If
            Return (Me.mID <> 0)
        End If
    End Function

    '''<summary>
    ''' Deletes a VagtUdstyrsGruppe
    '''</summary>
    Public Function Slet() As Boolean
        ' Throws only for ID -1. Otherwise it returns True when at least one row was deleted.
        If (mID = -1) Then
            Throw New InvalidOperationException("Unable to delete VagtUdstyrsGruppe, as it doesn't have a primary key")
        Else
            Return (SolBase.GetInstance().ExecuteQuery("DELETE FROM VagtUdstyrsGruppe WHERE ID = " & mID, Nothing) <> 0)
        End If
    End Function

    '''<summary>
    ''' Returns a string with the property/value of the VagtUdstyrsGruppe
    '''</summary>
    Public Overrides Function ToString() As String
        Dim loSb As New StringBuilder
        loSb.Append(Me.GetType.Name)
        loSb.Append(" [")

        ' Includes private fields, so output looks like "VagtUdstyrsGruppe [mID = 2, mNavn = ...,
        ' ...]".
        Dim loFields As Reflection.FieldInfo() = Me.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)

        For i As Integer = 0 To loFields.Length - 1
            If (i > 0) Then
                loSb.Append(", ")
            End If
            loSb.Append(loFields(i).Name)
            loSb.Append(" = ")
            loSb.Append(loFields(i).GetValue(Me))
        Next
        loSb.Append("]")
        Return loSb.ToString
    End Function

    '''<summary>
    ''' Helper method to set the UpdateTimeStamp property
    '''</summary>
    Private Sub SetLastUpdateAfterInsertUpdate()
        ' The timestamp was set by getdate() on the server, so it is fetched rather than computed
        ' locally.
        Dim lsSql As String = "Select UpdateTimeStamp FROM VagtUdstyrsGruppe WHERE ID = " & CStr(Me.mID)
        Me.mUpdateTimeStamp = CDate(SolBase.GetInstance().ExecuteScalar(lsSql, Nothing))
    End Sub

    '''<summary>
    ''' Retrieves a list of VagtUdstyrsGruppe
    '''</summary>
    Public Shared Function HentAlle(Optional pWhere As String = "") As List(Of VagtUdstyrsGruppe)
        ' pWhere is appended as raw SQL after " WHERE ", for example "Navn = 'A'" filters by name.
        ' An empty or Nothing value returns every row.
        Dim lsSql As String = "SELECT ID,Navn,CreateDate,UpdateTimeStamp FROM VagtUdstyrsGruppe "
        If (String.IsNullOrEmpty(pWhere) = False) Then
            lsSql &= " WHERE " & pWhere
        End If
        Dim llist As New List(Of VagtUdstyrsGruppe)

        Dim lsa As SolBase = SolBase.GetInstance()
        Dim lDr As SqlDataReader = lsa.OpenDataReader(lsSql, Nothing)
        Dim lVagtUdstyrsGruppe As VagtUdstyrsGruppe

        While lDr.Read()
            lVagtUdstyrsGruppe = GetByDr(lDr)
            llist.Add(lVagtUdstyrsGruppe)
        End While

        lDr.Close()

        Return llist
    End Function

End Class
