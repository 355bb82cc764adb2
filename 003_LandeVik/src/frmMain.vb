Imports LandeVik.Communication
Imports LandeVik.UserControls
Imports Sydalor.Util.DataLayer

''' <summary>
''' The main window: the title bar (MainMenu), a row of menu headers (Header) with the menu items of
''' the central Menu/MenuPunkt rows, the site tree on the left and the chosen screen on the right.
''' The screens reach it through MainFormInterface, the link to the SBS master through
''' CommunicationStatusInt.
''' </summary>
Public Class frmMain
    Inherits Form
    Implements MainFormInterface, CommunicationStatusInt

    ''' <summary>
    ''' Its Close_Click closes the whole program window; the constructor sets OwnerForm to this
    ''' form.
    ''' </summary>
    Private WithEvents mTitel As New MainMenu With {.Dock = DockStyle.Top}
    Private mHeader As New Header With {.Dock = DockStyle.Top}
    Private mPanelVenstre As New Panel With {.Dock = DockStyle.Left, .Width = 230, .AutoScroll = True}
    Private mPanelHoejre As New Panel With {.Dock = DockStyle.Fill}
    Private mStatus As New ListBox With {.Dock = DockStyle.Bottom, .Height = 64}
    Private mTreeView As usrTreeView
    ''' <summary>
    ''' Declared WithEvents so that a click on its database button reaches mOutlook_Button_Clicked.
    ''' </summary>
    Private WithEvents mOutlook As Outlook(Of VIEWDataBaseAdgangNy)
    Private mNavigation As New UserControlNavigation
    Private mPropertyPage As UserControlPropertyPage
    Private mCheckud As UserControlCheckud
    Private mSkilte As UserControlTrafikInformationSkilte
    ''' <summary>
    ''' Made once in the constructor and reused, since the "Kommunikation" item and mClients both
    ''' use this same instance.
    ''' </summary>
    Private mKommunication As UserControlKommunication
    Private mClients As clsClientsCollection
    Private mTray As TrayIconClass
    ''' <summary>
    ''' The hint on show, which is disposed before the next hint replaces it, so at most one is on
    ''' the form.
    ''' </summary>
    Private mHint As Hint
    ''' <summary>
    ''' The menu item whose hint is on show; MenuPunkt_DrawItem uses it to show a hint only once per
    ''' selection.
    ''' </summary>
    Private mHintPunkt As MenuItem
    Private mVisning As Visningsrettigheder
    ''' <summary>
    ''' Tariff types keyed by their code, which TakstTypeTxt turns into display text.
    ''' </summary>
    Private mTakstTyper As SortedList(Of String, TakstTyper)
    Private mAdgang As VIEWDataBaseAdgangNy
    ''' <summary>
    ''' Machine names by ID, filled once in the constructor; GetAutomatNameByID reads them for both
    ''' interfaces.
    ''' </summary>
    Private mAutomater As New Dictionary(Of Long, String)
    ''' <summary>
    ''' Passed to each screen's ChangeMaster together with the database name; nothing in this form
    ''' changes it from 1.
    ''' </summary>
    Private mChangeAt As Long = 1
    ''' <summary>The menu items, by header, as the user sees them.</summary>
    Public ReadOnly Menuer As New SortedList(Of HeaderClass.HeaderMenu, ContextMenu)
    ''' <summary>
    ''' Holds the "VareStatistik" item and its screen when the installation has that item.
    ''' </summary>
    Public ReadOnly VareStatistik As New DynamicMenu

    Public Sub New()
        Text = g_myAppConsts.AppName & " - " & glbUserLogedOn.Navn
        FormBorderStyle = FormBorderStyle.None
        Size = New Size(1280, 860)
        StartPosition = FormStartPosition.CenterScreen
        ' The Fill panel is added first and the title bar last because WinForms docks controls
        ' from the end of the collection: the title bar takes the top edge, the header goes
        ' beneath it, the status list takes the bottom, the left panel follows, and the right
        ' panel fills what is left.
        Controls.AddRange(New Control() {mPanelHoejre, mPanelVenstre, mStatus, mHeader, mTitel})
        mTitel.OwnerForm = Me

        ' From the central database: the user's rights, what the installation shows and its menus.
        OpenDBLandeVik()
        ' This and the reads below run while the central connection is open; the rights,
        ' visibility flags, access row and menu rows all come from that connection.
        MakeALBrugerMenuPunktAdgang()
        mVisning = Visningsrettigheder.Hent(CUSTOMER_DATABASEID)
        mAdgang = VIEWDataBaseAdgangNy.HentFraKlientHashANDid(glbSBS_KLIENT_HASHCODE, CUSTOMER_DATABASEID)
        Dim lMenuer As List(Of BrugerMenu) = BrugerMenu.HentAlleTilBase(glbSBS_KLIENT_HASHCODE)
        ' Only the items granted to this installation's client hash are read, in ID order; single
        ' quotes in the hash are doubled so that it stays one SQL string literal.
        Dim lPunkter As List(Of MenuPunkt) = MenuPunkt.HentAlle("ID IN (SELECT MenuPunkt_ID FROM BaseMenuPunktAdgang WHERE Base_KlientHash = '" &
                                                               Replace(glbSBS_KLIENT_HASHCODE, "'", "''") & "') ORDER BY ID")
        ' The central connection is closed before the customer-database reads that follow.
        CloseDBLandeVik()

        ' From the customer database: card prefixes, command texts, tariffs and the machines.
        LoadTransActionCompany()
        glb_Global_Commands = New Classes.Global_Commands(Global_Command.HentAlle())
        ' Receipts are offered once the installation has saved a receipt layout.
        glb_useKvittering = PrintKvitteringData.LoadData("kvittering").isValid
        mTakstTyper = Sydalor.Util.DataLayer.TakstTyper.Hent()
        ' Machines are keyed by ID; a repeated ID keeps the last name read.
        For Each lDevice As Devices In Devices.HentAlle()
            mAutomater(lDevice.ID) = lDevice.Name
        Next

        ' The menus are built after the data they depend on has loaded, and before the screens
        ' below exist.
        BygMenuer(lMenuer, lPunkter)

        mKommunication = New UserControlKommunication(Me)
        ' The clients collection is given the communication screen, so mKommunication has to be
        ' made first.
        mClients = New clsClientsCollection(mKommunication, Me)
        mCheckud = New UserControlCheckud(Me)
        ' Made before the tree, because frmMain_Shown hands this page to LoadTreeView and
        ' Baggrundsbillede writes to its text box.
        mPropertyPage = New UserControlPropertyPage(Me)
        ' The site tree stands under the button of the installation's database.
        mTreeView = New usrTreeView(Me)
        mOutlook = New Outlook(Of VIEWDataBaseAdgangNy)(mPanelVenstre, mTreeView)
        ' The outlook bar holds a single button, for the installation's database, tagged with its
        ' access row.
        mOutlook.addButton(mAdgang.DatabaseNavn, mAdgang)
        mOutlook.ShowButtons()

        ' "Afslut" closes the form, which raises FormClosed; that handler disposes this tray icon
        ' and closes the client.
        mTray = New TrayIconClass({New MenuItem("Vis", Sub() Activate()), New MenuItem("Afslut", Sub() Close())}, Icon, g_myAppConsts.AppName)
        mTray.Show()
    End Sub

    ''' <summary>The site tree can load once it is shown; then the link to the SBS master is opened.</summary>
    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The tree is loaded only once the form is shown; it is given the navigation map and the
        ' property page it fills.
        mOutlook.ShowTreeView(0, True)
        mTreeView.LoadTreeView(mNavigation, mPropertyPage)
        mTreeView.Enabled = True
        ' The map starts at the top of the site.
        If mTreeView.oTv.Nodes.Count > 0 Then
            ' Clearing the selection first makes the assignment of the first node a real change
            ' even when that node was already selected, so the tree reacts to it and fills the
            ' map.
            mTreeView.oTv.SelectedNode = Nothing
            mTreeView.oTv.SelectedNode = mTreeView.oTv.Nodes(0)
        End If
        ' The link to the SBS master is opened last, after the tree is ready.
        mClients.ContactMASTER()
    End Sub

    Private Sub mOutlook_Button_Clicked(ButtonName As String, ButtonTag As VIEWDataBaseAdgangNy) Handles mOutlook.Button_Clicked
        ' A click on the database button shows the tree again and re-enables the left panel.
        mOutlook.ShowTreeView(0, True)
        mPanelVenstre.Enabled = True
    End Sub

    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The tray icon is disposed so it leaves the notification area, and the client connection
        ' is closed.
        mTray.Dispose()
        mClients.CloseClient()
    End Sub

#Region "Menuer"
    ''' <summary>
    ''' One header per central Menu row (its name is a HeaderClass.HeaderMenu), holding the items of
    ''' the installation. An item the user has no right to opens EndMenuIngenRet.
    ''' </summary>
    Private Sub BygMenuer(ByVal pMenuer As List(Of BrugerMenu), ByVal pPunkter As List(Of MenuPunkt))
        Dim lHeaders As New List(Of HeaderClass)
        For Each lMenu As BrugerMenu In pMenuer
            Dim lType As HeaderClass.HeaderMenu
            ' A menu name that is no HeaderClass.HeaderMenu member, in any letter case, gets no
            ' header, and its items are not shown.
            If Not [Enum].TryParse(lMenu.Menu, True, lType) Then Continue For
            Dim lContext As New ContextMenu
            ' The items of this menu, taken in the ID order of the query.
            For Each lPunkt As MenuPunkt In pPunkter.Where(Function(p) p.MenuID = lMenu.ID)
                Dim lItem As New DORRAVEX.ODMenuItem(lPunkt.MenuTekst, Nothing, AddressOf MenuPunkt_Click, Shortcut.None)
                ' The menu name travels in Tag and becomes the hint's title in MenuPunkt_Select.
                lItem.Tag = lMenu.Menu
                If Not AdgangTilMenuPunkt(lPunkt.ID) Then
                    ' Because ref is already set here, MenuPunkt_Click never asks Skaerm for a
                    ' screen for this item.
                    lItem.ref = New EndMenuIngenRet
                ElseIf lPunkt.MenuTekst = "VareStatistik" Then
                    VareStatistik.menu = lItem
                    VareStatistik.userInter = New UserControlStatistikVareSimple(Me)
                    lItem.ref = VareStatistik.userInter
                    lItem.Text = VareStatistik.userInter.StatistikName()
                End If
                AddHandler lItem.Select, AddressOf MenuPunkt_Select
                AddHandler lItem.DrawItem, AddressOf MenuPunkt_DrawItem
                lContext.MenuItems.Add(lItem)
            Next
            ' A menu with no items the installation may see gets no header.
            If lContext.MenuItems.Count = 0 Then Continue For
            Menuer(lType) = lContext
            lHeaders.Add(New HeaderClass(lType, lMenu.Menu, HeaderBillede(lMenu.Menu), lContext))
        Next
        mHeader.SetHeaders(lHeaders)
        mHeader.SetMenu(Menuer)
    End Sub

    ''' <summary>A blank picture with the header's name, in place of the missing header art.</summary>
    Private Shared Function HeaderBillede(ByVal pNavn As String) As Image
        ' An 85×67 picture; the name is drawn in a box 81 wide and 40 high that starts 24 pixels
        ' down.
        Dim lBillede As New Bitmap(85, 67)
        Using g As Graphics = Graphics.FromImage(lBillede)
            g.DrawString(pNavn, SystemFonts.DefaultFont, Brushes.Black, New RectangleF(2, 24, 81, 40))
        End Using
        Return lBillede
    End Function

    ''' <summary>Mono raises Select only for the items of a sub-menu: an item drawn as selected shows its help too, once.</summary>
    Private Sub MenuPunkt_DrawItem(sender As Object, e As DrawItemEventArgs)
        ' The item is drawn as selected when its state carries the Selected flag.
        Dim lValgt As Boolean = (e.State And DrawItemState.Selected) <> 0
        ' The hint is shown only on the first selected drawing of an item; when that item is drawn
        ' unselected, mHintPunkt is reset, so selecting it again shows the hint again.
        If lValgt AndAlso sender IsNot mHintPunkt Then
            MenuPunkt_Select(sender, e)
        ElseIf Not lValgt AndAlso sender Is mHintPunkt Then
            mHintPunkt = Nothing
        End If
    End Sub

    Private Sub MenuPunkt_Select(sender As Object, e As EventArgs)
        Dim lItem As DORRAVEX.ODMenuItem = DirectCast(sender, DORRAVEX.ODMenuItem)
        mHintPunkt = lItem
        ' The hint is placed at the mouse position in this form's coordinates, reaching 180 pixels
        ' to the right.
        Dim lPos As Point = PointToClient(Cursor.Position)
        Try
            If mHint IsNot Nothing Then mHint.Dispose()
            mHint = New Hint(lPos.X, lPos.Y, lPos.X + 180, lPos.Y, lItem.Tag.ToString, lItem.Text)
            Controls.Add(mHint)
            mHint.BringToFront()
        Catch ex As Exception
            AddListError("Hjælp: " & ex.Message)
        End Try
    End Sub

    Public Sub MenuPunkt_Click(sender As Object, e As EventArgs)
        Dim lItem As DORRAVEX.ODMenuItem = DirectCast(sender, DORRAVEX.ODMenuItem)
        ' The screen is made the first time the item is chosen and kept in ref, so the same screen
        ' comes back each later time; a dialog item gives Nothing, so its dialog opens anew on
        ' every choice.
        If lItem.ref Is Nothing Then lItem.ref = Skaerm(lItem.Text)
        If lItem.ref IsNot Nothing Then ShowInRightPanel(lItem.ref)
    End Sub

    ''' <summary>The screen of a menu item, made the first time it is chosen; a dialog is shown at once and gives Nothing.</summary>
    Private Function Skaerm(ByVal pMenuTekst As String) As MainUserinterface
        ' Matching is on the exact item text; a text with no case here gives Nothing, and nothing
        ' is shown.
        Select Case pMenuTekst
            Case "Kreditkort transaktioner" : Return New UserControlTransAction(Me, UserControlTransAction.TransActionTypeE.KreditCardTra)
            Case "Debitkort transaktioner" : Return New UserControlTransAction(Me, UserControlTransAction.TransActionTypeE.DebitCardTra)
            Case "Mønt transaktioner" : Return New UserControlTransAction(Me, UserControlTransAction.TransActionTypeE.CoinCardTra)
            Case "Gebyr transaktioner" : Return New UserControlTransAction(Me, UserControlTransAction.TransActionTypeE.GebyrCardTra)
            Case "MobilePay transaktioner" : Return New UserControlTransAction(Me, UserControlTransAction.TransActionTypeE.MobilPayTra)
            Case "Swipp transaktioner" : Return New UserControlTransAction(Me, UserControlTransAction.TransActionTypeE.SwippTra)
            Case "Alle transaktioner" : Return New UserControlDetailTransAction(Me, UserControlDetailTransAction.Pay_Parm_Name.ALL)
            Case "Gebyr detaljer" : Return New UserControlDetailTransAction(Me, UserControlDetailTransAction.Pay_Parm_Name.Gebyr)
            Case "Dagsomsætning" : Return New UserControlStatistikDagTransaktion(Me)
            Case "Korttyper" : Return New UserControlStatistikKortType(Me)
            Case "Tidsinterval" : Return New UserControlStatistikTidsinterval(Me, UserControlStatistikTidsinterval.ShowType.standard)
            Case "Tidsinterval antal" : Return New UserControlStatistikTidsinterval(Me, UserControlStatistikTidsinterval.ShowType.mixedCount)
            Case "Licensparkering" : Return New UserControlStatistikTidsinterval(Me, UserControlStatistikTidsinterval.ShowType.licensparkering)
            Case "Aktiveringsstatistik" : Return New UserControlStatistikMaxtime(Me)
            Case "Periodestatistik" : Return New UserControlPeriodeStatistik(Me)
            Case "Belægning" : Return New UserControlBelaegning(Me)
            Case "Tømmestatistik" : Return New UserControlTømmeStatistik(Me)
            Case "Parkeringstid mønt" : Return New UserControlCoinPtid(Me)
            Case "Trafikinformation statistik" : Return New UserControlTrafikInformationStatistik(Me)
            Case "Alarmstatistik" : Return New UserControlAlarmStatistik(Me)
            ' Screens that send packets to machines get the clients collection as their sender.
            Case "Status automater" : Return New UserControlStatusClient(Me) With {.packetSender = mClients}
            Case "Møntstatus" : Return New UserControlStatusCoins(Me) With {.packetSender = mClients}
            Case "Diskstatus" : Return New UserControlStatusDisk(Me) With {.packetSender = mClients}
            Case "Genstart automat" : Return New UserControlDevice(Me) With {.packetSender = mClients}
            Case "Trafikinformation skilte"
                ' Kept in mSkilte so that AddToTrafikInformation can hand the master's sign values
                ' to it.
                mSkilte = New UserControlTrafikInformationSkilte(Me) With {.packetSender = mClients}
                Return mSkilte
            ' The shared instances made in the constructor are returned rather than new ones.
            Case "Kommunikation" : Return mKommunication
            Case "Historik" : Return New UserControlHistorik(Me)
            Case "Afregning benzinkort" : Return New UserControlCreditCards(Me)
            Case "Spærreliste" : Return New UserControlSpaerreliste(Me)
            Case "Forudbetalte kort" : Return New UserControlForudKort(Me)
            Case "MobilePay" : Return New UserControlMobilePay(Me)
            Case "Brugere" : Return New UserControlBrugerAdministration(Me)
            Case "Brugerrettigheder" : Return New UserControlBrugerrettigheder(Me)
            Case "SMS alarmer" : Return New UserControlAlarmTypeMobil(Me)
            Case "SMS døråben" : Return New UserControlAnprDoor(Me)
            Case "Stop automatisk udcheckning" : Return New UserControlAutoUdchkStop(Me)
            Case "Hændelseslog" : Return New UserControlHaendelsesLog(Me)
            Case "Alarmer" : Return New UserControlAlarm(Me)
            Case "Sydalor hændelser" : Return New UserControlSydalorEvent(Me)
            Case "Indcheckede" : Return New UserControlIncheck(Me)
            Case "Dobbelt indcheck" : Return New UserControlDobbeltIndcheck(Me)
            Case "Søg indcheck" : Return New UserControlSoegIndCheck(Me)
            Case "Udcheckning" : Return mCheckud
            Case "Bagudbetaling" : Return New UserControlPostPayment(Me)
            ' The dialog cases fall through to Return Nothing after the dialog closes.
            Case "Indstillinger benzinkort" : Dialog(New FormIndstillingerBenzinkort)
            Case "Indstillinger faktura" : Dialog(New FormIndstillingerFaktura)
            Case "Fakturanummer" : Dialog(New FormIndstillingerFakturaNr)
            Case "SMS tekster" : Dialog(New FormSMSTekstIndstillinger)
            Case "Kvittering" : Dialog(New FormKvittering(mAdgang.DatabaseNavn, mVisning.RegNrWithInchk))
            Case "Gratis dage" : Dialog(New forms.FormGratisDage(mAdgang))
            Case "Fast automatisk udcheckning" : Dialog(New forms.FormFastAutoUdcheck(mAdgang))
            Case "Indstillinger" : Dialog(New FormSettings)
            Case "Ini indstillinger" : Dialog(New FormIniSettings)
            Case "Om" : Dialog(New FormAbout)
        End Select
        Return Nothing
    End Function

    Private Sub Dialog(ByVal pForm As Form)
        ' The form is disposed when its modal dialog closes.
        Using pForm
            pForm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub mTitel_Close_Click() Handles mTitel.Close_Click
        Close()
    End Sub

#End Region

#Region "MainFormInterface"
    ''' <summary>
    ''' This and the flags below pass on what mVisning loaded once in the constructor.
    ''' </summary>
    Public ReadOnly Property OreInAmount As Boolean Implements MainFormInterface.OreInAmount
        Get
            Return mVisning.OreInAmount
        End Get
    End Property
    Public ReadOnly Property gebyrOnCard As Boolean Implements MainFormInterface.gebyrOnCard
        Get
            Return mVisning.gebyrOnCard
        End Get
    End Property
    Public ReadOnly Property gebyrOnCoin As Boolean Implements MainFormInterface.gebyrOnCoin
        Get
            Return mVisning.gebyrOnCoin
        End Get
    End Property
    Public ReadOnly Property RegNrWithInchk As Boolean Implements MainFormInterface.RegNrWithInchk
        Get
            Return mVisning.RegNrWithInchk
        End Get
    End Property
    Public ReadOnly Property InchkRegnrFromCoin As Boolean Implements MainFormInterface.InchkRegnrFromCoin
        Get
            Return mVisning.InchkRegnrFromCoin
        End Get
    End Property
    Public ReadOnly Property aktKode As Boolean Implements MainFormInterface.aktKode
        Get
            Return mVisning.aktKode
        End Get
    End Property
    Public ReadOnly Property aktKodeMaxAmount As Boolean Implements MainFormInterface.aktKodeMaxAmount
        Get
            Return mVisning.aktKodeMaxAmount
        End Get
    End Property
    Public ReadOnly Property alleTransaktionerPtid As Boolean Implements MainFormInterface.alleTransaktionerPtid
        Get
            Return mVisning.alleTransaktionerPtid
        End Get
    End Property
    Public ReadOnly Property multiTakst As Boolean Implements MainFormInterface.multiTakst
        Get
            Return mVisning.multiTakst
        End Get
    End Property
    Public ReadOnly Property hasMobilPay As Boolean Implements MainFormInterface.hasMobilPay
        Get
            Return mVisning.hasMobilPay
        End Get
    End Property
    Public ReadOnly Property hasSwipp As Boolean Implements MainFormInterface.hasSwipp
        Get
            Return mVisning.hasSwipp
        End Get
    End Property
    Public ReadOnly Property rabatkode As Boolean Implements MainFormInterface.rabatkode
        Get
            Return mVisning.rabatkode
        End Get
    End Property
    Public ReadOnly Property phone As Boolean Implements MainFormInterface.phone
        Get
            Return mVisning.phone
        End Get
    End Property
    Public ReadOnly Property takstTyper As SortedList(Of String, TakstTyper) Implements MainFormInterface.takstTyper
        Get
            Return mTakstTyper
        End Get
    End Property
    Public ReadOnly Property otherCardName As String Implements MainFormInterface.otherCardName
        Get
            Return "Andet kort"
        End Get
    End Property

    Public Function RabatkodeTxt(ByVal ty As String) As String Implements MainFormInterface.RabatkodeTxt
        ' The code is returned unchanged as its own text.
        Return ty
    End Function

    Public Function TakstTypeTxt(ByVal takst As String) As String Implements MainFormInterface.TakstTypeTxt
        Dim lType As TakstTyper = Nothing
        ' A Nothing code, or one not in the list, comes back as given, e.g. "X" gives "X".
        If takst IsNot Nothing AndAlso mTakstTyper.TryGetValue(takst, lType) Then Return lType.Tekst
        Return takst
    End Function

    Public Sub ShowCheckOut(ByVal pDevice_ID As Long, ByVal pRunning As String, ByVal pRegNr As String, takstType As String, pIncheckTid As String, ByVal returnControl As MainUserinterface) Implements MainFormInterface.ShowCheckOut
        ' Shown first: the first showing clears the screen, then the check-in is filled in.
        ShowInRightPanel(mCheckud)
        ' The screen the checkout returns to afterwards.
        mCheckud.returnControl = returnControl
        mCheckud.SetIndCheck(pDevice_ID, pRunning, pRegNr, takstType, pIncheckTid)
    End Sub

    Public Sub ResetStatus() Implements MainFormInterface.ResetStatus
        mStatus.Items.Clear()
    End Sub

    Public Sub ShowNavigationInRightPanel() Implements MainFormInterface.ShowNavigationInRightPanel
        ShowInRightPanel(mNavigation)
    End Sub

    ''' <summary>Shows a screen for the installation's database; a screen that gives Nothing leaves the panel as it is.</summary>
    Public Sub ShowInRightPanel(ByVal returnControl As MainUserinterface) Implements MainFormInterface.ShowInRightPanel
        ' The screen prepares itself for the database and gives back the control to show; Nothing
        ' leaves the panel as it is.
        Dim lSkaerm As UserControl = returnControl.ChangeMaster(mAdgang.DatabaseNavn, mChangeAt)
        If lSkaerm Is Nothing Then Exit Sub
        ' The screen that leaves is hidden, and the one that comes is shown, so each saves its
        ' list's column widths when it leaves.
        For Each lForrige As Control In mPanelHoejre.Controls
            lForrige.Visible = False
        Next
        mPanelHoejre.Controls.Clear()
        ' Hidden while it is docked and added, then shown once it is in place.
        lSkaerm.Visible = False
        lSkaerm.Dock = DockStyle.Fill
        mPanelHoejre.Controls.Add(lSkaerm)
        lSkaerm.Visible = True
    End Sub

    ''' <summary>
    ''' The map background of the tree node in "Egenskaber": the chosen picture is copied beside the
    ''' program and named in the node and the page, whose "Gem" stores it.
    ''' </summary>
    Public Sub Baggrundsbillede() Implements MainFormInterface.Baggrundsbillede
        ' With no tree node selected there is nothing to give a background.
        If glbTN Is Nothing Then Exit Sub
        Using lDialog As New OpenFileDialog With {.Filter = "Billeder|*.jpg;*.jpeg;*.png;*.bmp;*.gif"}
            If lDialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Dim lNavn As String = IO.Path.GetFileName(lDialog.FileName)
            ' glbPathToBgImage is joined to the file name by plain concatenation, so it has to end
            ' with a separator.
            IO.Directory.CreateDirectory(glbPathToBgImage)
            ' The file is copied, overwriting any file of that name, only when the picture chosen
            ' is not already the one in the folder.
            If lDialog.FileName <> glbPathToBgImage & lNavn Then IO.File.Copy(lDialog.FileName, glbPathToBgImage & lNavn, True)
            ' The node and the page hold only the file name, not the full path.
            glbTN.ImagePath = lNavn
            mPropertyPage.TextBoxImagePath.Text = lNavn
        End Using
    End Sub

    ''' <summary>
    ''' This serves both interfaces; an unknown ID comes back as its number, e.g. 42 gives "42".
    ''' </summary>
    Public Function GetAutomatNameByID(ByVal pDevice_ID As Long) As String Implements MainFormInterface.GetAutomatNameByID, CommunicationStatusInt.GetAutomatNameByID
        Dim lNavn As String = Nothing
        If mAutomater.TryGetValue(pDevice_ID, lNavn) Then Return lNavn
        Return pDevice_ID.ToString
    End Function
#End Region

#Region "CommunicationStatusInt"
    Public Sub AddToStatus(ByVal pValue As String) Implements CommunicationStatusInt.AddToStatus
        If InvokeRequired Then
            ' A call from another thread is posted to the UI thread and returns without waiting.
            BeginInvoke(New Action(Of String)(AddressOf AddToStatus), pValue)
            Return
        End If
        ' The newest line goes on top, with its time of day.
        mStatus.Items.Insert(0, Now.ToString("HH:mm:ss") & "  " & pValue)
    End Sub

    Public Sub AddListError(ByVal txt As String) Implements CommunicationStatusInt.AddListError
        ' Errors go to the same status list as other messages.
        AddToStatus(txt)
    End Sub

    ''' <summary>The sign counts the master reports go to the traffic information screen.</summary>
    Public Sub AddToTrafikInformation(p As DataPacket) Implements CommunicationStatusInt.AddToTrafikInformation
        ' Until the sign screen has been opened, the master's counts are dropped; after that they
        ' are posted to that screen's thread.
        If mSkilte Is Nothing Then Return
        mSkilte.BeginInvoke(New Action(Of String)(AddressOf mSkilte.SetValues2), p.DataInString)
    End Sub
#End Region

End Class
