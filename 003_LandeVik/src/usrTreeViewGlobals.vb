''' <summary>
''' Holds shared constants and data-service objects for the whole application.
''' </summary>
Module usrTreeViewGlobals
    Public g_myAppConsts As New CConstants
    Public CDataSvcs As CDataServices

End Module
