Imports System.Reflection
Imports Xunit

''' <summary>The rules the lists rest on: sorting by a clicked column, card numbers shown by their prefix, and the print header.</summary>
Public Class ListTests

    Private Shared Function Kolonne(ByVal lv As ListView, ByVal col As Integer) As String()
        ' Returns one column's texts in display order.
        Return lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(col).Text).ToArray()
    End Function

    <Fact>
    Public Sub EnListeSorteresEfterDenKolonneDerKlikkesPaa()
        OnUi(Sub()
             Dim lv As New ListView
             ' The rows differ in case, digit count and date order, so each sort shows whether a
             ' column compares as text, number or date.
             Dim rows As New ArrayList From {
                 New ArrayList From {"Beta", "10", "02-01-2021 08:00:00"},
                 New ArrayList From {"alfa", "9", "31-12-2020 23:00:00"},
                 New ArrayList From {"Gamma", "100,5", "01-02-2021 00:00:00"}}
             Dim cols As New ArrayList From {New MyListView.ColumnStruct("Navn", 50, HorizontalAlignment.Left),
                 New MyListView.ColumnStruct("Beløb", 50, HorizontalAlignment.Left), New MyListView.ColumnStruct("Tid", 50, HorizontalAlignment.Left)}
             Dim mlv As New MyListView(lv, cols, rows)
             mlv.Display(Nothing)
             ' OnColumnClick is not public, so reflection raises the event as a click on that
             ' header would.
             Dim klik = Sub(c As Integer) GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lv, {New ColumnClickEventArgs(c)})

             klik(1)
             ' Amounts sort as numbers with a decimal comma: 9, 10, 100,5. A text sort would put
             ' 10 first.
             Assert.Equal({"9", "10", "100,5"}, Kolonne(lv, 1))
             ' Clicking the same column again reverses the order.
             klik(1)
             Assert.Equal({"100,5", "10", "9"}, Kolonne(lv, 1))
             klik(2)
             ' Times sort as dd-MM-yyyy dates, so 31-12-2020 comes first although its text is the
             ' largest.
             Assert.Equal({"31-12-2020 23:00:00", "02-01-2021 08:00:00", "01-02-2021 00:00:00"}, Kolonne(lv, 2))
             klik(0)
             ' Names sort without regard to case, so alfa comes before Beta.
             Assert.Equal({"alfa", "Beta", "Gamma"}, Kolonne(lv, 0))
             End Sub)
    End Sub

    <Fact>
    Public Sub KortnumreSkjulesUndtagenBenzinkort()
        LogIn()
        ' The card types are loaded from the customer database after logging in.
        LoadTransActionCompany()

        ' An ordinary card shows its first six and last four digits with x between them, while a
        ' fuel card is shown in full.
        Assert.Equal("457100xxxxxx1234", CardNbrxxxx("4571000000001234"))
        Assert.False(IsBenzinKort("4571000000001234"))
        Assert.Equal("7071260000001234", CardNbrxxxx("7071260000001234"))
        Assert.True(IsBenzinKort("7071260000001234"))
        Assert.Equal(KortPrefix.KortType.OK, GetCreditCardTypes("7071260000001234"))
        Assert.Equal(KortPrefix.KortType.DANKORT_VISA, GetCreditCardTypes("4571000000001234"))
        Assert.Equal(KortPrefix.KortType.VISA, GetCreditCardTypes("4000000000001234"))
        ' A ten-digit number keeps three digits at each end, and a three-digit one gives the error
        ' text.
        Assert.Equal("999xxxx999", CardNbrxxxx("9990000999"))
        Assert.Equal("KORTNR FEJL", CardNbrxxxx("123"))
    End Sub

    <Fact>
    Public Sub EnListesUdskriftshovedKommerEnGangHverGang()
        ' The header is stored under PRINT_UserControlKasse. Two calls returning one <br> show
        ' that reading it does not add to it.
        glbNewIniFile.AddKey("Header", "Kasse 1", "PRINT_UserControlKasse")
        Assert.Equal("<br>Kasse 1", GetPrintHeaderToSave("UserControlKasse"))
        Assert.Equal("<br>Kasse 1", GetPrintHeaderToSave("UserControlKasse"))
    End Sub

End Class
