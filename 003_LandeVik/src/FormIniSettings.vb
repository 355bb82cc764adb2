' Shows nine settings from the general and Sydalor sections of the shared glbNewIniFile object in
' text boxes, and writes them back when Save is clicked. The load handler and the save handler use
' the same key and section pairs, so each value makes a round trip through its own text box. The
' text boxes hold the edits until Save.
Imports IniFile.IniFile

Public Class FormIniSettings
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Nothing is written to glbNewIniFile here, so edits in the text boxes are discarded.
        Close()
    End Sub

    Private Sub FormIniSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With glbNewIniFile
            ' Each box gets whatever the INI object returns for its key.
            TextBoxCARDDELAY.Text = .GetValueBySectionAndKey(glbGeneralSection, "CARDDELAY")
            TextBoxCOINDELAY.Text = .GetValueBySectionAndKey(glbGeneralSection, "COINDELAY")
            TextBoxSTATUSDELAY.Text = .GetValueBySectionAndKey(glbGeneralSection, "STATUSDELAY")
            TextBoxEMPTYDELAY.Text = .GetValueBySectionAndKey(glbGeneralSection, "EMPTYDELAY")

            TextBoxEVENT104ALERTSIZE.Text = .GetValueBySectionAndKey(glbSydalorSection, "EVENT104ALERTSIZE")
            TextBoxLASTLOGEDINADGANGSKODE.Text = .GetValueBySectionAndKey(glbSydalorSection, "LASTLOGEDINADGANGSKODE")
            TextBoxLISTDREV.Text = .GetValueBySectionAndKey(glbSydalorSection, "LISTDREV")
            TextBoxMINFREESIZE.Text = .GetValueBySectionAndKey(glbSydalorSection, "MINFREESIZE")
            TextBoxSENDKOMMANDOER.Text = .GetValueBySectionAndKey(glbSydalorSection, "SENDKOMMANDOER")
        End With
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        With glbNewIniFile
            ' Every box is written back, whether or not it was changed.
            .AddKey("CARDDELAY", TextBoxCARDDELAY.Text, glbGeneralSection, False, Nothing)
            .AddKey("COINDELAY", TextBoxCOINDELAY.Text, glbGeneralSection, False, Nothing)
            .AddKey("STATUSDELAY", TextBoxSTATUSDELAY.Text, glbGeneralSection, False, Nothing)
            .AddKey("EMPTYDELAY", TextBoxEMPTYDELAY.Text, glbGeneralSection, False, Nothing)

            .AddKey("EVENT104ALERTSIZE", TextBoxEVENT104ALERTSIZE.Text, glbSydalorSection, False, Nothing)
            .AddKey("LASTLOGEDINADGANGSKODE", TextBoxLASTLOGEDINADGANGSKODE.Text, glbSydalorSection, False, Nothing)
            .AddKey("LISTDREV", TextBoxLISTDREV.Text, glbSydalorSection, False, Nothing)
            .AddKey("MINFREESIZE", TextBoxMINFREESIZE.Text, glbSydalorSection, False, Nothing)
            .AddKey("SENDKOMMANDOER", TextBoxSENDKOMMANDOER.Text, glbSydalorSection, False, Nothing)
            ' Save runs once, after all nine keys are set.
            .Save()
        End With
        ' The form closes only after Save returns.
        Close()
    End Sub
End Class
