' Contract for sending DataPackets and Commands values to devices addressed by Long IDs, and for
' tracking and closing the connection. The three SendCommand list functions take several device
' IDs at once together with an IPostProcessing. That object's ExecuteCall or TimeOutCall later
' receives the sent ClientPacket and this same PacketSender, so a follow-up can be sent from
' there.
Option Explicit On
Namespace Communication
Public Interface PacketSender
    Function SendDataPacket(ByVal pData As LandeVik.Communication.DataPacket) As Boolean
    Sub CloseClient()
    Property commID() As Short
    ''' <summary>
    ''' The two overloads differ only in the optional command text; all parameters are ByRef, so an
    ''' implementation can change the caller's variables.
    ''' </summary>
    Function sendCommand(ByRef pTo As Long, ByRef pCommandConst As LandeVik.Communication.Commands, ByRef pCommandText As String) As Boolean
    Function sendCommand(ByRef pTo As Long, ByRef pCommandConst As LandeVik.Communication.Commands) As Boolean

    Sub SetIsConnected(ByVal pIsConnected As Boolean, ByVal pFromWhere As String)

    Function ContactMASTER() As Boolean

    Function SendCommandStatus(ByVal pALDevices As System.Collections.Generic.List(Of Long), ByVal pIPostProcessing As LandeVik.PostProcessing.IPostProcessing) As Boolean
    Function SendCommandHentMontIndhold(ByVal lALDeviceID As System.Collections.Generic.List(Of Long), ByVal pIPostProcessing As LandeVik.PostProcessing.IPostProcessing) As Boolean
    Function SendCommandDisk(ByVal lALDeviceID As System.Collections.Generic.List(Of Long), ByVal pIPostProcessing As LandeVik.PostProcessing.IPostProcessing) As Boolean

    ''' <summary>
    ''' Takes a Short ID, while CommunicationStatusInt and MainFormInterface declare the same lookup
    ''' with a Long.
    ''' </summary>
    Function GetAutomatNameByID(ByVal toID As Short) As String

End Interface
End Namespace
