' A Windows Forms control that lists alarm events for the machines checked in an embedded
' checklist, within a chosen date and time range. HentOgVisData reads the filters, queries
' VIEWAlarmHaendelse, and turns each event into a formatted row while driving a progress bar. It
' then hands the columns and rows to a MyListView held by listContext. Find searches a chosen
' column of that view. ChangeMaster clears the view and refills the machine checklist when the
' master or its change stamp differs, and column widths are saved when the control is hidden.
Imports Sydalor.util.Translate
Imports Sydalor.Util.DataLayer
Imports System.Text

Namespace UserControls
Public Class UserControlAlarmStatistik
    Inherits System.Windows.Forms.UserControl
    Implements PrintAndSave, MainUserinterface

    ''' <summary>
    ''' Set to True by every filter change handler below, and cleared only after HentOgVisData has
    ''' displayed a result.
    ''' </summary>
    Dim mNewSelection As Boolean


    Private mUserControlName As String = "USERCONTROLALARMSTATISTIK"
    Private mSaveColumnWidth As Boolean = False
    ''' <summary>
    ''' Owns the displayed MyListView through ListViewShow, which Find, ButtonReset and
    ''' HentOgVisData all go through.
    ''' </summary>
    Private listContext As ListViewContextMenu
    Private mainInt As MainFormInterface
    Private mProgressBarValue As Integer
    Dim currentMaster As String = ""
    ''' <summary>
    ''' Starts at -1 so that the first ChangeMaster call with any other stamp triggers a refill.
    ''' </summary>
    Dim lastChange As Long = -1

    ''' <summary>
    ''' listContext can only be built after InitializeComponent, because it needs the list view and
    ''' the group box's Tag. A missing Tag would make ToString throw here.
    ''' </summary>
    Sub New(ByVal mi As MainFormInterface)

        ' Dette kald er påkrævet af designeren.
        mainInt = mi
        InitializeComponent()

        ' Tilføj eventuel initialisering efter InitializeComponent().
        listContext = New ListViewContextMenu(ListViewAlarmStatistik, GroupBoxAlarmStatistik.Tag.ToString, Me)
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            ' Widths are only saved when the control is hidden after having been shown, so hiding
            ' it before its first display stores nothing.
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                [global].SaveColumnWidth(mUserControlName, ListViewAlarmStatistik)
            End If
        End If
    End Sub

    Private Sub PictureBoxClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click

        mainInt.ShowNavigationInRightPanel()

    End Sub

    Private Sub Init()
        ' Fills the machine checklist. The label then shows its Tag text plus the item count, e.g.
        ' "Automater: 12" for twelve machines.
        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)

        LabelAutomater.Text = LabelAutomater.Tag.ToString & " " & _
            UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count.ToString
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        HentOgVisData()
    End Sub

    Private Sub HentOgVisData()

        Dim data2 As New ArrayList
        Dim dataRow As ArrayList

        Dim columns As New ArrayList

        Application.DoEvents()
        Cursor = Cursors.WaitCursor
        LabelCount.Text = "0"
        ' The header text doubles as the lookup key for the stored width, so renaming a header
        ' changes which saved width it gets.
        Dim colWidth As Integer = [global].GetColumnWidth(mUserControlName, "Automat ID")
        columns.Add(New MyListView.ColumnStruct("Automat ID", colWidth, HorizontalAlignment.Left))
        colWidth = [global].GetColumnWidth(mUserControlName, "Navn")
        columns.Add(New MyListView.ColumnStruct("Navn", colWidth, HorizontalAlignment.Left))
        colWidth = [global].GetColumnWidth(mUserControlName, "Enhed")
        columns.Add(New MyListView.ColumnStruct("Enhed", colWidth, HorizontalAlignment.Left))
        colWidth = [global].GetColumnWidth(mUserControlName, "Fejl")
        columns.Add(New MyListView.ColumnStruct("Fejl", colWidth, HorizontalAlignment.Left))
        colWidth = [global].GetColumnWidth(mUserControlName, "Hændelse")
        columns.Add(New MyListView.ColumnStruct("Hændelse", colWidth, HorizontalAlignment.Left))
        colWidth = [global].GetColumnWidth(mUserControlName, "Status")
        columns.Add(New MyListView.ColumnStruct("Status", colWidth, HorizontalAlignment.Left))
        colWidth = [global].GetColumnWidth(mUserControlName, "Tid på automat")
        columns.Add(New MyListView.ColumnStruct("Tid på automat", colWidth, HorizontalAlignment.Center))
        colWidth = [global].GetColumnWidth(mUserControlName, "Tid på master")
        columns.Add(New MyListView.ColumnStruct("Tid på master", colWidth, HorizontalAlignment.Center))

        ' Filled only on the first load. The seven entries follow the first seven columns in
        ' order, so Find can use SelectedIndex as the column index. "Tid på master" is therefore
        ' not searchable.
        If ComboBoxFelt.Items.Count = 0 Then
            With ComboBoxFelt.Items
                .Add("Automat ID")
                .Add("Navn")
                .Add("Enhed")
                .Add("Fejl")
                .Add("Hændelse")
                .Add("Status")
                .Add("Tid på automat")
            End With
        End If

        Dim fraDato As DateTime = DateTimePickerFraDato.Value
        Dim tilDato As DateTime = DateTimePickerTilDato.Value

        Dim dataHendelse As New List(Of VIEWAlarmHaendelse)
        Dim FEHLER As String
        Dim HAENDELSESTatus As String

        Dim tekstBeskrivelse As String

        Dim selectedDeviceIDs As New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)
        Dim listSelectedDeviceIDs As New List(Of Long)
        selectedDeviceIDs = UserControlCheckedListBoxAutomater1.GetSelectedAutomater

        ' With no machine checked, the method returns before querying, and the previously shown
        ' rows stay in the list view.
        If selectedDeviceIDs.Count = 0 Then
            Cursor = Cursors.Default
            Exit Sub
        End If


        For Each selectedDeviceID As UserControlCheckedListBoxAutomater.SelectedDeviceID In selectedDeviceIDs
            listSelectedDeviceIDs.Add(selectedDeviceID.Device_ID)
        Next

        ' The dates come from the pickers, while the times are passed as the raw combo box text.
        dataHendelse = VIEWAlarmHaendelse.HentByTransactionTimeStampIncheck(fraDato, tilDato, ComboBoxFraTid.Text, ComboBoxTilTid.Text, listSelectedDeviceIDs)

        InitProgressBar(dataHendelse.Count)

        For Each oneAlarmHaendelse As VIEWAlarmHaendelse In dataHendelse
            ' Severity code mapping: 1 gives Advarsel, 2 gives Alarm, and any other value such as
            ' 3 gives "Ukendt 3".
            Select Case oneAlarmHaendelse.mError1
                Case 1
                    FEHLER = [global].AlarmHaendelse.Advarsel.ToString
                Case 2
                    FEHLER = [global].AlarmHaendelse.Alarm.ToString
                Case Else
                    FEHLER = "Ukendt " & oneAlarmHaendelse.mError1.ToString
            End Select

            ' Status mapping: -1 is Deaktiveret, 0 and 1 both map to Aktiveret, and e.g. 5 becomes
            ' "Ukendt 5".
            Select Case oneAlarmHaendelse.mErrorOn
                Case -1
                    HAENDELSESTatus = [global].AlarmHaendelseStatus.Deaktiveret.ToString
                Case 0
                    HAENDELSESTatus = [global].AlarmHaendelseStatus.Aktiveret.ToString
                Case 1
                    HAENDELSESTatus = [global].AlarmHaendelseStatus.Aktiveret.ToString
                Case Else
                    HAENDELSESTatus = "Ukendt " & oneAlarmHaendelse.mErrorOn.ToString
            End Select


            dataRow = New ArrayList
            dataRow.Add(oneAlarmHaendelse.mMachinID)
            dataRow.Add(oneAlarmHaendelse.sName)
            dataRow.Add(oneAlarmHaendelse.enhed)
            dataRow.Add(oneAlarmHaendelse.fejl)
            dataRow.Add(FEHLER.ToString)
            dataRow.Add(HAENDELSESTatus.ToString)
            ' Both timestamps use a fixed day-month-year pattern, so the displayed text does not
            ' depend on the machine's culture.
            dataRow.Add(oneAlarmHaendelse.mClientTime.ToString("dd-MM-yyyy HH:mm:ss"))
            dataRow.Add(oneAlarmHaendelse.UpdateTimeStamp.ToString("dd-MM-yyyy HH:mm:ss"))

            ' Unlike the columns above, this description uses the default, culture-dependent
            ' DateTime text.
            tekstBeskrivelse = oneAlarmHaendelse.fejl & " - " & oneAlarmHaendelse.mClientTime

            Dim item As New MyListView.ListViewItemStruct(dataRow, Color.FromKnownColor(KnownColor.Window), tekstBeskrivelse)
            data2.Add(item)

            oneAlarmHaendelse = Nothing

            UpdateProgressBar()
        Next

        With listContext
            ' Replaces any previous view with one built from the fresh columns and rows before it
            ' is displayed.
            .ListViewShow = New MyListView(ListViewAlarmStatistik, [global].StdHeader, columns, data2, 1)

            listContext.ListViewShow.Display(listContext)
            LabelCount.Text = dataHendelse.Count.ToString

            ExitProgressBar()

            mNewSelection = False
            Cursor = Cursors.Default
        End With
    End Sub

    ''' <summary>
    ''' Maximum equals the number of events, so each UpdateProgressBar call advances one row. An
    ''' empty result gives a bar from 0 to 0.
    ''' </summary>
    Private Sub InitProgressBar(ByVal pMaxCount As Integer)
        ProgressBarVisible(True)

        TextBoxCount.Text = "0"
        TextBoxAfMax.Text = "af " & pMaxCount.ToString
        mProgressBarValue = 0
        With ProgressBar1
            .Minimum = 0
            .Maximum = pMaxCount
            .Value = mProgressBarValue
        End With

    End Sub

    Private Sub ExitProgressBar()
        ProgressBarVisible(False)
    End Sub

    Private Sub UpdateProgressBar()
        mProgressBarValue += 1
        TextBoxCount.Text = mProgressBarValue.ToString
        ' The clamp keeps Value within Maximum, since ProgressBar throws if Value exceeds it.
        ProgressBar1.Value = Math.Min(mProgressBarValue, ProgressBar1.Maximum)
        ProgressBar1.Refresh()
        TextBoxCount.Refresh()
        ' Lets the form repaint the bar and counter during the long fill loop.
        Application.DoEvents()
    End Sub

    Private Sub ProgressBarVisible(ByVal pVisible As Boolean)
        ProgressBar1.Visible = pVisible
        TextBoxCount.Visible = pVisible
        TextBoxAfMax.Visible = pVisible
    End Sub

    Private Sub ButtonFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonFind.Click
        Find()
    End Sub

    Private Sub Find()
        ' Nothing is searched until a field is chosen in the combo box.
        If ComboBoxFelt.SelectedIndex <> -1 Then
            Try


                ' When no match is found, a message names the searched text and field. Any
                ' exception, including the case where no data has been loaded yet, is swallowed.
                If Not listContext.ListViewShow.SearchListViewColumn(TextBoxFind.Text, CByte(ComboBoxFelt.SelectedIndex), False) Then
                    MessageBox.Show(TextBoxFind.Text & " findes ikke i " & ComboBoxFelt.Text & ".", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If

            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub ButtonReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonReset.Click
        ' Clears both search inputs and removes any selection left by an earlier search.
        TextBoxFind.Text = ""
        ComboBoxFelt.SelectedIndex = -1
        ComboBoxFelt.Text = ""
        listContext.ListViewShow.DeselectAllListViewItems()

    End Sub

    Private Sub TextBoxFind_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxFind.KeyDown
        ' Enter runs the same search as ButtonFind.
        If e.KeyCode = Keys.Enter Then
            Find()
        End If
    End Sub

    ''' <summary>
    ''' The header has the date and time range, a "&lt;br&gt;" break, then the machine IDs joined by
    ''' commas. For example, IDs 4 and 7 give "Automater : 4, 7". With no machine checked, only the
    ''' range line is produced.
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim head As New StringBuilder

        head.Append(DateTimePickerFraDato.Value.ToShortDateString & " " & ComboBoxFraTid.Text & " - " & _
            DateTimePickerTilDato.Value.ToShortDateString & " " & ComboBoxTilTid.Text & "<br>")


        Dim pos As Integer
        Dim selectedDeviceIDs As New List(Of Long)
        selectedDeviceIDs = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID
        For pos = 0 To (selectedDeviceIDs.Count - 1)
            If pos = 0 Then head.Append("Automater : ")
            If pos > 0 Then head.Append(", ")

            head.Append(selectedDeviceIDs.Item(pos).ToString)
        Next

        Return head.ToString
    End Function


    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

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

    ''' <summary>
    ''' The tooltip follows the row under the pointer. Over empty space or a row without a Tag, the
    ''' previous tooltip text is kept.
    ''' </summary>
    Private Sub ListViewAlarmStatistik_MouseMove(sender As Object, e As MouseEventArgs) Handles ListViewAlarmStatistik.MouseMove
        Dim lsv As ListView = CType(sender, ListView)
        If lsv IsNot Nothing Then
            Dim item As ListViewItem = lsv.GetItemAt(e.X, e.Y)
            If item IsNot Nothing AndAlso item.Tag IsNot Nothing Then
                ToolTip2.SetToolTip(lsv, item.Tag.ToString)
            End If
        End If
    End Sub

    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        ' The view is only cleared and the checklist refilled when the master name or the change
        ' stamp differs from the last call. A repeated identical call keeps the current rows and
        ' checks.
        If lastChange <> changeAt Or currentMaster <> master Then

            listContext.ClearListView()
            Init()
        End If

        lastChange = changeAt
        currentMaster = master
        ' Returns this control so the caller can place it, whether or not it was refreshed.
        Return Me
    End Function
End Class
End Namespace
