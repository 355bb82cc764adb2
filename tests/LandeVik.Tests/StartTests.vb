Imports LandeVik.UserControls
Imports Xunit

''' <summary>The start: login, the main window with the user's menus, screens in the right panel.</summary>
Public Class StartTests

    <Fact>
    Public Sub EnForkertAdgangskodeGiverCancel()
        OnUi(Sub()
            Assert.Equal(DialogResult.Cancel, FormLoginResult("admin", "forkert"))
            Assert.Equal(DialogResult.Abort, FormLoginResult("admin", ""))
             End Sub)
    End Sub

    <Fact>
    Public Sub HovedvinduetHarBrugerensMenupunkter()
        OnUi(Sub()
            Dim main As frmMain = Hovedvindue()
            Assert.Equal("LANDEVIK_KUNDE", CUSTOMER_INITIALCATALOG)
            Dim statistik As ContextMenu = main.Menuer(HeaderClass.HeaderMenu.Statistik)
            Assert.Contains("Dagsomsætning", statistik.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text))
            Assert.Equal(6, main.Menuer.Count)
            Assert.All(statistik.MenuItems.Cast(Of DORRAVEX.ODMenuItem), Sub(m) Assert.False(TypeOf m.ref Is EndMenuIngenRet))
             End Sub)
    End Sub

    <Fact>
    Public Sub EnBrugerUdenRettigheder()
        OnUi(Sub()
            Hovedvindue()
            Dim uden As New Sydalor.Util.DataLayer.Bruger(6, "Uden ret", "", "", "udenret", "udenret", Now, Now)
            Assert.True(uden.Gem())
            Try
                glbUserLogedOn = uden
                Using main As New frmMain
                    Assert.All(main.Menuer.Values.SelectMany(Function(c) c.MenuItems.Cast(Of DORRAVEX.ODMenuItem)), Sub(m) Assert.IsType(Of EndMenuIngenRet)(m.ref))
                End Using
            Finally
                Assert.True(uden.Slet())
                glbUserLogedOn = Sydalor.Util.DataLayer.Bruger.HentFraBrugerNavnAdgangskode("admin", "admin")
            End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub EtMenupunktViserSinSkaermOgKortetKommerTilbage()
        OnUi(Sub()
            Dim main As frmMain = Hovedvindue()
            Dim punkt As DORRAVEX.ODMenuItem = main.Menuer(HeaderClass.HeaderMenu.Statistik).MenuItems.Cast(Of DORRAVEX.ODMenuItem).First(Function(m) m.Text = "Dagsomsætning")
            main.MenuPunkt_Click(punkt, EventArgs.Empty)
            Assert.IsType(Of UserControlStatistikDagTransaktion)(HoejrePanel(main))

            main.ShowNavigationInRightPanel()
            Assert.IsType(Of UserControlNavigation)(HoejrePanel(main))
             End Sub)
    End Sub

    <Fact>
    Public Sub KortetViserDenValgteMappesAutomater()
        OnUi(Sub()
            Dim main As frmMain = Hovedvindue()
            Dim tree As usrTreeView = main.Controls.OfType(Of Panel).First(Function(p) p.Dock = DockStyle.Left).Controls.OfType(Of usrTreeView).First()
            tree.setSelectedNode(1)
            main.ShowNavigationInRightPanel()
            Vent(Function() False, 500)
            Dim kort As UserControlNavigation = DirectCast(HoejrePanel(main), UserControlNavigation)
            Assert.Equal(3, kort.PanelNavigation.Controls.OfType(Of NiveauImage).Count())
             End Sub)
    End Sub

    <Fact>
    Public Sub EnIndcheckningVisesIUdcheckningen()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 main.ShowCheckOut(2, "5150", "AB12345", "1", "04-01-2020 09:00:00", Nothing)

                 Dim udcheck As UserControlCheckud = DirectCast(HoejrePanel(main), UserControlCheckud)
                 Assert.Equal("2", udcheck.TextBoxDevice_ID.Text)
                 Assert.Equal("5150", udcheck.TextBoxBilletNr.Text)
                 Assert.Equal("AB12345", udcheck.TextBoxRegnr.Text)
             End Sub)
    End Sub

End Class
