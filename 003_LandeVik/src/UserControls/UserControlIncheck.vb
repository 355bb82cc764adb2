' Lists the current check-ins for the selected machines and opens the host's check-out screen when
' a row is double-clicked. The host form, reached through mainInt, supplies feature flags that
' decide which columns exist. ButtonUpdate_Click loads the check-ins, optionally merges them with
' registration-number records, and calls HentOgVisData, which builds the columns and then the
' matching rows in the same order. Init runs only from ChangeMaster, so until the host calls it
' the machine list stays unfilled and the Name column stays off. Column widths are stored when the
' control is hidden after having been shown.
Imports Sydalor.Util.DataLayer.TreeViewItems
Imports LandeVik.Classes

Namespace UserControls
Public Class UserControlIncheck
    Implements PrintAndSave, MainUserinterface

    ''' <summary>
    ''' Owns the list view display; HentOgVisData gives it a new MyListView on every refresh.
    ''' </summary>
    Private listContext As ListViewContextMenu

    ''' <summary>
    ''' Row structures built by insertIntoALRowsToListView and handed to MyListView; they are
    ''' cleared and rebuilt on each refresh.
    ''' </summary>
    Private mALRowsToListView As New ArrayList
    ''' <summary>
    ''' Current check-ins, replaced on every click of the update button.
    ''' </summary>
    Private mALIndebilsliste As New List(Of InCheck)
    ''' <summary>
    ''' Key under which column widths are read and stored.
    ''' </summary>
    Private mUserControlName As String = "USERCONTROLINCHECK"
    ''' <summary>
    ''' Set when the control becomes visible, so widths are only saved after it has actually been
    ''' shown.
    ''' </summary>
    Private mSaveColumnWidth As Boolean = False
    ''' <summary>
    ''' Parent names keyed by device id, used to fill the Name cell of each row.
    ''' </summary>
    Private mParentNames As New SortedList(Of Long, ParentName)
    ''' <summary>
    ''' One entry per distinct parent string; more than one entry turns the Name column on.
    ''' </summary>
    Private mNames As New SortedList(Of String, ParentName)
    Private mShowNames As Boolean
    ''' <summary>
    ''' Not assigned anywhere else in this control; it is handed to InCheck.IncheckList on each
    ''' update and, with InchkRegnrFromCoin, decides whether the expiry column appears.
    ''' </summary>
    Private hasMaxTime As Boolean
    Private mainInt As MainFormInterface
    Sub New(ByVal mi As MainFormInterface)
        mainInt = mi
        InitializeComponent()
        ' Built after InitializeComponent because it needs the list view and the group box Tag to
        ' exist.
        listContext = New ListViewContextMenu(ListViewIndebilsliste, GroupBoxIndCheckninger.Tag.ToString, Me)
    End Sub

    ''' <summary>
    ''' Widths are saved on hiding only if the control was visible at some point, otherwise the
    ''' stored widths would be overwritten with untouched defaults.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        If Visible Then
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                [Global].SaveColumnWidth(mUserControlName, ListViewIndebilsliste)
            End If
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

    Private Sub setText(ByRef pText As String)
        Me.GroupBoxIndCheckninger.Text = Me.GroupBoxIndCheckninger.Tag.ToString & " " & pText
    End Sub

    Private Sub PictureBoxClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    Private Sub Init()
        ' The machine count label uses the label's Tag as its caption prefix.
        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(True, Nothing)
        LabelAutomater.Text = LabelAutomater.Tag.ToString & " " & UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count

        mParentNames = ParentName.ParentNames()
        mNames.Clear()
        ' Keeps the first device seen per parent; e.g. devices 1 and 2 under "A" and device 3
        ' under "B" give two entries, so mShowNames becomes True.
        For Each itm In mParentNames.Values
            If Not mNames.ContainsKey(itm.parent) Then mNames.Add(itm.parent, itm)
        Next
        mShowNames = (mNames.Count > 1)
    End Sub

    ''' <summary>
    ''' Defines the columns from the host flags and then builds and displays the rows; each flag
    ''' test here must match the one in insertIntoALRowsToListView or the cells shift under the
    ''' wrong headers.
    ''' </summary>
    Private Sub HentOgVisData()
        Dim rowArray As New ArrayList
        Dim colArray As New ArrayList
        Dim txt As String = ""
        Dim r As Integer = 1
        Dim w As Integer
        Dim numRows As Integer = 30 - 1
        Application.DoEvents()
        Cursor = Cursors.WaitCursor

        '-definer kolonner
        If Me.mShowNames Then
            w = [Global].GetColumnWidth(Me.mUserControlName, "Name")
            colArray.Add(New MyListView.ColumnStruct("Name", w, HorizontalAlignment.Left))
        End If
        w = [Global].GetColumnWidth(Me.mUserControlName, "Automat")
        colArray.Add(New MyListView.ColumnStruct("Automat", w, HorizontalAlignment.Center))
        w = [Global].GetColumnWidth(Me.mUserControlName, "Nr")
        colArray.Add(New MyListView.ColumnStruct("Nr", w, HorizontalAlignment.Center))
        If mainInt.RegNrWithInchk Then
            w = [Global].GetColumnWidth(Me.mUserControlName, "Reg. nr")
            colArray.Add(New MyListView.ColumnStruct("Reg. nr", w, HorizontalAlignment.Center))
        End If
        w = [Global].GetColumnWidth(Me.mUserControlName, "Ankomst")
        colArray.Add(New MyListView.ColumnStruct("Ankomst", w, HorizontalAlignment.Center))
        ' The expiry column appears if either the host flag or hasMaxTime is set.
        If mainInt.InchkRegnrFromCoin Or hasMaxTime Then
            w = [Global].GetColumnWidth(Me.mUserControlName, "Udløb")
            colArray.Add(New MyListView.ColumnStruct("Udløb", w, HorizontalAlignment.Center))
        End If
        If mainInt.multiTakst Then
            w = [Global].GetColumnWidth(Me.mUserControlName, "Taksttype")
            colArray.Add(New MyListView.ColumnStruct("Taksttype", w, HorizontalAlignment.Center))
        End If
        If mainInt.rabatkode Then
            w = [Global].GetColumnWidth(Me.mUserControlName, "Rabatkode")
            colArray.Add(New MyListView.ColumnStruct("Rabatkode", w, HorizontalAlignment.Left))
            w = [Global].GetColumnWidth(Me.mUserControlName, "Rabat")
            colArray.Add(New MyListView.ColumnStruct("Rabat", w, HorizontalAlignment.Left))
        End If
        ' The "Fra incheck" and "Forud" columns both depend on InchkRegnrFromCoin and carry the
        ' "+" markers added per row.
        If mainInt.InchkRegnrFromCoin Then
            w = [Global].GetColumnWidth(Me.mUserControlName, "Fra incheck")
            colArray.Add(New MyListView.ColumnStruct("Fra incheck", w, HorizontalAlignment.Center))
        End If
        If mainInt.InchkRegnrFromCoin Then
            w = [Global].GetColumnWidth(Me.mUserControlName, "Forud")
            colArray.Add(New MyListView.ColumnStruct("Forud", w, HorizontalAlignment.Center))
        End If

        ' Rows must be ready before MyListView is created, since it receives mALRowsToListView.
        insertIntoALRowsToListView()
        'creat the listview
        listContext.ListViewShow = New MyListView(ListViewIndebilsliste, [Global].StdHeader, colArray, mALRowsToListView, 1)
        listContext.ListViewShow.Display(listContext)

        LabelCount.Text = ListViewIndebilsliste.Items.Count.ToString
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Turns each InCheck into a cell list in the same column order as HentOgVisData. The Name cell
    ''' shows the parent only when it differs from the previous row: devices 1 (A), 2 (A), 3 (B)
    ''' give "A", "", "B".
    ''' </summary>
    Private Sub insertIntoALRowsToListView()
        mALRowsToListView.Clear()
        Dim obj As ArrayList
        Dim row As InCheck
        Dim parentP As String = ""
        Dim parent As New ParentName
        Dim takstTyper = mainInt.takstTyper

        For Each row In mALIndebilsliste
            obj = New ArrayList
            With row
                If mShowNames AndAlso mParentNames.TryGetValue(row.device, parent) Then
                    If parentP = parent.parent Then
                        obj.Add("")
                    Else
                        parentP = parent.parent
                        obj.Add(parentP)
                    End If
                End If
                obj.Add(.device.ToString)
                obj.Add(.runNr)
                If mainInt.RegNrWithInchk Then obj.Add(.regnr)
                obj.Add(.inTimeStr)
                If mainInt.InchkRegnrFromCoin Or hasMaxTime Then obj.Add(.maxTimeStr)
                If mainInt.multiTakst Then obj.Add(mainInt.TakstTypeTxt(.takstType))
                If mainInt.rabatkode Then
                    obj.Add(row.rabatKode)
                    obj.Add(mainInt.RabatkodeTxt(row.rabatType))
                End If
                If mainInt.InchkRegnrFromCoin Then
                    If row.isInchk Then
                        obj.Add("+")
                    Else
                        obj.Add("")
                    End If
                End If
                If mainInt.InchkRegnrFromCoin Then
                    If row.isForud Then
                        obj.Add("+")
                    Else
                        obj.Add("")
                    End If
                End If
            End With

            Dim turnColor As Color
            turnColor = Color.FromKnownColor(KnownColor.Window)
            ' The run number is passed to the row structure, and TagObject keeps the InCheck so a
            ' double-click can use it directly.
            Dim listViewItem = New MyListView.ListViewItemStruct(obj, turnColor, row.runNr)
            listViewItem.TagObject = row
            mALRowsToListView.Add(listViewItem)
        Next
    End Sub

    Private Sub ButtonUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click
        ' An empty selection is treated as all machines: everything is selected and the ids are
        ' read again.
        Dim automatIDList As New List(Of Long)
        LabelCount.Text = "0"
        Cursor = Cursors.WaitCursor
        automatIDList = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID
        If automatIDList.Count = 0 Then
            UserControlCheckedListBoxAutomater1.SelectAll()
            automatIDList = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID
        End If
        mALIndebilsliste = InCheck.IncheckList(automatIDList, hasMaxTime)
        ' With registration numbers from coin, check-ins are merged by KeyRegnr, and the first
        ' check-in for a key wins. RegnrList entries whose key already exists mark that check-in
        ' isForud, while the others are added. For example, keys AB1 and CD2 plus a list of CD2
        ' and EF3 give AB1, CD2 marked Forud, and EF3. The result is ordered by key.
        If mainInt.InchkRegnrFromCoin Then
            Dim incheckByRegnr As New SortedList(Of String, InCheck)
            Dim incheckSorted As New SortedSet(Of InCheck)(New InCheck.RegNrSoter)
            Dim i As InCheck
            incheckSorted.UnionWith(mALIndebilsliste)
            For Each i In mALIndebilsliste
                If incheckByRegnr.IndexOfKey(i.KeyRegnr) < 0 Then
                    incheckByRegnr.Add(i.KeyRegnr, i)
                End If
            Next
            If mainInt.InchkRegnrFromCoin Or mainInt.RegNrWithInchk Then
                Dim li = InCheck.RegnrList(automatIDList)
                For Each i In li
                    Dim curr As New InCheck
                    If incheckByRegnr.TryGetValue(i.KeyRegnr, curr) Then
                        curr.isForud = True
                    Else
                        incheckByRegnr.Add(i.KeyRegnr, i)
                    End If
                Next
            End If
            ' The list is rebuilt from the sorted dictionary values, so duplicates of a key are
            ' dropped.
            mALIndebilsliste.Clear()
            For Each r As InCheck In incheckByRegnr.Values
                mALIndebilsliste.Add(r)
            Next
        End If

        HentOgVisData()
        ' Shows the time of the last successful refresh.
        TextBoxOpdateret.Text = Now.ToString
    End Sub

    ''' <summary>
    ''' The print header is just today's date in short format.
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim sb As New System.Text.StringBuilder
        sb.Append(Now.ToShortDateString)
        Return sb.ToString
    End Function

    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

    ''' <summary>
    ''' With an InCheck in the Tag, the check-out screen opens only for rows marked isInchk. Without
    ''' a Tag, the fields are read from fixed sub-item positions: device from 1, run number from 2,
    ''' then the registration number and tariff shift the arrival time to 3, 4 or 5 depending on the
    ''' host flags.
    ''' </summary>
    Private Sub ListViewIndebilsliste_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewIndebilsliste.DoubleClick
        If ListViewIndebilsliste.SelectedItems.Count > 0 Then
            If ListViewIndebilsliste.SelectedItems(0).SubItems.Count > 1 Then
                Try
                    If ListViewIndebilsliste.SelectedItems(0).Tag IsNot Nothing Then
                        Dim aCheck = CType(ListViewIndebilsliste.SelectedItems(0).Tag, InCheck)
                        If aCheck.isInchk Then
                            Dim ttTxt As String
                            ' An empty or unknown tariff type gives an empty tariff text rather
                            ' than a lookup failure.
                            If String.IsNullOrEmpty(aCheck.takstType) Then
                                ttTxt = ""
                            Else
                                If mainInt.takstTyper.IndexOfKey(aCheck.takstType) < 0 Then
                                    ttTxt = ""
                                Else
                                    ttTxt = mainInt.takstTyper(aCheck.takstType).Tekst
                                End If
                            End If
                            mainInt.ShowCheckOut(aCheck.device, aCheck.runNr, aCheck.regnr, ttTxt, aCheck.inTimeStr, Me)
                        End If
                    Else
                        ' Long.Parse throws on non-numeric text; the Catch below turns that into
                        ' an error message box.
                        Dim deviceID As Long = Long.Parse(ListViewIndebilsliste.SelectedItems(0).SubItems(1).Text)
                        Dim runNr As String = ListViewIndebilsliste.SelectedItems(0).SubItems(2).Text.ToString
                        Dim inTime As String
                        Dim regnr As String = ""
                        Dim takst As String = ""
                        If mainInt.RegNrWithInchk Then
                            regnr = ListViewIndebilsliste.SelectedItems(0).SubItems(3).Text.ToString
                            If mainInt.multiTakst Then
                                takst = ListViewIndebilsliste.SelectedItems(0).SubItems(4).Text.ToString
                                inTime = ListViewIndebilsliste.SelectedItems(0).SubItems(5).Text.ToString
                            Else
                                inTime = ListViewIndebilsliste.SelectedItems(0).SubItems(4).Text.ToString
                            End If
                        Else
                            If mainInt.multiTakst Then
                                takst = ListViewIndebilsliste.SelectedItems(0).SubItems(3).Text.ToString
                                inTime = ListViewIndebilsliste.SelectedItems(0).SubItems(4).Text.ToString
                            Else
                                inTime = ListViewIndebilsliste.SelectedItems(0).SubItems(3).Text.ToString
                            End If
                        End If
                        mainInt.ShowCheckOut(deviceID, runNr, regnr, takst, inTime, Me)
                    End If

                Catch ex As Exception
                    ' Any failure while reading the row or opening check-out is reported to the
                    ' user instead of escaping the event handler.
                    MessageBox.Show(ex.Message, "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End Try
            End If
        End If
    End Sub

    Dim currentMaster As String = ""
    Private lastChange As Long = -1
    ''' <summary>
    ''' Clears the list and reinitialises only when the master or the change counter differs from
    ''' the previous call, so repeated calls with the same values keep the displayed data. Returns
    ''' itself so the host can show the control.
    ''' </summary>
    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        If lastChange <> changeAt Or currentMaster <> master Then
            Me.listContext.ClearListView()
            Me.Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function
End Class
End Namespace
