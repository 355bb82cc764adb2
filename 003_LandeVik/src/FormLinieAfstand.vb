''' <summary>
''' Track-bar dialog for line spacing: the caller sets value before showing it, the slider starts
''' there, and value follows each slider change so it can be read afterwards.
''' </summary>
Public Class FormLinieAfstand
    Public value As Integer

    Private Sub TrackBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.ValueChanged
        Text = "Linieafstand =" & TrackBar1.Value
        value = TrackBar1.Value
    End Sub

    Private Sub FormLinieAfstand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TrackBar1.Value = value
        Text = "Linieafstand =" & TrackBar1.Value
    End Sub

End Class
