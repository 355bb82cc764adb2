''' <summary>
''' The card prefixes of the central Prefix table, sorted by KortPrefixCompare, so the first range
''' that holds a card number is the narrowest with the lowest top.
''' </summary>
Public Class KortPrefixList
    Private mKortPrefixer As New List(Of KortPrefix)

    Public Sub Add(ByVal re As SqlClient.SqlDataReader)
        While re.Read
            mKortPrefixer.Add(KortPrefix.Parse(re))
        End While
        mKortPrefixer.Sort(New KortPrefixCompare)
    End Sub

    ''' <summary>
    ''' The prefix whose range holds the card number's first digits. A number no range holds is an
    ''' unknown card, which is handled as a PSAM card (masked).
    ''' </summary>
    Public Function FindPrefix(ByVal pCardNbr As String) As KortPrefix
        Dim lPre As String = KortPrefix.NormPre(pCardNbr, "0"c)
        For Each lKortPrefix As KortPrefix In mKortPrefixer
            If String.Compare(lKortPrefix.maxPre, lPre) >= 0 AndAlso String.Compare(lKortPrefix.minPre, lPre) <= 0 Then Return lKortPrefix
        Next
        Return New KortPrefix With {.type = KortPrefix.KortType.UKENDT_KORT, .isPSAM = True}
    End Function
End Class
