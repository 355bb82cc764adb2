' Post-processing hooks for a request to the master: a reply needs no further action, while a
' timeout closes the client and asks the user whether to try contacting the master again.
Imports LandeVik.PostProcessing

Namespace Communication
	Public Class SetDALTETEC_BASE_ID
		Implements IPostProcessing

		Private sender As PacketSender

		Public Sub ExecuteCall(ByVal orgPacket As ClientPacket, ByVal resPacket As DataPacket, ByVal sender As PacketSender) Implements IPostProcessing.ExecuteCall
		End Sub

		Public Sub TimeOutCall(ByVal orgPacket As ClientPacket, ByVal sender As PacketSender) Implements IPostProcessing.TimeOutCall
			sender.CloseClient()

			Dim res As MsgBoxResult

			res = MsgBox("Kontakt til Master mislykkes. Prøv igen", MsgBoxStyle.OkCancel, "Spørgsmål")
			' OK retries the master contact; Cancel marks the connection as down.
			If res = MsgBoxResult.Ok Then
				sender.ContactMASTER()
			Else
				sender.SetIsConnected(False, "PacketEvents MP104_CONNECT")
			End If
		End Sub

		Public Sub New(ByVal send As PacketSender)
			sender = send
		End Sub
	End Class
End Namespace
