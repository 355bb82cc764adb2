' Tracks outgoing requests until a reply or a timeout settles them, and dispatches incoming
' packets. HandleOutgoingPacket stores each ClientPacket under its process ID, subscribes to its
' events, starts its timer and sends it. HandleIncommingPacket matches ACK, NACK and cannot-reach
' replies to the stored request by process ID, runs its post-processing, posts status text and
' removes it. A timer TIMEOUT event reaches PacketEvents, which runs timeout processing, may show
' a short-lived message and removes the request; each removal stops that request's timer.
Imports LandeVik.PostProcessing

Namespace Communication
	Public Class clsPacketsCollection
		''' <summary>
		''' Pending requests keyed by process ID; Add throws on a duplicate key, so only one request
		''' per process ID can be outstanding.
		''' </summary>
		Private mPacketCollection As New SortedDictionary(Of Integer, ClientPacket)

		Protected comLogInt As CommunicationLogInt
		Protected comStatusInt As CommunicationStatusInt
		Protected sender As PacketSender

		Public Sub New(ByVal coLInt As CommunicationLogInt, coSInt As CommunicationStatusInt, ByVal sen As PacketSender)
			comLogInt = coLInt
			comStatusInt = coSInt
			sender = sen
		End Sub

		''' <summary>
		''' Wiring PacketEvent to PacketEvents is how timeouts of this request come back to this
		''' class.
		''' </summary>
		Private Sub AddToStack(ByVal pPacket As ClientPacket)
			mPacketCollection.Add(pPacket.proccessID, pPacket)

			AddHandler pPacket.PacketEvent, AddressOf PacketEvents
		End Sub

		''' <summary>
		''' Logs the packet, posts its command as status text, then acts on the command; every path
		''' except the early exits of the cannot-reach case ends by adding the packet to the
		''' incoming log.
		''' </summary>
		Public Sub HandleIncommingPacket(ByVal pPacket As DataPacket)
			System.Console.WriteLine("-------------------------------------START-------------------------------------")
			With pPacket
				System.Console.WriteLine("Fra device " & .fromID.ToString)

				System.Console.WriteLine("Proccess_ID " & .proccessID.ToString)

				System.Console.WriteLine("Command_ID Modtaget " & .command.ToString)
			End With

			System.Console.WriteLine("-------------------------------------SLUT-------------------------------------")

			Me.comStatusInt.AddToStatus(pPacket.command.ToString)

			Select Case pPacket.command
				Case Commands.MP104_ACK
					' An ACK whose process ID is no longer pending, such as one arriving after a
					' timeout removed the request, is only written to the console.
					If mPacketCollection.ContainsKey(pPacket.proccessID) Then
						HandleIncommingPacketResult(pPacket)
					Else
						System.Console.WriteLine("Findes ikke i packetCollection" & pPacket.fromID & " " & pPacket.proccessID.ToString)
					End If

				Case Commands.MP104_CANT_REACH_CLIENT
					Dim p As ClientPacket = Nothing
					Dim AutomatName As String

					Try
						' An unknown process ID removes nothing and leaves without acknowledging
						' or logging the packet.
						If Not mPacketCollection.TryGetValue(pPacket.proccessID, p) Then
							RemovePacket(pPacket)
							Exit Sub
						End If
					Catch ex As Exception
						RemovePacket(pPacket)
						Exit Sub
					End Try

					If Not p Is Nothing Then
						Try
							AutomatName = sender.GetAutomatNameByID(p.toID)
						Catch ex As Exception
							AutomatName = "-"
						End Try
					Else
						AutomatName = "-"
					End If
					comStatusInt.AddToStatus("Automaten '" & AutomatName & "' svarede ikke.")

					' The pending request is settled first, then the reply is acknowledged back to
					' its sender under the same process ID.
					HandleIncommingPacketResult(pPacket)
					SendAckPacket(pPacket)
				Case Commands.MP104_NACK
					HandleIncommingPacketResult(pPacket)
				Case Commands.MP104_REQUEST_PING
					' A ping makes the receiver ID the peer addressed this side with into this
					' side's own communication ID, before the ACK is built from it.
					sender.commID = pPacket.toID
					sender.SetIsConnected(True, "HandleIncommingPacket MP104_REQUEST_PING")
					SendAckPacket(pPacket)
				Case Commands.MP104_DISCONNECT
				Case Else
					MsgBox("Recieved unknown command : " & pPacket.command.ToString)
			End Select

			comLogInt.AddToIncomming(pPacket)
		End Sub

		''' <summary>
		''' The ACK goes from this side's commID back to the packet's sender and reuses its process
		''' ID; with the default empty answer it is a 10-byte header-only packet.
		''' </summary>
		Private Sub SendAckPacket(ByVal pPacket As DataPacket, Optional ByVal pAnswer As String = "")
			Dim tPacket As New DataPacket(Me.sender.commID, pPacket.fromID, Commands.MP104_ACK, pPacket.proccessID, pAnswer)

			sender.SendDataPacket(tPacket)
			comLogInt.AddToOutgoing(tPacket)
		End Sub

		''' <summary>
		''' Post-processing runs first with the reply, then the switch acts on the command of the
		''' original request, not of the reply, and the request is removed in every case, unhandled
		''' commands included after their message box.
		''' </summary>
		Private Sub HandleIncommingPacketResult(ByRef pPacket As DataPacket)
			Dim p As ClientPacket = Nothing

			Try
				If Not mPacketCollection.TryGetValue(pPacket.proccessID, p) Then
					Exit Sub
				End If
			Catch ex As Exception
				Console.WriteLine(ex.Message)
				Exit Sub
			End Try

			If Not p Is Nothing Then
				p.DoPostProcessing(pPacket, sender)

				Select Case p.command
					Case Commands.MP104_CONNECT
						' After a connect reply, the ID the peer addressed this side with becomes
						' the communication ID used for later ACKs.
						sender.commID = pPacket.toID

					Case Commands.MP104_DISCONNECT
						Select Case pPacket.command
							Case Commands.MP104_ACK
							Case Commands.MP104_NACK
						End Select

					Case Commands.MP104_RESTART_CLIENT
						Dim name As String

						If Not p Is Nothing Then
							name = sender.GetAutomatNameByID(p.toID)
						Else
							name = "-"
						End If
						Me.comStatusInt.AddToStatus(name & " genstartet.")

					Case Commands.PARK_COUNT
						Dim name As String

						If Not p Is Nothing Then
							name = sender.GetAutomatNameByID(p.toID)
						Else
							name = "-"
						End If
						Me.comStatusInt.AddToStatus("Kommando sendt til " & name)

					Case Commands.PARK_MINMAX
						Dim name As String

						If Not p Is Nothing Then
							name = sender.GetAutomatNameByID(p.toID)
						Else
							name = "-"
						End If
						Me.comStatusInt.AddToStatus("Kommando sendt til " & name)

					Case Commands.PARK_HYST_LH_NEAR
						Dim name As String

						If Not p Is Nothing Then
							name = sender.GetAutomatNameByID(p.toID)
						Else
							name = "-"
						End If
						Me.comStatusInt.AddToStatus("Kommando sendt til " & name)

					Case Commands.PARK_HYST_LH_FAR
						Dim name As String

						If Not p Is Nothing Then
							name = sender.GetAutomatNameByID(p.toID)
						Else
							name = "-"
						End If
						Me.comStatusInt.AddToStatus("Kommando sendt til " & name)

					Case Commands.PARK_STATE
						Dim name As String

						If Not p Is Nothing Then
							name = sender.GetAutomatNameByID(p.toID)
						Else
							name = "-"
						End If
						Me.comStatusInt.AddToStatus("Kommando sendt til " & name)

					Case Commands.PARK_COLLECT
						Dim name As String

						If Not p Is Nothing Then
							name = sender.GetAutomatNameByID(p.toID)
							' Only the collect command hands the reply itself on as traffic
							' information.
							comStatusInt.AddToTrafikInformation(pPacket)
						Else
							name = "-"
						End If
						Me.comStatusInt.AddToStatus("Kommando sendt til " & name)
					Case Commands.DISK_STATUS
						System.Console.WriteLine(Commands.DISK_STATUS.ToString)
					Case Commands.STATUS_HARDWARE_IO, Commands.MP104_GET_FILE, Commands.MP104_REQUEST_CLIENT_STATUS
					Case Else
						MsgBox("Recieved an unhandled command : " & p.command.ToString)
				End Select

				RemovePacket(p)
			End If
		End Sub

		''' <summary>
		''' Registers the request and starts its timer before sending, so a reply or timeout
		''' arriving during the send already finds it pending. Connect gets a Timeout_In_Sec of 20,
		''' every other listed command 60; an unlisted command shows a message and returns False
		''' without being registered, sent or logged. Otherwise the result of SendDataPacket is
		''' returned.
		''' </summary>
		Public Function HandleOutgoingPacket(ByVal pPacket As ClientPacket) As Boolean
			Me.comStatusInt.AddToStatus(pPacket.command.ToString)

			Dim answer As Boolean = False

			Select Case pPacket.command
				Case Commands.MP104_CONNECT
					pPacket.Timeout_In_Sec = 20
					AddToStack(pPacket)
					pPacket.StartTimer()
					answer = sender.SendDataPacket(pPacket)

				Case Commands.MP104_DISCONNECT
					pPacket.Timeout_In_Sec = 60
					AddToStack(pPacket)
					pPacket.StartTimer()
					answer = sender.SendDataPacket(pPacket)

				Case Commands.MP104_GET_FILE
					pPacket.Timeout_In_Sec = 60
					AddToStack(pPacket)
					pPacket.StartTimer()
					answer = sender.SendDataPacket(pPacket)

				Case Commands.MP104_REQUEST_CLIENT_STATUS
					pPacket.Timeout_In_Sec = 60
					AddToStack(pPacket)
					pPacket.StartTimer()
					answer = sender.SendDataPacket(pPacket)

				Case Commands.STATUS_HARDWARE_IO
					pPacket.Timeout_In_Sec = 60
					AddToStack(pPacket)
					pPacket.StartTimer()
					answer = sender.SendDataPacket(pPacket)

				Case Commands.MP104_RESTART_CLIENT
					pPacket.Timeout_In_Sec = 60
					AddToStack(pPacket)
					pPacket.StartTimer()
					answer = sender.SendDataPacket(pPacket)

				Case Commands.PARK_COUNT
					pPacket.Timeout_In_Sec = 60
					AddToStack(pPacket)
					pPacket.StartTimer()
					answer = sender.SendDataPacket(pPacket)

				Case Commands.PARK_MINMAX
					pPacket.Timeout_In_Sec = 60
					AddToStack(pPacket)
					pPacket.StartTimer()
					answer = sender.SendDataPacket(pPacket)

				Case Commands.PARK_HYST_LH_NEAR
					pPacket.Timeout_In_Sec = 60
					AddToStack(pPacket)
					pPacket.StartTimer()
					answer = sender.SendDataPacket(pPacket)

				Case Commands.PARK_HYST_LH_FAR
					pPacket.Timeout_In_Sec = 60
					AddToStack(pPacket)
					pPacket.StartTimer()
					answer = sender.SendDataPacket(pPacket)

				Case Commands.PARK_STATE
					pPacket.Timeout_In_Sec = 60
					AddToStack(pPacket)
					pPacket.StartTimer()
					answer = sender.SendDataPacket(pPacket)

				Case Commands.PARK_COLLECT
					pPacket.Timeout_In_Sec = 60
					AddToStack(pPacket)
					pPacket.StartTimer()
					answer = sender.SendDataPacket(pPacket)
				Case Commands.DISK_STATUS
					pPacket.Timeout_In_Sec = 60
					AddToStack(pPacket)
					pPacket.StartTimer()
					answer = sender.SendDataPacket(pPacket)
				Case Else
					MsgBox("Unknown command : " & pPacket.command.ToString)
					Return False
			End Select

			' Logged after the send attempt, whether or not it succeeded.
			comLogInt.AddToOutgoing(pPacket)

			Console.WriteLine("=============== SEND ===============")
			Console.WriteLine("Send til " & pPacket.toID)
			Console.WriteLine("Packet_ID " & pPacket.proccessID)
			Console.WriteLine("=============== SEND SLUT ===============")

			Return answer
		End Function

		''' <summary>
		''' Only TIMEOUT events are acted on, and only for a packet still pending; requests already
		''' settled by a reply are ignored here.
		''' </summary>
		Private Sub PacketEvents(ByVal PacketEvent As ClientPacket.enuEvents, ByVal Packet_ID As Short)
			Dim p As ClientPacket = Nothing

			If mPacketCollection.TryGetValue(Packet_ID, p) Then
				If Not p Is Nothing Then
					Select Case PacketEvent
						Case ClientPacket.enuEvents.TIMEOUT
							If Not p Is Nothing Then p.DoTimeOutProcessing(sender)
							Dim AutomatName As String = "-"

							If Not p Is Nothing Then
								' A receiver ID of 0 is reported as Master rather than looked up
								' by name.
								If p.toID = 0 Then
									AutomatName = "Master"
								Else
									AutomatName = sender.GetAutomatNameByID(p.toID)
								End If

								Dim sbText As New System.Text.StringBuilder

								sbText.Append("Timeout : " & ControlChars.NewLine)
								sbText.Append("Kommando sendt : " & p.command.ToString & ControlChars.NewLine)
								sbText.Append("Sendt til : " & AutomatName & ControlChars.NewLine)
								Dim show As Boolean

								With p
									Select Case p.command
										' show decides whether the timeout popup appears: never
										' for connect, disconnect or client status requests, which
										' leave show at its default False; for file requests only
										' when the result is not meant for one of the four listed
										' user controls; and for every other command.
										Case Commands.MP104_DISCONNECT, Commands.MP104_CONNECT
											show = False

										Case Commands.MP104_GET_FILE
											show = False
											Select Case glbPutIncomminResultIntoThisUserControl
												Case "UserControlPropertyPage", "UserControlStatusCoins", "UserControlStatusCards", "UserControlHentTømmeData"
												Case Else
													show = True
											End Select

										Case Commands.MP104_REQUEST_CLIENT_STATUS

										Case Else
											show = True
									End Select
								End With

								If show = True Then
									Dim f As New FormSelfDestruct(sbText.ToString, "Information", 5000, True)
									f.Show()
								End If
								' Removed whether or not the message was shown, which also stops
								' its timer.
								RemovePacket(p)
							End If
					End Select
				End If
			End If
		End Sub

		''' <summary>
		''' Stops the pending request's timer if present and removes it; for an unknown process ID,
		''' SortedDictionary.Remove just returns False and nothing changes.
		''' </summary>
		Public Sub RemovePacket(ByVal pPacket As DataPacket)
			Dim p As ClientPacket = Nothing

			If mPacketCollection.TryGetValue(pPacket.proccessID, p) Then
				If Not p Is Nothing Then
					p.StopTimer()
				End If
			End If
			mPacketCollection.Remove(pPacket.proccessID)
			pPacket = Nothing
		End Sub

		''' <summary>
		''' Stops each timer while enumerating and clears only afterwards, because changing the
		''' dictionary during enumeration would make MoveNext throw.
		''' </summary>
		Public Sub RemoveAllPackets()
			Dim pa As SortedDictionary(Of Integer, ClientPacket).Enumerator = mPacketCollection.GetEnumerator

			While pa.MoveNext
				pa.Current.Value.StopTimer()
			End While
			mPacketCollection.Clear()
		End Sub
	End Class
End Namespace
