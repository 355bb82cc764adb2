Option Strict On
Option Explicit On

Public Class PostPayTransaction
    Public DeviceID As Int64
    Public Amount As Int64
    Public card As String
    Public timeSt As Date
    Public takstType As String
    Public rabatKode As String
    Public rabatType As String
    ''' <summary>
    ''' Ends in "FROM " so both builders append the table name t directly after it. The column order
    ''' here fixes the ordinals that Parse reads.
    ''' </summary>
    Private Shared selStr As String = "SELECT DeviceID,Amount100,CardNbr,TransactionTimeStampdt,[takstType],[rabatKode],[rabatType] FROM "

    ''' <summary>
    ''' Converts any value to text and doubles single quotes for a T-SQL literal; a Nothing value
    ''' yields an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Dim s As String = Convert.ToString(value)
        If s Is Nothing Then
            Return String.Empty
        End If
        Return s.Replace("'", "''")
    End Function
    Public Shared Function SelectStr(ByVal inchk As Incheck, ByVal t As String) As String
        Dim SQLstr As String = selStr & t & " WHERE RunningNbr = N'" & SqlText(inchk.RunningNbr) & "' AND "
        ' A processed check-in with a set Paytime matches on its exact timestamp. Otherwise the
        ' card number is matched, limited to TransactionTimeStampDT onwards when that is not
        ' DateTime.MinValue.
        If inchk.Processed And inchk.Paytime.Ticks > 0 Then
            SQLstr = SQLstr & "TransactionTimeStampdt = convert(datetime,N'" & inchk.Paytime.ToString("dd-MM-yyyy HH:mm:ss") & "',105)"
        Else
            SQLstr = SQLstr & "CardNbr = N'" & SqlText(inchk.CardNbr) & "'"
            If inchk.TransactionTimeStampDT <> DateTime.MinValue Then
                SQLstr = SQLstr & " AND TransactionTimeStampdt  >= convert(datetime,N'" & SqlText(inchk.TransactionTimeStampStr) & "',105)"
            End If

        End If
        Return SQLstr
    End Function


    Public Shared Function SelectNonPayTimeStr(ByVal inchk As Incheck, ByVal t As String) As String
        Dim SQLstr As String = selStr & t & " WHERE RunningNbr = N'" & SqlText(inchk.RunningNbr) & "' AND "
        SQLstr = SQLstr & "TransactionTimeStampdt  >= convert(datetime,N'" & SqlText(inchk.TransactionTimeStampStr) & "',105) AND "
        ' Cards longer than 10 characters match on their first six and last four characters only:
        ' AAAAAA...BBBB gives LIKE 'AAAAAA%BBBB'. CardNbr must not be Nothing, because its Length
        ' is read first.
        If inchk.CardNbr.Length > 10 Then
            SQLstr = SQLstr & "CardNbr like '" + SqlText(inchk.CardNbr.Substring(0, 6)) + "%" & SqlText(inchk.CardNbr.Substring(inchk.CardNbr.Length - 4, 4)) & "' AND "
        Else
            SQLstr = SQLstr & "CardNbr = '" & SqlText(inchk.CardNbr) & "' AND "
        End If
        ' Limits results to devices that share the Group_ID of inchk.DeviceID, found by a subquery
        ' on Devices.
        SQLstr = SQLstr & "[DeviceID] in( SELECT [ID] FROM [dbo].[Devices] where [Group_ID]=(SELECT [Group_ID]FROM [dbo].[Devices] where [id]="
        SQLstr = SQLstr & inchk.DeviceID.ToString & "))"

        Return SQLstr
    End Function

    ''' <summary>
    ''' Columns 0 to 3 must not be NULL. A NULL in any of the three optional text columns becomes an
    ''' empty string.
    ''' </summary>
    Public Shared Function Parse(ByVal dr As SqlClient.SqlDataReader) As PostPayTransaction
        Dim pp As New PostPayTransaction
        pp.DeviceID = dr.GetInt64(0)
        pp.Amount = dr.GetInt64(1)
        pp.card = dr.GetString(2)
        pp.timeSt = dr.GetDateTime(3)
        If dr.IsDBNull(4) Then
            pp.takstType = ""
        Else
            pp.takstType = dr.GetString(4)
        End If
        If dr.IsDBNull(5) Then
            pp.rabatKode = ""
        Else
            pp.rabatKode = dr.GetString(5)
        End If
        If dr.IsDBNull(6) Then
            pp.rabatType = ""
        Else
            pp.rabatType = dr.GetString(6)
        End If
        Return pp

    End Function
End Class
