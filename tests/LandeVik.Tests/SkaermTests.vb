Imports LandeVik.UserControls
Imports Xunit

''' <summary>Screens that keep their rows in grids and masked boxes: signs, stop dates, free days.</summary>
Public Class SkaermTests

    ''' <summary>Types a value into a cell of the grid, as the user picks or types it.</summary>
    Private Shared Sub Skriv(ByVal pGrid As DataGridView, ByVal pRaekke As Integer, ByVal pKolonne As Integer, ByVal pTekst As String)
        ' Making the cell current and calling BeginEdit(True) gives the grid's own editing control
        ' for that cell, with its text selected, the way a user starts typing.
        pGrid.CurrentCell = pGrid.Rows(pRaekke).Cells(pKolonne)
        pGrid.BeginEdit(True)
        ' Combo box columns take the value by exact item match, and FindStringExact returns -1 for
        ' unknown text, which leaves no item selected; other columns take the text as typed.
        Dim valg As ComboBox = TryCast(pGrid.EditingControl, ComboBox)
        If valg Is Nothing Then
            pGrid.EditingControl.Text = pTekst
        Else
            valg.SelectedIndex = valg.FindStringExact(pTekst)
        End If
        ' Marking the cell dirty before EndEdit makes the grid treat the edit as a change and
        ' commit it to the cell value, as a real keystroke or pick would.
        pGrid.NotifyCurrentCellDirty(True)
        pGrid.EndEdit()
    End Sub

    ''' <summary>Clicks a list as the user does, whatever it has selected.</summary>
    Private Shared Sub Klik(ByVal pListe As ListView)
        ' OnClick is protected, so it is reached through reflection; it raises the list's Click
        ' handlers without changing which items are selected.
        GetType(ListView).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pListe, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub SkiltetsGemteTiderHentesOgEnIndtastetTidGemmes()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 Koer("DELETE FROM Skilte")
                 Koer("DELETE FROM SkiltePeriode")
                 ' Device 1 gets two stored periods: Monday 6 to 18 at level 20 and Tuesday 7 to
                 ' 17 at level 25.
                 Koer("INSERT INTO Skilte (Device, Sign, MaxCount) VALUES (1, 1, 50)")
                 Koer("INSERT INTO SkiltePeriode (Device, Sign, dayofWeek, start, slut, niveau) VALUES (1, 1, 1, 6, 18, 20), (1, 1, 2, 7, 17, 25)")
                 Dim skaerm As New UserControlTrafikInformationSkilte(main) With {.packetSender = MasterTests.Link(main)}
                 main.ShowInRightPanel(skaerm)
                 skaerm.UserControlCheckedListBoxAutomater_1.SelectAll()

                 skaerm.ButtonCollectState.PerformClick()
                 ' Three rows are the two stored periods plus the grid's empty new row; row 0 is
                 ' Monday, shown as mandag, with its end hour 18 in column 2.
                 Assert.Equal(3, skaerm.dgvSkilte.Rows.Count)
                 Assert.Equal(18, skaerm.dgvSkilte.Rows(0).Cells(2).Value)
                 Assert.Equal("mandag", skaerm.dgvSkilte.Rows(0).Cells(0).FormattedValue)

                 ' The new row is filled with Wednesday 8 to 16 at level 30, which the save stores
                 ' as dayofWeek 3.
                 Dim ny As Integer = skaerm.dgvSkilte.NewRowIndex
                 Skriv(skaerm.dgvSkilte, ny, 0, "onsdag")
                 Skriv(skaerm.dgvSkilte, ny, 1, "8")
                 Skriv(skaerm.dgvSkilte, ny, 2, "16")
                 Skriv(skaerm.dgvSkilte, ny, 3, "30")
                 skaerm.tbOptaget.Text = "20"
                 SvarOK(Sub() skaerm.btnOptaget.PerformClick())

                 ' After the save device 1 holds three periods: Monday unchanged at level 20,
                 ' Tuesday, and the new Wednesday.
                 Assert.Equal(3, Koer("SELECT COUNT(*) FROM SkiltePeriode WHERE Device = 1"))
                 Assert.Equal(1, Koer("SELECT COUNT(*) FROM SkiltePeriode WHERE Device = 1 AND dayofWeek = 1 AND niveau = 20"))
                 Assert.Equal(1, Koer("SELECT COUNT(*) FROM SkiltePeriode WHERE Device = 1 AND dayofWeek = 3 AND start = 8 AND slut = 16 AND niveau = 30"))
             End Sub)
    End Sub

    <Fact>
    Public Sub StopDatoerOgUgedageHentesOgGemmes()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 ' The dd-MM-yyyy text matches SQL Server style 105 used in CONVERT, so the same
                 ' string serves the insert, the grid check and the queries.
                 Dim naesteAar As String = Today.AddYears(1).ToString("dd-MM-yyyy")
                 Koer("DELETE FROM automatiskUdcheckStop")
                 ' A row with a weekday and no date lands in the weekday grid and a row with a
                 ' date and no weekday in the date grid; columns 1 and 2 of each grid hold fra and
                 ' til.
                 Koer("INSERT INTO automatiskUdcheckStop (dato, ugedag, fra, til) VALUES (NULL, N'torsdag', 1, 5), (CONVERT(date, '" & naesteAar & "', 105), NULL, 0, 6)")
                 Dim skaerm As New UserControlAutoUdchkStop(main)
                 main.ShowInRightPanel(skaerm)

                 skaerm.btnLoad.PerformClick()
                 Assert.Equal("torsdag", skaerm.dgvAutoChkUge.Rows(0).Cells(0).Value)
                 Assert.Equal(naesteAar, skaerm.dgvAutoChkDato.Rows(0).Cells(0).Value)

                 ' Changing Thursday's til to 07 is saved as the number 7.
                 Skriv(skaerm.dgvAutoChkUge, 0, 2, "07")
                 ' Removing the stored date row from the grid must remove it from the table when
                 ' saved.
                 skaerm.dgvAutoChkDato.Rows.RemoveAt(0)
                 Dim ny As Integer = skaerm.dgvAutoChkDato.NewRowIndex
                 ' Day 32 of month 13 is rejected by the cell check, which puts Indtast en dato in
                 ' the row's error text; the valid 24 December typed next replaces it.
                 Skriv(skaerm.dgvAutoChkDato, ny, 0, "32-13-" & (Today.Year + 1))
                 Assert.Equal("Indtast en dato", skaerm.dgvAutoChkDato.Rows(ny).ErrorText)
                 Skriv(skaerm.dgvAutoChkDato, ny, 0, "24-12-" & (Today.Year + 1))
                 Skriv(skaerm.dgvAutoChkDato, ny, 1, "00")
                 Skriv(skaerm.dgvAutoChkDato, ny, 2, "24")
                 skaerm.btnGem.PerformClick()

                 ' The three counts check the edited weekday row, that the removed date row is
                 ' gone, and the new date row with til 24.
                 Assert.Equal(1, Koer("SELECT COUNT(*) FROM automatiskUdcheckStop WHERE ugedag = N'torsdag' AND til = 7"))
                 Assert.Equal(0, Koer("SELECT COUNT(*) FROM automatiskUdcheckStop WHERE dato = CONVERT(date, '" & naesteAar & "', 105)"))
                 Assert.Equal(1, Koer("SELECT COUNT(*) FROM automatiskUdcheckStop WHERE dato = CONVERT(date, '24-12-" & (Today.Year + 1) & "', 105) AND til = 24"))
             End Sub)
    End Sub

    <Fact>
    Public Sub EnGratisDagSkrevetIFeltetGemmes()
        OnUi(Sub()
                 Dim dato As String = "24-12-" & (Today.Year + 1)
                 ' The dialog is opened from the Administration menu entry Gratis dage, and the
                 ' lambda drives it before the table is checked.
                 IDialog(Of forms.FormGratisDage)(Hovedvindue(), HeaderClass.HeaderMenu.Administration, "Gratis dage",
                     Sub(dialog)
                         ' The group is given as the Long 1L; the combo box matches SelectedItem
                         ' by Equals, under which a boxed Integer 1 is not equal to a boxed Long
                         ' 1.
                         dialog.ComboBoxGroup_ID.SelectedItem = 1L
                         dialog.mtbDate.Text = dato
                         dialog.TextBoxFreeDay.Text = "Juleaften"
                         dialog.ButtonSave.PerformClick()
                         ' A ctrl-click that clears the selection leaves the details as they are.
                         dialog.ListViewFreedays.SelectedItems.Clear()
                         Klik(dialog.ListViewFreedays)
                     End Sub)

                 ' The saved row must carry group 1, the name typed in and the date typed as
                 ' dd-MM-yyyy, compared through style 105.
                 Assert.Equal(1, Koer("SELECT COUNT(*) FROM FreeDays WHERE Group_ID = 1 AND Freeday = N'Juleaften' AND DateOfFreeDay = CONVERT(datetime, '" & dato & "', 105)"))
             End Sub)
    End Sub

    <Fact>
    Public Sub EnFastUdcheckningstidGemmesForDagen()
        OnUi(Sub()
                 Koer("DELETE FROM FastAutoUdcheck")
                 IDialog(Of forms.FormFastAutoUdcheck)(Hovedvindue(), HeaderClass.HeaderMenu.Administration, "Fast automatisk udcheckning",
                     Sub(dialog)
                         ' With the table emptied, the list holds only its placeholder row, and
                         ' index 0 picks the first group, which the check below finds as Group_ID
                         ' 1.
                         dialog.ComboBoxGroup_ID.SelectedIndex = 0
                         ' The empty list's "Ingen data" row, and a click that clears the selection, show no entry.
                         dialog.ListViewFastAutoUdcheck.Items(0).Selected = True
                         Klik(dialog.ListViewFastAutoUdcheck)
                         ' Weekday index 0 is stored as N'Monday' and the time is kept as the text
                         ' 04:30.
                         dialog.ComboBoxDayOfWeek.SelectedIndex = 0
                         dialog.TextBoxTid.Text = "04:30"
                         dialog.ButtonSave.PerformClick()
                         dialog.ListViewFastAutoUdcheck.SelectedItems.Clear()
                         Klik(dialog.ListViewFastAutoUdcheck)
                     End Sub)

                 Assert.Equal(1, Koer("SELECT COUNT(*) FROM FastAutoUdcheck WHERE Group_ID = 1 AND DayOfWeek = N'Monday' AND Tid = N'04:30'"))
             End Sub)
    End Sub

    <Fact>
    Public Sub SmsTeksterAabnerOgGemmerEnKode()
        OnUi(Sub()
                 IDialog(Of FormSMSTekstIndstillinger)(Hovedvindue(), HeaderClass.HeaderMenu.Administration, "SMS tekster",
                     Sub(dialog)
                         ' Saving code 47 first creates the entry; the combo box then lists it as
                         ' code and unit joined by a space, 47 Automat 47.
                         dialog.TextBoxKode_Enhed_Kode.Text = "47"
                         dialog.TextBoxKode_Enhed_Enhed.Text = "Automat 47"
                         dialog.ButtonKode_Enhed_Save.PerformClick()
                         dialog.ComboBoxKode_Enhed_Valg.SelectedItem = "47 Automat 47"
                         dialog.TextBoxKode_Enhed_Enhed.Text = "Automat 47 nord"
                         ' Saving the changed unit for the chosen entry updates that row, so the
                         ' table holds one row for code 47, now with the new unit.
                         SvarOK(Sub() dialog.ButtonKode_Enhed_Save.PerformClick())
                     End Sub)

                 Assert.Equal(1, Koer("SELECT COUNT(*) FROM Kode_Enhed WHERE kode = N'47' AND enhed = N'Automat 47 nord'"))
             End Sub)
    End Sub

End Class
