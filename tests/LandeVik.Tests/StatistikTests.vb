Imports LandeVik.UserControls
Imports Xunit

''' <summary>Totals and statistics of the rows the machines put in the customer catalog.</summary>
Public Class StatistikTests

    ''' <summary>
    ''' Opens the totals screen of the given type for the single day 3 February 2020 and runs its
    ''' update; the literal #2/3/2020# is month first, matching rows written as 03-02-2020 in style
    ''' 105.
    ''' </summary>
    Private Shared Function Totaler(ByVal pMain As frmMain, ByVal pType As UserControlTransAction.TransActionTypeE) As UserControlTransAction
        Dim skaerm As New UserControlTransAction(pMain, pType)
        pMain.ShowInRightPanel(skaerm)
        skaerm.dtpFraDato.Value = #2/3/2020#
        skaerm.dtpTilDato.Value = #2/3/2020#
        skaerm.ButtonUpdate.PerformClick()
        Return skaerm
    End Function

    <Fact>
    Public Sub SwippOgDebitkortSummeresIKroner()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 ' Swipp payments and the OK card rows are cleared before fresh rows for the same
                 ' day go in.
                 Koer("DELETE FROM swippPayment")
                 Koer("DELETE FROM NoneTransActionTable WHERE CardFirm = N'OK'")
                 Koer("INSERT INTO swippPayment (device, OrderID, paytime, amount100) VALUES " &
                      "(1, N'S1', CONVERT(DATETIME, '03-02-2020 10:00:00', 105), 2550), (2, N'S2', CONVERT(DATETIME, '03-02-2020 11:00:00', 105), 1000)")
                 Koer("INSERT INTO NoneTransActionTable (CardFirm, DeviceID, CardNbr, TransactionTimeStamp, TransactionTimeStampDT, Amount, Amount100, ReturnText) VALUES " &
                      "(N'OK', 1, N'7071260000001234', N'03-02-2020 10:00:00', CONVERT(DATETIME, '03-02-2020 10:00:00', 105), N'400', 40000, N'')")

                 ' Swipp amounts are in hundredths: 2550 + 1000 = 3550 shows as 35,50 with a
                 ' decimal comma, while the debit card total shows 40000 hundredths as 400.
                 Assert.Equal("35,50", Totaler(main, UserControlTransAction.TransActionTypeE.SwippTra).TextBoxAmountTotal.Text)
                 Assert.Equal("400", Totaler(main, UserControlTransAction.TransActionTypeE.DebitCardTra).TextBoxAmountTotal.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub KorttyperSummererKortbetalingerneForType()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 Koer("DELETE FROM TransActionTable WHERE DeviceID = 3")
                 Koer("INSERT INTO TransActionTable (CardFirm, DeviceID, CardNbr, TransactionTimeStamp, TransactionTimeStampDT, Amount, Amount100, ReturnCode) VALUES " &
                      "(N'VISA', 3, N'4000000000001234', N'04-02-2020 10:00:00', CONVERT(DATETIME, '04-02-2020 10:00:00', 105), N'12', 1250, N'0'), " &
                      "(N'VISA', 3, N'4000000000005678', N'04-02-2020 11:00:00', CONVERT(DATETIME, '04-02-2020 11:00:00', 105), N'10', 1000, N'0')")
                 Dim skaerm As New UserControlStatistikKortType(main)
                 main.ShowInRightPanel(skaerm)
                 ' Both pickers are set to 4 February 2020, the day of the two VISA payments on
                 ' device 3.
                 skaerm.DateTimePickerFraDato.Value = #2/4/2020#
                 skaerm.DateTimePickerTilDato.Value = #2/4/2020#
                 skaerm.ComboBoxAmountCount.SelectedIndex = 0

                 skaerm.ButtonUpdate.PerformClick()
                 ' The Amount100 values 1250 and 1000 give 12,50 + 10,00 = 22,50 in the total box,
                 ' while the count label shows 1 for these two payments of one card firm.
                 Assert.Equal("1", skaerm.LabelCount.Text)
                 Assert.Equal("22,50", skaerm.TextBoxAmountCountTotal.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub TommestatistikLaeggerMoentenSammenFraTommealarmerne()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 Koer("DELETE FROM TommeStatistik")
                 Koer("DELETE FROM AllertsTable")
                 Koer("DELETE FROM CoinEvents WHERE Device_ID = 2")
                 ' Coins of 20 and 10 come before the alarm with error 92 at 12:00 and 5 between
                 ' it and the next one at 14:00; the alarm at 15:00 has error 17.
                 Koer("INSERT INTO CoinEvents (Device_ID, ClientTime, Amount) VALUES (2, CONVERT(DATETIME, '05-02-2020 09:00:00', 105), 20), " &
                      "(2, CONVERT(DATETIME, '05-02-2020 10:00:00', 105), 10), (2, CONVERT(DATETIME, '05-02-2020 13:00:00', 105), 5)")
                 Koer("INSERT INTO AllertsTable (mMachinID, mClientTime, mDeviceID, mErrorID) VALUES (2, CONVERT(DATETIME, '05-02-2020 12:00:00', 105), 0, 92), " &
                      "(2, CONVERT(DATETIME, '05-02-2020 14:00:00', 105), 0, 92), (2, CONVERT(DATETIME, '05-02-2020 15:00:00', 105), 0, 17)")
                 Dim skaerm As New UserControlTømmeStatistik(main)
                 main.ShowInRightPanel(skaerm)
                 skaerm.UserControlCheckedListBoxAutomater1.SelectAll()
                 skaerm.DateTimePickerFraDato.Value = #2/5/2020#
                 skaerm.DateTimePickerTilDato.Value = #2/5/2020#

                 skaerm.ButtonOK.PerformClick()
                 ' Column 3 of each row holds one coin sum, so the rows read 20 + 10 = 30 and then
                 ' 5; the alarm with error 17 adds no row.
                 Dim moent As String() = skaerm.ListViewTømmeStatistik.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text).ToArray()
                 Assert.Equal({"30", "5"}, moent)
             End Sub)
    End Sub

End Class
