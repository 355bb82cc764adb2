Imports System.Data.SqlClient

Namespace Classes
Public Class CardFirmData
    Public firm As String
    Public prefix As String

    Public Function IsEqaul(ByVal card As String) As Boolean
        ' A card shorter than the prefix cannot match, and this check also prevents Substring from
        ' throwing.
        If card.Length < prefix.Length Then
            Return False
        End If
        ' A plain prefix test: prefix "4571" matches card "45711234".
        Return (card.Substring(0, prefix.Length) = prefix)
    End Function

    Public Shared Function SelectStr() As String
        ' Sorting by prefix length descending puts longer prefixes first, so when the results are
        ' read in order "4571" comes before "45".
        Return "SELECT CardFirmNo, Name, Type FROM CardFirm WHERE (Type <> N'kredit')" _
                 & "ORDER BY LEN(CardFirmNo) DESC, CardFirmNo"
    End Function

    Public Shared Function Parse(ByVal re As SqlDataReader) As CardFirmData
        Dim c As New CardFirmData
        Try
            ' The number is read as Int64 and converted to text, so the prefix carries no leading
            ' zeros. Any read error makes Parse return Nothing.
            c.prefix = re.GetInt64(0).ToString()
            c.firm = re.GetString(1)
        Catch ex As Exception
            Return Nothing
        End Try
        Return c
    End Function

End Class
End Namespace
