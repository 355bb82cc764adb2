Imports System.Data.SqlClient

Namespace Global.Sydalor.Util.Data
''' <summary>
''' The one database connection the program shares. Open points it at a catalog; every later call
''' runs on that catalog, and a call made after Close opens the last catalog again.
''' </summary>
Public Class SolBase
    ''' <summary>
    ''' The single instance is created when the type is first used; GetInstance always returns this
    ''' same object.
    ''' </summary>
    Private Shared mInstance As New SolBase
    ''' <summary>
    ''' Every command, reader and adapter runs on this one connection. Without MARS in the
    ''' connection string, an open reader must be closed before the next command.
    ''' </summary>
    Private mConnection As New SqlConnection

    Public Shared Function GetInstance() As SolBase
        Return mInstance
    End Function

    Public ReadOnly Property DBConnection() As SqlConnection
        Get
            Return mConnection
        End Get
    End Property

    Public Function Open(ByVal pDataSource As String, ByVal pInitialCatalog As String, ByVal pUserID As String, ByVal pPassword As String) As Boolean
        ' The connection is closed first, because a SqlConnection's ConnectionString can only be
        ' changed while it is closed.
        Close()
        mConnection.ConnectionString = "packet size=4096;user id=" & pUserID & ";password=" & pPassword & ";data source=" & pDataSource & _
            ";persist security info=False;initial catalog=" & pInitialCatalog
        ' On failure the message is printed and False returned. The connection string stays set,
        ' so the next Command tries to open again.
        Try
            mConnection.Open()
            Return True
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return False
        End Try
    End Function

    Public Sub Close()
        mConnection.Close()
    End Sub

    Public Function IsOpen() As Boolean
        Return mConnection.State = ConnectionState.Open
    End Function

    Private Function Command(ByVal pSql As String, ByVal pParameters As ArrayList) As SqlCommand
        ' The connection is opened on demand, so calls made after Close, or after a failed Open,
        ' reconnect with the last connection string.
        If Not IsOpen() Then mConnection.Open()
        Dim lCmd As New SqlCommand(pSql, mConnection)
        If pParameters IsNot Nothing Then
            For Each lParameter As SqlParameter In pParameters
                lCmd.Parameters.Add(lParameter)
            Next
        End If
        Return lCmd
    End Function

    Public Function OpenDataReader(ByVal pSql As String, Optional ByVal pParameters As ArrayList = Nothing) As SqlDataReader
        Try
            ' The returned reader keeps the shared connection busy until the caller closes it.
            Return Command(pSql, pParameters).ExecuteReader()
        Catch ex As Exception
            Console.WriteLine(ex.Message & vbCrLf & pSql)
            Return Nothing
        End Try
    End Function

    ''' <summary>Returns the number of rows the statement touched, or -1 when it failed.</summary>
    Public Function ExecuteQuery(ByVal pSql As String, Optional ByVal pParameters As ArrayList = Nothing) As Integer
        Try
            Return Command(pSql, pParameters).ExecuteNonQuery()
        Catch ex As Exception
            Console.WriteLine(ex.Message & vbCrLf & pSql)
            Return -1
        End Try
    End Function

    Public Function ExecuteScalar(ByVal pSql As String, Optional ByVal pParameters As ArrayList = Nothing) As Object
        Try
            Dim lValue As Object = Command(pSql, pParameters).ExecuteScalar()
            ' DBNull becomes Nothing, so callers assigning the result to a Long or Date get 0 or
            ' the default date, for example MAX over an empty table.
            If IsDBNull(lValue) Then Return Nothing
            Return lValue
        Catch ex As Exception
            Console.WriteLine(ex.Message & vbCrLf & pSql)
            Return Nothing
        End Try
    End Function

    Public Function FillDataSet(ByVal pSql As String, ByVal pDataSet As DataSet, ByVal pTableName As String, ByVal pClearTable As Boolean) As Long
        ' The table is cleared only if it exists; otherwise Fill creates it. Fill returns the
        ' number of rows added, and an error gives -1.
        If pClearTable AndAlso pDataSet.Tables.Contains(pTableName) Then pDataSet.Tables(pTableName).Clear()
        Try
            Return New SqlDataAdapter(Command(pSql, Nothing)).Fill(pDataSet, pTableName)
        Catch ex As Exception
            Console.WriteLine(ex.Message & vbCrLf & pSql)
            Return -1
        End Try
    End Function

    Public Function OpenDataAdapter(ByVal pSql As String) As SqlDataAdapter
        ' The connection is opened here by Command, and errors are not caught, unlike the other
        ' calls.
        Return New SqlDataAdapter(Command(pSql, Nothing))
    End Function

End Class
End Namespace
