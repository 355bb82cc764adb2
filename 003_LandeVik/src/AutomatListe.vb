''' <summary>
''' Handlers for two menu items that tick or untick the check box of every row in the lwAutomat list
''' view.
''' </summary>
Public Class AutomatListe

    Private Sub MenuItemSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemSelectAll.Click
        For Each item As ListViewItem In lwAutomat.Items
            item.Checked = True
        Next
    End Sub

    Private Sub MenuItemDesectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemDesectAll.Click
        For Each item As ListViewItem In lwAutomat.Items
            item.Checked = False
        Next
    End Sub
End Class
