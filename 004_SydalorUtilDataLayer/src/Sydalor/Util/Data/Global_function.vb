Namespace Global.Sydalor.Util.Data
Public Module Global_function

    ''' <summary>The kind of master the customer database belongs to (VIEWDataBaseAdgangNy.MasterType).</summary>
    Public Enum MasterTypeE
        PSAM
        TimePay
        Parkering
    End Enum

    Private mMasterType As MasterTypeE = MasterTypeE.Parkering

    Public Function MasterType() As MasterTypeE
        Return mMasterType
    End Function

    ''' <summary>Text that names no MasterTypeE gives Parkering.</summary>
    Public Sub MasterType(ByVal pMasterType As String)
        If Not [Enum].TryParse(Trim(pMasterType), True, mMasterType) Then mMasterType = MasterTypeE.Parkering
    End Sub

End Module
End Namespace
