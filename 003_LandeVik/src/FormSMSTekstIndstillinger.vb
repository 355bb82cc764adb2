''' <summary>
''' Maintains three lookup tables (code/unit pairs, code/error pairs and hard-coded SMS texts)
''' through three independent sets of controls. Each set follows the same cycle: init loads every
''' row into an ArrayList, fill puts one "first second" string per row into a combo, and a selection
''' or Enter maps the combo text back to a row. That row is held in the section's current-record
''' field, copied into text boxes, and used by Save and Delete. Load runs the three init methods
''' once. A current record of Nothing means the next save looks up or creates a row by the typed
''' code instead of editing a selected one.
''' </summary>
Public Class FormSMSTekstIndstillinger

    'kode / enhed
    Private mALKode_Enhed As New ArrayList
    ''' <summary>
    ''' Current record for Save and Delete; also reused as the loop variable when the combo is
    ''' filled.
    ''' </summary>
    Private mKode_Enhed As Sydalor.Util.DataLayer.Kode_Enhed

    'kode / fejl
    Private mALKode_fejl As New ArrayList
    Private mKode_fejl As Sydalor.Util.DataLayer.Kode_fejl

    'Hard Coded Text SMS
    Private mALHardCodedTextSMS As New ArrayList
    Private mHardCodedTextSMS As Sydalor.Util.DataLayer.HardCodedTextSMS

    Private Sub FormSMSTekstIndstillinger_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        initKode_Enhed()
        initKode_Fejl()
        initHardCodedTextSMS()
    End Sub

    'kode_Enhed ------------------------------------------------------------------------------

    Private Sub initKode_Enhed()
        ' The always-true condition only carries the ORDER BY; casting sorts the codes
        ' numerically, so "10" comes after "9" instead of between "1" and "2".
        mALKode_Enhed = Sydalor.Util.DataLayer.Kode_Enhed.HentAlle("1 = 1 ORDER BY CAST(kode AS integer)")
        FillComboBoxKode_Enhed()
    End Sub

    Private Sub FillComboBoxKode_Enhed()
        ComboBoxKode_Enhed_Valg.Items.Clear()

        ' Using the field as loop variable leaves it on the last loaded row after the loop, until
        ' a selection or clear replaces it.
        For Each mKode_Enhed In mALKode_Enhed
            With mKode_Enhed
                ' HentValgtKodeEnhed rebuilds exactly this string to find the row, so both formats
                ' must stay the same.
                ComboBoxKode_Enhed_Valg.Items.Add(.kode & " " & .enhed)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Also fires when Save restores SelectedIndex after a reload, so the record is re-read from
    ''' the fresh list.
    ''' </summary>
    Private Sub ComboBoxKode_Enhed_Valg_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxKode_Enhed_Valg.SelectedIndexChanged
        mKode_Enhed = HentValgtKodeEnhed()
        DisplayKodeEnhed()
    End Sub

    Private Sub ComboBoxKode_Enhed_Valg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBoxKode_Enhed_Valg.KeyDown
        ' Lets a typed entry be resolved; text matching no item yields Nothing, which empties the
        ' text boxes.
        If e.KeyCode = Keys.Enter Then
            mKode_Enhed = HentValgtKodeEnhed()
            DisplayKodeEnhed()
        End If
    End Sub

    ''' <summary>
    ''' Linear search that matches the combo text against each rebuilt display string, e.g. kode "3"
    ''' and enhed "stk" give "3 stk". The first match wins if two rows show the same string, and
    ''' Nothing comes back when none match.
    ''' </summary>
    Private Function HentValgtKodeEnhed() As Sydalor.Util.DataLayer.Kode_Enhed
        Dim temp As Sydalor.Util.DataLayer.Kode_Enhed = Nothing
        For Each temp In mALKode_Enhed
            With temp
                If .kode & " " & .enhed = ComboBoxKode_Enhed_Valg.Text Then
                    Return temp
                End If
            End With
        Next
        HentValgtKodeEnhed = Nothing
    End Function

    Private Sub DisplayKodeEnhed()

        If Not mKode_Enhed Is Nothing Then
            With mKode_Enhed
                TextBoxKode_Enhed_Kode.Text = .kode
                TextBoxKode_Enhed_Enhed.Text = .enhed
                TextBoxKode_Enhed_UpdateTimeStamp.Text = .UpdateTimeStamp.ToString
            End With
        Else
            ' With no record, the boxes are emptied so they never show a stale row.
            clearKode_Enhed()
        End If
    End Sub

    Private Sub clearKode_Enhed()
        ' Dropping the record sends the next Save down the lookup-or-create path.
        mKode_Enhed = Nothing
        TextBoxKode_Enhed_Kode.Text = ""
        TextBoxKode_Enhed_Enhed.Text = ""
        TextBoxKode_Enhed_UpdateTimeStamp.Text = ""
    End Sub

    Private Sub ButtonKode_Enhed_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKode_Enhed_Save.Click
        ' Without a selected record, the typed code decides. HentFraKode("7") finding a row only
        ' updates its unit text, and finding none creates a new row stamped with Now() twice.
        If mKode_Enhed Is Nothing Then
            mKode_Enhed = Sydalor.Util.DataLayer.Kode_Enhed.HentFraKode(TextBoxKode_Enhed_Kode.Text)
            If mKode_Enhed Is Nothing Then
                mKode_Enhed = New Sydalor.Util.DataLayer.Kode_Enhed(TextBoxKode_Enhed_Kode.Text, TextBoxKode_Enhed_Enhed.Text, Now(), Now())
            Else
                mKode_Enhed.enhed = TextBoxKode_Enhed_Enhed.Text
            End If
        Else
            ' With a selected record, both fields are overwritten, so editing the code box
            ' renumbers that row instead of adding one.
            mKode_Enhed.kode = TextBoxKode_Enhed_Kode.Text
            mKode_Enhed.enhed = TextBoxKode_Enhed_Enhed.Text
        End If

        If Not (mKode_Enhed.Gem) Then
            System.Windows.Forms.MessageBox.Show(Me, "Fejl i gem", "Fejl", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        Else
            ' Taken before the reload, so the same position is re-selected. A row whose code sorts
            ' elsewhere after the save may land at another index.
            Dim tempSelectedIndex As Integer = Me.ComboBoxKode_Enhed_Valg.SelectedIndex
            ' Read from the saved object before the list is replaced.
            TextBoxKode_Enhed_UpdateTimeStamp.Text = mKode_Enhed.UpdateTimeStamp.ToString
            Me.initKode_Enhed()
            ' Cleared so that a restored index of -1 leaves no record; a valid index refills it
            ' through SelectedIndexChanged.
            mKode_Enhed = Nothing
            ComboBoxKode_Enhed_Valg.SelectedIndex = tempSelectedIndex
        End If
    End Sub

    Private Sub ButtonKode_Enhed_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKode_Enhed_Delete.Click
        ' With no current record, nothing is deleted, but the list is still reloaded and the boxes
        ' cleared.
        If Not mKode_Enhed Is Nothing Then
            If Not (mKode_Enhed.Slet) Then
                System.Windows.Forms.MessageBox.Show(Me, "Fejl i slet", "Fejl", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                ' On failure the form keeps its list, record and boxes as they were.
                Exit Sub
            End If
        End If
        Me.initKode_Enhed()
        Me.clearKode_Enhed()
    End Sub

    Private Sub ButtonKode_Enhed_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKode_Enhed_New.Click
        ' Only forgets the record; the boxes keep their text, so the next Save looks up or inserts
        ' by the typed code.
        mKode_Enhed = Nothing
    End Sub

    'kode_fejl ------------------------------------------------------------------------------
    Private Sub initKode_Fejl()
        ' Same numeric ordering as the unit codes.
        mALKode_fejl = Sydalor.Util.DataLayer.Kode_fejl.HentAlle("1 = 1 ORDER BY CAST(kode AS integer)")
        FillComboBoxKode_Fejl()
    End Sub

    Private Sub FillComboBoxKode_Fejl()
        ComboBoxKode_Fejl_Valg.Items.Clear()

        ' As with units, the field is left on the last row after filling.
        For Each mKode_fejl In mALKode_fejl
            With mKode_fejl
                ComboBoxKode_Fejl_Valg.Items.Add(.kode & " " & .fejl)
            End With
        Next
    End Sub

    Private Sub ComboBoxKode_Fejl_Valg_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxKode_Fejl_Valg.SelectedIndexChanged
        mKode_fejl = HentValgtKodeFejl()
        DisplayKodeFejl()
    End Sub

    Private Sub ComboBoxKode_Fejl_Valg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBoxKode_Fejl_Valg.KeyDown
        ' A typed code/error string matching no item clears the boxes.
        If e.KeyCode = Keys.Enter Then
            mKode_fejl = HentValgtKodeFejl()
            DisplayKodeFejl()
        End If
    End Sub

    ''' <summary>
    ''' First row whose "kode fejl" string equals the combo text, or Nothing.
    ''' </summary>
    Private Function HentValgtKodeFejl() As Sydalor.Util.DataLayer.Kode_fejl
        Dim temp As Sydalor.Util.DataLayer.Kode_fejl = Nothing
        For Each temp In mALKode_fejl
            With temp
                If .kode & " " & .fejl = ComboBoxKode_Fejl_Valg.Text Then
                    Return temp
                End If
            End With
        Next
        HentValgtKodeFejl = Nothing
    End Function

    Private Sub DisplayKodeFejl()

        If Not mKode_fejl Is Nothing Then
            With mKode_fejl
                TextBoxKode_Fejl_Kode.Text = .kode
                TextBoxKode_Fejl_Fejl.Text = .fejl
                TextBoxKode_Fejl_UpdateTimeStamp.Text = .UpdateTimeStamp.ToString
            End With
        Else
            ' Keeps the boxes from showing a record that is no longer current.
            clearKode_Fejl()
        End If
    End Sub

    Private Sub clearKode_Fejl()
        ' Forces the next Save to resolve the row by its typed code.
        mKode_fejl = Nothing
        TextBoxKode_Fejl_Kode.Text = ""
        TextBoxKode_Fejl_Fejl.Text = ""
        TextBoxKode_Fejl_UpdateTimeStamp.Text = ""
    End Sub

    Private Sub ButtonKode_Fejl_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKode_Fejl_Save.Click
        ' Same three paths as units: existing row found by code gets only its error text changed,
        ' otherwise a new row is created; a selected row gets both fields overwritten.
        If mKode_fejl Is Nothing Then
            mKode_fejl = Sydalor.Util.DataLayer.Kode_fejl.HentFraKode(TextBoxKode_Fejl_Kode.Text)
            If mKode_fejl Is Nothing Then
                mKode_fejl = New Sydalor.Util.DataLayer.Kode_fejl(TextBoxKode_Fejl_Kode.Text, TextBoxKode_Fejl_Fejl.Text, Now(), Now())
            Else
                mKode_fejl.fejl = TextBoxKode_Fejl_Fejl.Text
            End If
        Else
            mKode_fejl.kode = TextBoxKode_Fejl_Kode.Text
            mKode_fejl.fejl = TextBoxKode_Fejl_Fejl.Text
        End If

        If Not (mKode_fejl.Gem) Then
            System.Windows.Forms.MessageBox.Show(Me, "Fejl i gem", "Fejl", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        Else
            ' Position-based restore; a renumbered or inserted code may shift the row.
            Dim tempSelectedIndex As Integer = Me.ComboBoxKode_Fejl_Valg.SelectedIndex
            TextBoxKode_Fejl_UpdateTimeStamp.Text = mKode_fejl.UpdateTimeStamp.ToString
            Me.initKode_Fejl()
            mKode_fejl = Nothing
            ' The restored index repopulates this through SelectedIndexChanged; -1 leaves it
            ' Nothing.
            ComboBoxKode_Fejl_Valg.SelectedIndex = tempSelectedIndex
        End If
    End Sub

    Private Sub ButtonKode_Fejl_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKode_Fejl_Delete.Click
        ' With no record selected, this just reloads and clears.
        If Not mKode_fejl Is Nothing Then
            If Not (mKode_fejl.Slet) Then
                System.Windows.Forms.MessageBox.Show(Me, "Fejl i slet", "Fejl", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        End If
        Me.initKode_Fejl()
        Me.clearKode_Fejl()
    End Sub

    Private Sub ButtonKode_Fejl_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKode_Fejl_New.Click
        ' Text boxes are kept, so the following Save uses their contents.
        mKode_fejl = Nothing
    End Sub

    'HardCodedTextSMS
    Private Sub initHardCodedTextSMS()
        ' No ORDER BY here; the combo's own order is used for display.
        mALHardCodedTextSMS = Sydalor.Util.DataLayer.HardCodedTextSMS.HentAlle("1 = 1")
        FillComboBoxHardCodedTextSMS()
    End Sub

    Private Sub FillComboBoxHardCodedTextSMS()
        ComboBoxHardCodedTextSMS_Valg.Items.Clear()
        ' Clearing the text as well means no half-typed entry survives a reload.
        ComboBoxHardCodedTextSMS_Valg.Text = ""

        ' Leaves mHardCodedTextSMS on the last row once filled.
        For Each mHardCodedTextSMS In mALHardCodedTextSMS
            With mHardCodedTextSMS
                ComboBoxHardCodedTextSMS_Valg.Items.Add(.HardCodedText & " " & .ShortText)
            End With
        Next
    End Sub

    Private Sub ComboBoxHardCodedTextSMS_Valg_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxHardCodedTextSMS_Valg.SelectedIndexChanged
        ' Also fires when Save sets SelectedIndex after reloading.
        mHardCodedTextSMS = HentValgtHardCodedTextSMS()
        DisplayHardCodedTextSMS()

    End Sub

    Private Sub ComboBoxHardCodedTextSMS_Valg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBoxHardCodedTextSMS_Valg.KeyDown
        ' Enter resolves typed text; an unmatched string clears the boxes.
        If e.KeyCode = Keys.Enter Then
            mHardCodedTextSMS = HentValgtHardCodedTextSMS()
            DisplayHardCodedTextSMS()
        End If
    End Sub

    ''' <summary>
    ''' Matches "HardCodedText ShortText" strings; first hit wins, Nothing when absent.
    ''' </summary>
    Private Function HentValgtHardCodedTextSMS() As Sydalor.Util.DataLayer.HardCodedTextSMS
        Dim temp As Sydalor.Util.DataLayer.HardCodedTextSMS = Nothing
        For Each temp In mALHardCodedTextSMS
            With temp
                If .HardCodedText & " " & .ShortText = ComboBoxHardCodedTextSMS_Valg.Text Then
                    Return temp
                End If
            End With
        Next
        HentValgtHardCodedTextSMS = Nothing
    End Function

    Private Sub DisplayHardCodedTextSMS()
        If Not mHardCodedTextSMS Is Nothing Then
            With mHardCodedTextSMS
                TextBoxHardCodedTextSMS_HardCodedText.Text = .HardCodedText
                TextBoxHardCodedTextSMS_ShortText.Text = .ShortText
                TextBoxHardCodedTextSMS_UpdateTimeStamp.Text = .UpdateTimeStamp.ToString
            End With
        Else
            ' Keeps stale values out of the boxes when no row matches.
            clearHardCodedTextSMS()
        End If
    End Sub

    Private Sub clearHardCodedTextSMS()
        ' After this, Save does nothing until a row is chosen again.
        mHardCodedTextSMS = Nothing
        TextBoxHardCodedTextSMS_HardCodedText.Text = ""
        TextBoxHardCodedTextSMS_ShortText.Text = ""
        TextBoxHardCodedTextSMS_UpdateTimeStamp.Text = ""
    End Sub

    Private Sub ButtonHardCodedTextSMS_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHardCodedTextSMS_Save.Click
        Dim tempSelectedIndex As Integer = -1
        ' Unlike the other sections, only a selected row can be saved; there is no lookup or
        ' insert by typed text.
        If Not mHardCodedTextSMS Is Nothing Then
            mHardCodedTextSMS.HardCodedText = TextBoxHardCodedTextSMS_HardCodedText.Text
            mHardCodedTextSMS.ShortText = TextBoxHardCodedTextSMS_ShortText.Text

            If Not (mHardCodedTextSMS.Gem) Then
                System.Windows.Forms.MessageBox.Show(Me, "Fejl i gem", "Fejl", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            Else
                ' Built from the values just saved, before the reload replaces the list.
                Dim tempText As String = mHardCodedTextSMS.HardCodedText & " " & mHardCodedTextSMS.ShortText
                TextBoxHardCodedTextSMS_UpdateTimeStamp.Text = mHardCodedTextSMS.UpdateTimeStamp.ToString
                initHardCodedTextSMS()
                ' This combo has Sorted = True, so the index follows alphabetical display order.
                ' The entry is therefore found again by its saved text rather than its old index.
                tempSelectedIndex = ComboBoxHardCodedTextSMS_Valg.Items.IndexOf(tempText)
                ' IndexOf gives -1 when the text is not in the reloaded list, which leaves nothing
                ' selected.
                ComboBoxHardCodedTextSMS_Valg.SelectedIndex = tempSelectedIndex
            End If
        End If
    End Sub

End Class
