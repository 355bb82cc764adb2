Imports LandeVik.UserControls
Imports Xunit

''' <summary>Screens of the administration: user rights and the fuel-card block list.</summary>
Public Class AdministrationTests

    <Fact>
    Public Sub EfterBrugerrettighederLaeserSkaermeneKundensDatabase()
        ' The work runs on the UI thread, where the controls are created and used.
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 Dim rettigheder As New UserControlBrugerrettigheder(main)
                 main.ShowInRightPanel(rettigheder)
                 ' Picking the first user and the first menu group fills the access list from the
                 ' database, and that list must not be empty.
                 rettigheder.ComboBoxBruger.SelectedIndex = 0
                 rettigheder.ComboBoxMenuGruppe.SelectedIndex = 0
                 Assert.NotEqual(0, rettigheder.ListViewMenuBrugerAdgang.Items.Count)

                 ' A second screen follows the rights screen to check that the customer's database
                 ' is still read. The label ends with the machine count, 3 in the seeded data.
                 Dim alarmer As New UserControlAlarm(main)
                 main.ShowInRightPanel(alarmer)
                 Assert.EndsWith(" 3", alarmer.LabelAutomater.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub SletFjernerDeValgteKortFraSpaerrelisten()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 ' The block list is emptied and given exactly two cards, so the counts are known.
                 Koer("DELETE FROM Spaerreliste")
                 Koer("INSERT INTO Spaerreliste (CardNumber, CardFirm) VALUES (N'7071260000001111', N'OK'), (N'7071260000002222', N'OK')")
                 Dim skaerm As New UserControlSpaerreliste(main)
                 main.ShowInRightPanel(skaerm)
                 skaerm.ButtonUpdate.PerformClick()
                 Assert.Equal("2", skaerm.LabelCount.Text)

                 ' Removing the selected first row must delete that card from the table and leave
                 ' only the second. Koer returns the first column of the first row.
                 skaerm.ListViewSpaerreliste.Items(0).Selected = True
                 skaerm.MenuItemRemoveCard.PerformClick()

                 Assert.Equal("1", skaerm.LabelCount.Text)
                 Assert.Equal("7071260000002222", Koer("SELECT CardNumber FROM Spaerreliste"))
             End Sub)
    End Sub

End Class
