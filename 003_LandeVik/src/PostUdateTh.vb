' Runs an update pass against the database and reports through a PostUdateThInt callback. run
' opens one SqlCommand on its own connection and signals StartUpdate. It then checks
' PostPaymentUpdating for another update in progress, and if there is none it loads device groups
' into devList for DevGrp lookups. EndUpdate closes the connection and signals the end. Errors are
' reported through ErrMsg rather than thrown, and doStop is polled to finish early.
Imports Sydalor.Util.DataLayer
Imports System.Data.SqlClient

Public Class PostUdateTh
  Private conStr As String
  Private intFace As PostUdateThInt
  Private sqlCom As SqlCommand
  Private devList As New SortedList(Of Long, Sydalor.Util.DataLayer.DeviceGrp)

  Public Sub New(ByVal cs As String, ByVal iFace As PostUdateThInt)
    conStr = cs
    intFace = iFace
  End Sub
  Public Sub run()
    ' With no interface, no connection string, or a connection that fails to open, run returns
    ' without calling StartUpdate or EndUpdate.
    If intFace Is Nothing OrElse String.IsNullOrEmpty(conStr) Then Return
    sqlCom = MakeComm()
    If sqlCom Is Nothing Then Return
    intFace.StartUpdate()
    If OtherUpdate() Then
      EndUpdate() : Return
    End If
    GetDeviceList()
    EndUpdate()
  End Sub
  Private Sub EndUpdate()
    Try
      sqlCom.Connection.Close()
    Catch ex As Exception
      intFace.ErrMsg(ex.Message)
    End Try
    intFace.EndUpdate()
  End Sub
  Private Function MakeComm() As SqlCommand
    Dim sql As New System.Data.SqlClient.SqlCommand
    ' A timeout of 3600 seconds (one hour) applies to every command run on this command object.
    sql.CommandTimeout = 3600
    Try
      sql.Connection = New System.Data.SqlClient.SqlConnection(conStr)
      sql.Connection.Open()
    Catch ex As Exception
      intFace.ErrMsg(ex.Message)
      If sql.Connection IsNot Nothing Then
        Try
          sql.Connection.Close()
        Catch exr As Exception

        End Try
      End If
      sql = Nothing
    End Try
    Return sql
  End Function
  ''' <summary>
  ''' Entries created more than 15 minutes ago are cleared by writing IsUpdating False, and then the
  ''' list is reloaded. If any entries remain, the first one's client, user and start time go to
  ''' intFace.OtherUpdate and True ends the run. Otherwise the method returns doStop, so a stop
  ''' request also ends the run.
  ''' </summary>
  Private Function OtherUpdate() As Boolean
    Dim l As List(Of PostPaymentUpdating) = PostPaymentUpdating.HentAlleOpdating(sqlCom)
    If l.Count > 0 Then
      Dim opdaterSenest As DateTime = DateTime.Now.AddMinutes(-15)
      For Each opdating As PostPaymentUpdating In l
        If opdating.CreateDate < opdaterSenest Then
          opdating.IsUpdating = False
          sqlCom.CommandText = opdating.setIsUpdating
          sqlCom.ExecuteNonQuery()
          If intFace.doStop Then Return False
        End If
      Next
      l = PostPaymentUpdating.HentAlleOpdating(sqlCom)
    End If

    If l.Count > 0 Then
      Dim ms As String = "Der er allerede en opdatering igang." & vbCrLf & l(0).KlientHash & " - " & l(0).BrugerNavn & vbCrLf & "Opdatering startet " & l(0).CreateDate.ToString
      intFace.OtherUpdate(ms) : Return True
    Else
      Return intFace.doStop
    End If
  End Function
  ''' <summary>
  ''' Groups are stored by ID, so a duplicate ID keeps the last row read. Any read error is reported
  ''' and makes the method return False.
  ''' </summary>
  Private Function GetDeviceList() As Boolean
    Dim res As Boolean = True
    sqlCom.CommandText = Sydalor.Util.DataLayer.DeviceGrp.SelStr
    Try
      Dim de As SqlDataReader = sqlCom.ExecuteReader : If de Is Nothing Then Return res
      Try
        Dim dvc As Sydalor.Util.DataLayer.DeviceGrp
        While de.Read()
          dvc = Sydalor.Util.DataLayer.DeviceGrp.Parse(de)
          devList(dvc.ID) = dvc
        End While
      Catch ex As Exception
        intFace.ErrMsg(ex.Message) : res = False
      Finally
        de.Close()
      End Try
    Catch ex As Exception
      res = False : intFace.ErrMsg(ex.Message)
    End Try
    Return res
  End Function
  ''' <summary>
  ''' Returns -1 when the device is not in devList.
  ''' </summary>
  Private Function DevGrp(ByVal dev As Long) As Long
    Dim dv As DeviceGrp = Nothing
    If Not devList.TryGetValue(dev, dv) Then Return -1
    Return dv.Group_ID
  End Function
End Class
