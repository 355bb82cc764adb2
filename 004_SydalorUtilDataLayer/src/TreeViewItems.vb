' Turns rows of the TreeViewItems table into read-only objects and loads them through the shared
' SolBase instance. Every query feeds Parse, which reads columns by position: ID, sName,
' sFullName, Device_ID, iSort, and an optional sixth column that decides Active. HentAlle and
' HentFraDevice_ID start from selectStrActive, whose left join to Devices supplies MajorType as
' that sixth column. They then open a reader, parse the rows and close the reader in a Finally
' block. The nested ParentName class runs its own query, pairing each ST608 device with its tree
' item's name and the name of that item's parent.
Imports System.Data.SqlClient
Imports Sydalor.Util.Data

Public Class TreeViewItems
    Inherits BasicData
    Private mID As Long = 0
    Private msName As String = Nothing
    Private msFullName As String = Nothing
    Private mDevice_ID As Long = 0
    Private mActive As Boolean = Nothing
    Private mIsort As Integer

    Public ReadOnly Property ID() As Long
        Get
            Return Me.mID
        End Get

    End Property

    Public ReadOnly Property sName() As String
        Get

            Return Me.msName
        End Get

    End Property


    Public ReadOnly Property sFullName() As String
        Get

            Return Me.msFullName
        End Get

    End Property


    Public ReadOnly Property Device_ID() As Long
        Get

            Return Me.mDevice_ID

        End Get

    End Property

    Public ReadOnly Property Active() As Boolean
        Get

            Return Me.mActive

        End Get

    End Property


    Public ReadOnly Property iSort() As Integer
        Get

            Return Me.mIsort
        End Get

    End Property


    ''' <summary>
    ''' Private, so outside code cannot create items; they come only from Parse or from
    ''' HentFraDevice_ID's fallback.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Enum Variable
        ID
        sName
        sFullName
        Device_ID
        active
        isort

    End Enum

    Public Enum ItemTypes
        MP104
        FOLDER
    End Enum


    ''' <summary>
    ''' Parse reads these columns by index 0 to 4, so moving or adding a column here means changing
    ''' Parse too.
    ''' </summary>
    Protected Shared ReadOnly Property selectStr1() As String
        Get
            Return "SELECT ID,sName,sFullName,Device_ID,iSort "
        End Get
    End Property

    ''' <summary>
    ''' Returns only five columns, so Parse marks every row read through it as Active.
    ''' </summary>
    Protected Shared ReadOnly Property selectStrTree() As String
        Get
            Return selectStr1 & "FROM TreeViewItems "
        End Get
    End Property


    ''' <summary>
    ''' The left join keeps tree items that have no matching device; their MajorType comes back NULL
    ''' and Parse sets Active to False. Columns are qualified because both tables have an ID column.
    ''' </summary>
    Protected Shared ReadOnly Property selectStrActive() As String
        Get
            Return "SELECT TreeViewItems.ID,TreeViewItems.sName,TreeViewItems.sFullName,TreeViewItems.Device_ID , TreeViewItems.iSort,Devices.MajorType AS MajorType " &
                   "FROM TreeViewItems LEFT OUTER JOIN " &
                   "Devices ON TreeViewItems.Device_ID = Devices.ID"
        End Get
    End Property


    ''' <summary>
    ''' Expects the reader to be positioned on a row already. NULLs become defaults rather than
    ''' exceptions: ID -1, names empty strings, Device_ID and iSort 0.
    ''' </summary>
    Protected Shared Function Parse(ByVal r As SqlDataReader) As TreeViewItems
        Dim loTreeViewItems As New TreeViewItems

        If r.IsDBNull(0) Then
            loTreeViewItems.mID = -1
        Else
            loTreeViewItems.mID = r.GetInt64(0)
        End If

        If r.IsDBNull(1) Then
            loTreeViewItems.msName = ""
        Else
            loTreeViewItems.msName = r.GetString(1)
        End If

        If r.IsDBNull(2) Then
            loTreeViewItems.msFullName = ""
        Else
            loTreeViewItems.msFullName = r.GetString(2)
        End If

        If r.IsDBNull(3) Then
            loTreeViewItems.mDevice_ID = 0
        Else
            loTreeViewItems.mDevice_ID = r.GetInt64(3)
        End If

        If r.IsDBNull(4) Then
            loTreeViewItems.mIsort = 0
        Else
            loTreeViewItems.mIsort = r.GetInt32(4)
        End If


        ' With a sixth column, Active is True only when that value is non-NULL and non-empty, so
        ' MajorType NULL or '' gives False. With exactly five columns, every item counts as
        ' Active.
        If r.FieldCount > 5 Then
            If r.IsDBNull(5) Then
                loTreeViewItems.mActive = False
            Else
                loTreeViewItems.mActive = Not String.IsNullOrEmpty(r.GetString(5))
            End If
        Else
            loTreeViewItems.mActive = True
        End If

        Return loTreeViewItems
    End Function

    ''' <summary>
    ''' Reflects over the runtime type's instance fields, private ones included, producing text such
    ''' as "TreeViewItems [mID = 4, msName = Root, ...]".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim loSb As New System.Text.StringBuilder
        loSb.Append(Me.GetType.Name)
        loSb.Append(" [")

        Dim loFields As System.Reflection.FieldInfo() = Me.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)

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


    Public Class ParentName
        Public deviceID As Long
        Public group As Long
        Public sName As String
        Public parent As String
        Public Sub New()
        End Sub

        Public Shared Function SelectStr() As String
            ' Self-joins TreeViewItems: TreeViewItems_1 is the device's own item, and
            ' TreeViewItems is the item whose ID equals its iParentID. The inner joins drop
            ' devices that lack either item. The column order must match Parse.
            Return "SELECT Devices.ID, Devices.Group_ID, TreeViewItems_1.sName, TreeViewItems.sName AS Parent FROM Devices INNER JOIN  TreeViewItems AS TreeViewItems_1 ON Devices.ID = TreeViewItems_1.Device_ID INNER JOIN  TreeViewItems ON TreeViewItems_1.iParentID = TreeViewItems.ID WHERE (Devices.MajorType = 'ST608')"
        End Function


        ''' <summary>
        ''' GetInt64 and GetString throw on DBNull, so a NULL in any of the four columns, or any
        ''' other read error, makes this return Nothing instead of raising.
        ''' </summary>
        Public Shared Function Parse(ByVal re As SqlDataReader) As ParentName
            Dim lParentName As New ParentName
            Try


                lParentName.deviceID = re.GetInt64(0)
                lParentName.group = re.GetInt64(1)
                lParentName.sName = re.GetString(2)
                lParentName.parent = re.GetString(3)

            Catch ex As Exception
                lParentName = Nothing
            End Try

            Return lParentName
        End Function


        ''' <summary>
        ''' Keyed and sorted by device ID. It is empty when the reader could not be opened. Rows
        ''' that failed to parse or have a device ID of 0 or less are skipped, and for a repeated
        ''' device only the first row read is kept.
        ''' </summary>
        Public Shared Function ParentNames() As SortedList(Of Long, ParentName)
            Dim lParentNames As New SortedList(Of Long, ParentName)
            Dim lSa As SolBase = SolBase.GetInstance()
            Dim lsSql As String = SelectStr()
            Dim lDr As SqlDataReader = lSa.OpenDataReader(lsSql, Nothing)
            If lDr Is Nothing Then Return lParentNames
            Dim lParentName As ParentName

            Try
            While lDr.Read()
                lParentName = Parse(lDr)

                If lParentName IsNot Nothing Then
                    If lParentName.deviceID > 0 Then
                        Try
                            If (lParentNames.ContainsKey(lParentName.deviceID) = False) Then
                                lParentNames.Add(lParentName.deviceID, lParentName)
                            End If
                        Catch ex As Exception
                        End Try

                    End If

                End If
            End While

            Finally
                lDr.Close()
            End Try

            Return lParentNames

        End Function


    End Class

    ''' <summary>
    ''' pWhere is appended verbatim after the join, so a column present in both tables must be
    ''' qualified, for example "TreeViewItems.ID = 5". The onlyActive filter runs in memory after
    ''' Parse, not in SQL.
    ''' </summary>
    Public Shared Function HentAlle(onlyActive As Boolean, Optional pWhere As String = "") As List(Of TreeViewItems)
        Dim lsSql As String = selectStrActive
        If (String.IsNullOrEmpty(pWhere) = False) Then
            lsSql &= " WHERE " & pWhere
        End If

        Dim llist As New List(Of TreeViewItems)

        Dim lsa As SolBase = SolBase.GetInstance()
        Dim lDr As SqlDataReader = lsa.OpenDataReader(lsSql, Nothing)
        If lDr Is Nothing Then Return llist

        ' Exceptions while reading are discarded, so the list holds the rows added before a
        ' failure, and the reader is still closed.
        Try
            While lDr.Read()
                Dim lTreeViewItems As TreeViewItems = Parse(lDr)
                If onlyActive Then
                    If lTreeViewItems.Active Then
                        llist.Add(lTreeViewItems)
                    End If
                Else
                    llist.Add(lTreeViewItems)
                End If

            End While

        Catch ex As Exception
        Finally
            lDr.Close()
        End Try

        Return llist
    End Function

    ''' <summary>
    ''' ID, sName, sFullName and Device_ID map to their column names; any other member returns an
    ''' empty string.
    ''' </summary>
    Private Shared Function getVariableName(vVariable As Variable) As String
        Select Case vVariable
            Case Variable.ID
                Return "ID"
            Case Variable.sName
                Return "sName"
            Case Variable.sFullName
                Return "sFullName"
            Case Variable.Device_ID
                Return "Device_ID"

            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Never returns Nothing. If the reader cannot be opened, no row matches or reading fails, the
    ''' caller gets a blank item with ID 0. When several rows match, only the first is parsed.
    ''' </summary>
    Public Shared Function HentFraDevice_ID(pDevice_ID As Long) As TreeViewItems
        Dim lsa As SolBase = SolBase.GetInstance()
        Dim lsSql As String = selectStrActive & " WHERE Device_ID = " & pDevice_ID
        Dim lDr As SqlDataReader = lsa.OpenDataReader(lsSql, Nothing)
        Dim lTreeViewItems As New TreeViewItems
        If lDr Is Nothing Then Return lTreeViewItems


        Try
            If (lDr.Read() = True) Then
                lTreeViewItems = Parse(lDr)
            End If
        Catch ex As Exception

        Finally
            lDr.Close()

        End Try

        Return lTreeViewItems
    End Function


End Class
