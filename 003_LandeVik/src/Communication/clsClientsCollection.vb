' Keeps one TCP connection to a master server and moves packets both ways over it. Outgoing
' commands become ClientPacket objects stamped with commID and a fresh process id. They go to
' clsPacketsCollection, which is given this object as its PacketSender so it can write bytes back
' through SendDataPacket. Incoming bytes arrive in DoRead on socket callbacks, are buffered in a
' ByteQueue, and DataPacket.Parse pulls out complete packets until none remain. Most send paths
' skip packets while the connected flag, changed only through SetIsConnected, is false; Disconnect
' hands its packet over regardless.
Option Strict Off
Imports System.IO
Imports System.Net.Sockets
Imports LandeVik.PostProcessing

Namespace Communication
''' <summary>
''' Buffers received chunks in arrival order and hands out exact-size prefixes. Example: enqueue 3
''' then 5 bytes (dataSize 8); Peek(b, 4) merges both chunks into part (partSize 8) and copies bytes
''' 0..3; Dequeue(b, 4) then moves bytes 4..7 down to 0..3, leaving partSize 4 and dataSize 4.
''' </summary>
Public Class ByteQueue
    ''' <summary>
    ''' Chunks not yet merged into part, oldest first.
    ''' </summary>
    Private que As Queue = New Queue()
    ''' <summary>
    ''' Merged bytes with the next unread byte always at index 0; a VB upper bound of 10000 gives
    ''' 10001 elements.
    ''' </summary>
    Private part(10000) As Byte
    Private partSize As Integer = 0
    ''' <summary>
    ''' Counts every unconsumed byte, whether still in que or already in part, so both readers can
    ''' refuse a request before touching the queue.
    ''' </summary>
    Private dataSize As Integer = 0

    Public Function Enqueue(ByVal b As Byte()) As Boolean

        que.Enqueue(b)
        dataSize += b.Length
        Console.WriteLine("ByteQueue Enqueue dataSize=" + dataSize.ToString + " b()=" + b.Length.ToString)
        Return True

    End Function

    Private Sub AppendToPart(ByVal portion As Byte())
        ' Grows to double the length, or to the exact need if that is larger. Example: length
        ' 10001, partSize 10000, portion of 5 gives a new length of 20002.
        If partSize + portion.Length > part.Length Then
            Array.Resize(part, Math.Max(part.Length * 2, partSize + portion.Length))
        End If
        Array.Copy(portion, 0, part, partSize, portion.Length)
        partSize += portion.Length
    End Sub

    ''' <summary>
    ''' Copies the first size bytes into b without consuming them and returns False if fewer are
    ''' buffered. b must hold at least size bytes. Chunks merged here stay in part, and dataSize is
    ''' unchanged, so a later Dequeue sees the same bytes.
    ''' </summary>
    Public Function Peek(ByRef b As Byte(), ByVal size As Integer) As Boolean

        If dataSize < size Then Return False
        Dim portion As Byte()
        ' Merging stops as soon as part holds enough, so later chunks stay queued.
        Do While (que.Count > 0) And partSize < size

            portion = que.Dequeue()
            AppendToPart(portion)
        Loop
        If partSize < size Then

            Return False
        Else

            Array.Copy(part, 0, b, 0, size)
            Return True
        End If
    End Function

    Public Function Dequeue(ByRef b As Byte(), ByVal size As Integer) As Boolean
        ' b must not be Nothing, because its length is read here before any check.
        Console.WriteLine("ByteQueue Dequeue dataSize=" + dataSize.ToString + " b()=" + b.Length.ToString)
        If dataSize < size Then Return False


        Dim portion As Byte()
        Do While (que.Count > 0) And partSize < size
            portion = que.Dequeue()
            AppendToPart(portion)
        Loop
        If partSize < size Then
            Return False
        Else
            Array.Copy(part, 0, b, 0, size)

            ' The leftover bytes are shifted to the front so part keeps starting at the next
            ' unread byte. Example: partSize 10 and size 4 move bytes 4..9 to 0..5, and partSize
            ' becomes 6.
            If size < partSize Then

                Dim i As Integer = 0
                For y As Integer = size To partSize - 1
                    part(i) = part(y)
                    i += 1
                Next
            End If
            partSize -= size
            dataSize -= size
            Return True
        End If
    End Function

End Class


''' <summary>
''' A DataPacket that also carries an optional post-processing hook and its own timeout timer. The
''' timer's expiry is reported through PacketEvent.
''' </summary>
Public Class ClientPacket
    Inherits DataPacket


    Private mIPostProcessing As LandeVik.PostProcessing.IPostProcessing

    ''' <summary>
    ''' WithEvents lets Timer_TimerEvent attach to this timer's TimerEvent.
    ''' </summary>
    Protected WithEvents Timer As New TimeoutTimer

    Public Enum enuEvents As Integer
        TIMEOUT = 1
    End Enum

    Public Event PacketEvent(ByVal Events As enuEvents, ByVal sender As Short)

    Public Sub New(ByVal fromI As Short, ByVal toI As Short, ByVal cmd As Commands, ByVal proc As Short, ByVal data As String, Optional ByVal pIPostProcessing As IPostProcessing = Nothing)


        MyBase.New(fromI, toI, cmd, proc, data)

        mIPostProcessing = pIPostProcessing

    End Sub

    ''' <summary>
    ''' The event carries the inherited proccessID, so a listener can match the timeout to the
    ''' outstanding request.
    ''' </summary>
    Private Sub Timer_TimerEvent(ByVal Handle As TimeoutTimer.Timer_Events) Handles Timer.TimerEvent
        RaiseEvent PacketEvent(enuEvents.TIMEOUT, proccessID)
    End Sub

    Public Sub StopTimer()

        Timer.StopTimer()

    End Sub

    Public Sub StartTimer()

        Timer.StartTimer()

    End Sub

    ''' <summary>
    ''' Setting it also resets the timer's countdown; see the TimeoutTimer setter.
    ''' </summary>
    Public WriteOnly Property Timeout_In_Sec() As Short

        Set(ByVal Value As Short)

            Timer.Timeout_In_Sec = Value

        End Set

    End Property

    ''' <summary>
    ''' Without a hook, the reply is ignored here.
    ''' </summary>
    Public Sub DoPostProcessing(ByVal pResultPacket As DataPacket, ByVal sender As PacketSender)


        If Not mIPostProcessing Is Nothing Then
            mIPostProcessing.ExecuteCall(Me, pResultPacket, sender)
        End If


    End Sub

    ''' <summary>
    ''' Without a hook, a timeout has no effect beyond the PacketEvent already raised.
    ''' </summary>
    Public Sub DoTimeOutProcessing(ByVal sender As PacketSender)

        If Not mIPostProcessing Is Nothing Then
            mIPostProcessing.TimeOutCall(Me, sender)
        End If


    End Sub

    ''' <summary>
    ''' Counts whole seconds with a Windows Forms timer ticking every 1000 ms. Its Tick handler runs
    ''' through the message loop of the thread that enabled it.
    ''' </summary>
    Protected Class TimeoutTimer


        ''' <summary>
        ''' Defaults to 30 seconds until Timeout_In_Sec is set.
        ''' </summary>
        Private mTimeout_in_sec As Short = 30
        Private mTimeoutCountDown As Short = 30

        Public TimeoutEnable As Boolean = False

        Public Event TimerEvent(ByVal Handle As Timer_Events)

        Public Enum Timer_Events As Integer
            TIMEOUT = 1
        End Enum

        Private WithEvents mMaskineTimer As New System.Windows.Forms.Timer

        Public Property Timeout_In_Sec() As Short

            Get
                Return mTimeout_in_sec
            End Get
            Set(ByVal Value As Short)
                ' Changing the timeout restarts the countdown at the new value.
                mTimeout_in_sec = Value
                mTimeoutCountDown = mTimeout_in_sec
            End Set

        End Property

        ' The thread that started the timer runs it; a reply stops it from the socket's thread.
        Private mUi As Threading.SynchronizationContext

        Public Sub StartTimer()

            ' The starting thread's context is captured so StopTimer can post back to it.
            mUi = Threading.SynchronizationContext.Current
            mMaskineTimer.Interval = 1000
            mMaskineTimer.Enabled = True

        End Sub

        Public Sub StopTimer()

            ' With no captured context, or when the caller has a context of its own, the timer is
            ' disabled directly. A caller without a context, such as the socket read callback,
            ' posts the change to the captured thread instead.
            If mUi Is Nothing OrElse Threading.SynchronizationContext.Current IsNot Nothing Then
                mMaskineTimer.Enabled = False
            Else
                mUi.Post(Sub(o) mMaskineTimer.Enabled = False, Nothing)
            End If

        End Sub

        ''' <summary>
        ''' The countdown hits 0 after N ticks and the event fires on tick N+1, so a 30-second
        ''' timeout fires about 31 seconds after start. StopTimer leaves the countdown as it is, so
        ''' restarting after an early stop resumes from the remaining count.
        ''' </summary>
        Private Sub tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mMaskineTimer.Tick

            If mTimeoutCountDown = 0 Then
                mMaskineTimer.Enabled = False
                mTimeoutCountDown = mTimeout_in_sec
                RaiseEvent TimerEvent(Timer_Events.TIMEOUT)
            Else
                mTimeoutCountDown -= 1
            End If

        End Sub

    End Class

End Class


''' <summary>
''' Owns the socket, the receive buffer, the byte queue and the packet handler, and serves as the
''' handler's PacketSender.
''' </summary>
Public Class clsClientsCollection
    Implements PacketSender

    ''' <summary>
    ''' readBuffer is declared with this as its upper bound (90001 elements), while reads ask for at
    ''' most 90000 bytes.
    ''' </summary>
    Private Const READ_BUFFER_SIZE As Integer = 90000

    Dim bQueue As New ByteQueue
    Dim mClient As TcpClient
    Private processID_ As Short = 0
    ''' <summary>
    ''' Every read of this property advances the counter, starting at 1. Each packet therefore gets
    ''' its own id until the counter wraps back to 1 after Short.MaxValue, including packets built
    ''' but never sent.
    ''' </summary>
    Private ReadOnly Property processID() As Short
        Get
            ' Wraps at Short.MaxValue so the next id is 1 and never 0 or negative.
            If processID_ = Short.MaxValue Then processID_ = 0
            processID_ += 1
            Return processID_
        End Get
    End Property


    Private packetHandler As clsPacketsCollection

    Protected mIsConnected As Boolean = False
    Public ReadOnly Property isConnected() As Boolean
        Get
            Return mIsConnected
        End Get
    End Property

    Private _commID As Short = 0
    ''' <summary>
    ''' Sent as the from-id of every packet except the connect packet, which uses 0; Connect resets
    ''' it to 0.
    ''' </summary>
    Public Property commID() As Short Implements PacketSender.commID
        Get
            Return _commID
        End Get
        Set(ByVal Value As Short)
            _commID = Value
        End Set
    End Property

    Private readBuffer(READ_BUFFER_SIZE) As Byte

    Protected comLogInt As CommunicationLogInt
    Protected comStatusInt As CommunicationStatusInt

    Public Sub New(ByVal coLogInt As CommunicationLogInt, ByVal coStatusInt As CommunicationStatusInt)

        commID = 0


        comLogInt = coLogInt
        comStatusInt = coStatusInt
        ' Passing Me lets the handler call back into SendDataPacket, SetIsConnected and the other
        ' PacketSender members.
        packetHandler = New clsPacketsCollection(comLogInt, coStatusInt, Me)

    End Sub

    ''' <summary>
    ''' Stores the flag and logs each change to the status list. pFromWhere is added only when the
    ''' logged-on user name matches one fixed value.
    ''' </summary>
    Public Sub SetIsConnected(ByVal pIsConnected As Boolean, ByVal pFromWhere As String) Implements PacketSender.SetIsConnected

        mIsConnected = pIsConnected


        If glbUserLogedOn.Brugernavn.ToLower = "sydalor" Then
            comStatusInt.AddListError("MASTER : " & mIsConnected.ToString & " " & pFromWhere & " " & Now.ToString)
        Else
            comStatusInt.AddListError("MASTER : " & mIsConnected.ToString + Now.ToString)
        End If

    End Sub


    ''' <summary>
    ''' Connects with the global host, hash code and port. It attaches a SetDALTETEC_BASE_ID
    ''' post-processing object to the connect packet and shows a message box on failure.
    ''' </summary>
    Public Function ContactMASTER() As Boolean Implements PacketSender.ContactMASTER

        Dim pOK As Boolean = Connect(glbSBS_MASTER_IP, glbSBS_KLIENT_HASHCODE, glbSBS_PORTNR, New SetDALTETEC_BASE_ID(Me))


        If pOK = False Then

            MsgBox("Kontakt til SBS DataKomm mislykkedes")

        End If

        Return pOK
    End Function


    ''' <summary>
    ''' Steps run in order: close any old client, open the socket, reset the byte queue, start
    ''' reading, clear pending packets, reset commID, then send a connect packet. Its text is the
    ''' hash code, local IP, version and user name, separated by commas. It returns True once the
    ''' packet is handed over, without waiting for a reply.
    ''' </summary>
    Public Function Connect(ByVal pHost As String, ByVal pClientHASHCode As String, ByVal pPortNo As Integer, Optional ByVal pIPostProcessing As IPostProcessing = Nothing) As Boolean

        Dim result As Boolean

        Try

            Cursor.Current = Cursors.WaitCursor

            If Not mClient Is Nothing Then

                CloseClient()

            End If
            Try
                mClient = New TcpClient(pHost, pPortNo)

            Catch ex As SocketException


                If glbUserLogedOn.Brugernavn.ToLower = "sydalor" Then
                    MessageBox.Show("IP: " & pHost & " Port: " & pPortNo & vbCrLf & ex.ErrorCode.ToString & " " & ex.Message.ToString, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If

                SetIsConnected(False, "Connect")

                MsgBox("Connect: SBS DataKomm is not active. Please contact Sydalor", MsgBoxStyle.Exclamation)
                comLogInt.AddToOutgoing("Connection to SBS DataKomm faild !!!")
                Return False

            End Try

            Cursor.Current = Cursors.Default

            ' Bytes left from an earlier connection are dropped so framing starts fresh.
            bQueue = New ByteQueue

            ' Only this first read starts here; each DoRead call starts the next one.
            mClient.GetStream.BeginRead(readBuffer, 0, READ_BUFFER_SIZE, AddressOf DoRead, Nothing)

            ' Packets from the previous session are dropped before the new session's first packet.
            packetHandler.RemoveAllPackets()

            commID = 0
            Dim p As New ClientPacket(0, 0, Commands.MP104_CONNECT, processID, pClientHASHCode & "," & GetLocalIpAdress().ToString & "," & glbVersion & "," & glbUserLogedOn.Brugernavn, pIPostProcessing)      'New ClientPacket

            packetHandler.HandleOutgoingPacket(p)

            result = True

        Catch ex As Exception

            SetIsConnected(False, "Connect")

            MsgBox("Connect: SBS DataKomm is not active. Please contact Sydalor", MsgBoxStyle.Exclamation)
            comLogInt.AddToOutgoing("Connection to SBS DataKomm faild !!!")

            Return False

        End Try

        Return result

    End Function

    ''' <summary>
    ''' TcpClient.Connected reports the state as of the last socket operation, so it is not a live
    ''' probe.
    ''' </summary>
    Public ReadOnly Property IsOnline() As Boolean
        Get
            If (mClient Is Nothing) Then
                Return False
            Else
                Return mClient.Connected
            End If
        End Get
    End Property

    ''' <summary>
    ''' The three SendCommand... wrappers follow one pattern: require the connected flag, require at
    ''' least one device, then send a fixed command. When not connected, each reports it and sets
    ''' the flag to False again.
    ''' </summary>
    Public Function SendCommandStatus(ByVal pALDevices As List(Of Long), ByVal pIPostProcessing As IPostProcessing) As Boolean Implements PacketSender.SendCommandStatus

        Dim result As Boolean = False

        If mIsConnected Then


            If pALDevices.Count < 1 Then
                MessageBox.Show("Der er ikke valgt et element at sende til", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                Dim pCommandConst As Commands = Commands.STATUS_HARDWARE_IO
                Dim pCommandText As String = ""

                result = SendCommand(pALDevices, pCommandConst, pCommandText, pIPostProcessing)

            End If


        Else
            MsgBox("Ingen forbindelse til SBS DataKomm")
            SetIsConnected(False, "sendCommandStatus")
        End If

        Return result

    End Function

    Public Function SendCommandHentMontIndhold(ByVal pALDevices As List(Of Long), ByVal pIPostProcessing As IPostProcessing) As Boolean Implements PacketSender.SendCommandHentMontIndhold

        Dim result As Boolean = False


        If mIsConnected Then

            Dim pCommandText As String = "C:BALANCE0.104"

            If pALDevices.Count < 1 Then
                MessageBox.Show("Der er ikke valgt et element at sende til", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else

                ' The global names the user control that should show the result, and it is set
                ' before the request goes out.
                glbPutIncomminResultIntoThisUserControl = "UserControlStatusCoins"

                Dim pCommandConst As Commands = Commands.MP104_GET_FILE

                result = SendCommand(pALDevices, pCommandConst, pCommandText, pIPostProcessing)

            End If


        Else
            MsgBox("Ingen forbindelse til SBS DataKomm")
            SetIsConnected(False, "sendCommandHentMontIndhold")
        End If

        Return result
    End Function

    Public Function SendCommandDisk(ByVal pALDevices As List(Of Long), ByVal pIPostProcessing As IPostProcessing) As Boolean Implements PacketSender.SendCommandDisk

        Dim result As Boolean = False

        If mIsConnected Then


            If pALDevices.Count < 1 Then
                MessageBox.Show("Der er ikke valgt et element at sende til", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else

                Dim pCommandConst As Commands = Commands.DISK_STATUS
                Dim pCommandText As String = ""

                result = SendCommand(pALDevices, pCommandConst, pCommandText, pIPostProcessing)

            End If


        Else
            MsgBox("Ingen forbindelse til SBS DataKomm")
            SetIsConnected(False, "sendCommandStatus")
        End If

        Return result

    End Function

    ''' <summary>
    ''' Builds one packet per target id and pumps the message loop for pDelay seconds after each
    ''' sent packet, so the UI stays responsive. An id outside Short's range makes CType throw, and
    ''' the catch treats that like a lost connection. Returns True even when nothing went out
    ''' because the flag was False.
    ''' </summary>
    Public Function SendCommand(ByRef pTo As List(Of Long), ByRef pCommandConst As Commands, ByRef pCommandText As String, ByVal pDelay As Integer, Optional ByVal pIPostProcessing As IPostProcessing = Nothing) As Boolean

        Try

            For Each i As Long In pTo

                Dim p As New ClientPacket(commID, CType(i, Short), pCommandConst, processID, pCommandText, pIPostProcessing)      'New ClientPacket

                If mIsConnected Then
                    packetHandler.HandleOutgoingPacket(p)

                    Dim dt As DateTime = Now

                    Do While Now < DateAdd(DateInterval.Second, pDelay, dt)
                        Application.DoEvents()
                    Loop
                End If
            Next

            Return True
        Catch ex As Exception

            SetIsConnected(False, "sendCommand 0")

            MsgBox("sendCommand: SBS DataKomm is not Active. Please contact Sydalor", MsgBoxStyle.Exclamation)
            comLogInt.AddToOutgoing("Send Command to SBS DataKomm faild !!!")
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Same as the overload above but with a fixed 300 ms pause. Each packet's text is also written
    ''' to the console.
    ''' </summary>
    Public Function SendCommand(ByRef pTo As List(Of Long), ByRef pCommandConst As Commands, ByRef pCommandText As String, ByVal pIPostProcessing As IPostProcessing) As Boolean

        Try

            For Each i As Long In pTo

                Dim p As New ClientPacket(commID, CType(i, Short), pCommandConst, processID, pCommandText, pIPostProcessing)      'New ClientPacket

                If mIsConnected Then
                    Console.WriteLine("sendCommand " + p.DataInString)
                    packetHandler.HandleOutgoingPacket(p)

                    Dim dt As DateTime = Now.AddMilliseconds(300)

                    Do While dt > Now
                        Application.DoEvents()
                    Loop
                End If
            Next

            Return True
        Catch ex As Exception

            SetIsConnected(False, "sendCommand 1")

            MsgBox("sendCommand: SBS DataKomm is not Active. Please contact Sydalor", MsgBoxStyle.Exclamation)
            comLogInt.AddToOutgoing("Send Command to SBS DataKomm faild !!!")
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Single target, empty text and no post-processing. With Option Strict Off the Long id narrows
    ''' implicitly to Short.
    ''' </summary>
    Public Function sendCommand(ByRef pTo As Long, ByRef pCommandConst As Commands) As Boolean Implements PacketSender.sendCommand

        Try

            Dim p As New ClientPacket(commID, pTo, pCommandConst, processID, "")      'New ClientPacket
            If mIsConnected Then
                packetHandler.HandleOutgoingPacket(p)

            End If


            Return True
        Catch ex As Exception

            SetIsConnected(False, "sendCommand 1")

            MsgBox("sendCommand: SBS DataKomm is not active. Please contact Sydalor", MsgBoxStyle.Exclamation)
            comLogInt.AddToOutgoing("Send Command to SBS DataKomm faild !!!")
            Return False

        End Try

    End Function

    Public Function sendCommand(ByRef pTo As Long, ByRef pCommandConst As Commands, ByRef pCommandText As String) As Boolean Implements PacketSender.sendCommand

        Try

            Dim p As New ClientPacket(commID, pTo, pCommandConst, processID, pCommandText)      'New ClientPacket
            If mIsConnected Then
                packetHandler.HandleOutgoingPacket(p)

            End If

            Return True
        Catch ex As Exception

            SetIsConnected(False, "sendCommand 2")

            MsgBox("sendCommand: SBS DataKomm is not active. Please contact Sydalor", MsgBoxStyle.Exclamation)
            comLogInt.AddToOutgoing("Send Command to SBS DataKomm faild !!!")

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Hands the packet over without checking mIsConnected.
    ''' </summary>
    Public Sub Disconnect(ByVal pIPostProcessing As IPostProcessing)

        Dim p As New ClientPacket(commID, 0, Commands.MP104_DISCONNECT, processID, "", pIPostProcessing)      'New ClientPacket
        packetHandler.HandleOutgoingPacket(p)

    End Sub

    ''' <summary>
    ''' Runs on an I/O callback thread. A read of 0 bytes means the peer closed, and the method
    ''' returns without starting another read, so receiving stops.
    ''' </summary>
    Private Sub DoRead(ByVal ar As System.IAsyncResult)

        If Not mClient Is Nothing Then

            Try
                Dim bytesRead As Integer

                bytesRead = mClient.GetStream.EndRead(ar)


                If bytesRead < 1 Then Exit Sub


                Dim indata As String = System.Text.Encoding.ASCII.GetString(readBuffer, 0, Math.Max(bytesRead - 2, 0))
                ' An exact-size copy is queued because readBuffer is reused by the next BeginRead.
                Dim bData(bytesRead - 1) As Byte
                Array.Copy(readBuffer, 0, bData, 0, bytesRead)
                Console.WriteLine("BytesRead=" + bytesRead.ToString)

                bQueue.Enqueue(bData)


                ' One chunk may hold several packets or only part of one, so parsing repeats until
                ' Parse returns Nothing. Leftover bytes wait in bQueue for the next chunk.
                Dim p As DataPacket = DataPacket.Parse(bQueue)

                Do Until p Is Nothing
                    packetHandler.HandleIncommingPacket(p)

                    p = DataPacket.Parse(bQueue)

                Loop


                ' The next read starts only if CloseClient has not cleared mClient in the
                ' meantime.
                If Not mClient Is Nothing Then
                    mClient.GetStream().BeginRead(readBuffer, 0, READ_BUFFER_SIZE, AddressOf DoRead, Nothing)
                End If

            Catch ex As Exception

                Console.WriteLine(ex.Message)
                ' Any failure, including one from the packet handler, marks the connection lost
                ' and stops the read chain.
                SetIsConnected(False, "DoRead")
            End Try
        End If

    End Sub


    Public Event LineReceived(ByVal pBytes As Byte())

    ''' <summary>
    ''' Writes the packet's serialized bytes with no extra length prefix, then logs it. The inner
    ''' catch covers write and flush errors; the outer one covers a missing client or stream. The
    ''' result is returned through the function name.
    ''' </summary>
    Protected Function SendDataPacket2(ByVal pData As DataPacket) As Boolean

        ' Return True if OK

        SendDataPacket2 = True

        Try
            ' Locking the stream keeps writers from interleaving bytes, and IsOnline_ and
            ' StreamReceiver lock the same object.
            SyncLock mClient.GetStream()

                Dim bw As New BinaryWriter(mClient.GetStream())
                Try
                    bw.Write(pData.GetDataPacketInBytes)
                    comLogInt.AddToOutgoing(pData)
                    bw.Flush()
                Catch exi As Exception
                    SendDataPacket2 = False
                    SetIsConnected(False, "SendDataPacket 1")
                    MsgBox("SendDataPacket 1 : Forbindelse til SBS Datakomm afbrudt." & exi.Message)

                End Try
            End SyncLock


        Catch ex As Exception

            SendDataPacket2 = False

            SetIsConnected(False, "SendDataPacket 2")


            MsgBox("SendDataPacket 2 : Ingen forbindelse til SBS Datakomm." & ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' The interface entry forwards to the protected method so derived classes can reuse it.
    ''' </summary>
    Private Function SendDataPacket(ByVal pData As DataPacket) As Boolean Implements PacketSender.SendDataPacket
        Return SendDataPacket2(pData)
    End Function


    ''' <summary>
    ''' Probes the link by writing text twice. A first write to a dropped TCP connection can still
    ''' succeed because the failure is reported later, so the second write gives it a chance to
    ''' throw.
    ''' </summary>
    Public Function IsOnline_() As Boolean

        Try
            Dim sw As New StreamWriter(mClient.GetStream())
            SyncLock mClient.GetStream()
                sw.Write("NOOP")
                sw.Flush()
                Application.DoEvents()
            End SyncLock
        Catch ex As Exception

            Return False
        End Try

        Try
            Dim sw2 As New StreamWriter(mClient.GetStream())
            SyncLock mClient.GetStream()
                sw2.Write("NOOP")
                sw2.Flush()
                Application.DoEvents()
            End SyncLock
        Catch ex As Exception

            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' A receive loop separate from DoRead. It raises LineReceived with the whole shared buffer
    ''' rather than only the bytes just read, then pumps messages for a short pause before starting
    ''' the next read.
    ''' </summary>
    Private Sub StreamReceiver(ByVal ar As System.IAsyncResult)

        Try
            SyncLock mClient.GetStream()

                'stop receiving if Stream is closed
                If mClient.GetStream().EndRead(ar) = 0 Then
                    Exit Sub
                End If

                'Else ,if is receiving some data then, Rise the LineReceived Event and Pass The data to the Form.
                RaiseEvent LineReceived(readBuffer)
                Dim dt As DateTime = Now
                Do While Now < DateAdd(DateInterval.Second, 0.4, dt)
                    Application.DoEvents()
                Loop

            End SyncLock

            SyncLock mClient.GetStream()
                'begin the next Stream Reading operation
                mClient.GetStream.BeginRead(readBuffer, 0, READ_BUFFER_SIZE, AddressOf StreamReceiver, Nothing)
            End SyncLock

        Catch ex As Exception


        End Try

    End Sub


    ''' <summary>
    ''' mClient is cleared even when closing fails, so DoRead stops starting new reads and IsOnline
    ''' reports False. Errors are only shown in a message box.
    ''' </summary>
    Public Sub CloseClient() Implements PacketSender.CloseClient


        If mClient Is Nothing Then Exit Sub

        Try
            If mClient.Connected Then
                mClient.GetStream.Close()
            End If

            mClient.Close()
            GC.SuppressFinalize(mClient)
        Catch ex As Exception
            Dim pError As String = ex.Message.ToString
            MsgBox(pError)
        End Try
        mClient = Nothing
    End Sub

    ''' <summary>
    ''' The lookup is delegated to the status interface.
    ''' </summary>
    Public Function GetAutomatNameByID(ByVal toID As Short) As String Implements PacketSender.GetAutomatNameByID

        Return comStatusInt.GetAutomatNameByID(toID)

    End Function

End Class
End Namespace
