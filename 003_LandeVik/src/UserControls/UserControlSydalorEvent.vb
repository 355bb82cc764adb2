' Shows alarm and event records for the machines ticked in the embedded checklist, within a chosen
' date and time window. The OK button runs HentOgVisData, which builds the column set from saved
' widths, queries MyVA records, turns their numeric codes into text and hands the rows to a
' MyListView stored on listContext. Find and Reset act on the list view that listContext holds, so
' they depend on a prior load. ChangeMaster empties the list and reloads the machine checklist
' when the master or change stamp differs from the last call. Column widths are saved each time
' the control is hidden after having been shown.
Imports MyVA = Sydalor.Util.DataLayer.VIEWAlarmHaendelse
Imports Sydalor.Util

Namespace UserControls
Public Class UserControlSydalorEvent
    Implements PrintAndSave
    Implements MainUserinterface

    ''' <summary>
    ''' listContext is created only after InitializeComponent because it needs the list view and the
    ''' group box's Tag, which exist only then; Tag.ToString throws if the designer left Tag unset.
    ''' </summary>
    Sub New(ByVal mi As MainFormInterface)
        mainInt = mi
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        Me.listContext = New ListViewContextMenu(Me.ListViewAlarmStatistik, Me.GroupBoxSolvionEventStatistik.Tag.ToString, Me)
        ' Add any initialization after the InitializeComponent() call.        
    End Sub

    ''' <summary>
    ''' Set to True by every filter-change handler and reset to False after each completed load.
    ''' </summary>
    Private mNewSelection As Boolean
    ''' <summary>
    ''' Serves as the key for saved column widths and is also exposed as UserControlName for
    ''' printing.
    ''' </summary>
    Private mUserControlName As String = "USERCONTROLSYDALOREVENTS"
    ''' <summary>
    ''' Starts False so that hiding the control before it was ever shown does not overwrite the
    ''' stored widths.
    ''' </summary>
    Private mSaveColumnWidth As Boolean = False

    Private listContext As ListViewContextMenu

    Private mainInt As MainFormInterface
    Private mProgressBarValue As Int32
    ''' <summary>
    ''' Together with lastChange, this remembers the arguments of the last ChangeMaster call. The
    ''' initial "" and -1 make the first call reload unless it passes exactly those values.
    ''' </summary>
    Private currentMaster As String = ""
    Private lastChange As Long = -1

    ''' <summary>
    ''' Once the control has been visible, the flag stays True, so every later hide writes the
    ''' current column widths under mUserControlName.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        If Me.Visible = True Then
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth = True Then
                [Global].SaveColumnWidth(mUserControlName, Me.ListViewAlarmStatistik)
            End If
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

    Private Sub PictureBoxClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    ''' <summary>
    ''' The label shows its Tag text followed by the number of machines loaded. For example, a Tag
    ''' of "Automater:" with 12 items gives "Automater: 12".
    ''' </summary>
    Private Sub Init()
        Me.UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)
        Me.LabelAutomater.Text = Me.LabelAutomater.Tag.ToString & " " & Me.UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count.ToString
    End Sub

    ''' <summary>
    ''' The button is disabled while loading because HentOgVisData calls DoEvents for every row,
    ''' which could otherwise process a second click mid-load. Finally re-enables the button even if
    ''' the load throws.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Me.ButtonOK.Enabled = False
        Try
            Call HentOgVisData()
        Finally
            Me.ButtonOK.Enabled = True
        End Try
    End Sub

    Private Sub HentOgVisData()
        Dim mListItemData As ArrayList               'Subitems i listview
        Dim mListForSort As New ArrayList            'Arraylist med data til sortering
        Dim mColumnSet As New ArrayList              'Information om kolonner i listview

        Dim mNewWidth As Int32                       'Bruges til kolonne i Listview

        Dim mStringForSort As String

        Dim mAlarmHaendelse As String
        Dim mAlarmHaendelseStatus As String

        ' Lets pending messages, such as the button repaint, run before the wait cursor is set and
        ' the query starts.
        Application.DoEvents()
        Cursor = Cursors.WaitCursor
        Me.LabelCount.Text = "0"

        'Kolonnebredde fra forrige session hentes og den defineres

        'Kolonneoverskrifter skal defineres her

        mNewWidth = [Global].GetColumnWidth(mUserControlName, "Automat ID")
        ' Each header text also serves as the key for its saved width, so renaming a header loses
        ' the width stored for it.
        Dim col0 As New MyListView.ColumnStruct("Automat ID", mNewWidth, HorizontalAlignment.Left)
        mColumnSet.Add(col0)

        mNewWidth = [Global].GetColumnWidth(mUserControlName, "Navn")
        Dim col1 As New MyListView.ColumnStruct("Navn", mNewWidth, HorizontalAlignment.Left)
        mColumnSet.Add(col1)

        mNewWidth = [Global].GetColumnWidth(mUserControlName, "Enhed")
        Dim col2 As New MyListView.ColumnStruct("Enhed", mNewWidth, HorizontalAlignment.Left)
        mColumnSet.Add(col2)

        mNewWidth = [Global].GetColumnWidth(mUserControlName, "Fejl")
        Dim col3 As New MyListView.ColumnStruct("Fejl", mNewWidth, HorizontalAlignment.Left)
        mColumnSet.Add(col3)

        mNewWidth = [Global].GetColumnWidth(mUserControlName, "Hændelse")
        Dim col4 As New MyListView.ColumnStruct("Hændelse", mNewWidth, HorizontalAlignment.Left)
        mColumnSet.Add(col4)

        mNewWidth = [Global].GetColumnWidth(mUserControlName, "Status")
        Dim col5 As New MyListView.ColumnStruct("Status", mNewWidth, HorizontalAlignment.Left)
        mColumnSet.Add(col5)

        mNewWidth = [Global].GetColumnWidth(mUserControlName, "Tid på automat")
        Dim col6 As New MyListView.ColumnStruct("Tid på automat", mNewWidth, HorizontalAlignment.Center)
        mColumnSet.Add(col6)

        mNewWidth = [Global].GetColumnWidth(mUserControlName, "Tid på master")
        Dim col7 As New MyListView.ColumnStruct("Tid på master", mNewWidth, HorizontalAlignment.Center)
        mColumnSet.Add(col7)


        ' The search-field list is filled only once, and its order matches the first seven
        ' columns. This lets Find pass SelectedIndex straight through as the column index. "Tid på
        ' master" is not searchable.
        If Me.ComboBoxFelt.Items.Count = 0 Then
            With Me.ComboBoxFelt.Items
                .Add("Automat ID")
                .Add("Navn")
                .Add("Enhed")
                .Add("Fejl")
                .Add("Hændelse")
                .Add("Status")
                .Add("Tid på automat")
            End With
        End If

        'Hent dato for valgt periode.
        Dim l_interval_start As Date = Me.DateTimePickerFraDato.Value
        Dim intervalEnd As Date = Me.DateTimePickerTilDato.Value

        'Alle objekter hentes.
        Dim l_transactions As New List(Of MyVA)
        Dim automatListe As New List(Of Int64)

        automatListe = Me.UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID()
        ' With no machine selected, the method returns before any query. The count label already
        ' reads "0", the progress bar is never shown and the previous list contents stay.
        If automatListe.Count = 0 Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' The query combines the picker dates with the time text from the two combo boxes and the
        ' selected machine IDs.
        l_transactions = MyVA.HentByTransactionTimeStampIncheck(l_interval_start, intervalEnd, Me.ComboBoxFraTid.Text, Me.ComboBoxTilTid.Text, automatListe)

        Call InitProgressBar(l_transactions.Count)

        For Each l_transaction As MyVA In l_transactions
            ' mError1 of 1 maps to Advarsel and 2 to Alarm. Any other value, such as 7, is shown
            ' as "Ukendt 7".
            Select Case l_transaction.mError1
                Case 1
                    mAlarmHaendelse = [Global].AlarmHaendelse.Advarsel.ToString
                Case 2
                    mAlarmHaendelse = [Global].AlarmHaendelse.Alarm.ToString
                Case Else
                    mAlarmHaendelse = "Ukendt " & l_transaction.mError1.ToString
            End Select

            ' Both 0 and 1 map to Aktiveret and -1 to Deaktiveret. Any other value is shown as
            ' "Ukendt" plus the number.
            Select Case l_transaction.mErrorOn
                Case -1
                    mAlarmHaendelseStatus = [Global].AlarmHaendelseStatus.Deaktiveret.ToString
                Case 0
                    mAlarmHaendelseStatus = [Global].AlarmHaendelseStatus.Aktiveret.ToString
                Case 1
                    mAlarmHaendelseStatus = [Global].AlarmHaendelseStatus.Aktiveret.ToString
                Case Else
                    mAlarmHaendelseStatus = "Ukendt " & l_transaction.mErrorOn.ToString
            End Select

            ' Subitems are added in the same order as the column set, so index n here fills column
            ' n.
            mListItemData = New ArrayList
            mListItemData.Add(l_transaction.mMachinID)
            mListItemData.Add(l_transaction.sName)
            mListItemData.Add(l_transaction.enhed)
            mListItemData.Add(l_transaction.fejl)
            mListItemData.Add(mAlarmHaendelse)
            mListItemData.Add(mAlarmHaendelseStatus)
            ' Both timestamps use the same fixed day-month-year pattern with a 24-hour clock,
            ' regardless of how the dates are stored.
            mListItemData.Add(l_transaction.mClientTime.ToString("dd-MM-yyyy HH:mm:ss"))
            mListItemData.Add(l_transaction.UpdateTimeStamp.ToString("dd-MM-yyyy HH:mm:ss"))

            ' The sort string joins the fejl text with the client time in its default string form,
            ' and it is passed with the row to MyListView.
            mStringForSort = l_transaction.fejl & " - " & l_transaction.mClientTime
            Dim ListViewLine As New MyListView.ListViewItemStruct(mListItemData, Drawing.Color.FromKnownColor(KnownColor.Window), mStringForSort)
            mListForSort.Add(ListViewLine)

            Call UpdateProgressBar()
        Next

        Dim thisLVC As New MyListView(Me.ListViewAlarmStatistik, [Global].StdHeader, mColumnSet, mListForSort, 1) '1 is column 0 based

        ' Storing the view on listContext is what lets Find, Reset and the context menu work on
        ' the latest result.
        Me.listContext.ListViewShow = thisLVC

        Me.listContext.ListViewShow.Display(Me.listContext)
        Me.LabelCount.Text = l_transactions.Count.ToString
        Call ExitProgressBar()

        mNewSelection = False
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Maximum equals the record count, so after one UpdateProgressBar call per record the value
    ''' reaches Maximum exactly. With zero records, Maximum is 0 and no update happens.
    ''' </summary>
    Private Sub InitProgressBar(ByVal pMaxCount As Int32)
        Call ProgressBarVisible(True)
        Me.TextBoxCount.Text = "0"
        Me.TextBoxAfMax.Text = "af " & pMaxCount.ToString
        mProgressBarValue = 0

        With Me.ProgressBar1
            .Minimum = 0
            .Maximum = pMaxCount
            .Value = mProgressBarValue
        End With

    End Sub

    Private Sub ExitProgressBar()
        Call ProgressBarVisible(False)
    End Sub

    ''' <summary>
    ''' Refresh and DoEvents run for each row so the counter visibly advances during long loads.
    ''' </summary>
    Private Sub UpdateProgressBar()
        mProgressBarValue += 1

        Me.TextBoxCount.Text = mProgressBarValue.ToString
        Me.ProgressBar1.Value = mProgressBarValue

        Me.ProgressBar1.Refresh()
        Me.TextBoxCount.Refresh()

        Application.DoEvents()
    End Sub

    Private Sub ProgressBarVisible(ByVal pVisible As Boolean)
        Me.ProgressBar1.Visible = pVisible
        Me.TextBoxCount.Visible = pVisible
        Me.TextBoxAfMax.Visible = pVisible
    End Sub

    Private Sub ButtonFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonFind.Click
        Call Find()
    End Sub

    Private Sub Find()

        ' With no field chosen, Find does nothing and shows no message. When the search returns
        ' False, an information box names the text and field. Any exception is reported in an
        ' error box instead of propagating.
        If Me.ComboBoxFelt.SelectedIndex <> -1 Then
            Try
                If Me.listContext.ListViewShow.SearchListViewColumn(Me.TextBoxFind.Text, Me.ComboBoxFelt.SelectedIndex, False) = False Then
                    MessageBox.Show(Me, Me.TextBoxFind.Text & " findes ikke i " & Me.ComboBoxFelt.Text & ".", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            Catch ex As Exception
                MessageBox.Show(Me, ex.Message, "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Clears both search inputs and removes any selection that a previous Find made in the list.
    ''' </summary>
    Private Sub ButtonReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonReset.Click
        Me.TextBoxFind.Text = ""
        Me.ComboBoxFelt.SelectedIndex = -1
        Me.ComboBoxFelt.Text = ""
        Me.listContext.ListViewShow.DeselectAllListViewItems()
    End Sub


    Private Sub TextBoxFind_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxFind.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Find()
        End If
    End Sub


#Region "Print"
    ''' <summary>
    ''' The header holds the period line, ended by an HTML line break, then "Automater : " and the
    ''' comma-separated Device_IDs. For example, IDs 4, 9 and 12 give "Automater : 4, 9, 12". With
    ''' no machines selected, only the period line is returned.
    ''' </summary>
    Private Function PrintAndSave_MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader

        Dim mPrintHeader As New System.Text.StringBuilder

        mPrintHeader.Append(Me.DateTimePickerFraDato.Value.ToShortDateString & " " & Me.ComboBoxFraTid.Text & " - " & Me.DateTimePickerTilDato.Value.ToShortDateString & " " & Me.ComboBoxTilTid.Text & "<br>")

        Dim i As Int32
        Dim mAutomaterIDliste As New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)

        mAutomaterIDliste = Me.UserControlCheckedListBoxAutomater1.GetSelectedAutomater()

        With mAutomaterIDliste
            For i = 0 To mAutomaterIDliste.Count - 1
                If i = 0 Then
                    mPrintHeader.Append("Automater : ")
                End If
                If i > 0 Then
                    mPrintHeader.Append(", ")
                End If
                Dim deviceId As UserControlCheckedListBoxAutomater.SelectedDeviceID = mAutomaterIDliste(i)
                mPrintHeader.Append(deviceId.Device_ID)
            Next
        End With

        Return mPrintHeader.ToString

    End Function

    ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

#End Region

#Region "ChangeFilter"
    ''' <summary>
    ''' All filter changes in this region only mark the selection as new; none of them reloads data.
    ''' </summary>
    Private Sub UserControlCheckedListBoxAutomater1_Changed() Handles UserControlCheckedListBoxAutomater1.Changed
        mNewSelection = True
    End Sub

    Private Sub DateTimePickerFraDato_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePickerFraDato.ValueChanged
        mNewSelection = True
    End Sub

    Private Sub DateTimePickerTilDato_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePickerTilDato.ValueChanged
        mNewSelection = True
    End Sub

    Private Sub ComboBoxFraTid_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxFraTid.SelectedValueChanged
        mNewSelection = True
    End Sub

    Private Sub ComboBoxTilTid_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxTilTid.SelectedValueChanged
        mNewSelection = True
    End Sub

#End Region


    ''' <summary>
    ''' A reload happens when either argument differs from the stored values. A repeated call with
    ''' the same master and stamp only returns the control. Both values are stored afterwards, and
    ''' the control returns itself for the host to display.
    ''' </summary>
    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        If (Not lastChange = changeAt) Or Not currentMaster = master Then
            listContext.ClearListView()
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function

End Class
End Namespace
