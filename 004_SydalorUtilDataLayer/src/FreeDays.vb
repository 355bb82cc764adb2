Imports System.Data.SqlClient
Imports Sydalor.Util.Data


Public Class FreeDays
    Inherits BasicData

#Region "Variable declarations"

    ''' <summary>
    ''' Fields start at the type defaults: 0 for the Long keys, the default Date for the dates and
    ''' Nothing for the string. Gem treats an mID of 0 or -1 as a row that has not been stored yet.
    ''' </summary>
    Private mID As Long = Nothing
    Private mDateOfFreeDay As Date = Nothing
    Private mFreeday As String = Nothing
    Private mGroup_ID As Long = Nothing
    Private mCreateDate As Date = Nothing
    Private mUpdateTimeStamp As Date = Nothing

#End Region
#Region "Get/Set"
    Public Property ID() As Long
        Get
            ID = mID
        End Get
        Set(ByVal Value As Long)
            mID = Value
        End Set
    End Property
    Public Property DateOfFreeDay() As Date
        Get
            DateOfFreeDay = mDateOfFreeDay
        End Get
        Set(ByVal Value As Date)
            mDateOfFreeDay = Value
        End Set
    End Property
    Public Property Freeday() As String
        Get
            Freeday = mFreeday
        End Get
        Set(ByVal Value As String)
            mFreeday = Value
        End Set
    End Property
    Public Property Group_ID() As Long
        Get
            Group_ID = mGroup_ID
        End Get
        Set(ByVal Value As Long)
            mGroup_ID = Value
        End Set
    End Property
    Public Property CreateDate() As Date
        Get
            CreateDate = mCreateDate
        End Get
        Set(ByVal Value As Date)
            mCreateDate = Value
        End Set
    End Property
    Public Property UpdateTimeStamp() As Date
        Get
            UpdateTimeStamp = mUpdateTimeStamp
        End Get
        Set(ByVal Value As Date)
            mUpdateTimeStamp = Value
        End Set
    End Property
#End Region
#Region "Constructors"

    ''' <summary>
    ''' Builds an unsaved row with mID left at 0, so the first Gem call inserts it. UpdateTimeStamp
    ''' is filled only after a successful save reads it back, and CreateDate only when a row is
    ''' loaded.
    ''' </summary>
    Public Sub New(ByVal pDateOfFreeDay As Date, ByVal pFreeday As String, ByVal pGroup_ID As Long)
        MyBase.New()
        mDateOfFreeDay = pDateOfFreeDay
        mFreeday = pFreeday
        mGroup_ID = pGroup_ID
    End Sub

    ''' <summary>
    ''' Private so that only this class creates empty instances, which GetByDr then fills from a
    ''' reader.
    ''' </summary>
    Private Sub New()
        MyBase.New()
    End Sub

    Private Sub New(ByVal pID As Long, ByVal pDateOfFreeDay As Date, ByVal pFreeday As String, ByVal pGroup_ID As Long)
        MyBase.New()
        mID = pID
        mDateOfFreeDay = pDateOfFreeDay
        mFreeday = pFreeday
        mGroup_ID = pGroup_ID
    End Sub

#End Region
#Region " Get functions "

    ''' <summary>
    ''' Runs the adapter's select command straight into a reader and uses only the first row.
    ''' Returns Nothing when no row has the given ID.
    ''' </summary>
    Public Shared Function HentFraId(ByVal pId As Long) As FreeDays

        ' Get DataReader
        Dim lDR As SqlClient.SqlDataReader = SolBase.GetInstance.OpenDataAdapter( _
            "SELECT ID,DateOfFreeDay,Freeday,Group_ID,CreateDate,UpdateTimeStamp FROM FreeDays WHERE ID = " & pId).SelectCommand.ExecuteReader
        If Not lDR.Read Then
            ' No match found
            lDR.Close()
            Return Nothing
        End If

        ' Get a class instance
        Dim lclass As New FreeDays

        ' Populate class
        lclass = GetByDr(lDR)

        ' Close datareader
        lDR.Close()
        Return lclass

    End Function

    ''' <summary>
    ''' Maps reader columns by position, so ID, DateOfFreeDay, Freeday, Group_ID, CreateDate and
    ''' UpdateTimeStamp must keep this order in the SELECT lists of HentFraId and HentAlle.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlClient.SqlDataReader) As FreeDays
        Dim lClass As New FreeDays
        lClass.mID = Data(dr, 0)
        lClass.mDateOfFreeDay = Data(dr, 1)
        lClass.mFreeday = Data(dr, 2)
        lClass.mGroup_ID = Data(dr, 3)
        lClass.mCreateDate = Data(dr, 4)
        lClass.mUpdateTimeStamp = Data(dr, 5)

        Return lClass
    End Function
#End Region
#Region " Database persistence "
    ''' <summary>
    ''' Inserts when mID is 0 or -1 and updates otherwise. Returns True when the update touched a
    ''' row or the insert returned a non-zero identity. After either success the stored
    ''' UpdateTimeStamp is read back, because this object never sends its own.
    ''' </summary>
    Public Function Gem() As Boolean
        Dim lSQL As String
        Dim lRecsAffected As Long
        If (mID <> -1) And (mID <> 0) Then
            ' Only the three editable columns are written. UpdateTimeStamp takes the server's
            ' getdate(), and CreateDate is left as stored.
            lSQL = "UPDATE FreeDays SET " & "DateOfFreeDay = " & SqlVal(mDateOfFreeDay, False) & ", " & "Freeday =" & SqlVal(mFreeday, False) & ", " & "Group_ID =" & SqlVal(mGroup_ID, False) & ", " & "UpdateTimeStamp = getdate() WHERE ID = " & mID
            lRecsAffected = SolBase.GetInstance.ExecuteQuery(lSQL, Nothing)

            If lRecsAffected <> 0 Then
                SetLastUpdateAfterInsertUpdate()
            End If
            Return (lRecsAffected <> 0)
        Else
            ' The INSERT and SELECT @@IDENTITY run as one batch, so the scalar result is the new
            ' key and goes straight into mID. A result of 0 is reported as failure.
            lSQL = "INSERT INTO FreeDays " & "(DateOfFreeDay, Freeday, Group_ID) VALUES (" & SqlVal(mDateOfFreeDay, False) & ", " & SqlVal(mFreeday, False) & ", " & SqlVal(mGroup_ID, False) & "); SELECT   @@IDENTITY AS NewID;"
            mID = SolBase.GetInstance.ExecuteScalar(lSQL, Nothing)
            If mID <> 0 Then
                SetLastUpdateAfterInsertUpdate()
            End If
            Return (mID <> 0)
        End If

    End Function


    ''' <summary>
    ''' Deletes by ID and returns True when a non-zero row count comes back. Only an mID of -1
    ''' throws, so an unsaved object with mID 0 still sends a DELETE for ID 0.
    ''' </summary>
    Public Function Slet() As Boolean

        Dim lRes As Long
        If mID = -1 Then
            Throw New InvalidOperationException("Unable to delete " & "FreeDays" & ", as it doesn't have a primary key")
        End If

        lRes = SolBase.GetInstance.ExecuteQuery("DELETE FROM FreeDays WHERE " & "ID = " & mID, Nothing)
        Return (lRes <> 0)

    End Function

    ''' <summary>
    ''' Writes the instance fields that reflection returns for the runtime type, public or not, as
    ''' name = value pairs in brackets, e.g. FreeDays [mID = 5, mFreeday = ..., ...]. Fields appear
    ''' in the order reflection gives them.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim lSB As New Text.StringBuilder
        Dim i As Integer
        Dim lFields() As Reflection.FieldInfo

        lSB.Append(Me.GetType.Name)
        lSB.Append(" [")
        lFields = Me.GetType().GetFields(System.Reflection.BindingFlags.NonPublic Or _
                Reflection.BindingFlags.Instance Or _
                Reflection.BindingFlags.Public)
        For i = 0 To lFields.Length - 1
            If i > 0 Then
                lSB.Append(", ")
            End If
            lSB.Append(lFields(i).Name)
            lSB.Append(" = ")
            lSB.Append(lFields(i).GetValue(Me))
        Next

        lSB.Append("]")
        Return lSB.ToString
    End Function

    ''' <summary>
    ''' Relies on mID already holding the saved row's key, so the object ends up with the timestamp
    ''' the database stored.
    ''' </summary>
    Private Sub SetLastUpdateAfterInsertUpdate()
        Dim lSQL As String

        lSQL = "Select UpdateTimeStamp FROM FreeDays WHERE ID = " & mID
        mUpdateTimeStamp = SolBase.GetInstance.ExecuteScalar(lSQL, Nothing)

    End Sub
#End Region
#Region "Get All"
    ''' <summary>
    ''' pWhere is pasted after WHERE as raw SQL, so it must be a complete, non-empty condition; pass
    ''' 1 = 1 to get all rows. A Nothing reader is treated as no matches and gives an empty list.
    ''' </summary>
    Public Shared Function HentAlle(ByVal pWhere As String) As List(Of FreeDays)
        Dim lClassList As New List(Of FreeDays)
        Dim lSQL As String
        Dim lDR As SqlClient.SqlDataReader

        lSQL = "SELECT  ID,DateOfFreeDay,Freeday,Group_ID,CreateDate,UpdateTimeStamp FROM FreeDays WHERE " & pWhere


        ' Get DataReader
        lDR = SolBase.GetInstance.OpenDataReader(lSQL, Nothing)
        If lDR Is Nothing Then
            ' No records matched
            Return lClassList
        End If

        While lDR.Read
            lClassList.Add(GetByDr(lDR))
        End While

        lDR.Close()

        Return lClassList

    End Function

#End Region
#Region "Read Only properties (Enums if defined)"
    Public Enum Variable
        ID
        DateOfFreeDay
        Freeday
        Group_ID
        CreateDate
        UpdateTimeStamp
    End Enum

    ''' <summary>
    ''' Returns the column name for each enum member. Any value outside the enum gives an empty
    ''' string.
    ''' </summary>
    Private Shared Function getVariableName(ByVal vVariable As Variable) As String
        Select Case vVariable
            Case Variable.ID
                Return "ID"
            Case Variable.DateOfFreeDay
                Return "DateOfFreeDay"
            Case Variable.Freeday
                Return "Freeday"
            Case Variable.Group_ID
                Return "Group_ID"
            Case Variable.CreateDate
                Return "CreateDate"
            Case Variable.UpdateTimeStamp
                Return "UpdateTimeStamp"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Returns one column's distinct values, sorted by the database, as strings: DBNull becomes an
    ''' empty string and other values their ToString text. For Variable.Group_ID the query is SELECT
    ''' DISTINCT Group_ID FROM FreeDays ORDER BY Group_ID.
    ''' </summary>
    Public Shared Function GetUniqueValues(ByVal vVariable As Variable) As ArrayList
        Dim lRet As New ArrayList
        Dim lDS As New DataSet
        Dim lVariableName As String
        Dim i As Integer
        Dim lDT As DataTable

        ' Make sql
        lVariableName = getVariableName(vVariable)

        Dim lSQL As String
        lSQL = "SELECT DISTINCT " & lVariableName.ToString & " FROM " & "FreeDays" & " "
        lSQL &= " ORDER BY " & lVariableName.ToString

        ' Execute Query
        SolBase.GetInstance.FillDataSet(lSQL, lDS, "FreeDays", True)

        lDT = lDS.Tables("FreeDays")
        For i = 0 To lDT.Rows.Count - 1
            lRet.Add(IIf(IsDBNull(lDT.Rows(i).Item(0)), "", lDT.Rows(i).Item(0).ToString))
        Next i
        lDT = Nothing

        Return lRet
    End Function

#End Region

End Class
