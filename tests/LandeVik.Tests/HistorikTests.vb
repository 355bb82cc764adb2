Imports Sydalor.Util.Data
Imports Xunit

''' <summary>The master's history of a machine, read through the procedure SP_Historik.</summary>
Public Class HistorikTests

    <Fact>
    Public Sub HistorikkenViserEnAutomatsKommandoerIPerioden()
        LogIn()
        ' Machine 801 gets two commands on different days, and 802 gets one on the same day, so
        ' the result must be filtered by both sender and period.
        SolBase.GetInstance.ExecuteQuery("INSERT INTO Master_INCOMMING (Sender, Command, [Datetime]) VALUES (801, N'STATUS', N'2021-01-02 10:00:00'), " &
                                         "(801, N'RESTART_CLIENT', N'2021-01-03 10:00:00'), (802, N'STATUS', N'2021-01-02 11:00:00')", Nothing)
        Try
            ' The period is passed as text from midnight to 23:59:59 on 2 January, and only 801's
            ' STATUS row falls inside it.
            Dim rows As List(Of Classes.SP_Historik.HistorikData) = New Classes.SP_Historik(ConnectionString()).getSenderDatetime(801, "2021-01-02 00:00:00", "2021-01-02 23:59:59")

            Assert.Single(rows)
            Assert.Equal("STATUS", rows(0).command)
            Assert.Equal(#1/2/2021 10:00:00 AM#, rows(0).tidDT)
        Finally
            ' Cleanup in Finally removes the rows even when an assertion fails.
            SolBase.GetInstance.ExecuteQuery("DELETE FROM Master_INCOMMING WHERE Sender IN (801, 802)", Nothing)
        End Try
    End Sub

End Class
