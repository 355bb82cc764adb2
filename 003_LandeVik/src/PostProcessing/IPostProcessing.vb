' Callback for packets sent with a PacketSender. ExecuteCall gets the original ClientPacket and
' the result DataPacket, while TimeOutCall gets only the original packet.
Namespace PostProcessing
Public Interface IPostProcessing
    Sub ExecuteCall(ByVal orgPacket As LandeVik.Communication.ClientPacket, ByVal resPacket As LandeVik.Communication.DataPacket, ByVal sender As LandeVik.Communication.PacketSender)
    Sub TimeOutCall(ByVal orgPacket As LandeVik.Communication.ClientPacket, ByVal sender As LandeVik.Communication.PacketSender)
End Interface
End Namespace
