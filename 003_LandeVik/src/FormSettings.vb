''' <summary>
''' Edits one setting, the Inikey, kept under the value name INIKEY in the per-user application
''' registry key. Load fills the text box from the registry. OK checks that the box is not empty,
''' then saves the text to glbInikey and the registry and returns DialogResult.OK. Cancel returns
''' without saving anything.
''' </summary>
Public Class FormSettings

    Private Function ValidateFields() As Boolean

        If TextBoxInikey.Text = "" Then
            MessageBox.Show(Me, "Inikey skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ValidateFields = False
            Exit Function
        End If

        ValidateFields = True

    End Function

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click

        ' When the key is empty, an error is shown and DialogResult stays unset, so the dialog
        ' stays open.
        If Not ValidateFields Then Exit Sub

        glbInikey = TextBoxInikey.Text
        Application.UserAppDataRegistry.SetValue("INIKEY", glbInikey)

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub FormSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GetValue returns Nothing when no value is stored yet, which leaves the box empty.
        TextBoxInikey.Text = Application.UserAppDataRegistry.GetValue("INIKEY")
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
