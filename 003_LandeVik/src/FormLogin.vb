' Login dialog that checks a user name and password against the customer database and turns the
' user's group name into a global permission level. On OK it validates the fields, loads customer
' options from a registry value, opens the database, looks up the user and then the group, and
' closes the connection. It then stores the user name in the INI file and sets the global
' logged-on user. When glbAdgangTilSQL is False it returns Cancel without any lookup. On load it
' refills the user name from the INI file and orders the tab indexes so focus starts at the first
' empty field.
Imports Sydalor.Util.DataLayer

Public Class FormLogin

    Private Function ValidateFields() As Boolean
        If TextBoxBrugernavn.Text = "" Then
            MessageBox.Show(Me, "Database brugernavn skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        ElseIf TextBoxAdgangskode.Text = "" Then
            MessageBox.Show(Me, "Database adgangskode skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click

        ' Empty fields leave the dialog open for correction. Any later early exit leaves Abort as
        ' the result, which closes a modal dialog and differs from both OK and Cancel.
        If Not ValidateFields() Then Exit Sub
        Me.DialogResult = DialogResult.Abort

        ' Customer options are loaded from the INIKEY registry value before glbAdgangTilSQL is
        ' tested below.
        SetCustomerOptions(Application.UserAppDataRegistry.GetValue("INIKEY").ToString)

        If glbAdgangTilSQL = True Then
            ' If the connection fails, a message is shown and End terminates the whole application
            ' at once.
            If OpenDBCustomer() = False Then
                MessageBox.Show(Me, "Der er i øjeblikket ingen forbindelse til serveren", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End
                Application.Exit()
            End If

            Dim brug As Bruger = Bruger.HentFraBrugerNavnAdgangskode(Me.TextBoxBrugernavn.Text, Me.TextBoxAdgangskode.Text)
            If brug Is Nothing Then
                MessageBox.Show(Me, "Brugernavn / Adgangskode forkert", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                ' Wrong credentials give Cancel rather than the Abort set above, and the open
                ' connection is closed before leaving.
                Me.DialogResult = DialogResult.Cancel
                Call CloseDBCustomer()
                Exit Sub
            End If

            ' The group lookup still needs the open connection, so CloseDBCustomer must come after
            ' it.
            Dim brugerGruppe As BrugerGruppe = BrugerGruppe.HentFraId(brug.BrugerGruppe_ID)

            Call CloseDBCustomer()

            ' A user whose group is not found gets no access, as does an unknown group name.
            If brugerGruppe Is Nothing Then
                glbUserPermission = UserPermission.Ingen_Adgang
            Else
                Select Case brugerGruppe.Navn
                    Case Is = "System administrator"
                        glbUserPermission = UserPermission.System_administrator
                    Case Is = "Administrator"
                        glbUserPermission = UserPermission.Administrator
                    Case Is = "Statistik bruger"
                        glbUserPermission = UserPermission.Statistik_bruger
                    ' A group named Alarm bruger gets the same permission as Statistik bruger.
                    Case Is = "Alarm bruger"
                        glbUserPermission = UserPermission.Statistik_bruger
                    Case Is = "Kreditkort bruger"
                        glbUserPermission = UserPermission.Kreditkort_bruger
                    Case Is = "Drift"
                        glbUserPermission = UserPermission.Drift
                    Case Else
                        glbUserPermission = UserPermission.Ingen_Adgang
                End Select
            End If

            Dim ini As IniFile.IniFile = glbNewIniFile
            ' The saved name is what FormLogin_Load puts back in the user name box next time.
            ini.AddKey("LASTLOGEDINUSERNAME", TextBoxBrugernavn.Text, glbGeneralSection, False, Nothing)
            ini.Save()

            glbUserLogedOn = brug

            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    Private Sub FormLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBoxBrugernavn.Text = glbNewIniFile.GetValueBySectionAndKey(glbGeneralSection, "LASTLOGEDINUSERNAME")

        ' A saved password is restored only for the user name supportbruger, in any letter case,
        ' and it is read from the Sydalor section, not the general one.
        If TextBoxBrugernavn.Text.ToLower = "supportbruger" Then TextBoxAdgangskode.Text = glbNewIniFile.GetValueBySectionAndKey(glbSydalorSection, "LASTLOGEDINADGANGSKODE")
        ' Tab index 0 goes to the first empty box, or to OK when both are filled, so a returning
        ' user with a remembered name starts in the password box.
        If TextBoxBrugernavn.Text = "" Then
            TextBoxBrugernavn.TabIndex = 0
            TextBoxAdgangskode.TabIndex = 1
            ButtonOK.TabIndex = 2
            ButtonCancel.TabIndex = 3
        ElseIf TextBoxAdgangskode.Text = "" Then
            TextBoxAdgangskode.TabIndex = 0
            ButtonOK.TabIndex = 1
            ButtonCancel.TabIndex = 2
            TextBoxBrugernavn.TabIndex = 3
        Else
            ButtonOK.TabIndex = 0
            ButtonCancel.TabIndex = 1
            TextBoxBrugernavn.TabIndex = 2
            TextBoxAdgangskode.TabIndex = 3
        End If
    End Sub

End Class
