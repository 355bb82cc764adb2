' Edits the invoice settings stored for each card company. On load the combo box is filled with
' the names of the KortFirma enum values. Picking one looks up that company's Faktura through
' HentFraSelskab and shows its fields. OK validates the inputs, then either builds a new Faktura
' or copies the edits into the loaded one, saves it with Gem and shows the resulting timestamps.
' Delete calls Slet on the loaded record after confirmation. The field mFaktura carries the
' current record between selection, save and delete.
Imports Sydalor.Util.DataLayer
Imports Sydalor.Util.DataLayer.NoneTransActionTable

Public Class FormIndstillingerFaktura

    ''' <summary>
    ''' Record for the company now selected. It is replaced on every selection and is Nothing when
    ''' HentFraSelskab found nothing; OK then creates and keeps a new one here.
    ''' </summary>
    Private mFaktura As Faktura

    Private Sub FormIndstillingerFaktura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillComboBoxCardFirm()

    End Sub

    ''' <summary>
    ''' Clears the list first, so calling this again does not add every company twice.
    ''' </summary>
    Private Sub FillComboBoxCardFirm()
        ComboBoxSelskab.Items.Clear()

        Dim liste As KortFirma

        ' Each enum value is added by its member name, so the combo text later passed to
        ' HentFraSelskab and to the Faktura constructor is exactly that name.
        For Each liste In [Enum].GetValues(GetType(KortFirma))
            ComboBoxSelskab.Items.Add(liste.ToString)
        Next

    End Sub


    Private Sub ComboBoxSelskab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSelskab.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, for example after the items are cleared,
        ' so no lookup is made with an empty company name.
        If Not ComboBoxSelskab.SelectedIndex = -1 Then
            mFaktura = Faktura.HentFraSelskab(ComboBoxSelskab.Text)
            FillForm()
        End If
    End Sub

    ''' <summary>
    ''' Copies mFaktura into the text boxes, or blanks every box when there is no record. Blanking
    ''' stops the previous company's values from staying on screen and being saved into a new record
    ''' for the newly chosen company.
    ''' </summary>
    Private Sub FillForm()
        If mFaktura Is Nothing Then
            TextBoxFakturaAdresse.Text = ""
            TextBoxFakturaLand.Text = ""
            TextBoxFakturaNavn.Text = ""
            TextBoxFakturaPostNrBy.Text = ""
            TextBoxDeresReference.Text = ""
            TextBoxVorReference.Text = ""
            TextBoxAdmGebyrPct.Text = ""
            TextBoxMomsPct.Text = ""
            TextBoxEgenAdresse.Text = ""
            TextBoxEgenAfdeling.Text = ""
            TextBoxEgenNavn.Text = ""
            TextBoxEgenSENr.Text = ""
            TextBoxEgenTelefon.Text = ""
            TextBoxCreateDate.Text = ""
            TextBoxUpdateTimeStamp.Text = ""
        Else
            With mFaktura
                TextBoxFakturaAdresse.Text = .FakturaAdresse
                TextBoxFakturaLand.Text = .FakturaLand
                TextBoxFakturaNavn.Text = .FakturaNavn
                TextBoxFakturaPostNrBy.Text = .FakturaPostNrBy
                TextBoxDeresReference.Text = .DeresReference
                TextBoxVorReference.Text = .VorReference
                TextBoxAdmGebyrPct.Text = .AdmGebyrPct
                TextBoxMomsPct.Text = .MomsPct
                TextBoxEgenAdresse.Text = .EgenAdresse
                TextBoxEgenAfdeling.Text = .EgenAfdeling
                TextBoxEgenNavn.Text = .EgenNavn
                TextBoxEgenSENr.Text = .EgenSENr
                TextBoxEgenTelefon.Text = .EgenTelefon
                TextBoxCreateDate.Text = .CreateDate
                TextBoxUpdateTimeStamp.Text = .UpdateTimeStamp
            End With
        End If
    End Sub

    ''' <summary>
    ''' Checks the fields top to bottom and stops at the first failure. Each failure shows its own
    ''' message and moves focus to the offending box, so the user fixes one field at a time. It
    ''' returns True only when every check passes.
    ''' </summary>
    Public Function ValidateFieldsOK() As Boolean

        If ComboBoxSelskab.Text = "" Then
            MessageBox.Show(Me, "Selskab skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ComboBoxSelskab.Focus()
            Return False
        End If
        If TextBoxFakturaAdresse.Text = "" Then
            MessageBox.Show(Me, "Adresse skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            TextBoxFakturaAdresse.Focus()
            Return False
        End If
        If TextBoxFakturaLand.Text = "" Then
            MessageBox.Show(Me, "Land skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            TextBoxFakturaLand.Focus()
            Return False
        End If

        If TextBoxFakturaNavn.Text = "" Then
            MessageBox.Show(Me, "Faktura navn skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            TextBoxFakturaNavn.Focus()
            Return False
        End If
        If TextBoxFakturaPostNrBy.Text = "" Then
            MessageBox.Show(Me, "Faktura postnr og by skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            TextBoxFakturaPostNrBy.Focus()
            Return False
        End If

        If TextBoxDeresReference.Text = "" Then
            MessageBox.Show(Me, "Deres reference skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            TextBoxDeresReference.Focus()
            Return False
        End If
        If TextBoxVorReference.Text = "" Then
            MessageBox.Show(Me, "Vor reference skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            TextBoxVorReference.Focus()
            Return False
        End If

        ' IsNumeric rejects an empty box as well as text such as "abc", so these two checks cover
        ' both missing and malformed percentages.
        If Not IsNumeric(TextBoxAdmGebyrPct.Text) Then
            MessageBox.Show(Me, "Adm gebyr skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            TextBoxAdmGebyrPct.Focus()
            Return False
        End If
        If Not IsNumeric(TextBoxMomsPct.Text) Then
            MessageBox.Show(Me, "Moms skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            TextBoxMomsPct.Focus()
            Return False
        End If

        ' The company's own details are checked last, after the invoice and percentage fields.
        If TextBoxEgenAdresse.Text = "" Then
            MessageBox.Show(Me, "Egen adresse skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            TextBoxEgenAdresse.Focus()
            Return False
        End If
        If TextBoxEgenAfdeling.Text = "" Then
            MessageBox.Show(Me, "Egen afdeling skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            TextBoxEgenAfdeling.Focus()
            Return False
        End If
        If TextBoxEgenNavn.Text = "" Then
            MessageBox.Show(Me, "Eget navn skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            TextBoxEgenNavn.Focus()
            Return False
        End If
        If TextBoxEgenSENr.Text = "" Then
            MessageBox.Show(Me, "SENR skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            TextBoxEgenSENr.Focus()
            Return False
        End If
        If TextBoxEgenTelefon.Text = "" Then
            MessageBox.Show(Me, "Telefon skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            TextBoxEgenTelefon.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Does nothing unless validation passes, so the CLng conversions below only ever see text that
    ''' IsNumeric accepted.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click

        If ValidateFieldsOK() Then
            If mFaktura Is Nothing Then
                ' CLng rounds decimals to the nearest even whole number, so "12.5" is stored as 12
                ' and "13.5" as 14 where "." is the decimal separator. Now is passed for both the
                ' creation and update timestamps of a new record.
                mFaktura = New Faktura(ComboBoxSelskab.Text, TextBoxFakturaNavn.Text, TextBoxFakturaAdresse.Text, TextBoxFakturaPostNrBy.Text, TextBoxFakturaLand.Text, TextBoxDeresReference.Text, TextBoxVorReference.Text, CLng(TextBoxAdmGebyrPct.Text), CLng(TextBoxMomsPct.Text), TextBoxEgenNavn.Text, TextBoxEgenAfdeling.Text, TextBoxEgenAdresse.Text, TextBoxEgenTelefon.Text, TextBoxEgenSENr.Text, Now, Now)
            Else
                ' The company name and CreateDate are not copied, so an existing record keeps its
                ' original company and creation date.
                With mFaktura
                    .FakturaAdresse = TextBoxFakturaAdresse.Text
                    .FakturaLand = TextBoxFakturaLand.Text
                    .FakturaNavn = TextBoxFakturaNavn.Text
                    .FakturaPostNrBy = TextBoxFakturaPostNrBy.Text
                    .DeresReference = TextBoxDeresReference.Text
                    .VorReference = TextBoxVorReference.Text
                    .AdmGebyrPct = TextBoxAdmGebyrPct.Text
                    .MomsPct = TextBoxMomsPct.Text
                    .EgenNavn = TextBoxEgenNavn.Text
                    .EgenAfdeling = TextBoxEgenAfdeling.Text
                    .EgenAdresse = TextBoxEgenAdresse.Text
                    .EgenSENr = TextBoxEgenSENr.Text
                    .EgenTelefon = TextBoxEgenTelefon.Text
                End With
            End If

            ' If saving fails, the timestamp boxes are left as they were. mFaktura still holds the
            ' new object, so the next OK takes the update branch instead of constructing another
            ' one.
            If Not mFaktura.Gem() Then
                MessageBox.Show(Me, "Fejl i gem", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return
            End If
            ' The timestamps are read back from the object after Gem, so the form shows whatever
            ' values the object holds once the save is done.
            TextBoxCreateDate.Text = mFaktura.CreateDate
            TextBoxUpdateTimeStamp.Text = mFaktura.UpdateTimeStamp
        End If

    End Sub

    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        ' AndAlso means the confirmation is asked only when a record is loaded. With no record,
        ' the button does nothing.
        If Not mFaktura Is Nothing AndAlso MessageBox.Show(Me, "Slet?", "Spørgsmål", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
            If Not mFaktura.Slet() Then
                MessageBox.Show(Me, "Fejl i slet", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes without saving, so unsaved edits in the text boxes are discarded.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Close()
    End Sub
End Class
