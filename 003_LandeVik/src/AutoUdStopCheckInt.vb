' Two callbacks, Log and Err, through which code hands message strings to its host.
Option Explicit On
Imports IniFile

Public Interface AutoUdStopCheckInt
    Sub Log(ByVal s As String)
    Sub Err(ByVal s As String)
End Interface
