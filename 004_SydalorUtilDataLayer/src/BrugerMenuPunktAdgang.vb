Imports System.Text
Imports System.Data.SqlClient

''' <summary>
''' Maps rows of BrugerMenuPunktAdgang, each linking a Bruger_ID and a MenuPunkt_ID under an
''' INITIALCATALOG text. Unlike the other two classes, it keeps no timestamps in memory and reads
''' through the SelectCommand of the adapter that OpenDataAdapter returns.
''' </summary>
Public Class BrugerMenuPunktAdgang
    Inherits BasicData
    ''' <summary>
    ''' mID stays 0, so the first Gem call inserts.
    ''' </summary>
    Public Sub New(ByVal pINITIALCATALOG As String, ByVal pBruger_ID As Long, ByVal pMenuPunkt_ID As Long)

        mINITIALCATALOG = pINITIALCATALOG
        mBruger_ID = pBruger_ID
        mMenuPunkt_ID = pMenuPunkt_ID

    End Sub

    Private Sub New()
    End Sub

    Private Sub New(ByVal pID As Long, ByVal pINITIALCATALOG As String, ByVal pBruger_ID As Long, ByVal pMenuPunkt_ID As Long)

        mID = pID
        mINITIALCATALOG = pINITIALCATALOG
        mBruger_ID = pBruger_ID
        mMenuPunkt_ID = pMenuPunkt_ID

    End Sub


    ''' <summary>
    ''' Builds the query from selectstr and runs the adapter's SelectCommand directly as a reader.
    ''' Returns Nothing when no row matches.
    ''' </summary>
    Public Shared Function HentFraId(ByVal pId As Long) As BrugerMenuPunktAdgang

        Dim reader As SqlDataReader

        reader = Util.Data.SolBase.GetInstance.OpenDataAdapter(selectstr & " WHERE ID = " & pId).SelectCommand.ExecuteReader()


        If Not reader.Read Then
            reader.Close()
            Return Nothing
        End If
        Dim objekt As New BrugerMenuPunktAdgang
        objekt = GetByDr(reader)
        reader.Close()

        Return objekt

    End Function


    ''' <summary>
    ''' The column order here fixes the ordinals GetByDr reads and the Variable enum values. The
    ''' trailing space lets callers append " WHERE ..." directly.
    ''' </summary>
    Private Shared ReadOnly Property selectstr() As String
        Get
            Return "SELECT " &
            "ID," &
            "INITIALCATALOG," &
            "Bruger_ID," &
            "MenuPunkt_ID" &
            " FROM BrugerMenuPunktAdgang "
        End Get
    End Property

    ''' <summary>
    ''' Expects the reader to already be on a row. Positions 0 to 3 follow selectstr.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlDataReader) As BrugerMenuPunktAdgang

        Dim objekt As New BrugerMenuPunktAdgang

        objekt.mID = CType(Data(dr, 0), Long)
        objekt.mINITIALCATALOG = CType(Data(dr, 1), String)
        objekt.mBruger_ID = CType(Data(dr, 2), Long)
        objekt.mMenuPunkt_ID = CType(Data(dr, 3), Long)

        Return objekt

    End Function


    ''' <summary>
    ''' Both paths write an UpdateTimeStamp column, but the class has no field for it and nothing
    ''' reloads it afterwards.
    ''' </summary>
    Public Function Gem() As Boolean

        Dim cmdText As String


        ' Both 0 and -1 mean unsaved and lead to INSERT.
        If Not mID = -1 And Not mID = 0 Then

            cmdText = "UPDATE BrugerMenuPunktAdgang SET INITIALCATALOG = " & sqlVal(mINITIALCATALOG, False) &
            ", Bruger_ID =" & sqlVal(mBruger_ID, False) &
            ", MenuPunkt_ID =" & sqlVal(mMenuPunkt_ID, False) &
            ", UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) " & _
            "WHERE ID = " & mID
            Dim RowsAffected As Long = Util.Data.SolBase.GetInstance.ExecuteQuery(cmdText, Nothing)
            ' A nonzero row count converts to True.
            Return RowsAffected

        Else

            cmdText = "INSERT INTO BrugerMenuPunktAdgang (INITIALCATALOG, Bruger_ID, MenuPunkt_ID, UpdateTimeStamp) VALUES (" & sqlVal(mINITIALCATALOG, False) &
                    ", " & sqlVal(mBruger_ID, False) &
                    ", " & sqlVal(mMenuPunkt_ID, False) &
                    ",  getdate()); SELECT   @@IDENTITY AS NewID;"

            ' The batch ends with SELECT @@IDENTITY, so the scalar is the new row's identity,
            ' converted implicitly to Long.
            mID = Util.Data.SolBase.GetInstance.ExecuteScalar(cmdText, Nothing)

            Return mID

        End If

    End Function


    Public Function Slet() As Boolean

        Dim cmdText As String


        ' Only -1 is refused. A nonzero count of deleted rows returns True.
        If mID = -1 Then _
        Throw New InvalidOperationException("Unable to delete BrugerMenuPunktAdgang, as it doesn't have a primary key")

        cmdText = "DELETE FROM BrugerMenuPunktAdgang WHERE ID = " & mID
        Dim RowsAffected As Long = Util.Data.SolBase.GetInstance.ExecuteQuery(cmdText, Nothing)

        Return RowsAffected
    End Function


    ''' <summary>
    ''' Same reflection-based format as in the other classes: type name, then Name = value for each
    ''' instance field.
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
    ''' pWhere is inserted after WHERE exactly as given, so it must be a complete SQL condition; an
    ''' empty string or Nothing loads all rows. The result is keyed by MenuPunkt_ID, not ID, so
    ''' entries sort by menu item. SortedList.Add throws ArgumentException if two loaded rows share
    ''' a MenuPunkt_ID.
    ''' </summary>
    Public Shared Function HentAlle(Optional ByVal pWhere As String = "") As SortedList(Of Long, BrugerMenuPunktAdgang)
        Dim _dataAdapter As SqlDataAdapter = Nothing
        Dim arr As New SortedList(Of Long, BrugerMenuPunktAdgang)

        If String.IsNullOrEmpty(pWhere) Then
            _dataAdapter = Util.Data.SolBase.GetInstance.OpenDataAdapter(selectstr)
        Else
            _dataAdapter = Util.Data.SolBase.GetInstance.OpenDataAdapter(selectstr & " WHERE " & pWhere)
        End If

        ' Without an adapter there is nothing to read, so the empty list is returned instead of
        ' Nothing.
        If _dataAdapter Is Nothing Then Return arr


        Dim objekt As BrugerMenuPunktAdgang
        Dim reader As SqlDataReader = Nothing

        Try
            reader = _dataAdapter.SelectCommand.ExecuteReader()
            While reader.Read()

                objekt = GetByDr(reader)
                arr.Add(objekt.MenuPunkt_ID, objekt)

            End While
        Catch ex As Exception
            ' A bare Throw passes the original exception on with its stack trace intact.
            Throw
        Finally
            ' The reader is closed on both success and failure. Any error from Close itself is
            ' swallowed, so it cannot replace an exception that is already propagating.
            Try
                If reader IsNot Nothing Then reader.Close()
            Catch ex As Exception
            End Try
        End Try

        Return arr


    End Function

    ''' <summary>
    ''' Translates an enum value into its column name for GetUniqueValues. Values outside the four
    ''' members give an empty string.
    ''' </summary>
    Private Shared Function getVariableName(ByVal vVariable As Variable) As String

        Select Case vVariable
            Case Variable.ID
                Return "ID"
            Case Variable.INITIALCATALOG
                Return "INITIALCATALOG"
            Case Variable.Bruger_ID
                Return "Bruger_ID"
            Case Variable.MenuPunkt_ID
                Return "MenuPunkt_ID"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Returns each distinct value of one column, sorted, as strings. The default "1 = 1" keeps the
    ''' WHERE clause valid when no filter is given. For example, MenuPunkt_ID values 7, 3, 7 give
    ''' "3", "7".
    ''' </summary>
    Public Shared Function GetUniqueValues(ByVal vVariable As Variable, Optional pWhere As String = "1 = 1") As ArrayList

        Dim uniqueList As New ArrayList
        Dim dSet As New DataSet
        Dim i As Integer
        Dim sTemp As String = getVariableName(vVariable)
        Dim sSQL As String
        sSQL = "SELECT DISTINCT " & sTemp.ToString & " FROM BrugerMenuPunktAdgang "
        sSQL = sSQL & "WHERE " & pWhere & " "
        sSQL = sSQL & "ORDER BY " & sTemp.ToString
        Util.Data.SolBase.GetInstance.FillDataSet(sSQL, dSet, "BrugerMenuPunktAdgang", True)
        Dim dTable As DataTable = dSet.Tables("BrugerMenuPunktAdgang")
        For i = 0 To dTable.Rows.Count - 1
            ' IIf evaluates both branches. DBNull.ToString returns an empty string, so the null
            ' case does not throw and stores "".
            uniqueList.Add(IIf(IsDBNull(dTable.Rows(i)(0)), "", dTable.Rows(i)(0).ToString))
        Next
        dTable = Nothing

        Return uniqueList
    End Function

    ''' <summary>
    ''' Returns True as soon as at least one row matches all three values; the selected columns are
    ''' never read. Quotes in pINITIALCATALOG are doubled, and the two Long arguments are appended
    ''' as digits.
    ''' </summary>
    Public Shared Function Exists(pINITIALCATALOG As String, pBruger_ID As Long, pMenuPunkt_ID As Long) As Boolean

        Dim reader As IDataReader
        Dim sSQL As String

        sSQL = "SELECT ID,INITIALCATALOG,Bruger_ID,MenuPunkt_ID,CreateDate,UpdateTimeStamp FROM BrugerMenuPunktAdgang" _
          & " WHERE INITIALCATALOG = '" & Replace(pINITIALCATALOG, "'", "''") & "' AND Bruger_ID = " & pBruger_ID &
          " AND MenuPunkt_ID = " & pMenuPunkt_ID

        reader = Util.Data.SolBase.GetInstance.OpenDataAdapter(sSQL).SelectCommand.ExecuteReader()

        If Not reader.Read Then
            reader.Close()
            Return False
        Else
            reader.Close()
            Return True
        End If

    End Function

    #Region "Variable Declarations"
    ''' <summary>
    ''' 0 means the object has not been stored yet.
    ''' </summary>
    Private mID As Long = 0
    Private mINITIALCATALOG As String = Nothing
    Private mBruger_ID As Long = 0
    Private mMenuPunkt_ID As Long = 0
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

    Public Property INITIALCATALOG() As String
        Get
            Return mINITIALCATALOG
        End Get
        Set(ByVal Value As String)
            mINITIALCATALOG = Value
        End Set
    End Property

    Public Property Bruger_ID() As Long
        Get
            Return mBruger_ID
        End Get
        Set(ByVal Value As Long)
            mBruger_ID = Value
        End Set
    End Property

    Public Property MenuPunkt_ID() As Long
        Get
            Return mMenuPunkt_ID
        End Get
        Set(ByVal Value As Long)
            mMenuPunkt_ID = Value
        End Set
    End Property

    #End Region

    ' Enums
    #Region "Enums"
    ''' <summary>
    ''' Members equal the column positions in selectstr, and getVariableName maps them back to
    ''' column names.
    ''' </summary>
    Public Enum Variable
        ID = 0
        INITIALCATALOG = 1
        Bruger_ID = 2
        MenuPunkt_ID = 3
    End Enum
    #End Region

End Class
