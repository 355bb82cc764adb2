Imports System.IO
Imports LandeVik.UserControls
Imports Xunit

''' <summary>Payments: the manual check-out's price and a payment's receipt.</summary>
Public Class BetalingTests

    <Fact>
    Public Sub EnUdcheckningMedIndtastetTidFaarTakstensPris()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 ' In on an ordinary Sunday, which has no rule of its own; the holiday rule is not its.
                 Dim soendag As Date = Today.AddDays(-7 - Today.DayOfWeek)
                 Dim ind As String = soendag.ToString("dd-MM-yyyy") & " 22:00:00"
                 Koer("DELETE FROM Price WHERE GroupID = 1")
                 Koer("DELETE FROM Pris WHERE Group_ID = 1")
                 ' Group 1 gets only a holiday rule and a Monday rule at 12, each from hour 0 to
                 ' 23.
                 Koer("INSERT INTO Price (GroupID, DayOfWeek, FromHour, ToHour, Price) VALUES (1, N'Holiday', 0, 23, 40), (1, N'Monday', 0, 23, 12)")
                 ' The check-in time is stored both as DATETIME, through style 105, and as text.
                 ' Device 2 and running number 6160 match the ShowCheckOut call.
                 Koer("INSERT INTO Incheck (DeviceID, CardNbr, TransactionTimeStampDT, TransactionTimeStamp, RunningNbr, regnumber) " &
                      "VALUES (2, N'4571000000006160', CONVERT(DATETIME, '" & ind & "', 105), N'" & ind & "', N'6160', N'CD67890')")
                 ' ShowCheckOut places the check-out screen in the right panel. HoejrePanel
                 ' fetches it as the first control of the filling panel.
                 main.ShowCheckOut(2, "6160", "CD67890", "1", ind, Nothing)
                 Dim udcheck As UserControlCheckud = DirectCast(HoejrePanel(main), UserControlCheckud)

                 ' The date is typed as yyMMdd and the time as HHmm.
                 udcheck.TextBoxDato.Text = soendag.AddDays(1).ToString("yyMMdd")
                 udcheck.TextBoxTid.Text = "0200"
                 ' A group with price rules and no Pris row is priced too.
                 udcheck.ButtonTidOK.PerformClick()
                 ' Sunday 22:00 to Monday 02:00 is four hours. The two Sunday hours match no rule,
                 ' and the two Monday hours at 12 give 24.
                 Assert.Equal("24", udcheck.lbPris.Text)

                 ' A Pris row of 12 per 60 must leave the price unchanged, since the Price rules
                 ' still give 24.
                 Koer("INSERT INTO Pris (Group_ID, Pris, Tid) VALUES (1, 12, 60)")
                 udcheck.ButtonTidOK.PerformClick()
                 Assert.Equal("24", udcheck.lbPris.Text)
                 ' lbBetaltTid shows the two priced hours, and lbTid shows the whole four-hour
                 ' stay.
                 Assert.Equal("2:00", udcheck.lbBetaltTid.Text)
                 Assert.Equal("4:00", udcheck.lbTid.Text)
                 Assert.Equal("CD67890", udcheck.TextBoxRegnr.Text)

                 ' A stay of more than a day counts its days into the hours.
                 udcheck.TextBoxDato.Text = soendag.AddDays(2).ToString("yyMMdd")
                 udcheck.ButtonTidOK.PerformClick()
                 Assert.Equal("28:00", udcheck.lbTid.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub EnBetalingFaarKvitteringNaarEtLayoutErGemt()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 Using layout As New FormKvittering("LANDEVIK_KUNDE", False)
                     layout.Show()
                     layout.ButtonSave.PerformClick()
                 End Using
                 ' The program started again reads the saved layout.
                 Using igen As New frmMain
                 End Using
                 ' amount100 4500 must print as 45,00 DKK on the receipt, along with the
                 ' registration number.
                 Koer("INSERT INTO mobilPayment (device, OrderID, paytime, amount100, parktime, transactionID, regNumber, startTid, slutTid) " &
                      "VALUES (1, N'MP4711', GETDATE(), 4500, 60, N'T4711', N'EF12345', GETDATE(), GETDATE())")
                 Dim skaerm As New UserControlMobilePay(main)
                 main.ShowInRightPanel(skaerm)
                 ' OK loads the list, and the payment is found by its order id in column 1.
                 skaerm.ButtonOK.PerformClick()
                 skaerm.ListViewHaendelsesLog.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "MP4711").Selected = True

                 ' With a layout saved and a row selected, the print item must be visible.
                 Assert.True(skaerm.mPrintKvit.Visible)
                 skaerm.mPrintKvit.PerformClick()
                 ' The receipt is written as print.html in the TEMP folder and read back from
                 ' there.
                 Dim kvittering As String = File.ReadAllText(Path.Combine(Environ("TEMP"), "print.html"))
                 Assert.Contains("EF12345", kvittering)
                 Assert.Contains("45,00 DKK", kvittering)
             End Sub)
    End Sub

    <Fact>
    Public Sub BagudbetalingensKvitteringViserGebyretIKroner()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 Dim ud As String = Today.ToString("dd-MM-yyyy") & " 00:30:00"
                 ' A paid post-payment and a card transaction share running number 4712 and the
                 ' card. Gebyr100 150 must show as 1,50 DKK, hundredths turned into kroner with a
                 ' decimal comma.
                 Koer("INSERT INTO PostPayment (DeviceID, RunningNbr, TransactionTimeStampIncheckDT, TransactionTimeStampOutcheckDT, Status, CardNbr, Amount100) " &
                      "VALUES (1, N'4712', CONVERT(DATETIME, '" & Today.ToString("dd-MM-yyyy") & " 00:10:00', 105), CONVERT(DATETIME, '" & ud & "', 105), N'BETALT', N'4571000000004712', 4500)")
                 Koer("INSERT INTO TransActionTable (CardFirm, DeviceID, CardNbr, TransactionTimeStampDT, Amount100, Gebyr100, RunningNbr) " &
                      "VALUES (N'DANKORT', 1, N'4571000000004712', CONVERT(DATETIME, '" & ud & "', 105), 4500, 150, N'4712')")
                 Dim skaerm As New UserControlPostPayment(main)
                 main.ShowInRightPanel(skaerm)
                 skaerm.ButtonOK.PerformClick()
                 skaerm.lwPostPayment.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "4712").Selected = True

                 skaerm.mPrintKvit.PerformClick()
                 Assert.Contains("1,50 DKK", File.ReadAllText(Path.Combine(Environ("TEMP"), "print.html")))
             End Sub)
    End Sub

End Class
