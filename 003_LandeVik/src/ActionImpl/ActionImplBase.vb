' Abstract base for action implementations. It holds either a client packet with its response
' packet, or a device ID, device name and string. mDevice_ID stays -1 unless the second
' constructor sets it.
Imports LandeVik.Communication

Namespace ActionImpl
Public MustInherit Class ActionImplBase
    Protected orgPack As ClientPacket
    Protected resPack As DataPacket
    Protected mDevice_ID As Long = -1
    Protected mDevice_Name As String
    Protected mString As String

    Public Sub New(ByVal orgPacket As ClientPacket, ByVal resPacket As DataPacket)
        orgPack = orgPacket
        resPack = resPacket
    End Sub

    Public Sub New(ByVal pDevice_ID As Long, ByVal pDevice_Name As String, ByVal pString As String)
        mDevice_ID = pDevice_ID
        mDevice_Name = pDevice_Name
        mString = pString
    End Sub
End Class
End Namespace
