''' <summary>The payments of all kinds; here only the sums per pay time that the pay tables hand back.</summary>
Public Class VIEWAlleTransaktioner

    ''' <summary>Amount, count and parking time of the payments at one time, and the table they came from.</summary>
    Public Class TimeAmountCountTableName
        Public Time As Date
        Public Amount As Long
        Public Count As Long
        Public TableName As String = ""
        Public pTid As Long
        Public withPart As Boolean

        Public Shared Function Parse(ByVal re As SqlClient.SqlDataReader, ByVal pWithPart As Boolean) As TimeAmountCountTableName
            Dim t As New TimeAmountCountTableName
            t.Time = re.GetDateTime(0)
            If Not re.IsDBNull(1) Then t.Amount = CLng(re.GetValue(1))
            t.Count = CLng(re.GetValue(2))
            t.TableName = re.GetString(3)
            If Not re.IsDBNull(4) Then t.pTid = CLng(re.GetValue(4))
            t.withPart = pWithPart
            Return t
        End Function
    End Class
End Class
