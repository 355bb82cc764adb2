''' <summary>
''' Reads rows of the Aktiveringsdata query into AktKodeData objects keyed by AkKode, and shows each
''' one by its Navn.
''' </summary>
Public Class AktKodeData
    Public AkKode As Long
    Public Navn As String

    Public Shared ReadOnly Property selectStr() As String
        Get
            Return "SELECT AkKode, Navn  FROM Aktiveringsdata"
        End Get
    End Property

    Public Shared Function Parse(ByVal r As SqlClient.SqlDataReader) As SortedList(Of Long, AktKodeData)
        Dim liste As New SortedList(Of Long, AktKodeData)
        If r Is Nothing Then Return liste
        While r.Read
            Dim d As New AktKodeData
            d.AkKode = r.GetInt64(0)
            d.Navn = r.GetString(1)
            ' SortedList.Add throws on a duplicate key, so each AkKode must occur only once in the
            ' result set; the list stays ordered by code.
            liste.Add(d.AkKode, d)
        End While
        r.Close()
        Return liste
    End Function

    Public Overrides Function ToString() As String
        Return Navn
    End Function
End Class
