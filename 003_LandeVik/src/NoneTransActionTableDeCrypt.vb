' Two pass-through functions that hand their arguments unchanged to the matching
' DataLayer.NoneTransActionTable function and return its ArrayList; HentAlle's default filter is
' the always-true condition "1 = 1".
Imports Sydalor.Util
Public Class NoneTransActionTableDeCrypt
    Public Shared Function HentByKortFirmaDeCrypt(ByVal pKortFirma As DataLayer.NoneTransActionTable.KortFirma, ByVal pFromDate As String, ByVal pToDate As String) As ArrayList
        Return DataLayer.NoneTransActionTable.HentByKortFirma(pKortFirma, pFromDate, pToDate)
    End Function

    Public Shared Function HentAlle(Optional ByVal pWhere As String = "1 = 1") As ArrayList
        Return DataLayer.NoneTransActionTable.HentAlle(pWhere)
    End Function
End Class
