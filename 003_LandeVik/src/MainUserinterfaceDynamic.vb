' Adds StatistikName, returning a String, on top of MainUserinterface's ChangeMaster contract.
Option Explicit On
Public Interface MainUserinterfaceDynamic
    Inherits MainUserinterface
    Function StatistikName() As String
End Interface
