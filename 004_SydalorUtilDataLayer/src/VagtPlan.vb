' Maps rows of the VagtPlan table to mutable objects and saves them through the shared SolBase
' instance. HentFraId and HentAlle read the eight columns in a fixed order and build objects with
' GetByDr. Gem inserts when ID is 0 or -1 and updates otherwise; after either succeeds,
' SetLastUpdateAfterInsertUpdate re-reads the server-set UpdateTimeStamp. The update only matches
' a row whose stored timestamp equals the one held in memory, so a later Gem relies on that
' refresh. Slet deletes by ID.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text
Imports Sydalor.Util.Data

Public Class VagtPlan
    Inherits BasicData

    '''<summary>
    ''' 	Property(ID), Type(System.Int64),  ColumnSize(8), Table(VagtPlan), Column(ID)
    '''</summary>
    Private mID As Long = 0

    '''<summary>
    ''' 	Property(Bruger_ID), Type(System.Int64),  ColumnSize(8), Table(VagtPlan), Column(Bruger_ID), ForeignKey(Bruger.ID)
    '''</summary>
    Private mBruger_ID As Long = 0

    '''<summary>
    ''' 	Property(Ugedag), Type(System.Int64),  ColumnSize(8), Table(VagtPlan), Column(Ugedag)
    '''</summary>
    Private mUgedag As Long = 0

    '''<summary>
    ''' 	Property(FraTid), Type(System.Int64),  ColumnSize(8), Table(VagtPlan), Column(FraTid)
    '''</summary>
    Private mFraTid As Long = 0

    '''<summary>
    ''' 	Property(TilTid), Type(System.Int64),  ColumnSize(8), Table(VagtPlan), Column(TilTid)
    '''</summary>
    Private mTilTid As Long = 0

    '''<summary>
    ''' 	Property(VagtUdstyrsGruppe_ID), Type(System.Int64),  ColumnSize(8), Table(VagtPlan), Column(VagtUdstyrsGruppe_ID), ForeignKey(VagtUdstyrsGruppe.ID)
    '''</summary>
    Private mVagtUdstyrsGruppe_ID As Long = 0

    '''<summary>
    ''' 	Property(CreateDate), Type(System.DateTime),  ColumnSize(8), Table(VagtPlan), Column(CreateDate)
    '''</summary>
    Private mCreateDate As DateTime = Nothing

    '''<summary>
    ''' 	Property(UpdateTimeStamp), Type(System.DateTime),  ColumnSize(8), Table(VagtPlan), Column(UpdateTimeStamp)
    '''</summary>
    Private mUpdateTimeStamp As DateTime = Nothing
    ''' <summary>
    ''' Members follow the column order of the SELECT used by HentFraId and HentAlle.
    ''' </summary>
    Public Enum Variable
        ID
        Bruger_ID
        Ugedag
        FraTid
        TilTid
        VagtUdstyrsGruppe_ID
        CreateDate
        UpdateTimeStamp
    End Enum

    ''' <summary>
    ''' Setting ID to anything other than 0 or -1 makes Gem run an UPDATE against that row instead
    ''' of an INSERT.
    ''' </summary>
    Public Property ID() As Long
        Get
            Return Me.mID
        End Get
        Set
            Me.mID = Value
        End Set
    End Property

    Public Property Bruger_ID() As Long
        Get
            Return Me.mBruger_ID
        End Get
        Set
            Me.mBruger_ID = Value
        End Set
    End Property

    Public Property Ugedag() As Long
        Get
            Return Me.mUgedag
        End Get
        Set
            Me.mUgedag = Value
        End Set
    End Property

    Public Property FraTid() As Long
        Get
            Return Me.mFraTid
        End Get
        Set
            Me.mFraTid = Value
        End Set
    End Property

    Public Property TilTid() As Long
        Get
            Return Me.mTilTid
        End Get
        Set
            Me.mTilTid = Value
        End Set
    End Property

    Public Property VagtUdstyrsGruppe_ID() As Long
        Get
            Return Me.mVagtUdstyrsGruppe_ID
        End Get
        Set
            Me.mVagtUdstyrsGruppe_ID = Value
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

    ''' <summary>
    ''' Gem's UPDATE compares this value with the stored one, so changing it by hand makes the
    ''' update match no row unless the new value equals the database value.
    ''' </summary>
    Public Property UpdateTimeStamp() As DateTime
        Get
            Return Me.mUpdateTimeStamp
        End Get
        Set
            Me.mUpdateTimeStamp = Value
        End Set
    End Property

    '''<summary>
    ''' Constructs a new VagtPlan
    '''</summary>
    Public Sub New(pBruger_ID As Long, pUgedag As Long, pFraTid As Long, pTilTid As Long, pVagtUdstyrsGruppe_ID As Long, pCreateDate As Date, pUpdateTimeStamp As Date)
        ' ID stays 0, so the first Gem inserts. The INSERT sends neither CreateDate nor this
        ' UpdateTimeStamp, and the timestamp is replaced from the server once the insert succeeds.
        Me.mBruger_ID = pBruger_ID
        Me.mUgedag = pUgedag
        Me.mFraTid = pFraTid
        Me.mTilTid = pTilTid
        Me.mVagtUdstyrsGruppe_ID = pVagtUdstyrsGruppe_ID
        Me.mCreateDate = pCreateDate
        Me.mUpdateTimeStamp = pUpdateTimeStamp
    End Sub

    '''<summary>
    ''' Constructs a new VagtPlan
    '''</summary>
    Private Sub New()
    End Sub

    Private Sub New(pID As Long, pBruger_ID As Long, pUgedag As Long, pFraTid As Long, pTilTid As Long, pVagtUdstyrsGruppe_ID As Long, pCreateDate As Date, pUpdateTimeStamp As Date)
        Me.mID = pID
        Me.mBruger_ID = pBruger_ID
        Me.mUgedag = pUgedag
        Me.mFraTid = pFraTid
        Me.mTilTid = pTilTid
        Me.mVagtUdstyrsGruppe_ID = pVagtUdstyrsGruppe_ID
        Me.mCreateDate = pCreateDate
        Me.mUpdateTimeStamp = pUpdateTimeStamp
    End Sub

    '''<summary>
    ''' Retrieves a single VagtPlan based on pId
    '''</summary>
    Public Shared Function HentFraId(pId As Long) As VagtPlan

        ' The reader's result is not tested for Nothing here, so this method relies on
        ' OpenDataReader returning a reader.
        Dim lsa As SolBase = SolBase.GetInstance()
        Dim lsSql As String
        Dim lDr As SqlDataReader

        ' GetByDr reads by ordinal, so this column list must keep the order ID, Bruger_ID, Ugedag,
        ' FraTid, TilTid, VagtUdstyrsGruppe_ID, CreateDate, UpdateTimeStamp.
        lsSql = "SELECT ID,Bruger_ID,Ugedag,FraTid,TilTid,VagtUdstyrsGruppe_ID,CreateDate,UpdateTimeStamp FROM VagtPlan WHERE ID = " & pId

        lDr = lsa.OpenDataReader(lsSql, Nothing)

        ' No matching row: the reader is closed and Nothing is returned, so callers must check for
        ' Nothing.
        If (lDr.Read() = False) Then
            lDr.Close()
            Return Nothing
        End If

        Dim lVagtPlan As New VagtPlan

        lVagtPlan = GetByDr(lDr)

        lDr.Close()

        Return lVagtPlan
    End Function

    '''<summary>
    ''' Helper method to load a VagtPlan object with data from the database
    '''</summary>
    Private Shared Function GetByDr(dr As SqlDataReader) As VagtPlan
        ' Reads one row of the reader's current position by index 0 to 7 and converts each value
        ' with CLng or CDate; it does not advance or close the reader.
        Dim lVagtPlan As New VagtPlan

        lVagtPlan.mID = CLng(Data(dr, 0))
        lVagtPlan.mBruger_ID = CLng(Data(dr, 1))
        lVagtPlan.mUgedag = CLng(Data(dr, 2))
        lVagtPlan.mFraTid = CLng(Data(dr, 3))
        lVagtPlan.mTilTid = CLng(Data(dr, 4))
        lVagtPlan.mVagtUdstyrsGruppe_ID = CLng(Data(dr, 5))
        lVagtPlan.mCreateDate = CDate(Data(dr, 6))
        lVagtPlan.mUpdateTimeStamp = CDate(Data(dr, 7))

        Return lVagtPlan
    End Function

    '''<summary>
    ''' Inserts or updates a VagtPlan
    '''</summary>
    Public Function Gem() As Boolean
        Dim lsSql As String
        ' Equivalent to ID <> -1 And ID <> 0, since Not binds tighter than And. For example, ID 0
        ' or -1 inserts, and ID 12 updates row 12.
        If (Not Me.mID = -1 And Me.mID <> 0) Then
            ' The WHERE on UpdateTimeStamp makes the update conditional. If the row was saved
            ' elsewhere since this object was loaded, its timestamp differs, no row is affected
            ' and Gem returns False. The server sets the new timestamp with getdate(); CreateDate
            ' is never written here.
            lsSql = "UPDATE VagtPlan SET " &
                    "Bruger_ID = " & sqlVal(mBruger_ID, False) & ", " &
                    "Ugedag =" & sqlVal(mUgedag, False) & ", " &
                    "FraTid =" & sqlVal(mFraTid, False) & ", " &
                    "TilTid =" & sqlVal(mTilTid, False) & ", " &
                    "VagtUdstyrsGruppe_ID =" & sqlVal(mVagtUdstyrsGruppe_ID, False) & ", " &
                    "UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) " &
                    "WHERE ID = " & CStr(mID) & " " &
                    "AND UpdateTimeStamp = " & sqlVal(mUpdateTimeStamp, False)

            Dim llRowsAffected As Long
            llRowsAffected = SolBase.GetInstance().ExecuteQuery(lsSql, Nothing)
            If (llRowsAffected <> 0) Then
                ' Refreshing the timestamp after a successful update keeps the next Gem's WHERE
                ' clause matching the stored row.
                SetLastUpdateAfterInsertUpdate()
            End If
            Return (llRowsAffected <> 0)
        Else
            ' Insert and identity lookup run as one batch, so @@IDENTITY returns the ID generated
            ' by this INSERT in the same session, read back through ExecuteScalar as the first
            ' column of the first row.
            lsSql = "INSERT INTO VagtPlan (Bruger_ID, Ugedag, FraTid, TilTid, VagtUdstyrsGruppe_ID, UpdateTimeStamp) VALUES (" &
                    sqlVal(mBruger_ID, False) & ", " &
                    sqlVal(mUgedag, False) & ", " &
                    sqlVal(mFraTid, False) & ", " &
                    sqlVal(mTilTid, False) & ", " &
                    sqlVal(mVagtUdstyrsGruppe_ID, False) & ", CONVERT(DATETIME, getdate(), 120)); SELECT   @@IDENTITY AS NewID;"

            ' The new ID is stored on the object, so a second Gem becomes an UPDATE. A result of 0
            ' is reported as failure.
            Me.mID = CLng(SolBase.GetInstance().ExecuteScalar(lsSql, Nothing))
            If (Me.mID <> 0) Then
                Me.SetLastUpdateAfterInsertUpdate()
            End If
            Return (Me.mID <> 0)
        End If
    End Function

    '''<summary>
    ''' Deletes a VagtPlan
    '''</summary>
    Public Function Slet() As Boolean
        ' Throws only when ID is -1. Otherwise it returns True when the DELETE affected at least
        ' one row.
        If (mID = -1) Then
            Throw New InvalidOperationException("Unable to delete VagtPlan, as it doesn't have a primary key")
        Else
            Return (SolBase.GetInstance().ExecuteQuery("DELETE FROM VagtPlan WHERE ID = " & mID, Nothing) <> 0)
        End If
    End Function

    '''<summary>
    ''' Returns a string with the property/value of the VagtPlan
    '''</summary>
    Public Overrides Function ToString() As String
        Dim loSb As New StringBuilder
        loSb.Append(Me.GetType.Name)
        loSb.Append(" [")

        ' Includes private fields, so output looks like "VagtPlan [mID = 3, mBruger_ID = 7, ...]".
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
        ' The timestamp is computed by the server, so it is read back rather than taken from the
        ' local clock.
        Dim lsSql As String = "Select UpdateTimeStamp FROM VagtPlan WHERE ID = " & CStr(Me.mID)
        Me.mUpdateTimeStamp = CDate(SolBase.GetInstance().ExecuteScalar(lsSql, Nothing))
    End Sub

    '''<summary>
    ''' Retrieves a list of VagtPlan
    '''</summary>
    Public Shared Function HentAlle(Optional pWhere As String = "") As List(Of VagtPlan)
        ' pWhere is inserted as raw SQL after " WHERE ", so "Bruger_ID = 3" becomes "... FROM
        ' VagtPlan  WHERE Bruger_ID = 3". Every matching row is read before the reader is closed.
        Dim llist As New List(Of VagtPlan)
        Dim lsSql As String = "SELECT ID,Bruger_ID,Ugedag,FraTid,TilTid,VagtUdstyrsGruppe_ID,CreateDate,UpdateTimeStamp FROM VagtPlan "
        If (String.IsNullOrEmpty(pWhere) = False) Then
            lsSql &= " WHERE " & pWhere
        End If

        Dim lsa As SolBase = SolBase.GetInstance()
        Dim lDr As SqlDataReader = lsa.OpenDataReader(lsSql, Nothing)
        Dim lVagtPlan As VagtPlan

        While lDr.Read()
            lVagtPlan = GetByDr(lDr)
            llist.Add(lVagtPlan)
        End While

        lDr.Close()

        Return llist
    End Function

End Class
