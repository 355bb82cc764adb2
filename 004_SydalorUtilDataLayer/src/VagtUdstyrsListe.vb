' Maps one row of the VagtUdstyrsListe table to an object holding two IDs, a set of Boolean flags
' and two dates, and provides the SQL Server reads, saves and deletes for it. HentFraId and
' HentAlle send a SELECT through SolBase, and GetByDr copies each reader row into a new instance
' by column position. Gem picks UPDATE or INSERT from the current ID, then reads the stored
' UpdateTimeStamp back into the object. Slet and SletFraVagtUdstyrsGruppe_ID delete rows. Every
' SELECT, UPDATE and INSERT gets the chip card column's name at run time from ChipCardColum, which
' costs one extra database query per statement.
Imports System.Text
Imports System.Data.SqlClient
Imports Sydalor.Util.Data
Imports System.Reflection

Public Class VagtUdstyrsListe
    Inherits BasicData

#Region " Class Member Declarations "
    ''' <summary>
    ''' Starts at 0 for new objects. Gem treats both 0 and -1 as "not yet stored" and inserts, while
    ''' Slet refuses only -1.
    ''' </summary>
    Private mID As Long = 0
    ''' <summary>
    ''' Written to and read from the columns of the same names, and stored exactly as given.
    ''' </summary>
    Private mVagtUdstyrsGruppe_ID, mTreeViewItems_ID As Long
    ''' <summary>
    ''' Each flag maps to the column of the same name, except mChipkortlaser. Its column name is
    ''' looked up by ChipCardColum on every statement.
    ''' </summary>
    Private mCpu_kort, mDisplay, mPrinter, mMontenhed, mSeddellaser, mChipkortlaser, mMagnetkortlaser, mPC_kortlaser_A, mPC_kortlaser_B As Boolean
    Private mHukommelse_C, mSkabsdor, mPC_kort_A_B, mDB, mNetvarksenhed, mKommunikationskort, mModem, mAntipin, mAlarm, mAlarmResat As Boolean
    Private mAdvarsel, mAdvarselResat As Boolean
    ''' <summary>
    ''' Nothing for a Date is its default value. Gem never writes this field, so it only holds a
    ''' real value after the object has been loaded through GetByDr.
    ''' </summary>
    Private mCreateDate As Date = Nothing
    ''' <summary>
    ''' After a successful Gem this is overwritten with the value the database stored, so it
    ''' reflects the server clock and not the client's.
    ''' </summary>
    Private mUpdateTimeStamp As Date = Nothing
#End Region

#Region " Dataproperty definitions "
    ''' <summary>
    ''' The setter is public, so changing ID redirects which row a later Gem updates or Slet
    ''' deletes. Setting it to 0 or -1 makes the next Gem insert a new row.
    ''' </summary>
    Public Property ID() As Long
        Get
            Return mID
        End Get
        Set(ByVal Value As Long)
            mID = Value
        End Set
    End Property

    Public Property VagtUdstyrsGruppe_ID() As Long
        Get
            Return mVagtUdstyrsGruppe_ID
        End Get
        Set(ByVal value As Long)
            mVagtUdstyrsGruppe_ID = value
        End Set
    End Property

    Public Property TreeViewItems_ID() As Long
        Get
            Return mTreeViewItems_ID
        End Get
        Set(ByVal value As Long)
            mTreeViewItems_ID = value
        End Set
    End Property

    Public Property Cpu_kort() As Boolean
        Get
            Return mCpu_kort
        End Get
        Set(ByVal value As Boolean)
            mCpu_kort = value
        End Set
    End Property

    Public Property Display() As Boolean
        Get
            Return mDisplay
        End Get
        Set(ByVal value As Boolean)
            mDisplay = value
        End Set
    End Property

    Public Property Printer() As Boolean
        Get
            Return mPrinter
        End Get
        Set(ByVal value As Boolean)
            mPrinter = value
        End Set
    End Property

    Public Property Montenhed() As Boolean
        Get
            Return mMontenhed
        End Get
        Set(ByVal value As Boolean)
            mMontenhed = value
        End Set
    End Property

    Public Property Seddellaser() As Boolean
        Get
            Return mSeddellaser
        End Get
        Set(ByVal value As Boolean)
            mSeddellaser = value
        End Set
    End Property

    Public Property Chipkortlaser() As Boolean
        Get
            Return mChipkortlaser
        End Get
        Set(ByVal value As Boolean)
            mChipkortlaser = value
        End Set
    End Property

    Public Property Magnetkortlaser() As Boolean
        Get
            Return mMagnetkortlaser
        End Get
        Set(ByVal value As Boolean)
            mMagnetkortlaser = value
        End Set
    End Property

    Public Property PC_kortlaser_A() As Boolean
        Get
            Return mPC_kortlaser_A
        End Get
        Set(ByVal value As Boolean)
            mPC_kortlaser_A = value
        End Set
    End Property

    Public Property PC_kortlaser_B() As Boolean
        Get
            Return mPC_kortlaser_B
        End Get
        Set(ByVal value As Boolean)
            mPC_kortlaser_B = value
        End Set
    End Property

    Public Property Hukommelse_C() As Boolean
        Get
            Return mHukommelse_C
        End Get
        Set(ByVal value As Boolean)
            mHukommelse_C = value
        End Set
    End Property

    Public Property Skabsdor() As Boolean
        Get
            Return mSkabsdor
        End Get
        Set(ByVal value As Boolean)
            mSkabsdor = value
        End Set
    End Property

    Public Property PC_kort_A_B() As Boolean
        Get
            Return mPC_kort_A_B
        End Get
        Set(ByVal value As Boolean)
            mPC_kort_A_B = value
        End Set
    End Property

    Public Property DB() As Boolean
        Get
            Return mDB
        End Get
        Set(ByVal value As Boolean)
            mDB = value
        End Set
    End Property

    Public Property Netvarksenhed() As Boolean
        Get
            Return mNetvarksenhed
        End Get
        Set(ByVal value As Boolean)
            mNetvarksenhed = value
        End Set
    End Property

    Public Property Kommunikationskort() As Boolean
        Get
            Return mKommunikationskort
        End Get
        Set(ByVal value As Boolean)
            mKommunikationskort = value
        End Set
    End Property

    Public Property Modem() As Boolean
        Get
            Return mModem
        End Get
        Set(ByVal value As Boolean)
            mModem = value
        End Set
    End Property

    Public Property Antipin() As Boolean
        Get
            Return mAntipin
        End Get
        Set(ByVal value As Boolean)
            mAntipin = value
        End Set
    End Property

    Public Property Alarm() As Boolean
        Get
            Return mAlarm
        End Get
        Set(ByVal value As Boolean)
            mAlarm = value
        End Set
    End Property

    Public Property AlarmResat() As Boolean
        Get
            Return mAlarmResat
        End Get
        Set(ByVal value As Boolean)
            mAlarmResat = value
        End Set
    End Property

    Public Property Advarsel() As Boolean
        Get
            Return mAdvarsel
        End Get
        Set(ByVal value As Boolean)
            mAdvarsel = value
        End Set
    End Property

    Public Property AdvarselResat() As Boolean
        Get
            Return mAdvarselResat
        End Get
        Set(ByVal value As Boolean)
            mAdvarselResat = value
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

#Region " Constructors "
    ''' <summary>
    ''' Initializes a new instance of the <see cref="VagtUdstyrsListe" /> class.
    ''' </summary>
    Public Sub New(ByVal pVagtUdstyrsGruppe_ID As Long, ByVal pTreeViewItems_ID As Long, ByVal pCpu_kort As Boolean, ByVal pDisplay As Boolean, ByVal pPrinter As Boolean, ByVal pMontenhed As Boolean, ByVal pSeddellaser As Boolean, ByVal pChipkortlaser As Boolean, ByVal pMagnetkortlaser As Boolean, ByVal pPC_kortlaser_A As Boolean, ByVal pPC_kortlaser_B As Boolean, ByVal pHukommelse_C As Boolean, ByVal pSkabsdor As Boolean, ByVal pPC_kort_A_B As Boolean, ByVal pDB As Boolean, ByVal pNetvarksenhed As Boolean, ByVal pKommunikationskort As Boolean, ByVal pModem As Boolean, ByVal pAntipin As Boolean, ByVal pAlarm As Boolean, ByVal pAlarmResat As Boolean, ByVal pAdvarsel As Boolean, ByVal pAdvarselResat As Boolean, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)
        ' mID stays at 0, so the first Gem on an object built here always runs an INSERT. The
        ' create and update dates passed in are kept only in memory, because the INSERT does not
        ' send them.
        mVagtUdstyrsGruppe_ID = pVagtUdstyrsGruppe_ID
        mTreeViewItems_ID = pTreeViewItems_ID
        mCpu_kort = pCpu_kort
        mDisplay = pDisplay
        mPrinter = pPrinter
        mMontenhed = pMontenhed
        mSeddellaser = pSeddellaser
        mChipkortlaser = pChipkortlaser
        mMagnetkortlaser = pMagnetkortlaser
        mPC_kortlaser_A = pPC_kortlaser_A
        mPC_kortlaser_B = pPC_kortlaser_B
        mHukommelse_C = pHukommelse_C
        mSkabsdor = pSkabsdor
        mPC_kort_A_B = pPC_kort_A_B
        mDB = pDB
        mNetvarksenhed = pNetvarksenhed
        mKommunikationskort = pKommunikationskort
        mModem = pModem
        mAntipin = pAntipin
        mAlarm = pAlarm
        mAlarmResat = pAlarmResat
        mAdvarsel = pAdvarsel
        mAdvarselResat = pAdvarselResat
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp
    End Sub

    ''' <summary>
    ''' Used by GetByDr, which fills every field directly after construction.
    ''' </summary>
    Private Sub New()

    End Sub

    Private Sub New(ByVal pID As Long, ByVal pVagtUdstyrsGruppe_ID As Long, ByVal pTreeViewItems_ID As Long, ByVal pCpu_kort As Boolean, ByVal pDisplay As Boolean, ByVal pPrinter As Boolean, ByVal pMontenhed As Boolean, ByVal pSeddellaser As Boolean, ByVal pChipkortlaser As Boolean, ByVal pMagnetkortlaser As Boolean, ByVal pPC_kortlaser_A As Boolean, ByVal pPC_kortlaser_B As Boolean, ByVal pHukommelse_C As Boolean, ByVal pSkabsdor As Boolean, ByVal pPC_kort_A_B As Boolean, ByVal pDB As Boolean, ByVal pNetvarksenhed As Boolean, ByVal pKommunikationskort As Boolean, ByVal pModem As Boolean, ByVal pAntipin As Boolean, ByVal pAlarm As Boolean, ByVal pAlarmResat As Boolean, ByVal pAdvarsel As Boolean, ByVal pAdvarselResat As Boolean, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)
        ' Unlike the public constructor this one also sets the key. With a pID other than 0 or -1,
        ' a Gem on the object runs an UPDATE instead of an INSERT.
        mID = pID
        mVagtUdstyrsGruppe_ID = pVagtUdstyrsGruppe_ID
        mTreeViewItems_ID = pTreeViewItems_ID
        mCpu_kort = pCpu_kort
        mDisplay = pDisplay
        mPrinter = pPrinter
        mMontenhed = pMontenhed
        mSeddellaser = pSeddellaser
        mChipkortlaser = pChipkortlaser
        mMagnetkortlaser = pMagnetkortlaser
        mPC_kortlaser_A = pPC_kortlaser_A
        mPC_kortlaser_B = pPC_kortlaser_B
        mHukommelse_C = pHukommelse_C
        mSkabsdor = pSkabsdor
        mPC_kort_A_B = pPC_kort_A_B
        mDB = pDB
        mNetvarksenhed = pNetvarksenhed
        mKommunikationskort = pKommunikationskort
        mModem = pModem
        mAntipin = pAntipin
        mAlarm = pAlarm
        mAlarmResat = pAlarmResat
        mAdvarsel = pAdvarsel
        mAdvarselResat = pAdvarselResat
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp
    End Sub
#End Region

#Region " Shared Methods "
    ''' <summary>
    ''' Factory method which creates a new instance of the <see cref="VagtUdstyrsListe" /> class from a given primary key.
    ''' </summary>
    ''' <param name="pId">The ID.</param>
    ''' <returns>An initialized class or <c>NULL</c> (<c>Nothing</c> in VB.NET) if the object could not be found in the database.</returns>
    Public Shared Function HentFraId(ByVal pId As Long) As VagtUdstyrsListe
        ' Column order here must match the ordinals in GetByDr. For example, the ninth column
        ' (index 8) is the chip card column, whose name comes from ChipCardColum, and GetByDr
        ' reads it into mChipkortlaser.
        Dim SqlToUse As String = "SELECT " & _
            "ID,VagtUdstyrsGruppe_ID,TreeViewItems_ID,Cpu_kort,Display,Printer,Montenhed,Seddellaser," & _
            ChipCardColum() & ",Magnetkortlaser,PC_kortlaser_A," & _
            "PC_kortlaser_B,Hukommelse_C,Skabsdor,PC_kort_A_B,DB,Netvarksenhed,Kommunikationskort,Modem," & _
            "Antipin,Alarm,AlarmResat,Advarsel,AdvarselResat,CreateDate," & _
            "UpdateTimeStamp " & _
            "FROM VagtUdstyrsListe WHERE ID = " & pId
        Dim dr As SqlDataReader = SolBase.GetInstance().OpenDataReader(SqlToUse, Nothing)
        Try
            ' With no matching row the function returns Nothing instead of throwing. Only the
            ' first row is read.
            If Not dr.Read() Then
                Return Nothing
            End If
            Dim result As VagtUdstyrsListe = GetByDr(dr)
            Return result
        Finally
            ' The Finally block closes the reader on every path, including the early Return
            ' Nothing and any exception from GetByDr.
            dr.Close()
        End Try
    End Function

    ''' <summary>
    ''' Expects a reader already positioned on a row by Read. Fields are taken by position, not by
    ''' name, so any change to the column lists in HentFraId or HentAlle must be mirrored here.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlDataReader) As VagtUdstyrsListe
        Dim t As New VagtUdstyrsListe
        ' Indexes 0 to 25 follow the SELECT order, from ID at 0 to UpdateTimeStamp at 25.
        t.mID = Data(dr, 0)
        t.mVagtUdstyrsGruppe_ID = Data(dr, 1)
        t.mTreeViewItems_ID = Data(dr, 2)
        t.mCpu_kort = Data(dr, 3)
        t.mDisplay = Data(dr, 4)
        t.mPrinter = Data(dr, 5)
        t.mMontenhed = Data(dr, 6)
        t.mSeddellaser = Data(dr, 7)
        t.mChipkortlaser = Data(dr, 8)
        t.mMagnetkortlaser = Data(dr, 9)
        t.mPC_kortlaser_A = Data(dr, 10)
        t.mPC_kortlaser_B = Data(dr, 11)
        t.mHukommelse_C = Data(dr, 12)
        t.mSkabsdor = Data(dr, 13)
        t.mPC_kort_A_B = Data(dr, 14)
        t.mDB = Data(dr, 15)
        t.mNetvarksenhed = Data(dr, 16)
        t.mKommunikationskort = Data(dr, 17)
        t.mModem = Data(dr, 18)
        t.mAntipin = Data(dr, 19)
        t.mAlarm = Data(dr, 20)
        t.mAlarmResat = Data(dr, 21)
        t.mAdvarsel = Data(dr, 22)
        t.mAdvarselResat = Data(dr, 23)
        t.mCreateDate = Data(dr, 24)
        t.mUpdateTimeStamp = Data(dr, 25)
        Return t
    End Function

#End Region

#Region " Member Functions "
    ''' <summary>
    ''' Saves this instance.
    ''' </summary>
    ''' <returns>
    ''' 	<c>true</c> if this instance is saved; otherwise, <c>false</c>.
    ''' </returns>
    Public Function Gem() As Boolean
        Dim sqlToUse As String
        ' Any ID other than 0 and -1 means the row already exists. For example, mID = 42 produces
        ' UPDATE ... WHERE ID = 42, while 0 or -1 falls through to the INSERT branch.
        If (mID <> -1) And (mID <> 0) Then
            ' Neither ID nor CreateDate is changed by this statement. UpdateTimeStamp is set by
            ' the server through getdate(), which is why SetLastUpdateAfterInsertUpdate reads it
            ' back afterwards. The chip card column name is spliced in, followed by " = " and its
            ' value.
            sqlToUse = "UPDATE VagtUdstyrsListe " & _
           "SET VagtUdstyrsGruppe_ID = " & sqlVal(mVagtUdstyrsGruppe_ID, False) & ", " & _
           "TreeViewItems_ID =" & sqlVal(mTreeViewItems_ID, False) & ", " & _
           "Cpu_kort =" & sqlVal(mCpu_kort, False) & ", " & _
           "Display =" & sqlVal(mDisplay, False) & ", " & _
           "Printer =" & sqlVal(mPrinter, False) & ", " & _
           "Montenhed =" & sqlVal(mMontenhed, False) & ", " & _
           "Seddellaser =" & sqlVal(mSeddellaser, False) & ", " & _
           ChipCardColum() & _
           " = " & sqlVal(mChipkortlaser, False) & ", " & _
           "Magnetkortlaser =" & sqlVal(mMagnetkortlaser, False) & ", " & _
           "PC_kortlaser_A =" & sqlVal(mPC_kortlaser_A, False) & ", " & _
           "PC_kortlaser_B =" & sqlVal(mPC_kortlaser_B, False) & ", " & _
           "Hukommelse_C =" & sqlVal(mHukommelse_C, False) & ", " & _
           "Skabsdor =" & sqlVal(mSkabsdor, False) & ", " & _
           "PC_kort_A_B =" & sqlVal(mPC_kort_A_B, False) & ", " & _
           "DB =" & sqlVal(mDB, False) & ", " & _
           "Netvarksenhed =" & sqlVal(mNetvarksenhed, False) & ", " & _
           "Kommunikationskort =" & sqlVal(mKommunikationskort, False) & ", " & _
           "Modem =" & sqlVal(mModem, False) & ", " & _
           "Antipin =" & sqlVal(mAntipin, False) & ", " & _
           "Alarm =" & sqlVal(mAlarm, False) & ", " & _
           "AlarmResat =" & sqlVal(mAlarmResat, False) & ", " & _
           "Advarsel =" & sqlVal(mAdvarsel, False) & ", " & _
           "AdvarselResat =" & sqlVal(mAdvarselResat, False) & ", " & _
           "UpdateTimeStamp = getdate() " & _
        "WHERE ID = " & mID
            ' The affected row count is 0 when no row has this ID. In that case the method returns
            ' False and leaves the in-memory timestamp unchanged.
            Dim rows As Int64 = SolBase.GetInstance().ExecuteQuery(sqlToUse, Nothing)
            If rows <> 0 Then
                SetLastUpdateAfterInsertUpdate()
            End If
            Return (rows <> 0)
        Else

            ' The column list leaves out ID, CreateDate and UpdateTimeStamp, so their values are
            ' left to the database. The trailing SELECT @@IDENTITY makes the same batch return the
            ' newly generated key.
            sqlToUse = "INSERT INTO VagtUdstyrsListe " & _
                "(VagtUdstyrsGruppe_ID, TreeViewItems_ID, Cpu_kort, Display, Printer, Montenhed, Seddellaser, " & ChipCardColum() & ", " & _
    "Magnetkortlaser, PC_kortlaser_A, PC_kortlaser_B, Hukommelse_C, Skabsdor, PC_kort_A_B, DB, Netvarksenhed, Kommunikationskort, Modem, Antipin, Alarm, AlarmResat, Advarsel, AdvarselResat) VALUES (" & sqlVal(mVagtUdstyrsGruppe_ID, False) & ", " & sqlVal(mTreeViewItems_ID, False) & ", " & sqlVal(mCpu_kort, False) & ", " & sqlVal(mDisplay, False) & ", " & sqlVal(mPrinter, False) & ", " & sqlVal(mMontenhed, False) & ", " & sqlVal(mSeddellaser, False) & ", " & sqlVal(mChipkortlaser, False) & ", " & sqlVal(mMagnetkortlaser, False) & ", " & sqlVal(mPC_kortlaser_A, False) & ", " & sqlVal(mPC_kortlaser_B, False) & ", " & sqlVal(mHukommelse_C, False) & ", " & sqlVal(mSkabsdor, False) & ", " & sqlVal(mPC_kort_A_B, False) & ", " & sqlVal(mDB, False) & ", " & sqlVal(mNetvarksenhed, False) & ", " & sqlVal(mKommunikationskort, False) & ", " & sqlVal(mModem, False) & ", " & sqlVal(mAntipin, False) & ", " & sqlVal(mAlarm, False) & ", " & sqlVal(mAlarmResat, False) & ", " & sqlVal(mAdvarsel, False) & ", " & sqlVal(mAdvarselResat, False) & "); SELECT   @@IDENTITY AS NewID;"
            ' Stores the new key, so a second Gem on the same object takes the UPDATE branch
            ' instead of inserting again.
            mID = SolBase.GetInstance().ExecuteScalar(sqlToUse, Nothing)
            ' The timestamp is read back only when a key came back. A zero key returns False and
            ' leaves the timestamp untouched.
            If mID <> 0 Then
                SetLastUpdateAfterInsertUpdate()
            End If
            Return (mID <> 0)
        End If

    End Function

    ''' <summary>
    ''' Deletes this instance.
    ''' </summary>
    ''' <returns>
    ''' 	<c>true</c> if this instance is deleted; otherwise, <c>false</c>.
    ''' </returns>
    ''' <exception cref="System.InvalidOperationException">Thrown if the deletion wasn't allowed.</exception>
    Public Function Slet() As Boolean
        ' Only -1 is rejected here. An unsaved object with ID 0 still sends DELETE ... WHERE ID =
        ' 0, which returns False unless such a row exists.
        If mID = -1 Then
            Throw New InvalidOperationException("Unable to delete VagtUdstyrsListe, as it doesn't have a primary key")
        End If
        ' Returns True when at least one row was removed, and False when no row had this ID.
        Dim rows As Int64 = SolBase.GetInstance().ExecuteQuery("DELETE FROM VagtUdstyrsListe WHERE ID = " & mID, Nothing)
        Return (rows <> 0)
    End Function

#End Region

#Region " ToString() Override "
    ''' <summary>
    ''' Builds text such as "VagtUdstyrsListe [mID = 5, mDisplay = True, ...]" by reflecting over
    ''' the instance fields instead of listing them by hand. New fields therefore appear
    ''' automatically.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New Text.StringBuilder
        sb.Append(Me.GetType().Name)
        sb.Append(" [")

        ' Without DeclaredOnly, inherited public fields are included, but private fields of
        ' BasicData are not. Reflection does not guarantee the order in which fields come back.
        Dim fields() As FieldInfo = Me.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Dim i As Integer = 0
        For i = 0 To fields.Length - 1
            If i > 0 Then
                sb.Append(", ")
            End If
            sb.Append(fields(i).Name)
            sb.Append(" = ")
            ' StringBuilder.Append(Object) writes the value's ToString result and appends nothing
            ' for a Nothing value.
            sb.Append(fields(i).GetValue(Me))
        Next
        sb.Append("]")
        Return sb.ToString()
    End Function
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Must run after mID refers to the saved row. Gem calls it only after a successful UPDATE or
    ''' INSERT, so that mUpdateTimeStamp matches the value the database holds.
    ''' </summary>
    Private Sub SetLastUpdateAfterInsertUpdate()
        Dim SqlToUse As String
        SqlToUse = "Select UpdateTimeStamp FROM VagtUdstyrsListe WHERE ID = " & mID
        mUpdateTimeStamp = SolBase.GetInstance.ExecuteScalar(SqlToUse, Nothing)
    End Sub
#End Region

#Region "HentAlle Function"

    ''' <summary>
    ''' pWhere is appended verbatim after " WHERE ", so it must be a complete SQL condition on this
    ''' table's columns, for example "VagtUdstyrsGruppe_ID = 3". Nothing or an empty string returns
    ''' every row.
    ''' </summary>
    Public Shared Function HentAlle(Optional ByVal pWhere As String = "") As List(Of VagtUdstyrsListe)
        Dim _VagtUdstyrsListeDS As New DataSet
        Dim SQLToUse As String
        ' Uses the same column order as HentFraId, because both feed GetByDr.
        SQLToUse = "SELECT ID,VagtUdstyrsGruppe_ID,TreeViewItems_ID,Cpu_kort,Display,Printer,Montenhed,Seddellaser," & ChipCardColum() & ",Magnetkortlaser,PC_kortlaser_A," & _
    "PC_kortlaser_B,Hukommelse_C,Skabsdor,PC_kort_A_B,DB,Netvarksenhed,Kommunikationskort,Modem," & _
    "Antipin,Alarm,AlarmResat,Advarsel,AdvarselResat,CreateDate," & _
    "UpdateTimeStamp " & _
           "FROM VagtUdstyrsListe"
        If Not String.IsNullOrEmpty(pWhere) Then
            SQLToUse += " WHERE " & pWhere
        End If
        Dim ReturnList As New List(Of VagtUdstyrsListe)
        Dim dr As SqlDataReader = SolBase.GetInstance().OpenDataReader(SQLToUse, Nothing)
        Try
            ' Each row becomes a new instance. An empty result yields an empty list, never
            ' Nothing.
            Do While dr.Read()
                Dim up As VagtUdstyrsListe = GetByDr(dr)
                ReturnList.Add(up)
            Loop
        Finally
            ' The reader is closed even if GetByDr throws partway through the loop, and the rows
            ' read so far are discarded with the exception.
            dr.Close()
        End Try
        Return ReturnList
    End Function
#End Region

#Region "SletFra Function"
    ''' <summary>
    ''' Removes every row of the given group in one statement. It returns True if at least one row
    ''' was deleted and False when none matched.
    ''' </summary>
    Public Shared Function SletFraVagtUdstyrsGruppe_ID(ByVal pVagtUdstyrsGruppe_ID As Long) As Boolean
        Dim rows As Int64 = SolBase.GetInstance().ExecuteQuery("DELETE FROM VagtUdstyrsListe WHERE VagtUdstyrsGruppe_ID = " & pVagtUdstyrsGruppe_ID, Nothing)
        Return (rows <> 0)
    End Function
#End Region

#Region "OtherFunctions"
    ''' <summary>
    ''' Queries the SQL Server catalog tables sysobjects and syscolumns for a VagtUdstyrsListe
    ''' column whose name starts with "chi". The result is spliced into HentFraId, HentAlle and both
    ''' branches of Gem, so it runs once per call of each.
    ''' </summary>
    Public Shared Function ChipCardColum() As String
        Dim objQuery As String = "SELECT syscolumns_1.name AS ColumnName " & _
"FROM sysobjects sysobjects_1 INNER JOIN " & _
        "syscolumns syscolumns_1 ON sysobjects_1.id = syscolumns_1.id " & _
"WHERE     (sysobjects_1.name = N'VagtUdstyrsListe') AND (syscolumns_1.name LIKE N'chi%')"
        ' ExecuteScalar returns the first column of the first row. If several columns match the
        ' pattern, only one of them is used.
        Return SolBase.GetInstance.ExecuteScalar(objQuery, Nothing)
    End Function
#End Region

#Region "Variable Enumeration"
    ''' <summary>
    ''' Members are listed in the same order as GetByDr's column ordinals, so each member's numeric
    ''' value, from ID = 0 to UpdateTimeStamp = 25, equals its column index.
    ''' </summary>
    Public Enum Variable
        ID
        VagtUdstyrsGruppe_ID
        TreeViewItems_ID
        Cpu_kort
        Display
        Printer
        Montenhed
        Seddellaser
        Chipkortlaser
        Magnetkortlaser
        PC_kortlaser_A
        PC_kortlaser_B
        Hukommelse_C
        Skabsdor
        PC_kort_A_B
        DB
        Netvarksenhed
        Kommunikationskort
        Modem
        Antipin
        Alarm
        AlarmResat
        Advarsel
        AdvarselResat
        CreateDate
        UpdateTimeStamp
    End Enum
#End Region


End Class
