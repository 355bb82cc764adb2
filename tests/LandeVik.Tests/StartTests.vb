Imports System.IO
Imports System.Reflection
Imports LandeVik.UserControls
Imports Xunit

''' <summary>The start: login, the main window with the user's menus, screens in the right panel.</summary>
Public Class StartTests

    <Fact>
    Public Sub EnForkertAdgangskodeGiverCancel()
        OnUi(Sub()
            ' A wrong password ends the login with Cancel, while an empty one leaves the result at
            ' DialogResult.None.
            Assert.Equal(DialogResult.Cancel, FormLoginResult("admin", "forkert"))
            Assert.Equal(DialogResult.None, FormLoginResult("admin", ""))
             End Sub)
    End Sub

    <Fact>
    Public Sub HovedvinduetHarBrugerensMenupunkter()
        OnUi(Sub()
            Dim main As frmMain = Hovedvindue()
            ' The main window works on the customer catalog LANDEVIK_KUNDE, the same catalog name
            ' the list layout sections use.
            Assert.Equal("LANDEVIK_KUNDE", CUSTOMER_INITIALCATALOG)
            Dim statistik As ContextMenu = main.Menuer(HeaderClass.HeaderMenu.Statistik)
            Assert.Contains("Dagsomsætning", statistik.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text))
            ' Six header menus exist, and for this user no Statistik entry points at
            ' EndMenuIngenRet, the target a user without rights gets for every entry in the next
            ' test.
            Assert.Equal(6, main.Menuer.Count)
            Assert.All(statistik.MenuItems.Cast(Of DORRAVEX.ODMenuItem), Sub(m) Assert.False(TypeOf m.ref Is EndMenuIngenRet))
             End Sub)
    End Sub

    <Fact>
    Public Sub EnBrugerUdenRettigheder()
        OnUi(Sub()
            Hovedvindue()
            ' A user in group 6 with its own login is saved first, so the frmMain made below
            ' builds its menus for that user.
            Dim uden As New Sydalor.Util.DataLayer.Bruger(6, "Uden ret", "", "", "udenret", "udenret", Now, Now)
            Assert.True(uden.Gem())
            Try
                ' frmMain is created after glbUserLogedOn is switched, and the Finally deletes the
                ' user and logs admin back on, so later tests start from the admin session
                ' whatever the asserts do.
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
            ' Calling the click handler directly with the menu item as sender puts that entry's
            ' screen in the right panel.
            main.MenuPunkt_Click(punkt, EventArgs.Empty)
            Assert.IsType(Of UserControlStatistikDagTransaktion)(HoejrePanel(main))

            ' Showing navigation afterwards replaces the screen with the map again.
            main.ShowNavigationInRightPanel()
            Assert.IsType(Of UserControlNavigation)(HoejrePanel(main))
             End Sub)
    End Sub

    <Fact>
    Public Sub KortetViserDenValgteMappesAutomater()
        OnUi(Sub()
            Dim main As frmMain = Hovedvindue()
            Dim tree As usrTreeView = Trae(main)
            Assert.True(tree.oTv.Enabled)
            ' Selecting node 1 and then showing navigation gives that node's map, where three
            ' NiveauImage controls are expected.
            tree.setSelectedNode(1)
            main.ShowNavigationInRightPanel()
            ' The condition is always False, so this call serves only as a pause bounded by its
            ' second argument before the images are counted.
            Vent(Function() False, 500)
            Dim kort As UserControlNavigation = DirectCast(HoejrePanel(main), UserControlNavigation)
            Assert.Equal(3, kort.PanelNavigation.Controls.OfType(Of NiveauImage).Count())
             End Sub)
    End Sub

    <Fact>
    Public Sub EnIndcheckningVisesIUdcheckningen()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 ' The first three values fill device 2, ticket 5150 and registration AB12345 on
                 ' the checkout screen; the remaining values are not checked here.
                 main.ShowCheckOut(2, "5150", "AB12345", "1", "04-01-2020 09:00:00", Nothing)

                 Dim udcheck As UserControlCheckud = DirectCast(HoejrePanel(main), UserControlCheckud)
                 Assert.Equal("2", udcheck.TextBoxDevice_ID.Text)
                 Assert.Equal("5150", udcheck.TextBoxBilletNr.Text)
                 Assert.Equal("AB12345", udcheck.TextBoxRegnr.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub EtMenupunktUnderMusenViserSinHjaelp()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 Dim punkt As DORRAVEX.ODMenuItem = main.Menuer(HeaderClass.HeaderMenu.Statistik).MenuItems.Cast(Of DORRAVEX.ODMenuItem).First(Function(m) m.Text = "Korttyper")
                 ' Under Mono, the mouse over an entry of an open menu draws that entry as selected.
                 Using billede As New Bitmap(200, 22), g As Graphics = Graphics.FromImage(billede)
                     ' OnDrawItem is protected, so reflection calls it with DrawItemState.Selected
                     ' on a 200 by 22 bitmap; the main window then holds one Hint whose text box
                     ' carries the entry's help.
                     GetType(MenuItem).GetMethod("OnDrawItem", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(punkt,
                         {New DrawItemEventArgs(g, SystemFonts.MenuFont, New Rectangle(0, 0, 200, 22), punkt.Index, DrawItemState.Selected)})
                 End Using

                 Assert.Contains("Statistik pr. korttype.", main.Controls.OfType(Of Hint).Single().Controls.OfType(Of TextBox).First().Text)
             End Sub)
    End Sub

    Private Shared Function Trae(ByVal pMain As frmMain) As usrTreeView
        ' The tree sits in the panel docked to the left of the main window.
        Return pMain.Controls.OfType(Of Panel).First(Function(p) p.Dock = DockStyle.Left).Controls.OfType(Of usrTreeView).First()
    End Function

    ''' <summary>"Egenskaber" of a node, chosen in the tree's menu, with a new picture file the user then picks.</summary>
    Private Shared Function Egenskaber(ByVal pMain As frmMain, ByVal pID As Long, ByVal pBillede As String) As UserControlPropertyPage
        Using bmp As New Bitmap(40, 30)
            ' The picture is 40 by 30 and saved as PNG or JPEG by its extension, so its size can
            ' be checked on the map later.
            bmp.Save(pBillede, If(pBillede.EndsWith(".png"), Imaging.ImageFormat.Png, Imaging.ImageFormat.Jpeg))
        End Using
        ' The file dialog's answer is set before the click that opens the picker, and the node is
        ' selected before Egenskaber in the tree's menu is clicked, which shows the property page
        ' in the right panel.
        SvarFilDialog(pBillede)
        Trae(pMain).setSelectedNode(pID)
        Trae(pMain).mnuProperties.PerformClick()
        Return DirectCast(HoejrePanel(pMain), UserControlPropertyPage)
    End Function

    ''' <summary>The map of the top node, shown again.</summary>
    Private Shared Function Kort(ByVal pMain As frmMain) As UserControlNavigation
        ' Node 2 is chosen before node 1, so node 1 is selected anew even if it was already
        ' selected, before the map is shown.
        Trae(pMain).setSelectedNode(2)
        Trae(pMain).setSelectedNode(1)
        pMain.ShowNavigationInRightPanel()
        Return DirectCast(HoejrePanel(pMain), UserControlNavigation)
    End Function

    <Fact>
    Public Sub BaggrundsbilledetGemmesINodenOgVisesPaaKortet()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 Dim side As UserControlPropertyPage = Egenskaber(main, 1, Path.Combine(NyMappe(), "plan.png"))

                 side.ButtonImagePath.PerformClick()
                 ' Only the file name is kept, in the text box and in TreeViewItems.ImagePath, and
                 ' the map's background then has the 40 by 30 size of the picture made.
                 Assert.Equal("plan.png", side.TextBoxImagePath.Text)
                 side.ButtonStamdataSave.PerformClick()
                 Assert.Equal("plan.png", Koer("SELECT ImagePath FROM TreeViewItems WHERE ID = 1"))
                 Assert.Equal(New Size(40, 30), Kort(main).PanelNavigation.BackgroundImage.Size)
             End Sub)
    End Sub

    <Fact>
    Public Sub EtValgtIkonKopieresOgVisesPaaKortet()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 ' A GUID in the name keeps the copy check below from passing on a file left in
                 ' the icon folder by an earlier run.
                 Dim billede As String = Path.Combine(NyMappe(), "ikon" & Guid.NewGuid().ToString("N") & ".jpg")
                 Dim side As UserControlPropertyPage = Egenskaber(main, 2, billede)

                 side.ButtonChangeIconBilled.PerformClick()
                 Assert.Equal(Path.GetFileName(billede), side.TextBoxIconPath.Text)
                 ' The chosen icon is copied into glbPathToIcons under its own file name, and
                 ' after saving, node 2's image on the map is set.
                 Assert.True(File.Exists(glbPathToIcons & Path.GetFileName(billede)))
                 side.ButtonStamdataSave.PerformClick()
                 Assert.NotNull(Kort(main).PanelNavigation.Controls.OfType(Of NiveauImage).First(Function(n) n.TreeNode.ID = 2).Image)
             End Sub)
    End Sub

    <Fact>
    Public Sub KolonnebreddenGemmesNaarEnAndenSkaermVises()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 Dim skaerm As UserControlStatusClient = MasterTests.StatusSkaerm(main)
                 ' The test waits until the list has a second column before setting that column's
                 ' width to 177.
                 Assert.True(Vent(Function() skaerm.ListViewStatusClient.Columns.Count > 1))
                 skaerm.ListViewStatusClient.Columns(1).Width = 177

                 ' Showing another screen stores the width, which is then found under the screen
                 ' type name in upper case and the column header.
                 main.ShowNavigationInRightPanel()
                 Assert.Equal(177, GetColumnWidth("USERCONTROLSTATUSCLIENT", skaerm.ListViewStatusClient.Columns(1).Text))
             End Sub)
    End Sub

End Class
