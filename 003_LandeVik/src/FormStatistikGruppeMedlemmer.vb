Imports Sydalor.Util.DataLayer

''' <summary>
''' Chooses the machines of a statistics group. A machine stands in one group at most, so the list
''' holds the machines that are free or already in the chosen group.
''' </summary>
Public Class FormStatistikGruppeMedlemmer
    Inherits Form

    ''' <summary>
    ''' The group names are added in the same loop and order as mALStatistikGruppe, so the combo
    ''' box's selected index also indexes that list, which is how Gruppe finds the chosen group.
    ''' </summary>
    Private WithEvents ComboBoxGruppe As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}
    Private CheckedListBoxAutomater As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
    Private WithEvents ButtonGem As New Button With {.Dock = DockStyle.Bottom, .Text = "Gem"}
    Private mALStatistikGruppe As New List(Of StatistikGruppe)

    Public Sub New()
        Text = "Gruppe medlemmer"
        Size = New Size(360, 420)
        StartPosition = FormStartPosition.CenterParent
        Controls.AddRange(New Control() {CheckedListBoxAutomater, ComboBoxGruppe, ButtonGem})
        For Each lGruppe As StatistikGruppe In StatistikGruppe.HentAlle.Values
            mALStatistikGruppe.Add(lGruppe)
            ComboBoxGruppe.Items.Add(lGruppe.Navn)
        Next
        ' Setting the first index raises SelectedIndexChanged, which fills the machine list for
        ' that group; with no groups nothing is selected and the list stays empty.
        If ComboBoxGruppe.Items.Count > 0 Then ComboBoxGruppe.SelectedIndex = 0
    End Sub

    Private ReadOnly Property Gruppe As StatistikGruppe
        Get
            ' Valid only while a group is selected: at index -1 there is no entry in the list to
            ' return.
            Return mALStatistikGruppe(ComboBoxGruppe.SelectedIndex)
        End Get
    End Property

    Private Sub ComboBoxGruppe_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxGruppe.SelectedIndexChanged
        ' Memberships are looked up by machine ID, one entry per machine, so a machine can belong
        ' to one group at most.
        Dim lMedlemmer As SortedList(Of Long, StatistikGruppeDevices) = StatistikGruppeDevices.HentAlle()
        CheckedListBoxAutomater.Items.Clear()
        For Each lDevice As Devices In Devices.HentAlle()
            Dim lMedlem As StatistikGruppeDevices = Nothing
            Dim lIGruppen As Boolean = lMedlemmer.TryGetValue(lDevice.ID, lMedlem) AndAlso lMedlem.StatistikGruppe_ID = Gruppe.ID
            ' A machine with no membership is shown unchecked and one in the chosen group is shown
            ' checked; one in another group is left out, e.g. machine 7 in group 2 is hidden while
            ' group 3 is chosen.
            If lMedlem Is Nothing Or lIGruppen Then CheckedListBoxAutomater.Items.Add(lDevice.ID & " - " & lDevice.Name, lIGruppen)
        Next
    End Sub

    Private Sub ButtonGem_Click(sender As Object, e As EventArgs) Handles ButtonGem.Click
        If ComboBoxGruppe.SelectedIndex < 0 Then Exit Sub
        ' Every membership of the group is deleted before the checked machines are saved again, so
        ' unchecked machines leave the group; when the delete fails nothing is saved and the form
        ' stays open.
        If Not StatistikGruppeDevices.SletAlleIGruppe(Gruppe.ID) Then
            MessageBox.Show(Me, "Fejl i gem StatistikGruppeDevices.", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        For Each lAutomat As String In CheckedListBoxAutomater.CheckedItems
            ' The machine ID is the text before the first space, e.g. "12 - Kiosk" gives 12;
            ' spaces in the name do not matter.
            Call New StatistikGruppeDevices(Gruppe.ID, CLng(lAutomat.Split(" "c)(0))).Gem()
        Next
        Close()
    End Sub
End Class
