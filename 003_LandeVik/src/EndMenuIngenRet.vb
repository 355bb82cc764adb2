''' <summary>
''' Implements MainUserinterface for a menu the user has no access to: every ChangeMaster call shows
''' an information message box and returns Nothing, so no user control opens.
''' </summary>
Public Class EndMenuIngenRet
    Implements MainUserinterface

    Public Function ChangeMaster(ByVal master As String, ByVal changeAt As Long) As System.Windows.Forms.UserControl Implements MainUserinterface.ChangeMaster
        MessageBox.Show("Kontakt system administrator for at få adgang til menupunkterne i denne menu.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Return Nothing
    End Function

End Class
''' <summary>
''' Pairs a menu item with its dynamic interface; both public fields stay Nothing until a caller
''' assigns them.
''' </summary>
Public Class DynamicMenu
    Public menu As DORRAVEX.ODMenuItem
    Public userInter As MainUserinterfaceDynamic
End Class
