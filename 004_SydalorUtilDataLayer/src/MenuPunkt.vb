Option Explicit On

Imports Sydalor.Util.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text

''' <summary>
''' Represents one row of the MenuPunkt table; the shared methods read rows through SolBase readers
''' and build instances with GetByDr.
''' </summary>
Public Class MenuPunkt
    Inherits BasicData
    ''' <summary>
    ''' Members mirror the table's columns, and getVariableName turns them into column-name strings.
    ''' </summary>
    Enum Variable
        ID
        MenuID
        MenuTekst
        HlpTekst
        Modul_ID
        AnvendesAfSystem_ID
        Type
    End Enum

    ''' <summary>
    ''' ID stays 0 until an instance is filled from a database row.
    ''' </summary>
    Private mID As Long = 0
    Private mMenuID As Long = 0
    Private mMenuTekst As String = Nothing
    Private mHlpTekst As String = Nothing
    Private mModul_ID As Long = 0
    Private mAnvendesAfSystem_ID As Long = 0
    Private mType As String = Nothing

    Public Property ID As Long
        Get
            Return mID
        End Get
        Set(value As Long)
            mID = value
        End Set
    End Property
    Public Property MenuID As Long
        Get
            Return mMenuID
        End Get
        Set(value As Long)
            mMenuID = value
        End Set
    End Property
    Public Property MenuTekst As String
        Get
            Return mMenuTekst
        End Get
        Set(value As String)
            mMenuTekst = value
        End Set
    End Property
    Public Property HlpTekst As String
        Get
            Return mHlpTekst
        End Get
        Set(value As String)
            mHlpTekst = value
        End Set
    End Property
    Public Property Modul_ID As Long
        Get
            Return mModul_ID
        End Get
        Set(value As Long)
            mModul_ID = value
        End Set
    End Property
    Public Property AnvendesAfSystem_ID As Long
        Get
            Return mAnvendesAfSystem_ID
        End Get
        Set(value As Long)
            mAnvendesAfSystem_ID = value
        End Set
    End Property
    Public Property type As String
        Get
            Return mType
        End Get
        Set(value As String)
            mType = value
        End Set
    End Property
    ''' <summary>
    ''' Used for items not yet loaded from the table, so ID stays 0 and Type stays Nothing.
    ''' </summary>
    Sub New(ByVal pMenuID As Long, ByVal pMenuTekst As String, ByVal pHlpTekst As String, ByVal pModul_ID As Long, ByVal pAnvendesAfSystem_ID As Long)
        mMenuID = pMenuID
        mMenuTekst = pMenuTekst
        mHlpTekst = pHlpTekst
        mModul_ID = pModul_ID
        mAnvendesAfSystem_ID = pAnvendesAfSystem_ID
    End Sub
    ''' <summary>
    ''' Needed by the object initializer in GetByDr, which then sets the private fields directly.
    ''' </summary>
    Private Sub New()
    End Sub
    Private Sub New(ByVal pID As Long, ByVal pMenuID As Long, ByVal pMenuTekst As String, ByVal pHlpTekst As String, ByVal pModul_ID As Long, ByVal pAnvendesAfSystem_ID As Long)
        mID = pID
        mMenuID = pMenuID
        mMenuTekst = pMenuTekst
        mHlpTekst = pHlpTekst
        mModul_ID = pModul_ID
        mAnvendesAfSystem_ID = pAnvendesAfSystem_ID
    End Sub
    ''' <summary>
    ''' Appends the number straight into the query and uses only the first row; it returns Nothing
    ''' when no row matches, and closes the reader on both paths.
    ''' </summary>
    Public Shared Function HentFraId(ByVal pId As Long) As MenuPunkt
        Dim sql = selectStr & " WHERE ID = " & pId
        Dim dr As SqlDataReader = SolBase.GetInstance().OpenDataReader(sql, Nothing)
        If Not dr.Read() Then
            dr.Close()
            Return Nothing
        Else
            Dim _Item As New MenuPunkt
            _Item = GetByDr(dr)
            dr.Close()
            Return _Item
        End If
    End Function

    ''' <summary>
    ''' Column order is fixed because GetByDr reads by position 0 to 6; the trailing space lets
    ''' callers append " WHERE ..." directly.
    ''' </summary>
    Protected Shared ReadOnly Property selectStr As String
        Get
            Return "SELECT ID, MenuID, MenuTekst, HlpTekst, Modul_ID, AnvendesAfSystem_ID, Type FROM MenuPunkt "
        End Get
    End Property
    ''' <summary>
    ''' Expects the reader to already be positioned on a row by Read; each ordinal must match the
    ''' column order in selectStr.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlDataReader) As MenuPunkt
        Return New MenuPunkt With {
            .mID = CLng(Data(dr, 0)),
            .mMenuID = CLng(Data(dr, 1)),
            .mMenuTekst = CStr(Data(dr, 2)),
            .mHlpTekst = CStr(Data(dr, 3)),
            .mModul_ID = CLng(Data(dr, 4)),
            .mAnvendesAfSystem_ID = CLng(Data(dr, 5)),
            .mType = CStr(Data(dr, 6))
        }
    End Function

    ''' <summary>
    ''' Uses reflection on the runtime type's instance fields, public and non-public, so a loaded
    ''' row prints like "MenuPunkt [mID = 5, mMenuID = 2, ...]".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New StringBuilder()
        sb.Append(MyBase.GetType().Name)
        sb.Append(" [")
        Dim fields As FieldInfo() = Me.GetType().GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)

        For i As Integer = 0 To fields.Length - 1
            If (i > 0) Then
                sb.Append(", ")
            End If
            sb.Append(fields(i).Name)
            sb.Append(" = ")
            sb.Append(fields(i).GetValue(Me))
        Next i
        sb.Append("]")
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' pWhere is a raw SQL condition without the WHERE keyword, and an empty or Nothing value
    ''' returns every row.
    ''' </summary>
    Public Shared Function HentAlle(Optional ByVal pWhere As String = "") As List(Of MenuPunkt)
        Dim dr As SqlDataReader = Nothing
        Try
            If (String.IsNullOrEmpty(pWhere)) Then
                dr = SolBase.GetInstance().OpenDataReader(selectStr, Nothing)
            Else
                dr = SolBase.GetInstance().OpenDataReader(selectStr & " WHERE " & pWhere, Nothing)
            End If
        Catch ex As Exception
            dr = Nothing
        End Try

        Dim liste As New List(Of MenuPunkt)

        If dr Is Nothing Then
            Return liste
        End If

        ' If a read or conversion fails partway, the rows collected so far are still returned;
        ' Finally closes the reader in either case.
        Try
            While dr.Read()
                liste.Add(GetByDr(dr))
            End While
        Catch ex As Exception
        Finally
            dr.Close()
        End Try
        Return liste
    End Function
    ''' <summary>
    ''' Maps each enum member to its column name; members not listed, such as Type, fall to Case
    ''' Else and give an empty string.
    ''' </summary>
    Private Shared Function getVariableName(ByVal vVariable As Variable) As String
        Select Case vVariable
            Case Variable.ID
                Return "ID"
            Case Variable.MenuID
                Return "MenuID"
            Case Variable.MenuTekst
                Return "MenuTekst"
            Case Variable.HlpTekst
                Return "HlpTekst"
            Case Variable.Modul_ID
                Return "Modul_ID"
            Case Variable.AnvendesAfSystem_ID
                Return "AnvendesAfSystem_ID"
            Case Else
                Return ""
        End Select
    End Function
    Public Shared Function GetByMenuID(ByVal pMenuID As Integer) As List(Of MenuPunkt)
        ' For pMenuID 7 the query becomes selectStr & " WHERE  MenuID=7".
        Return HentAlle(" MenuID=" & pMenuID.ToString)
    End Function
    ''' <summary>
    ''' Finds the help text of a menu item by its text within a menu group, joining on
    ''' MenuPunkt.MenuID = Menu.ID; it returns "" when nothing matches.
    ''' </summary>
    Public Shared Function HentHlpTekst(ByVal pMenuGruppe As String, ByVal pMenuPunkt As String) As String
        Dim sSql As String
        Dim dr As SqlDataReader
        ' Single quotes in both inputs are doubled so they stay inside the SQL string literals;
        ' for example, it's becomes it''s.
        sSql = "SELECT MenuPunkt.HlpTekst FROM MenuPunkt, Menu WHERE MenuTekst = '" & Replace(pMenuPunkt, "'", "''") & "' AND Menu.Menu = '" & Replace(pMenuGruppe, "'", "''") & "' AND MenuPunkt.MenuID=Menu.ID"
        dr = SolBase.GetInstance().OpenDataReader(sSql, Nothing)
        If Not dr.Read() Then
            dr.Close()
            Return ""
        Else
            ' Only the first matching row is used, and a NULL HlpTekst is returned as "".
            Dim _HlpTekst As String = If(dr.IsDBNull(0), "", dr.GetString(0))
            dr.Close()
            Return _HlpTekst
        End If
    End Function

End Class
