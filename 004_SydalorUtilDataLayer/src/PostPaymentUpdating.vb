Imports System.Data.SqlClient
Imports Sydalor.Util.Data

''' <summary>
''' The lock a client takes while it rebuilds PostPayment: one row per run, IsUpdating set until
''' the run ends. Other clients read the rows that are set and wait.
''' </summary>
Public Class PostPaymentUpdating
    Inherits BasicData

    ''' <summary>
    ''' The filter IsUpdating = 1 leaves out the rows of runs that have ended.
    ''' </summary>
    Private Const SELECTSTR As String = "SELECT ID,KlientHash,BrugerNavn,IsUpdating,CreateDate,UpdateTimeStamp FROM PostPaymentUpdating WHERE IsUpdating = 1"

    Public ID As Long
    Public KlientHash As String = ""
    Public BrugerNavn As String = ""
    Public IsUpdating As Boolean
    ''' <summary>
    ''' Both dates hold the client's time until Gem reads the server's values back.
    ''' </summary>
    Public CreateDate As Date = Now
    Public UpdateTimeStamp As Date = Now

    Private Sub New()
    End Sub

    Public Sub New(ByVal pKlientHash As String, ByVal pBrugerNavn As String, ByVal pIsUpdating As Boolean)
        KlientHash = pKlientHash
        BrugerNavn = pBrugerNavn
        IsUpdating = pIsUpdating
    End Sub

    ''' <summary>
    ''' A reader of Nothing, from a failed OpenDataReader, gives an empty list. Otherwise the reader
    ''' is closed after the last row.
    ''' </summary>
    Private Shared Function FillList(ByVal dr As SqlDataReader) As List(Of PostPaymentUpdating)
        Dim lList As New List(Of PostPaymentUpdating)
        If dr Is Nothing Then Return lList
        While dr.Read
            Dim p As New PostPaymentUpdating
            p.ID = Data(dr, 0)
            p.KlientHash = Data(dr, 1)
            p.BrugerNavn = Data(dr, 2)
            p.IsUpdating = Data(dr, 3)
            p.CreateDate = Data(dr, 4)
            p.UpdateTimeStamp = Data(dr, 5)
            lList.Add(p)
        End While
        dr.Close()
        Return lList
    End Function

    Public Shared Function HentAlleInUpdate() As List(Of PostPaymentUpdating)
        ' The query runs on the shared SolBase connection.
        Return FillList(SolBase.GetInstance.OpenDataReader(SELECTSTR, Nothing))
    End Function

    ''' <summary>The same rows, read through the caller's own command and connection.</summary>
    Public Shared Function HentAlleOpdating(ByVal pCommand As SqlCommand) As List(Of PostPaymentUpdating)
        ' The caller's CommandText is overwritten. Errors from ExecuteReader are not caught here
        ' and reach the caller.
        pCommand.CommandText = SELECTSTR
        Return FillList(pCommand.ExecuteReader())
    End Function

    ''' <summary>The UPDATE that stores IsUpdating of this row.</summary>
    Public ReadOnly Property setIsUpdating() As String
        Get
            ' The text is built for the caller to run, for example on its own command. Gem also
            ' runs it for rows that already exist.
            Return "UPDATE PostPaymentUpdating SET IsUpdating = " & sqlVal(IsUpdating) & ", UpdateTimeStamp = getdate() WHERE ID = " & ID
        End Get
    End Property

    Public Sub Gem()
        ' Only the first Gem stores KlientHash and BrugerNavn. Later calls write only IsUpdating
        ' and the timestamp.
        If ID = 0 Then
            ID = SolBase.GetInstance.ExecuteScalar("INSERT INTO PostPaymentUpdating (KlientHash, BrugerNavn, IsUpdating) VALUES (" & _
                sqlVal(KlientHash) & ", " & sqlVal(BrugerNavn) & ", " & sqlVal(IsUpdating) & "); SELECT @@IDENTITY AS NewID;", Nothing)
        Else
            SolBase.GetInstance.ExecuteQuery(setIsUpdating, Nothing)
        End If
        ' The server's dates are read back. If the insert failed, ID is 0, no row is read, and the
        ' client's dates stay.
        Dim lDR As SqlDataReader = SolBase.GetInstance.OpenDataReader("SELECT CreateDate, UpdateTimeStamp FROM PostPaymentUpdating WHERE ID = " & ID, Nothing)
        If lDR Is Nothing Then Return
        If lDR.Read Then
            CreateDate = lDR.GetDateTime(0)
            UpdateTimeStamp = lDR.GetDateTime(1)
        End If
        lDR.Close()
    End Sub
End Class
