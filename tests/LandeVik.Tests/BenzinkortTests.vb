Imports System.IO
Imports LandeVik.UserControls
Imports Sydalor.Util.DataLayer
Imports Xunit

''' <summary>Fuel-card settlement: the company's settings, its file lines and its invoice.</summary>
Public Class BenzinkortTests

    ''' <summary>Q8's settings saved in "Indstillinger benzinkort", a new start, then yesterday's Q8 payment settled.</summary>
    Private Shared Function Afregn(ByVal pMain As frmMain) As UserControlCreditCards
        ' The settings are saved and the form is disposed before the login, so the login reads
        ' them as a new start does.
        Using indstillinger As New FormIndstillingerBenzinkort
            indstillinger.Show()
            ' The combo box index is the enum value, so the enum order must match the items.
            indstillinger.ComboBoxCardFirm.SelectedIndex = NoneTransActionTable.KortFirma.Q8
            indstillinger.TextBox_Q8_COMPANYNAME.Text = "LANDEVIK"
            ' File number 5 is saved here, and the settlement counts it up to 6.
            indstillinger.TextBox_Q8_FILENUMBER.Text = "5"
            indstillinger.TextBox_Q8_PARKENB.Text = "12345"
            indstillinger.TextBox_Q8_TOTALTEXT.Text = "TOTAL"
            indstillinger.ButtonSaveQ8.PerformClick()
        End Using
        Assert.Equal(DialogResult.OK, FormLoginResult("admin", "admin"))
        ' Earlier rows of this card firm are removed, so the settlement sees only the one payment
        ' inserted below.
        Koer("DELETE FROM NoneTransActionTable WHERE CardFirm = N'Q8'")
        ' Yesterday is written in dd-MM-yyyy form, which CONVERT style 105 reads. Amount100 40000
        ' is 400.00 in hundredths. It appears in the file line as 0000000040000DKK and in the
        ' total as 400.
        Dim igaar As String = Today.AddDays(-1).ToString("dd-MM-yyyy") & " 10:30:00"
        Koer("INSERT INTO NoneTransActionTable (CardFirm, DeviceID, CardNbr, CardExpires, TransactionTimeStamp, TransactionTimeStampDT, Amount, Amount100, ReturnText) " &
             "VALUES (N'Q8', 1, N'7077000000001234', N'2612', N'" & igaar & "', CONVERT(DATETIME, '" & igaar & "', 105), N'400', 40000, N'')")
        Dim skaerm As New UserControlCreditCards(pMain)
        pMain.ShowInRightPanel(skaerm)
        ' Selecting the firm and pressing update builds the settlement lines from that firm's
        ' rows.
        skaerm.ComboBoxCardFirm.SelectedItem = "Q8"
        skaerm.ButtonUpdate.PerformClick()
        Return skaerm
    End Function

    <Fact>
    Public Sub IndstillingerneHolderEnNyStartOgAfregningenTaellerFilnummeret()
        OnUi(Sub()
                 Dim skaerm As UserControlCreditCards = Afregn(Hovedvindue())

                 ' Both the screen and the settings file show 6, one more than the saved 5.
                 Assert.Equal("6", skaerm.TextBoxFileNr.Text)
                 Assert.Equal("6", glbQ8IniFile.GetValue("FILENUMBER"))
                 Dim linje As String = skaerm.ListBoxNoneTransAction.Items(0).ToString
                 ' The first line starts with E and holds the amount padded to 13 digits plus the
                 ' PARKENB value.
                 Assert.StartsWith("E", linje)
                 Assert.Contains("0000000040000DKK", linje)
                 Assert.Contains("12345", linje)
                 Assert.Equal("400", skaerm.TextBoxAmountTotal.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub UdskrivFakturaSkriverFakturaenOgTaellerNummeretOp()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 ' The next invoice number is read before settling. The new file must be named
                 ' with it, and the stored number must end one higher.
                 Dim nummer As Long = FakturaNr.HentAlle("1 = 1").Cast(Of FakturaNr).Select(Function(f) f.FakturaNr).FirstOrDefault()
                 ' An invoice profile for the firm is created only when none exists, so a rerun
                 ' adds no second one.
                 If Faktura.HentFraSelskab("Q8") Is Nothing Then
                     Assert.True(New Faktura("Q8", "Q8 Danmark", "Vej 1", "2000 By", "Danmark", "A", "B", 2, 25, "LandeVik", "Drift", "Havnen 1", "12345678", "DK1234", Now, Now).Gem())
                 End If
                 Dim skaerm As UserControlCreditCards = Afregn(main)

                 ' GetDirectoryName of a file path inside Faktura gives the invoice folder.
                 ' Comparing the files before and after printing isolates the new one, and Single
                 ' fails if none or several appeared.
                 Dim mappe As String = Path.GetDirectoryName(IniFile.DataPath.GetDataPath("Faktura\x"))
                 Dim foer As String() = Directory.GetFiles(mappe)
                 skaerm.ContextMenuListView.MenuItems.Cast(Of MenuItem).First(Function(m) m.Text = "Udskriv faktura").PerformClick()

                 Dim fil As String = Directory.GetFiles(mappe).Except(foer).Single()
                 Assert.StartsWith(nummer & " ", Path.GetFileName(fil))
                 Assert.Contains("Q8 Danmark", File.ReadAllText(fil))
                 Assert.Equal(nummer + 1, FakturaNr.HentAlle("1 = 1").Cast(Of FakturaNr).First().FakturaNr)
             End Sub)
    End Sub

End Class
