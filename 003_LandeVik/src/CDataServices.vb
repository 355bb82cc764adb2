' Runs raw SQL text against SQL Server through one shared SqlConnection. Most calls go through
' ConnectToDB_CDataServices, which rebuilds the connection string and reopens the connection, then
' run one command and close it with DisConnectToDB. GetReader instead reuses the last connection
' string and leaves the connection open for the returned reader. Errors are shown in message
' boxes, not thrown, and the functions signal them by returning False, -1, 0 or Nothing.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Text

Public Class CDataServices

    ''' <summary>
    ''' Created once in the constructor and reused by every call; its connection string is replaced
    ''' on each ConnectToDB_CDataServices call.
    ''' </summary>
    Private mConnection As SqlConnection
    Public Function ConnectToDB_CDataServices() As Boolean

        Dim sUserID = CUSTOMER_USERID
        Dim sUserPasword = CUSTOMER_PASSWORD
        Dim sDbSource = CUSTOMER_DATASOURCE
        Dim sIC = CUSTOMER_INITIALCATALOG

        Dim build As New StringBuilder

        ' Packet size is in bytes; persist security info=False keeps the password out of
        ' ConnectionString once the connection is open.
        build.Append("packet size=16384;")
        build.Append("user id=" & sUserID & ";")
        build.Append("password=" & sUserPasword & ";")
        build.Append("data source=" & sDbSource & ";")
        build.Append("persist security info=False;")
        build.Append("initial catalog=" & sIC)

        ' SqlConnection refuses a new ConnectionString while open, so an open connection is closed
        ' first.
        If mConnection.State = ConnectionState.Open Then
            mConnection.Close()
        End If

        mConnection.ConnectionString = build.ToString()

        ' Open errors are swallowed and the result is read from State below, so a bad server or
        ' login just yields False.
        Try
            mConnection.Open()
        Catch ex As Exception

        End Try

        Return (mConnection.State = ConnectionState.Open)

    End Function

    Public Sub DisConnectToDB()

        If mConnection.State = ConnectionState.Open Then
            mConnection.Close()
        End If

        GC.Collect()

    End Sub

    Public Sub New()

        mConnection = New SqlConnection

    End Sub

    ''' <summary>
    ''' Sends the caller's SQL text unchanged, without the True/False substitution the other methods
    ''' apply.
    ''' </summary>
    Public Sub DeleteRecord(pSQL As String)
        Dim conn As SqlCommand

        If Not ConnectToDB_CDataServices() Then
            MessageBox.Show("Ingen forbindelse til Master",
                            "Information",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information,
                            MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        conn = mConnection.CreateCommand

        Try
            conn.CommandText = pSQL
            conn.ExecuteNonQuery()
            DisConnectToDB()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, g_myAppConsts.MsgCaption)
        End Try

    End Sub

    Public Sub DeleteRecord(iRecordID As Int32)

        Dim conn As SqlCommand
        Dim sSql As String

        If Not ConnectToDB_CDataServices() Then
            MessageBox.Show("Ingen forbindelse til master",
                            "Information",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information,
                            MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        conn = mConnection.CreateCommand

        Try
            sSql = "DELETE FROM [TreeViewItems] WHERE ID=" & iRecordID & ";"
            sSql = Replace(sSql, "True", "1")
            sSql = Replace(sSql, "False", "0")
            conn.CommandText = sSql
            conn.ExecuteNonQuery()
            DisConnectToDB()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, g_myAppConsts.MsgCaption)
        End Try


    End Sub

    Public Function GetReader(sSql As String) As SqlDataReader
        Dim Reader As SqlDataReader
        Dim comd As SqlCommand
        Try
            ' Opens only when closed and never sets the connection string, so an earlier
            ' ConnectToDB_CDataServices call must have set it; otherwise Open throws, the error is
            ' shown and Nothing is returned.
            If mConnection.State = ConnectionState.Closed Then mConnection.Open()
            comd = mConnection.CreateCommand
            ' Replaces every True and False in the text with 1 and 0, turning concatenated VB
            ' Boolean values into bit literals; for example "Active=True" becomes "Active=1".
            sSql = Replace(sSql, "True", "1")
            sSql = Replace(sSql, "False", "0")
            comd.CommandText = sSql
            Reader = comd.ExecuteReader()
            ' The connection stays open because the reader needs it; the next
            ' ConnectToDB_CDataServices or DisConnectToDB call closes it.
            Return Reader
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, g_myAppConsts.MsgCaption)
        End Try
        Return Nothing
    End Function

    Public Function GetScalar(sSql As String) As Integer
        Dim comd As SqlCommand
        Dim i As Integer
        Try
            If Not ConnectToDB_CDataServices() Then
                MessageBox.Show("Ingen forbindelse til master",
                                "Information",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information,
                                MessageBoxDefaultButton.Button1)
                Return -1
            End If
            comd = mConnection.CreateCommand
            sSql = Replace(sSql, "True", "1")
            sSql = Replace(sSql, "False", "0")
            comd.CommandText = sSql
            ' CInt of Nothing, which ExecuteScalar returns for no rows, is 0; a DBNull throws and
            ' the Catch also returns 0, so 0 may mean a real value, no rows or an error, while -1
            ' means no connection.
            i = CInt(comd.ExecuteScalar())
            DisConnectToDB()
            Return i
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, g_myAppConsts.MsgCaption)
        End Try
        Return 0
    End Function

    Public Sub ExecuteNonQuery(sSql As String)
        Dim conn As SqlCommand
        Try
            If Not ConnectToDB_CDataServices() Then
                MessageBox.Show("Ingen forbindelse til master",
                                "Information",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information,
                                MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            conn = mConnection.CreateCommand
            sSql = Replace(sSql, "True", "1")
            sSql = Replace(sSql, "False", "0")
            conn.CommandText = sSql
            conn.ExecuteNonQuery()
            DisConnectToDB()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, g_myAppConsts.MsgCaption)
        End Try
    End Sub

End Class
