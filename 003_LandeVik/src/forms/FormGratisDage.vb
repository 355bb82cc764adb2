' Maintains the free days of each device group in a customer database, edited through a group
' combo, a device list, a list view and date and name fields. Load copies the connection settings
' from the access view into the customer_* variables before the first OpenDBCustomer call, then
' fills the group combo. Each database call is wrapped in OpenDBCustomer and CloseDBCustomer.
' Picking a group loads its devices and free days. Clicking a row loads that record into the
' fields. Save and Delete write through the FreeDays record and then reload the list.
Imports Sydalor.Util.DataLayer
Imports System.Globalization
Imports System.Text

Namespace forms
Public Class FormGratisDage

#Region " Windows Form Designer generated code "


    ' Constructeur
    ' ============
    Public Sub New(ByVal pVIEWDataBaseAdgang As VIEWDataBaseAdgangNy)
        ' The access view is stored after InitializeComponent; when it is Nothing, Load does
        ' nothing and the combo stays empty.
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()

        'Mettre la base de données en cours
        mVIEWDatabaseAdgang = pVIEWDataBaseAdgang

    End Sub

#End Region

    ' ##############################################################################
    ' Déclaration des variables
    ' ##############################################################################
    Private mALGroupID As List(Of Long)
    ''' <summary>
    ''' Holds the group ids in the same order as the combo items, so ComboBoxGroup_ID.SelectedIndex
    ''' indexes it directly.
    ''' </summary>
    Private mVIEWDatabaseAdgang As VIEWDataBaseAdgangNy
    ''' <summary>
    ''' The free days last read for the selected group, newest first; HentOgVisData builds its rows
    ''' from this.
    ''' </summary>
    Private mALFreedays As List(Of FreeDays)
    ''' <summary>
    ''' Replaced with a new wrapper on every refresh of the list view.
    ''' </summary>
    Private mListViewFreedays As MyListView


    Private Sub FormGratisDage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If mVIEWDatabaseAdgang Is Nothing Then
            Exit Sub
        End If
        ' Makes the masked box parse its text as a Date when it is validated.
        mtbDate.ValidatingType = GetType(Date)
        With mVIEWDatabaseAdgang
            ' These must be set before FillComboBoxGroup_ID opens the customer database.
            customer_userid = .DB_BRUGERNAVN.ToString
            customer_password = .DB_ADGANGSKODE.ToString
            customer_datasource = .DB_DATASOURCE.ToString
            customer_initialcatalog = .DB_INITIALCATALOG.ToString
        End With
        Me.Text += " " & mVIEWDatabaseAdgang.DatabaseNavn
        FillComboBoxGroup_ID()

    End Sub

    Private Sub FillComboBoxGroup_ID()
        ' Remplir le combo des groupe_ID
        Call OpenDBCustomer()
        ' The connection is closed before the combo is filled, because only the returned list is
        ' used after this.
        mALGroupID = Devices.HentAlleGroups()
        Call CloseDBCustomer()
        ComboBoxGroup_ID.Items.Clear()
        For Each GroupID As Long In mALGroupID
            ComboBoxGroup_ID.Items.Add(GroupID)
        Next
    End Sub

    Private Sub FillListBoxDevices()
        Dim arrDevice As New List(Of Devices)
        ListBoxDevices.Items.Clear()
        Call OpenDBCustomer()
        ' Builds the filter as text, e.g. group 7 gives "Group_ID = 7". It needs a selected group;
        ' its only caller has already returned on SelectedIndex -1.
        arrDevice = Devices.HentAlle(Devices.Variable.Group_ID.ToString & " = " & mALGroupID.Item(ComboBoxGroup_ID.SelectedIndex))
        Call CloseDBCustomer()
        For Each myDevice As Devices In arrDevice
            ListBoxDevices.Items.Add(myDevice.ID & " - " & myDevice.Name)
        Next
    End Sub

    Private Sub InitDataToListView()

        Call OpenDBCustomer()
        Dim condition As New StringBuilder()
        ' The ORDER BY is appended to the filter text, e.g. "Group_ID = 7 ORDER BY DateOfFreeDay
        ' DESC", so the newest free day is listed first.
        condition.Append(Sydalor.Util.DataLayer.FreeDays.Variable.Group_ID.ToString() & " = " & mALGroupID.Item(ComboBoxGroup_ID.SelectedIndex) & " ORDER BY " & Sydalor.Util.DataLayer.FreeDays.Variable.DateOfFreeDay.ToString() & " DESC")
        mALFreedays = FreeDays.HentAlle(condition.ToString())
        Call CloseDBCustomer()
        ' Display runs after the close because it reads only mALFreedays.
        Call HentOgVisData()


    End Sub
    Private Sub HentOgVisData()
        '------------------------
        ' Data hentes og vises.
        '------------------------
        Dim arrData As New ArrayList
        Dim arrKolonne As ArrayList
        Dim arrKolonner As New ArrayList


        ' Lets pending messages run before the wait cursor is shown during the rebuild.
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        ' The ID column has width 0, so it is hidden, but it still holds the id that the click and
        ' delete handlers read from SubItems(0).
        arrKolonner.Add(New MyListView.ColumnStruct("ID", 0, HorizontalAlignment.Left))
        arrKolonner.Add(New MyListView.ColumnStruct("Dato", -2, HorizontalAlignment.Left))
        arrKolonner.Add(New MyListView.ColumnStruct("Navn", -2, HorizontalAlignment.Left))
        arrKolonner.Add(New MyListView.ColumnStruct("Gruppe", -2, HorizontalAlignment.Left))


        ' Each row's values are added in the same order as the columns above.
        For Each myFreedays As FreeDays In mALFreedays
            arrKolonne = New ArrayList
            arrKolonne.Add(myFreedays.ID)
            arrKolonne.Add(myFreedays.DateOfFreeday)
            arrKolonne.Add(myFreedays.Freeday)
            arrKolonne.Add(myFreedays.Group_ID)
            arrData.Add(arrKolonne)
        Next

        mListViewFreedays = New MyListView(ListViewFreedays, arrKolonner, arrData)
        mListViewFreedays.Display(Nothing)

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' True only when a group is selected, the combo text is numeric and the date parses; the free
    ''' day name is not checked.
    ''' </summary>
    Private Function IsFieldsValid() As Boolean
        ' MaskeDato returns Nothing when the masked text does not parse as a Date, so an
        ' incomplete or impossible date fails here.
        If ComboBoxGroup_ID.SelectedIndex <> -1 Then
            If Not IsNumeric(ComboBoxGroup_ID.Text) Then
                Return False
            ElseIf MaskeDato(mtbDate) Is Nothing Then
                Return False
            Else
                Return True
            End If
        End If
        Return False

    End Function

    Private Sub ComboBoxGroup_ID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxGroup_ID.SelectedIndexChanged
        ' Hente de gratisdage Id disponibles
        ' ===================================
        If ComboBoxGroup_ID.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' ResetText clears the mask input, then the box is refilled with the text kept in its Tag.
        mtbDate.ResetText()
        mtbDate.Text = Convert.ToString(mtbDate.Tag)
        TextBoxFreeDay.Text = ""
        TextBoxCreateDate.Text = ""
        TextBoxUpdateTimeStamp.Text = ""

        ' Devices are filled first, then the free days; both read the selected index.
        Call FillListBoxDevices()
        Call InitDataToListView()


    End Sub

    Private Sub ListViewFreedays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListViewFreedays.Click
        ' Hentes alle oplysninger om den valgte gratisdage og vises.
        ' ==============================================================

        Dim nId As Long
        Dim myFreedays As FreeDays

        ' A ctrl-click that clears the selection, or the "Ingen data" row of an empty list, shows
        ' nothing new.
        If ListViewFreedays.SelectedItems.Count = 0 OrElse Not IsNumeric(ListViewFreedays.SelectedItems(0).Text) Then
            Exit Sub
        End If
        ' The hidden ID cell's text is converted to Long when assigned.
        nId = ListViewFreedays.SelectedItems(0).SubItems(0).Text
        Call OpenDBCustomer()
        myFreedays = FreeDays.HentFraId(nId)
        Call CloseDBCustomer()


        ' Covers a row whose record is no longer found.
        If myFreedays Is Nothing Then
            Exit Sub
        End If

        With myFreedays
            mtbDate.Text = .DateOfFreeDay.ToString("dd-MM-yyyy")
            TextBoxFreeDay.Text = myFreedays.Freeday
            TextBoxUpdateTimeStamp.Text = .UpdateTimeStamp.ToString("dd-MM-yyyy")
            TextBoxCreateDate.Text = .CreateDate.ToString("dd-MM-yyyy")

        End With

    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        ' Tjek af hensigtsmæssig information.
        ' ==============================================================

        ' Variable Definitionen
        Dim myFreedays As FreeDays
        Dim arrFreedays As List(Of FreeDays)
        Dim condition As New StringBuilder()

        ' Tester si les champs sont correctement renseignés
        If Not IsFieldsValid() Then
            Exit Sub
        End If


        Call OpenDBCustomer()

        ' InvariantCulture keeps the group number free of culture-specific separators, e.g. group
        ' 12 gives "Group_ID = 12 AND ".
        condition.Append(Sydalor.Util.DataLayer.FreeDays.Variable.Group_ID.ToString() & " = " & CDbl(ComboBoxGroup_ID.Text).ToString(CultureInfo.InvariantCulture) & " AND ")
        ' Style 105 in CONVERT reads dd-mm-yyyy, which matches the format string; e.g. 24 December
        ' 2024 is sent as '24-12-2024'.
        condition.Append(FreeDays.Variable.DateOfFreeDay.ToString() & " =CONVERT(datetime, '" & CType(MaskeDato(mtbDate), Date).ToString("dd-MM-yyyy") & "',105)")

        arrFreedays = FreeDays.HentAlle(condition.ToString())
        ' No record for this group and date means a new one is created; otherwise the first match
        ' is updated, so saving the same date twice edits one record.
        If arrFreedays.Count = 0 Then
            Dim lngValue As Long
            Long.TryParse(ComboBoxGroup_ID.Text, lngValue)
            myFreedays = New FreeDays(CType(MaskeDato(mtbDate), Date).Date, TextBoxFreeDay.Text, lngValue)
        Else
            myFreedays = arrFreedays(0)
            With myFreedays
                .DateOfFreeDay = CType(MaskeDato(mtbDate), Date).Date
                .Freeday = TextBoxFreeDay.Text
            End With
        End If

        ' Gem runs while the connection is still open; CreateDate and UpdateTimeStamp are shown
        ' only after a successful save.
        If Not myFreedays.Gem() Then
            MessageBox.Show(Me, "Fejl i gem", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Else
            TextBoxCreateDate.Text = myFreedays.CreateDate.ToString("dd-MM-yyyy")
            TextBoxUpdateTimeStamp.Text = myFreedays.UpdateTimeStamp.ToString("dd-MM-yyyy")
        End If
        Call CloseDBCustomer()
        ' InitDataToListView opens its own connection, so it is called after this one is closed.
        Call InitDataToListView()

        '-------------
        myFreedays = Nothing
        arrFreedays = Nothing


    End Sub

    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        ' Slet
        ' ====

        ' Variable Definition
        Dim lstrID As Long
        Dim myFreedays As FreeDays

        With ListViewFreedays
            If .SelectedItems.Count = 0 OrElse Not IsNumeric(.SelectedItems(0).Text) Then
                Exit Sub
            End If
            ' The id is read from the hidden first column, as in the click handler.
            lstrID = .SelectedItems(0).SubItems(0).Text
        End With

        Call OpenDBCustomer()
        myFreedays = FreeDays.HentFraId(lstrID)

        ' Nothing is deleted when the record is not found or the user answers No, but the
        ' connection is still closed and the list is reloaded.
        If myFreedays IsNot Nothing AndAlso MessageBox.Show(Me, "Slet " & myFreedays.DateOfFreeDay & " " & TextBoxFreeDay.Text, "Spørgsmål", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

            If Not myFreedays.Slet() Then
                MessageBox.Show(Me, "Fejl i slet", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                ' After a successful delete the fields go back to the empty state used when a
                ' group is picked.
                Me.mtbDate.Text = Convert.ToString(mtbDate.Tag)
                TextBoxFreeDay.Text = ""
                TextBoxCreateDate.Text = ""
                TextBoxUpdateTimeStamp.Text = ""
            End If
        End If
        Call CloseDBCustomer()
        Call InitDataToListView()

    End Sub

    Private Sub ButtonNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNew.Click
        ' The new free day dialog gets the same access view and is shown modally; Using disposes
        ' it after it closes.
        Using frmNewFreeDay As New FormNewFreeDay(Me.mVIEWDatabaseAdgang)
            frmNewFreeDay.ShowDialog()
        End Using
    End Sub

End Class

End Namespace
