' Records packet traffic in two directions: incoming as DataPacket, and outgoing as either a
' DataPacket or plain message text.
Option Explicit On
Namespace Communication
Public Interface CommunicationLogInt
    Sub AddToIncomming(ByVal pPacket As LandeVik.Communication.DataPacket)
    Sub AddToOutgoing(ByVal pPacket As LandeVik.Communication.DataPacket)
    Sub AddToOutgoing(ByVal pMsg As String)
End Interface
End Namespace
