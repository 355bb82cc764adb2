' Maintains, for one device group at a time, a list of fixed automatic checkout times, each
' pairing a weekday or "Holiday" with an HH:MM time. Loading copies the database login into the
' shared CUSTOMER_ settings, then fills the entry list and both combos. Choosing a group sets
' mGroup_ID, which then drives the device list, the entry list and the filter used when saving.
' Each data call sits between OpenDBCustomer and CloseDBCustomer. Saving updates an existing entry
' for the same group and day instead of adding a second one, and both save and delete end by
' reloading the list.
Imports Sydalor.Util.DataLayer
Namespace forms
Public Class FormFastAutoUdcheck
    Implements PrintAndSave

    Private mVIEWDatabaseAdgang As VIEWDataBaseAdgangNy
    Private mALGroupID As List(Of Long)
    ''' <summary>
    ''' -1 until a group is chosen, so the first list load filters on Group_ID = -1.
    ''' </summary>
    Private mGroup_ID As Long = -1
    Private mALFastAutoUdcheck As List(Of FastAutoUdcheck)
    Private mFastAutoUdcheck As FastAutoUdcheck

    Private mListViewFastAutoUdcheck As MyListView
    Private listContext As ListViewContextMenu

    Public Sub New(pVIEWDataBaseAdgang As VIEWDataBaseAdgangNy)
        ' Dette kald er nødvendigt for Windows Form-designeren.
        InitializeComponent()

        ' Tilføj eventuel initialiserende kode efter InitializeComponent().
        mVIEWDatabaseAdgang = pVIEWDataBaseAdgang
        ' Built once and handed to each new MyListView in HentOgVisData. Its title is the same
        ' text as MakePrintHeader.
        listContext = New ListViewContextMenu(ListViewFastAutoUdcheck, "Fast automatisk udcheckning", Me)

    End Sub

    Private Sub FormFastAutoUdcheck_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Without a database access object the form stays empty.
        If Not mVIEWDatabaseAdgang Is Nothing Then
            With mVIEWDatabaseAdgang
                ' These are filled before InitDataToListView and the combo fills below, all of
                ' which go through OpenDBCustomer.
                CUSTOMER_USERID = .DB_BRUGERNAVN.ToString
                CUSTOMER_PASSWORD = .DB_ADGANGSKODE.ToString
                CUSTOMER_DATASOURCE = .DB_DATASOURCE.ToString
                CUSTOMER_INITIALCATALOG = .DB_INITIALCATALOG.ToString
            End With
            Me.Text = Me.Text & " " & mVIEWDatabaseAdgang.DatabaseNavn
            InitDataToListView()
            FillComboBoxDayOfWeek()
            FillComboBoxGroup_ID()
        End If
    End Sub

    Private Sub FillComboBoxGroup_ID()
        ' Stays -1 when no group matches mGroup_ID, so the combo is left with no selection.
        Dim lSelectedIndex As Integer = -1
        Dim lIndex As Integer

        OpenDBCustomer()
        ' Kept as a field because its order matches the combo items, and FillListBoxDevices looks
        ' up the ID by the combo's index.
        mALGroupID = Devices.HentAlleGroups
        CloseDBCustomer()

        ComboBoxGroup_ID.Items.Clear()

        For Each lGroup_ID As Long In mALGroupID
            If mGroup_ID = lGroup_ID Then
                lSelectedIndex = lIndex
            End If
            ComboBoxGroup_ID.Items.Add(lGroup_ID)
            lIndex += 1
        Next lGroup_ID
        ' Changing the index raises SelectedIndexChanged, which reloads devices and entries. A -1
        ' index is ignored by that handler.
        ComboBoxGroup_ID.SelectedIndex = lSelectedIndex
    End Sub
    Private Sub FillListBoxDevices()
        Dim lAllDevices As New List(Of Devices)

        ListBoxDevices.Items.Clear()
        OpenDBCustomer()
        ' Only called after a group is selected, so SelectedIndex is a valid index into mALGroupID
        ' here.
        lAllDevices = Devices.HentAlle(Devices.Variable.Group_ID.ToString & " = " & mALGroupID.Item(ComboBoxGroup_ID.SelectedIndex))
        CloseDBCustomer()
        For Each lDevice As Devices In lAllDevices
            ListBoxDevices.Items.Add(lDevice.ID & " - " & lDevice.Name)
        Next
    End Sub
    Private Sub FillComboBoxDayOfWeek()
        ' Enum order starts with Sunday (0), which is skipped here and added after Saturday,
        ' giving Monday to Saturday, then Sunday, then the plain "Holiday" string.
        For Each item In [Enum].GetValues(GetType(DayOfWeek)).Cast(Of Object)

            Dim myDay As DayOfWeek = CType(item, DayOfWeek)
            If Not myDay = DayOfWeek.Sunday Then
                ComboBoxDayOfWeek.Items.Add(New DagData(CInt(myDay)))
            End If
        Next
        ComboBoxDayOfWeek.Items.Add(New DagData(0))
        ComboBoxDayOfWeek.Items.Add("Holiday")
    End Sub
    Private Sub InitDataToListView()
        OpenDBCustomer()
        mALFastAutoUdcheck = FastAutoUdcheck.HentAlle(FastAutoUdcheck.Variable.Group_ID.ToString & " = " & mGroup_ID)
        CloseDBCustomer()
        HentOgVisData()
    End Sub

    ''' <summary>
    ''' Builds the rows from mALFastAutoUdcheck, so InitDataToListView must have loaded it first. A
    ''' new MyListView replaces the old one on each call.
    ''' </summary>
    Private Sub HentOgVisData()
        Dim alDataForListView As New ArrayList
        Dim alColumns As New ArrayList
        Dim lListViewItem As ArrayList
        ' Lets pending window messages run before the wait cursor is set.
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        ' The ID column has width 0. It stays first because the click and delete handlers read the
        ' ID from the first subitem.
        alColumns.Add(New MyListView.ColumnStruct("ID", 0, HorizontalAlignment.Left))
        alColumns.Add(New MyListView.ColumnStruct("Gruppe ID", -2, HorizontalAlignment.Left))
        alColumns.Add(New MyListView.ColumnStruct("Ugedag", -2, HorizontalAlignment.Left))
        alColumns.Add(New MyListView.ColumnStruct("Tid", -2, HorizontalAlignment.Left))

        For Each fau As FastAutoUdcheck In mALFastAutoUdcheck
            lListViewItem = New ArrayList
            lListViewItem.Add(fau.ID)
            lListViewItem.Add(fau.Group_ID)
            lListViewItem.Add(fau.DayOfWeek)
            lListViewItem.Add(fau.Tid)
            alDataForListView.Add(lListViewItem)
        Next


        mListViewFastAutoUdcheck = New MyListView(ListViewFastAutoUdcheck, alColumns, alDataForListView)
        mListViewFastAutoUdcheck.Display(listContext)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Accepts only "HH:MM" with hours 0-23 and minutes 0-59. For example "08:30" passes, while
    ''' "8:30" fails the length test. The length test comes first so the Substring calls cannot run
    ''' past the text, and IsNumeric comes before each CInt so the conversion gets digits.
    ''' </summary>
    Private Function IsFieldsValid() As Boolean
        If ComboBoxDayOfWeek.SelectedIndex = -1 Then
            Return False
        ElseIf TextBoxTid.Text.Length <> 5 Then
            Return False
        ElseIf Not IsNumeric(TextBoxTid.Text.Substring(0, 2)) Then
            Return False
        ElseIf CInt(TextBoxTid.Text.Substring(0, 2)) < 0 Or CInt(TextBoxTid.Text.Substring(0, 2)) > 23 Then
            Return False
        ElseIf Not IsNumeric(TextBoxTid.Text.Substring(3, 2)) Then
            Return False
        ElseIf CInt(TextBoxTid.Text.Substring(3, 2)) < 0 Or CInt(TextBoxTid.Text.Substring(3, 2)) > 59 Then
            Return False
        ElseIf TextBoxTid.Text.Substring(2, 1) <> ":" Then
            Return False
        End If

        Return True
    End Function

    Private Sub SetDayOfWeek(pDayOfWeek As String)
        ' Matches the stored day text against each item's DagSql. "Monday" finds DagData(1), and
        ' "Holiday" finds the string item. With no match, FirstOrDefault gives Nothing and the
        ' selection is cleared.
        ComboBoxDayOfWeek.SelectedItem = ComboBoxDayOfWeek.Items.Cast(Of Object).FirstOrDefault(Function(i) DagSql(i) = pDayOfWeek)
    End Sub

    ''' <summary>
    ''' The stored day of a combo item, its DagData's sql or the plain "Holiday"; the combo is
    ''' filled through Items, so it has no SelectedValue.
    ''' </summary>
    Private Shared Function DagSql(ByVal pItem As Object) As String
        Dim lDag As DagData = TryCast(pItem, DagData)
        Return If(lDag Is Nothing, pItem.ToString, lDag.sql)
    End Function

    Private Sub ClearDetails()
        ComboBoxDayOfWeek.SelectedIndex = -1
        TextBoxTid.Text = ""
    End Sub

    Private Sub ComboBoxGroup_ID_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxGroup_ID.SelectedIndexChanged
        If ComboBoxGroup_ID.SelectedIndex <> -1 Then
            ' Items were added as Long values, so the selected item converts back to the group ID.
            mGroup_ID = CLng(ComboBoxGroup_ID.SelectedItem)
            FillListBoxDevices()
            InitDataToListView()
            ClearDetails()
        End If
    End Sub

    Private Sub ListViewFastAutoUdcheck_Click(sender As Object, e As EventArgs) Handles ListViewFastAutoUdcheck.Click
        ' The entry is fetched again by ID, so the details show the stored values rather than the
        ' list text. A ctrl-click that clears the selection, or the "Ingen data" row of an empty
        ' list, shows nothing new.
        If ListViewFastAutoUdcheck.SelectedItems.Count = 0 OrElse Not IsNumeric(ListViewFastAutoUdcheck.SelectedItems(0).Text) Then
            Exit Sub
        End If
        ' The hidden ID column is the first subitem, so this is the same text tested by IsNumeric
        ' above.
        Dim lID As Long = CLng(ListViewFastAutoUdcheck.SelectedItems(0).SubItems(0).Text)
        Dim lFastAutoUdcheck As FastAutoUdcheck

        OpenDBCustomer()
        lFastAutoUdcheck = FastAutoUdcheck.HentFraId(lID)
        CloseDBCustomer()

        If Not lFastAutoUdcheck Is Nothing Then
            mFastAutoUdcheck = lFastAutoUdcheck
            With mFastAutoUdcheck
                SetDayOfWeek(.DayOfWeek)
                TextBoxTid.Text = .Tid
                TextBoxUpdateTimeStamp.Text = .UpdateTimeStamp.ToString("dd-MM-yyyy")
                TextBoxCreateDate.Text = .CreateDate.ToString("dd-MM-yyyy")
            End With
        End If
    End Sub

    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        Dim lSelectString As String
        Dim lFastAutoUdcheck As FastAutoUdcheck
        Dim alFastAutoUdcheck As List(Of FastAutoUdcheck)

        If IsFieldsValid() Then
            OpenDBCustomer()
            ' Gives a filter such as "Group_ID = 5 AND DayOfWeek = 'Monday'", so the lookup finds
            ' any existing entry for this group and day.
            lSelectString = FastAutoUdcheck.Variable.Group_ID.ToString & " = " & mGroup_ID.ToString
            lSelectString &= " AND " & FastAutoUdcheck.Variable.DayOfWeek.ToString & " = '" & _
                DagSql(ComboBoxDayOfWeek.SelectedItem) & "'"
            alFastAutoUdcheck = FastAutoUdcheck.HentAlle(lSelectString)

            If alFastAutoUdcheck.Count = 0 Then
                lFastAutoUdcheck = New FastAutoUdcheck(mGroup_ID, DagSql(ComboBoxDayOfWeek.SelectedItem), TextBoxTid.Text)
            Else
                ' When a group and day already have an entry, the first match has its time
                ' overwritten instead of a duplicate being created.
                lFastAutoUdcheck = alFastAutoUdcheck.Item(0)
                lFastAutoUdcheck.Tid = TextBoxTid.Text
            End If
            ' The timestamps are shown from the saved object only when Gem succeeds. The
            ' connection stays open until after the save.
            If lFastAutoUdcheck.Gem = False Then
                MessageBox.Show("Fejl i gem", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                With lFastAutoUdcheck
                    TextBoxUpdateTimeStamp.Text = .UpdateTimeStamp.ToString("dd-MM-yyyy")
                    TextBoxCreateDate.Text = .CreateDate.ToString("dd-MM-yyyy")
                End With
            End If
            CloseDBCustomer()
            InitDataToListView()

        End If
    End Sub

    Private Sub ButtonDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelete.Click
        If ListViewFastAutoUdcheck.SelectedItems.Count = 0 OrElse Not IsNumeric(ListViewFastAutoUdcheck.SelectedItems(0).Text) Then
            Exit Sub
        End If
        Dim lID As Long = CLng(ListViewFastAutoUdcheck.SelectedItems(0).SubItems(0).Text)
        Dim lFastAutoUdcheck As FastAutoUdcheck

        OpenDBCustomer()
        lFastAutoUdcheck = FastAutoUdcheck.HentFraId(lID)
        If Not lFastAutoUdcheck Is Nothing Then
            ' The connection opened above stays open while the confirmation waits. The list is
            ' reloaded afterwards whether or not anything was deleted.
            If MessageBox.Show("Slet " & lFastAutoUdcheck.DayOfWeek, "Spørgsmål", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                If lFastAutoUdcheck.Slet = False Then
                    MessageBox.Show("Fejl i slet", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    ClearDetails()
                End If
            End If
        End If
        CloseDBCustomer()
        InitDataToListView()
    End Sub

    ''' <summary>
    ''' Wraps a DayOfWeek number. name gives the current culture's day name for display, and sql
    ''' gives the English enum text that is stored in the DayOfWeek column.
    ''' </summary>
    Private Class DagData
        Protected dag As Integer
        Public Sub New(d As Integer)
            dag = d
        End Sub
        Public ReadOnly Property name As String
            Get
                If Me.dag < 0 Then
                    Return "helligdag"

                Else
                    ' DayNames is indexed from Sunday = 0, so dag 1 gives the current culture's
                    ' name for Monday.
                    Return Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(Me.dag)

                End If
            End Get
        End Property
        Public ReadOnly Property sql As String
            Get
                If Me.dag < 0 Then
                    Return "Holiday"
                Else
                    ' dag 6 casts to DayOfWeek.Saturday, giving "Saturday". A negative dag gives
                    ' "Holiday", the same text as the plain string item in the combo.
                    Return CType(Me.dag, System.DayOfWeek).ToString()
                End If
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Part of the PrintAndSave contract and returns the class name as a fixed string.
    ''' </summary>
    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return "FormFastAutoUdcheck"
        End Get
    End Property

    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Return "Fast automatisk udcheckning"
    End Function
End Class
End Namespace
