' ChangeMaster builds a UserControl from a master string and a Long changeAt value.
Option Explicit On
Public Interface MainUserinterface
    Function ChangeMaster(ByVal master As String, ByVal changeAt As Long) As UserControl
End Interface
