Namespace UserControls
''' <summary>
''' A Windows Forms control for viewing, adding, updating and deleting Bruger records, each of which
''' is assigned a BrugerGruppe picked from a combo box. ChangeMaster triggers Init, which reloads
''' all groups and users through HentAlle and clears the edit fields. The group cache and the combo
''' items share one order, as do the user cache and the list box items, so an index in one is an
''' index in the other. Clicking a user fills the fields and sets mSelectedBruger and
''' mSelectedBrugerGruppe. The update and remove buttons then act on those selections, and the close
''' button resets them.
''' </summary>
Public Class UserControlBrugerAdministration
    Inherits System.Windows.Forms.UserControl
        Implements MainUserinterface

    ''' <summary>
    ''' Combo index i shows the Navn of mALBrugerGruppe(i), so a SelectedIndex can be used directly
    ''' as an index into this list.
    ''' </summary>
    Private mALBrugerGruppe As New List( Of Sydalor.Util.DataLayer.BrugerGruppe)
    Private mSelectedBrugerGruppe As Sydalor.Util.DataLayer.BrugerGruppe
    ''' <summary>
    ''' List box index i shows the Navn of mALBruger(i). Add, update and remove change both
    ''' collections together to keep them aligned.
    ''' </summary>
    Private mALBruger As New List( Of Sydalor.Util.DataLayer.Bruger)
    Private mSelectedBruger As Sydalor.Util.DataLayer.Bruger
    Private mainInt As MainFormInterface
    ''' <summary>
    ''' Together with lastChange, this records the arguments of the previous ChangeMaster call.
    ''' Because of the starting values, the first call reloads unless it passes an empty master and
    ''' -1.
    ''' </summary>
    Private currentMaster As String = ""
    Private lastChange As Long = -1

    Public Sub New(mi As MainFormInterface)
        mainInt = mi
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        Dim flag As Boolean = Me.Visible
    End Sub

    ''' <summary>
    ''' Clearing both selections here means a later update or remove cannot act on a user that was
    ''' picked before the control was closed.
    ''' </summary>
    Private Sub PictureBoxClose_Click(sender As Object, e As EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
        mSelectedBrugerGruppe = Nothing
        mSelectedBruger = Nothing
    End Sub

    ''' <summary>
    ''' Both loads run between OpenDBCustomer and CloseDBCustomer. The group combo is already
    ''' emptied by its fill, so only the text boxes are cleared here.
    ''' </summary>
    Private Sub Init()
        OpenDBCustomer()
        FillBrugerGruppeSelectBox()
        FillBrugerListBox()
        CloseDBCustomer()

        TextBoxAdgangskode.Text = ""
        TextBoxBrugerNavn.Text = ""
        TextBoxCreateDate.Text = ""
        TextBoxFunktion.Text = ""
        TextBoxMobil.Text = ""
        TextBoxNavn.Text = ""
        TextBoxUpdateTimeStamp.Text = ""
    End Sub

    ''' <summary>
    ''' The cached group and its combo text are reset together, so no earlier choice survives a
    ''' reload.
    ''' </summary>
    Private Sub FillBrugerGruppeSelectBox()
        mALBrugerGruppe = Sydalor.Util.DataLayer.BrugerGruppe.HentAlle
        mSelectedBrugerGruppe = Nothing
        ComboBoxBrugerGruppe.Items.Clear()
        ComboBoxBrugerGruppe.Text = ""
        For Each BrugerGruppe As Sydalor.Util.DataLayer.BrugerGruppe In mALBrugerGruppe
            ComboBoxBrugerGruppe.Items.Add(BrugerGruppe.Navn)
        Next
    End Sub

    ''' <summary>
    ''' Finds the group by a linear search on ID. For cached IDs 4, 7 and 9, an ID of 7 selects
    ''' index 1. If no ID matches, both the combo and mSelectedBrugerGruppe keep their previous
    ''' values.
    ''' </summary>
    Private Sub SetComboBoxBrugerBrugerGruppe(pBrugerGruppe_ID As Long)
        Dim i As Integer
        Dim lIndex As Integer = -1

        For i = 0 To mALBrugerGruppe.Count - 1
            Dim BrugerGruppe As Sydalor.Util.DataLayer.BrugerGruppe = mALBrugerGruppe(i)
            If BrugerGruppe.ID = pBrugerGruppe_ID Then
                lIndex = i
                mSelectedBrugerGruppe = BrugerGruppe
                Exit For
            End If
        Next

        If lIndex > -1 Then
            ' Setting SelectedIndex raises SelectedIndexChanged, which assigns the same group
            ' again.
            ComboBoxBrugerGruppe.SelectedIndex = lIndex
        End If
    End Sub

    Private Sub ComboBoxBrugerGruppe_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxBrugerGruppe.SelectedIndexChanged
        ' An index of -1 means the combo was cleared; in that case the last chosen group is kept.
        If ComboBoxBrugerGruppe.SelectedIndex > -1 Then
            mSelectedBrugerGruppe = mALBrugerGruppe(ComboBoxBrugerGruppe.SelectedIndex)
        End If
    End Sub

    Private Sub FillBrugerListBox()
        mALBruger = Sydalor.Util.DataLayer.Bruger.HentAlle
        ListBoxBruger.Items.Clear()
        For Each Bruger As Sydalor.Util.DataLayer.Bruger In mALBruger
            ListBoxBruger.Items.Add(Bruger.Navn)
        Next
    End Sub

    Private Sub ListBoxBruger_Click(sender As Object, e As EventArgs) Handles ListBoxBruger.Click
        Dim lb As ListBox = DirectCast(sender, ListBox)
        ' The upper bound guards against the list box holding more items than the cache.
        If lb.SelectedIndex > -1 And lb.SelectedIndex < mALBruger.Count Then
            Dim Bruger As Sydalor.Util.DataLayer.Bruger = mALBruger(lb.SelectedIndex)
            With Bruger
                SetComboBoxBrugerBrugerGruppe(.BrugerGruppe_ID)
                TextBoxNavn.Text = .Navn
                TextBoxFunktion.Text = .Funk
                TextBoxMobil.Text = .Mobil
                TextBoxBrugerNavn.Text = .Brugernavn
                TextBoxAdgangskode.Text = .Adgangskode
                TextBoxUpdateTimeStamp.Text = .UpdateTimeStamp.ToString("dd-MM-yyyy HH:mm")
                TextBoxCreateDate.Text = .CreateDate.ToString("dd-MM-yyyy HH:mm")
            End With
            mSelectedBruger = Bruger
        End If
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and only the first failure is reported. Funktion and Mobil may
    ''' be left empty.
    ''' </summary>
    Private Function validateFields() As Boolean
        Dim lRet As Boolean

        If ComboBoxBrugerGruppe.SelectedIndex < 0 Then
            MessageBox.Show("Brugergruppe skal vælges fra listen", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            lRet = False
        ElseIf TextBoxNavn.Text = "" Then
            MessageBox.Show("Navn skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            lRet = False
        ElseIf TextBoxBrugerNavn.Text = "" Then
            MessageBox.Show("Brugernavn skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            lRet = False
        ElseIf TextBoxAdgangskode.Text = "" Then
            MessageBox.Show("Adgangskode skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            lRet = False
        Else
            lRet = True
        End If

        validateFields = lRet
    End Function

    Private Sub ButtonBrugerAdd_Click(sender As Object, e As EventArgs) Handles ButtonBrugerAdd.Click
        If validateFields() Then
            ' The group comes from the combo selection, which validateFields has just required.
            ' Both date arguments are Today, the current date at midnight.
            Dim Bruger As New Sydalor.Util.DataLayer.Bruger(mSelectedBrugerGruppe.ID, TextBoxNavn.Text, TextBoxFunktion.Text, TextBoxMobil.Text, TextBoxBrugerNavn.Text, TextBoxAdgangskode.Text, Today, Today)
            If Bruger.Gem Then
                mSelectedBruger = Bruger
                ' Appending to the end of both collections keeps their indexes aligned.
                mALBruger.Add(Bruger)
                ListBoxBruger.Items.Add(Bruger.Navn)
            Else
                MessageBox.Show("Fejl i gem. Prøv igen.", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub

    Private Sub ButtonBrugerUpdate_Click(sender As Object, e As EventArgs) Handles ButtonBrugerUpdate.Click
        If validateFields() Then
            If Not mSelectedBruger Is Nothing Then
                With mSelectedBruger
                    ' The cached object is edited in place, so its fields already hold the new
                    ' values even when Gem returns False.
                    .BrugerGruppe_ID = mSelectedBrugerGruppe.ID
                    .Navn = TextBoxNavn.Text
                    .Funk = TextBoxFunktion.Text
                    .Mobil = TextBoxMobil.Text
                    .Brugernavn = TextBoxBrugerNavn.Text
                    .Adgangskode = TextBoxAdgangskode.Text
                End With

                If mSelectedBruger.Gem Then
                    ' Uses the default ToString, not the dd-MM-yyyy HH:mm format that the list
                    ' click shows.
                    TextBoxUpdateTimeStamp.Text = mSelectedBruger.UpdateTimeStamp.ToString

                    Dim i As Integer
                    Dim lIndex As Integer = -1

                    ' The matched entry is removed and re-added at the end, and the list box does
                    ' the same. For users A, B and C, updating B leaves the order A, C, B in both.
                    For i = 0 To mALBruger.Count - 1
                        If mALBruger(i).ID = mSelectedBruger.ID Then
                            mALBruger.RemoveAt(i)
                            lIndex = i
                            Exit For
                        End If
                    Next
                    mALBruger.Add(mSelectedBruger)

                    If lIndex > -1 Then
                        ListBoxBruger.Items.RemoveAt(lIndex)
                        ListBoxBruger.Items.Add(mSelectedBruger.Navn)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub ButtonBrugerRemove_Click(sender As Object, e As EventArgs) Handles ButtonBrugerRemove.Click
        ' Both a list box selection and a selected user are required. Entries are matched by ID,
        ' and the same index is removed from both collections.
        If Not mSelectedBruger Is Nothing And ListBoxBruger.SelectedIndex <> -1 Then
            mSelectedBruger.Slet()

            For i As Integer = 0 To mALBruger.Count - 1
                If mALBruger(i).ID = mSelectedBruger.ID Then
                    mALBruger.RemoveAt(i)
                    ListBoxBruger.Items.RemoveAt(i)
                    Exit For
                End If
            Next
            ' Resets every field and both selections, leaving nothing for a following update to
            ' act on.
            ComboBoxBrugerGruppe.SelectedIndex = -1
            TextBoxNavn.Text = ""
            TextBoxFunktion.Text = ""
            TextBoxMobil.Text = ""
            TextBoxBrugerNavn.Text = ""
            TextBoxAdgangskode.Text = ""
            TextBoxUpdateTimeStamp.Text = ""
            TextBoxCreateDate.Text = ""
            mSelectedBruger = Nothing
            mSelectedBrugerGruppe = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns the control itself to the caller. It reloads only when the master or changeAt
    ''' differs from the previous call, so repeated identical calls keep the current selection and
    ''' any unsaved edits.
    ''' </summary>
    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster

        If lastChange <> changeAt Or currentMaster <> master Then
            Init()
        End If

        lastChange = changeAt
        currentMaster = master

        Return Me
    End Function
End Class
End Namespace
