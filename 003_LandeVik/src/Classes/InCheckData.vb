Imports System.Data.SqlClient

Namespace Classes
Public Class InCheckData
    Public ID As Long
    Public groupID As Long
    Public runNbr As Long ' kortloebnummer
    Public cardNr As String
    Public inTime As Date
    Public outDevice As Long
    Public outTime As Nullable(Of Date)
    Public amount100 As Long
    Public transactionID As String

    Public Function Key() As String
        ' The key is built from outDevice, runNbr, cardNr and inTime, in the form
        ' "12=345=<card>=dd-MM-yyyy HH:mm:ss".
        Return Key(outDevice, runNbr, cardNr, inTime)
    End Function

    Public Shared Function Key(ByVal dev As Long, ByVal Nbr As Long, ByVal cardNr As String, ByVal time As Date) As String
        Return dev.ToString() + "=" + Nbr.ToString() + "=" + cardNr + "=" + time.ToString("dd-MM-yyyy HH:mm:ss")
    End Function

    Private Shared Function DateConv(ByVal d As Date, ByVal start As Boolean) _
                                                                          As String
        Dim v As String = "convert(datetime,'" _
            + d.ToString("dd-MM-yyyy") + " "
        ' A start bound is midnight of d. An end bound is midnight of the following day, so with
        ' "<" the whole of the end day is included.
        If start Then
            v = v + "00:00:00" + Microsoft.VisualBasic.ChrW(39) + ",105)"
        Else
            v = "convert(datetime,'" + d.AddDays(1).ToString("dd-MM-yyyy") + " " _
                + "00:00:00" + Microsoft.VisualBasic.ChrW(39) + ",105)"
        End If
        Return v
    End Function
    Public Shared Function SqlSelect(ByVal fDt As Date, ByVal tDt As Date) As String
        ' The outer select fixes the column order Parse reads by index. Both branches take only
        ' rows with an outDevice and an InCheckTime from the start of fDt up to the end of tDt.
        Return "SELECT ID, GroupID, cardNbr, runningNbr, InCheckTime, outDevice, OutTime, Amount100, TransactionID from " _
            + "(SELECT InCheckData.ID, InCheckData.GroupID, Incheck.CardNbr, InCheckData.runningNbr, InCheckData.InCheckTime, " _
            + " InCheckData.outDevice, InCheckData.OutTime, InCheckData.Amount100, Incheck.TransactionID " _
            + "FROM  Incheck INNER JOIN " _
            + "InCheckData ON Incheck.CardNbr = InCheckData.cardNr AND Incheck.TransactionTimeStampDT = InCheckData.InCheckTime AND " _
            + "Incheck.RunningNbr = InCheckData.runningNbr " _
                  + "WHERE (InCheckData.outDevice IS NOT NULL) and InCheckData.InCheckTime >= " _
                  + DateConv(fDt, True) _
                  + " and InCheckData.InCheckTime < " _
                  + DateConv(tDt, False) _
            + " union " _
            + "SELECT InCheckData.ID, InCheckData.GroupID, Incheck.CardNbr, InCheckData.runningNbr, InCheckData.InCheckTime, " _
            + " InCheckData.outDevice, InCheckData.OutTime, InCheckData.Amount100, Incheck.TransactionID " _
            + "FROM  Incheck INNER JOIN " _
            + "InCheckData ON Incheck.CardCrypt + N" + Microsoft.VisualBasic.ChrW(39) _
            + ",'+Incheck.CardNbr = InCheckData.cardNr AND Incheck.TransactionTimeStampDT = InCheckData.InCheckTime AND " _
            + "Incheck.RunningNbr = InCheckData.runningNbr " _
                  + "WHERE (InCheckData.outDevice IS NOT NULL) and InCheckData.InCheckTime >= " _
                  + DateConv(fDt, True) _
                  + " and InCheckData.InCheckTime < " _
                  + DateConv(tDt, False) _
            + ") tBt"
    End Function

    Public Shared Function Parse(ByVal re As SqlDataReader) As InCheckData
        Dim icd As New InCheckData()
        icd.ID = re.GetInt64(0)
        icd.groupID = re.GetInt64(1)
        icd.cardNr = re.GetString(2)
        icd.runNbr = re.GetInt64(3)
        icd.inTime = re.GetDateTime(4)
        icd.outDevice = re.GetInt64(5)
        If re.IsDBNull(6) Then
            ' Assigning Nothing to the Nullable field leaves outTime without a value.
            icd.outTime = Nothing
        Else
            icd.outTime = re.GetDateTime(6)
        End If
        If re.IsDBNull(7) Then
            ' -1 marks a NULL amount, the same marker InCheck uses for an unread amount.
            icd.amount100 = -1
        Else
            icd.amount100 = re.GetInt64(7)
        End If
        icd.transactionID = re.GetString(8)
        Return icd
    End Function
End Class
End Namespace
