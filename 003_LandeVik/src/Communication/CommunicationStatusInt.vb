' Receives status text, packet traffic and error lines, and turns a Long device ID into an automat
' name string.
Option Explicit On

Namespace Communication
Public Interface CommunicationStatusInt
    Sub AddToStatus(ByVal pValue As String)
    Sub AddToTrafikInformation(p As DataPacket)
    Sub AddListError(ByVal txt As String)
    Function GetAutomatNameByID(toID As Long) As String
End Interface
End Namespace
