Imports LandeVik.Communication
Imports LandeVik.UserControls
Imports Xunit

''' <summary>The link to the SBS master (its stand-in) and the status screens that read its answers.</summary>
Public Class MasterTests

    ''' <summary>
    ''' The link is shared across tests, so the connection to the master is opened once per run.
    ''' </summary>
    Private Shared mLink As clsClientsCollection

    ''' <summary>The link as the main window opens it: CONNECT, ACK, then REQUEST_PING makes it connected.</summary>
    Friend Shared Function Link(ByVal pMain As frmMain) As clsClientsCollection
        ' The first call connects: ContactMASTER must succeed, and isConnected must turn true
        ' within Vent's 10 s. Later calls return the same link, whatever window is passed.
        If mLink Is Nothing Then
            mLink = New clsClientsCollection(New UserControlKommunication(pMain), pMain)
            Assert.True(mLink.ContactMASTER())
            Assert.True(Vent(Function() mLink.isConnected))
        End If
        Return mLink
    End Function

    Private Shared Function Raekke(ByVal lv As ListView, ByVal pDevice As Long, ByVal pKolonne As Integer) As String
        For Each i As ListViewItem In lv.Items
            ' Finds the row whose first column is the device number. It returns Nothing if there
            ' is no such row or the row has too few sub-items.
            If i.Text = pDevice.ToString AndAlso i.SubItems.Count > pKolonne Then Return i.SubItems(pKolonne).Text
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ForbindelsenKommerOp()
        OnUi(Sub()
            Dim main As frmMain = Hovedvindue()
            Assert.True(Link(main).isConnected)
            ' A live link has a nonzero commID.
            Assert.NotEqual(0, Link(main).commID)
             End Sub)
    End Sub

    ''' <summary>The status screen, shown, with the hardware status of every machine asked for.</summary>
    Friend Shared Function StatusSkaerm(ByVal pMain As frmMain) As UserControlStatusClient
        ' packetSender is set in the initializer, before the screen is shown or updated, so
        ' requests go through the shared link.
        Dim skaerm As New UserControlStatusClient(pMain) With {.packetSender = Link(pMain)}
        pMain.ShowInRightPanel(skaerm)
        skaerm.UserControlCheckedListBoxAutomater1.SelectAll()
        skaerm.ButtonUpdate.PerformClick()
        Return skaerm
    End Function

    <Fact>
    Public Sub HardwarestatusVisesIStatusskaermen()
        OnUi(Sub()
            Dim skaerm As UserControlStatusClient = StatusSkaerm(Hovedvindue())

            ' Answers arrive asynchronously, so the test waits until machine 1's column 2 reads OK
            ' before checking column 3.
            Assert.True(Vent(Function() Raekke(skaerm.ListViewStatusClient, 1, 2) = "OK"))
            Assert.Equal("Fejl", Raekke(skaerm.ListViewStatusClient, 1, 3))
            ' Machine 3 is one the master does not know.
            Assert.True(Vent(Function() Raekke(skaerm.ListViewStatusClient, 3, 2) = "Ingen"))
             End Sub)
    End Sub

    <Fact>
    Public Sub MoentboksensIndholdLaeggesSammen()
        OnUi(Sub()
            Dim main As frmMain = Hovedvindue()
            Dim skaerm As New UserControlStatusCoins(main) With {.packetSender = Link(main)}
            main.ShowInRightPanel(skaerm)
            skaerm.UserControlCheckedListBoxAutomater1.SelectAll()
            skaerm.ButtonUpdate.PerformClick()

            ' If guards the wait against Nothing while machine 3's row is still missing. After
            ' that, 160 and 60 are the sums shown for machines 1 and 2.
            Assert.True(Vent(Function() If(Raekke(skaerm.ListViewStatusCoins, 3, 2), "").Contains("svarede ikke")))
            Assert.Contains("160", Raekke(skaerm.ListViewStatusCoins, 1, 2))
            Assert.Contains("60", Raekke(skaerm.ListViewStatusCoins, 2, 2))
             End Sub)
    End Sub

    <Fact>
    Public Sub DiskpladsVisesFraDf()
        OnUi(Sub()
            Dim main As frmMain = Hovedvindue()
            Dim skaerm As New UserControlStatusDisk(main) With {.packetSender = Link(main)}
            main.ShowInRightPanel(skaerm)
            skaerm.UserControlCheckedListBoxAutomater1.SelectAll()
            skaerm.ButtonUpdate.PerformClick()

            ' Column 2 must be a positive number and column 5 a percentage, both from the disk
            ' report.
            Assert.True(Vent(Function() If(Raekke(skaerm.ListViewStatusDisk, 3, 2), "").Contains("svarede ikke")))
            Assert.EndsWith("%", Raekke(skaerm.ListViewStatusDisk, 2, 5))
            Assert.True(Long.Parse(Raekke(skaerm.ListViewStatusDisk, 2, 2)) > 0)
             End Sub)
    End Sub

    <Fact>
    Public Sub EnPakkeUdenSvarTimerUd()
        OnUi(Sub()
            Hovedvindue()
            ' No answer ever comes for packet 4711, so with a one-second timeout the packet must
            ' raise TIMEOUT with that id within 5 s.
            Dim pakke As New ClientPacket(1, 2, Commands.STATUS_HARDWARE_IO, 4711, "")
            Dim timeout As Short = 0
            ' The handler records the id only for the TIMEOUT event.
            AddHandler pakke.PacketEvent, Sub(ev, id) If ev = ClientPacket.enuEvents.TIMEOUT Then timeout = id
            pakke.Timeout_In_Sec = 1
            pakke.StartTimer()

            Assert.True(Vent(Function() timeout = 4711, 5000))
             End Sub)
    End Sub

End Class
