' Writes the rows of a Windows Forms ListView into a table of an Excel workbook through the Jet
' OLE DB provider, and can open the workbook in Excel. Append and Overwrite follow one path. Open
' builds the connection, and CreateTable opens it, makes sure the table exists and returns a
' command bound to the open connection. Insert then fills that command's parameters for each row.
' Every column is created as a MEMO column named after the ListView column header, and each row
' writes the item's subitems in column order.
Imports Sydalor.Util.DataLayer
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Diagnostics

Namespace Global.Sydalor.Util.IO
Public Class Excel___test
    Dim exFile As String


    Public Sub New(ByVal excelFileName As String)
        exFile = excelFileName

    End Sub

#Region " Private methods "

    ''' <summary>
    ''' The connection is only constructed here; CreateTable opens it.
    ''' </summary>
    Private Function Open() As OleDbConnection
        Return New OleDbConnection("provider=Microsoft.Jet.OLEDB.4.0; data source=" & exFile & "; Extended Properties=Excel 8.0;")
    End Function

    ''' <summary>
    ''' Example: headers A and B give 'CREATE TABLE [t] (A MEMO , B MEMO  )'; header texts go in
    ''' without brackets.
    ''' </summary>
    Private Function CreateTableStr(ByVal table As String, ByVal lView As ListView) As String
        Dim ret As String = "CREATE TABLE [" & table & "] ("
        With lView
            Dim b As Integer = .Columns.Count - 1
            For i As Integer = 0 To b
                If i < b Then
                    ret = ret & .Columns(i).Text & " MEMO , "
                Else
                    ret = ret & .Columns(i).Text & " MEMO  "
                End If

            Next
        End With
        ret = ret & ")"
        Return ret
    End Function

    Private Function CreateTable(ByVal conn As OleDbConnection, ByVal table As String, ByVal lView As ListView) As OleDbCommand
        Dim cmd As New OleDbCommand
        cmd.Connection = conn
        ' The count query is a probe: if it throws, the table is taken as missing and is created
        ' from the ListView headers. If creating it also fails, the connection is closed and
        ' Nothing is returned. Otherwise the returned command holds the still open connection,
        ' which the caller must close.
        cmd.CommandText = "Select count(*) from " & table
        conn.Open()
        Try
            Dim dr As OleDbDataReader = cmd.ExecuteReader
            If Not dr Is Nothing Then
                dr.Close()
            End If
        Catch ex As Exception
            cmd.CommandText = CreateTableStr(table, lView)
            Try
                cmd.ExecuteNonQuery()
            Catch ex2 As Exception
                cmd = Nothing
            End Try
        End Try
        If cmd Is Nothing Then
            conn.Close()
            Return Nothing
        Else
            Return cmd
        End If
    End Function

    ''' <summary>
    ''' count is the last column index, not the column count: with three columns count is 2 and the
    ''' text is 'Insert into [t] Values (? , ? , ? )'. OLE DB binds parameters by position, so their
    ''' order must match the placeholders. The item needs a subitem for every column, and the caller
    ''' must assign the returned text to CommandText.
    ''' </summary>
    Private Function Insert(ByVal cmd As OleDbCommand, ByVal table As String, ByVal item As ListViewItem, ByVal count As Integer) As String
        Dim ret As String = "Insert into [" & table & "] Values ("
        cmd.Parameters.Clear()
        For i As Integer = 0 To count
            If i < count Then
                ret = ret & "? , "
            Else
                ret = ret & "? "
            End If
            cmd.Parameters.AddWithValue("p" & i, item.SubItems(i).Text)
        Next
        ret = ret & ")"
        Return ret
    End Function

#End Region

#Region " Public methods "

    Public Function Append(ByVal table As String, ByVal lView As ListView, ByVal onlySelected As Boolean) As Boolean
        Dim conn As New OleDbConnection
        Try
            conn = Open()
        Catch
        End Try

        If conn Is Nothing Then
            Return False
        End If
        Dim cmd As OleDbCommand = CreateTable(conn, table, lView)
        If cmd Is Nothing Then
            Return False
        End If
        Dim columnCount As Integer = lView.Columns.Count - 1

        ' Pos starts empty and is resized to the number of rows to copy, so with no items or no
        ' selection nothing is inserted and True is still returned.
        Dim Pos(-1) As ListViewItem
        If onlySelected Then
            ReDim Preserve Pos(lView.SelectedItems.Count - 1)
            lView.SelectedItems.CopyTo(Pos, 0)
        Else
            ReDim Preserve Pos(lView.Items.Count - 1)
            lView.Items.CopyTo(Pos, 0)
        End If

        Try
            For i As Integer = 0 To Pos.Length - 1
                cmd.CommandText = Insert(cmd, table, Pos(i), columnCount)
                cmd.ExecuteNonQuery()
            Next
        Finally
            ' The connection is closed even when an insert throws, and the exception still
            ' propagates to the caller.
            conn.Close()
        End Try
        Return True
    End Function
    Public Function Overwrite(ByVal table As String, ByVal lView As ListView, ByVal onlySelected As Boolean) As Boolean
        Dim conn As New OleDbConnection
        Try
            conn = Open()
        Catch
        End Try

        If conn Is Nothing Then
            Return False
        End If
        Dim cmd As OleDbCommand = CreateTable(conn, table, lView)
        If cmd Is Nothing Then
            Return False
        End If

        ' Every row already in the table is deleted before the inserts, so only the chosen items
        ' remain.
        cmd.CommandText = "DELETE FROM " & table
        cmd.ExecuteNonQuery()

        Dim columnCount As Integer = lView.Columns.Count - 1

        Dim Pos(-1) As ListViewItem
        If onlySelected Then
            ReDim Preserve Pos(lView.SelectedItems.Count - 1)
            lView.SelectedItems.CopyTo(Pos, 0)
        Else
            ReDim Preserve Pos(lView.Items.Count - 1)
            lView.Items.CopyTo(Pos, 0)
        End If

        For i As Integer = 0 To Pos.Length - 1
            cmd.CommandText = Insert(cmd, table, Pos(i), columnCount)
            cmd.ExecuteNonQuery()
        Next
        conn.Close()
        Return True
    End Function

    Public Sub Show()
        If exFile <> "" Then
            ' The path is wrapped in quotes so a path with spaces stays a single argument.
            Process.Start("excel.exe", """" & exFile & """")
        End If
    End Sub

#End Region

End Class
End Namespace
