' Lets an operator grant and revoke a user's access to individual menu items. ChangeMaster
' triggers Init, which loads the menus and the access view rows for the current client hash from
' the LandeVik database and the users from the customer database, then fills the two combo boxes.
' Choosing a user or a menu group runs GetBrugerMenu, which lists the user's granted items for
' that menu, and then GetMenupunkter, which lists the menu's items that are not yet granted. The
' add and remove buttons write or delete access rows one selected item at a time and rebuild both
' lists after each change.
Imports Sydalor.Util
Imports Sydalor.Util.DataLayer
Namespace UserControls
Public Class UserControlBrugerrettigheder
    Inherits System.Windows.Forms.UserControl
    Implements MainUserinterface

    ''' <summary>
    ''' Users shown in ComboBoxBruger, replaced on each FillComboBoxBruger call.
    ''' </summary>
    Private mALBruger As New List(Of Bruger)
    Private mInitialKatalog As String
    ''' <summary>
    ''' View rows for this client sorted by Menu_ID then MenuPunkt_ID; GetMenupunkter relies on that
    ''' order to skip repeated item IDs.
    ''' </summary>
    Private mALVIEWBaseMenuPunktAdgang As New ArrayList
    Private mVIEWBaseMenuPunktAdgang As VIEWBaseMenuPunktAdgang
    Private mValgtGruppeMenu_ID As Int64

    ''' <summary>
    ''' Menus of this base, used directly as the items of ComboBoxMenuGruppe.
    ''' </summary>
    Private mALMenu As List(Of BrugerMenu)
    Private Const DELIMITER As String = " - "

    Dim mainInt As MainFormInterface

    Private currentMaster As String = ""
    ''' <summary>
    ''' Together with currentMaster, this holds the last ChangeMaster arguments; starting at -1
    ''' means a first call with any other changeAt reinitialises.
    ''' </summary>
    Private lastChange As Long = -1

    Public Sub New(ByVal mi As MainFormInterface)
        mainInt = mi

        InitializeComponent()
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then

        End If
    End Sub

    Private Sub PictureBoxClose_Click(sender As System.Object, e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    '======================================================
    Private Sub Init()

        ' Resetting the selection raises SelectedIndexChanged; the menu handler ignores -1, and
        ' the user handler reaches GetMenupunkter, which clears the list and exits because no menu
        ' is selected.
        ComboBoxBruger.SelectedIndex = -1
        ComboBoxBruger.Items.Clear()

        ComboBoxMenuGruppe.SelectedIndex = -1
        ComboBoxMenuGruppe.Items.Clear()

        mALBruger.Clear()

        ListViewMenuPunkt.Items.Clear()
        ListViewMenuBrugerAdgang.Items.Clear()

        ' The catalog name is passed to every access lookup, insert and existence check, so rights
        ' are kept per catalog as well as per user.
        mInitialKatalog = CUSTOMER_INITIALCATALOG

        Dim altBrugerMenuPunktAdgang As New ArrayList
        Dim altVIEWBrugerMenuPunktAdgang As New ArrayList

        ' Menus must be loaded before the menu combo is filled from mALMenu.
        Call HentMenuerTilDenneBase()
        Call FillComboBoxMenuGruppe()
        Call FillComboBoxBruger()

    End Sub

    Private Sub HentMenuerTilDenneBase()

        Call OpenDBLandeVik()
        ' The ORDER BY is what lets GetMenupunkter treat equal consecutive MenuPunkt_ID values as
        ' duplicates.
        mALVIEWBaseMenuPunktAdgang = VIEWBaseMenuPunktAdgang.HentAlle("KlientHash = '" & glbSBS_KLIENT_HASHCODE & "' ORDER BY Menu_ID, MenuPunkt_ID")
        mALMenu = BrugerMenu.HentAlleTilBase(glbSBS_KLIENT_HASHCODE)
        Call CloseDBLandeVik()

    End Sub

    ' Udfyldning af listbox (ComboBoxMenuGruppe)
    Private Sub FillComboBoxMenuGruppe()

        For Each mBrugerMenu As BrugerMenu In mALMenu
            ComboBoxMenuGruppe.Items.Add(mBrugerMenu)
        Next
    End Sub

    ''' <summary>
    ''' Adds one "ID - Menu" string each time Menu_ID changes in the sorted view list; for example,
    ''' rows with Menu_ID 3, 3, 4 add two entries.
    ''' </summary>
    Private Sub FillComboBoxMenuGruppe_old()
        Dim oldMenu_ID As Int64

        For Each mVIEWBasemMenuPunktAdgangAd As VIEWBaseMenuPunktAdgang In mALVIEWBaseMenuPunktAdgang
            If mVIEWBasemMenuPunktAdgangAd.Menu_ID <> oldMenu_ID Then
                ComboBoxMenuGruppe.Items.Add(mVIEWBasemMenuPunktAdgangAd.Menu_ID & DELIMITER & mVIEWBasemMenuPunktAdgangAd.Menu)
                oldMenu_ID = mVIEWBasemMenuPunktAdgangAd.Menu_ID
            End If
        Next
    End Sub

    Private Sub FillComboBoxBruger()

        ' Users come from the customer database, while menus and access rows come from the
        ' LandeVik database.
        Call OpenDBCustomer()
        mALBruger = Bruger.HentAlle()
        Call CloseDBCustomer()

        For Each mBruger As Bruger In mALBruger
            ComboBoxBruger.Items.Add(mBruger)
        Next
    End Sub

    '***************************************************
    Private Sub GetMenupunkter()

        Dim mBrugerMenu As BrugerMenu
        Try
            ' CType throws if the selected item is not a BrugerMenu, which is treated as nothing
            ' to show.
            mBrugerMenu = CType(ComboBoxMenuGruppe.SelectedItem, BrugerMenu)
        Catch ex As Exception
            Exit Sub
        End Try


        Dim oldMenuPunkt_ID As Int64
        Dim lvi As ListViewItem

        ListViewMenuPunkt.Items.Clear()

        If mBrugerMenu Is Nothing Then
            Exit Sub
        End If

        ' Only rows of the chosen menu count, and a row is skipped when its item ID equals the
        ' previous accepted one; for example, item IDs 10, 10, 11 show 10 and 11 once each.
        For Each mVIEWBaseMenuPunktAdgang As VIEWBaseMenuPunktAdgang In mALVIEWBaseMenuPunktAdgang

            If mVIEWBaseMenuPunktAdgang.MenuPunkt_ID <> oldMenuPunkt_ID And mVIEWBaseMenuPunktAdgang.Menu_ID = mBrugerMenu.ID Then

                ' Items are excluded by matching menu text against the granted list, not by ID.
                If Not FindesIBrugerMenuer(mVIEWBaseMenuPunktAdgang.MenuTekst) Then
                    lvi = New ListViewItem
                    lvi.Text = mVIEWBaseMenuPunktAdgang.MenuPunkt_ID.ToString
                    lvi.SubItems.Add(mVIEWBaseMenuPunktAdgang.MenuTekst)
                    ListViewMenuPunkt.Items.Add(lvi)
                End If
                oldMenuPunkt_ID = mVIEWBaseMenuPunktAdgang.MenuPunkt_ID
            End If
            '--------------------------------------------------------------------------------
        Next

    End Sub

    ''' <summary>
    ''' Looks only at column 1 of the granted list; with no matching row, or an empty list, the
    ''' default False is returned.
    ''' </summary>
    Private Function FindesIBrugerMenuer(ByVal pMenuTekst As String) As Boolean
        FindesIBrugerMenuer = False

        For Each lvi As ListViewItem In ListViewMenuBrugerAdgang.Items
            If lvi.SubItems.Item(1).Text = pMenuTekst.ToString Then
                Return True
            End If
        Next

    End Function

    Private Sub GetBrugerMenu()

        Dim alVIEWBrugerMenuPunktAdgang As New ArrayList

        Dim lvi As ListViewItem
        Dim mBruger As Bruger

        Try
            mBruger = CType(ComboBoxBruger.SelectedItem, Bruger)
        Catch ex As Exception
            Exit Sub
        End Try

        '================================
        If mBruger Is Nothing Then
            ' With no user selected, only the list of available items is rebuilt.
            GetMenupunkter()
        Else
            '=============================================
            Dim mBrugerMenu As BrugerMenu
            Try
                mBrugerMenu = CType(ComboBoxMenuGruppe.SelectedItem, BrugerMenu)
            Catch ex As Exception
                Exit Sub
            End Try

            If mBrugerMenu IsNot Nothing Then

                ListViewMenuBrugerAdgang.Items.Clear()

                Call OpenDBLandeVik()
                ' Loads this user's grants for the chosen menu; each row's access ID goes to
                ' column 0 and its menu text to column 1.
                alVIEWBrugerMenuPunktAdgang = VIEWBrugerMenuPunktAdgang.HentFra_INITIALCATALOG_BrugerID_MenuID(mInitialKatalog, mBruger.ID, mBrugerMenu.ID)
                Call CloseDBLandeVik()
                For Each mVIEWBrugerMenuPunktAdgang As VIEWBrugerMenuPunktAdgang In alVIEWBrugerMenuPunktAdgang

                    lvi = New ListViewItem
                    With mVIEWBrugerMenuPunktAdgang
                        lvi.Text = .ID.ToString
                        lvi.SubItems.Add(.MenuTekst)
                    End With
                    ListViewMenuBrugerAdgang.Items.Add(lvi)
                Next

                ' Runs after the granted list is filled so that the exclusion in GetMenupunkter
                ' sees the current grants.
                GetMenupunkter()
            End If
        End If
        '============================================

    End Sub

    Private Sub ButtonAddMulti_Click(sender As System.Object, e As System.EventArgs) Handles ButtonAddMulti.Click

        Dim lvi As New ListViewItem

        ' Each selected item is granted independently through Gem.
        For Each lvi In ListViewMenuPunkt.SelectedItems
            Call Gem(lvi)
        Next

    End Sub

    Private Sub Gem(ByVal pListViewItem As ListViewItem)

        Dim mBrugerMenuPunktAdgang As BrugerMenuPunktAdgang
        Dim mMenuPunkt_ID As Int64

        ' A user and a menu group must both be selected before anything is written.
        If ComboBoxBruger.SelectedIndex = -1 Then
            Exit Sub
        End If

        Dim mBruger As Bruger
        Try
            mBruger = CType(ComboBoxBruger.SelectedItem, Bruger)
        Catch ex As Exception
            Exit Sub
        End Try

        If mBruger Is Nothing Then
            Exit Sub
        End If

        Dim mBrugerMenu As BrugerMenu
        Try
            mBrugerMenu = CType(ComboBoxMenuGruppe.SelectedItem, BrugerMenu)
        Catch ex As Exception
            Exit Sub
        End Try

        If mBrugerMenu Is Nothing Then
            Exit Sub
        End If

        ' Column 0 of the available list holds MenuPunkt_ID as text, converted implicitly to Int64
        ' here.
        mMenuPunkt_ID = pListViewItem.SubItems.Item(0).Text

        Call OpenDBLandeVik()
        ' An existing grant for this catalog, user and item is left as is, with no message.
        If BrugerMenuPunktAdgang.Exists(mInitialKatalog, mBruger.ID, mMenuPunkt_ID) = False Then

            mBrugerMenuPunktAdgang = New BrugerMenuPunktAdgang(mInitialKatalog, mBruger.ID, mMenuPunkt_ID)
            If mBrugerMenuPunktAdgang Is Nothing = False Then
                If mBrugerMenuPunktAdgang.Gem = False Then
                    MsgBox("Fejl i gem")
                Else
                    ' liste opdateres:
                    Call GetBrugerMenu()
                End If
            End If
        End If
        Call CloseDBLandeVik()

    End Sub

    Private Sub ButtonRemoveMulti_Click(sender As System.Object, e As System.EventArgs) Handles ButtonRemoveMulti.Click

        Dim lvi As New ListViewItem

        For Each lvi In ListViewMenuBrugerAdgang.SelectedItems

            Call Slet(lvi)

        Next

    End Sub

    Private Sub Slet(ByVal pListViewItem As ListViewItem)

        Dim mBrugerMenuPunktAdgang As BrugerMenuPunktAdgang
        Dim mBruger As Bruger
        Try
            mBruger = CType(ComboBoxBruger.SelectedItem, Bruger)
        Catch ex As Exception
            Exit Sub
        End Try

        If mBruger Is Nothing Then
            Exit Sub
        End If

        Dim mBrugerMenu As BrugerMenu
        Try
            mBrugerMenu = CType(ComboBoxMenuGruppe.SelectedItem, BrugerMenu)
        Catch ex As Exception
            Exit Sub
        End Try

        If mBrugerMenu Is Nothing Then
            Exit Sub
        End If

        ' Column 0 of the granted list holds the access row ID set in GetBrugerMenu, so this value
        ' is the row ID handed to HentFraId.
        Dim mMenuPunkt_ID As Int64 = pListViewItem.SubItems.Item(0).Text

        Call OpenDBLandeVik()
        ' det fundne tlbudte men eksisterende menupunkt ID slettes i BrugerMenuPunktAdgang
        mBrugerMenuPunktAdgang = BrugerMenuPunktAdgang.HentFraId(mMenuPunkt_ID)
        If mBrugerMenuPunktAdgang Is Nothing = False Then
            ' A failed delete shows a message, but both lists are still refreshed below.
            If mBrugerMenuPunktAdgang.Slet = False Then
                MsgBox("Fejl i gem")
            End If

            ' liste opdateres:
            Call GetBrugerMenu()

        End If
        Call CloseDBLandeVik()

    End Sub

    Private Sub ComboBoxMenuGruppe_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxMenuGruppe.SelectedIndexChanged

        ' Skips the -1 selection that Init causes when it clears the combo.
        If ComboBoxMenuGruppe.SelectedIndex <> -1 Then

            Call GetBrugerMenu()

        End If

    End Sub

    Private Sub ComboBoxBruger_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxBruger.SelectedIndexChanged
        Call GetBrugerMenu()
    End Sub

    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        ' Reinitialises when either the master or the change stamp differs from the last call; the
        ' control itself is returned for the host to display.
        If lastChange <> changeAt Or currentMaster <> master Then
            Init()
        End If
        lastChange = changeAt
        currentMaster = master

        Return Me
    End Function
End Class
End Namespace
