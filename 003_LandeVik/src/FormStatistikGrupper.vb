' Shows every statistics group in a list view and lets the user create, edit or delete groups.
' HentOgVisData fetches all groups into mALStatistikGruppe and builds a new MyListView over
' ListViewStatistikGrupper each time it runs. Create and edit open FormAddEditStatistikGrupper
' modally and reload the list only when its OK flag is set. Delete removes the group's device
' links before the group itself, then always reloads.
Imports Sydalor.Util.SvDebug
Imports Sydalor.Util.DataLayer

Public Class FormStatistikGrupper
    Dim mLV As MyListView
    ''' <summary>
    ''' Replaced as a whole by HentAlle on each reload, so it only reflects the latest fetch.
    ''' </summary>
    Private mALStatistikGruppe As SortedList(Of String, StatistikGruppe) = New SortedList(Of String, StatistikGruppe)

    Private Sub FormAutomatGrupper_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HentOgVisData()
    End Sub

    Private Sub HentOgVisData()
        Dim LI As MyListView.ListViewItemStruct
        Dim AL As New ArrayList
        Dim ALSub As ArrayList
        Dim K As ArrayList
        Dim ALSS As New ArrayList
        Dim ALColumns As New ArrayList

        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        ' Column, width
        ALColumns.Add(New MyListView.ColumnStruct("ID", 0, HorizontalAlignment.Left))
        ' The ID column above has width 0, so it is hidden, yet delete reads its text to find the
        ' group.
        ALColumns.Add(New MyListView.ColumnStruct("Navn", 300, HorizontalAlignment.Left))
        ALColumns.Add(New MyListView.ColumnStruct("P-Zone", 100, HorizontalAlignment.Left))

        ' The rows are added in the sorted list's key order.
        mALStatistikGruppe = StatistikGruppe.HentAlle
        For Each Gruppe As StatistikGruppe In mALStatistikGruppe.Values
            With Gruppe
                ALSub = New ArrayList
                ALSub.Add(.ID)
                ALSub.Add(.Navn)
                ALSub.Add(.PZone)
                LI = New MyListView.ListViewItemStruct(ALSub, Color.Empty, "")
                LI.TagObject = Gruppe
                AL.Add(LI)

            End With
        Next

        ' Initialize
        mLV = New MyListView(ListViewStatistikGrupper, StdHeader, ALColumns, AL, 1)
        mLV.Display(Nothing)

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Close()
    End Sub

    Private Sub ButtonOpret_Click(sender As Object, e As EventArgs) Handles ButtonOpret.Click
        Dim Form = New FormAddEditStatistikGrupper(FormAddEditStatistikGrupper.Mode.Add)
        Form.ShowDialog()
        If Form.OK Then
            HentOgVisData()
        End If
        Form.Dispose()

    End Sub

    Private Sub ButtonEdit_Click(sender As Object, e As EventArgs) Handles ButtonEdit.Click
        Dim Form = New FormAddEditStatistikGrupper(FormAddEditStatistikGrupper.Mode.Edit)
        ' Acts on the focused item, not the selection; with no focused item nothing opens, but the
        ' dialog built above is still disposed.
        Dim LVI = ListViewStatistikGrupper.FocusedItem
        If LVI IsNot Nothing Then
            Dim X = CType(LVI.Tag, StatistikGruppe)
            If X IsNot Nothing Then
                Form.statistikGruppe = X
                With Form
                    .ShowDialog()
                    If .OK Then
                        HentOgVisData()
                    End If
                End With
            End If
        End If
        Form.Dispose()
    End Sub

    Private Sub ButtonSlet_Click(sender As Object, e As EventArgs) Handles ButtonSlet.Click
        Dim LVI = ListViewStatistikGrupper.FocusedItem
        If LVI IsNot Nothing Then
            If MsgBox("Vil du slette Gruppe: " + LVI.SubItems(1).Text, MsgBoxStyle.YesNo, "Slet") = vbYes Then
                ' Re-fetches the group using the ID text from the hidden first column, parsed with
                ' CInt.
                Dim X = StatistikGruppe.HentFraId(CInt(LVI.SubItems(0).Text))
                ' The group is deleted only after all its device links are removed; if that fails,
                ' the group is kept and an error is shown.
                If StatistikGruppeDevices.SletAlleIGruppe(X.ID) Then
                    If Not X.Slet() Then
                        MessageBox.Show(Me, "Fejl i slet StatistikGruppe.", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    End If
                Else
                    MessageBox.Show(Me, "Fejl i slet StatistikGruppeDevices.", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
                ' Reloads on success and on failure, so the list matches what is stored now.
                HentOgVisData()
            End If
        End If
    End Sub
End Class
