' Lists mobile payments for the chosen machines within a date and time range, lets the user search
' one column, and prints a receipt for a selected row. ChangeMaster calls Init when the master or
' change stamp differs from the last call; Init builds comboText, which then fixes the column
' order, the order of each row's values and the search field indexes. ButtonOK_Click calls
' HentOgVisData, which builds the columns and the date filter, loads rows through getData and
' hands them to a new MyListView. Until Init has run, comboText is empty and no columns are built.
Imports Sydalor.Util.Data
Imports Sydalor.Util.Functions
Imports LandeVik.Classes
Imports System.Text

Namespace UserControls
Public Class UserControlMobilePay
    Implements PrintAndSave
    Implements MainUserinterface

    ''' <summary>
    ''' Host form interface, which supplies the feature flags (RegNrWithInchk, multiTakst,
    ''' rabatkode), the text lookups for tariff and discount types, and navigation.
    ''' </summary>
    Private mainInt As MainFormInterface
    ''' <summary>
    ''' Owns the list view's context menu and the current MyListView, which HentOgVisData replaces
    ''' on every load.
    ''' </summary>
    Private listContext As ListViewContextMenu

    Public Sub New(ByVal mi As MainFormInterface)
        mainInt = mi
        InitializeComponent()

        ' GroupBoxForudkort.Tag must be set by InitializeComponent, since ToString on a missing
        ' Tag throws.
        listContext = New ListViewContextMenu(ListViewHaendelsesLog, GroupBoxForudkort.Tag.ToString, Me)
        mPrintKvit = listContext.AddMenu("Udskriv kvittering", AddressOf mPrintKvit_Click, True)
        ' Kept hidden until Init sets its visibility from glb_useKvittering.
        mPrintKvit.Visible = False
    End Sub

    ''' <summary>
    ''' Rows from the last load, ordered by MobilData's own comparison; rows that compare equal are
    ''' kept only once.
    ''' </summary>
    Private mALRowsToListView As SortedSet(Of MobilData) = Nothing
    ''' <summary>
    ''' Key under which this control's column widths are saved and read.
    ''' </summary>
    Private mUserControlName As String = "USERCONTROLMOBILEPAY"
    Private mSaveColumnWidth As Boolean = False

    Friend WithEvents mPrintKvit As MenuItem = Nothing

    ''' <summary>
    ''' Column widths are saved only when the control is hidden after it has been shown at least
    ''' once.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Visible Then
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                SaveColumnWidth(mUserControlName, ListViewHaendelsesLog)
            End If
        End If
    End Sub



    Private Sub PictureBoxClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    Private Sub Init()
        UserControlCheckedListBoxAutomaterHaen.FillCheckedListBoxAutomater(False, Nothing)

        LabelAutomater.Text = LabelAutomater.Tag.ToString & " " & UserControlCheckedListBoxAutomaterHaen.CheckedListBoxAutomater.Items.Count.ToString

        mPrintKvit.Visible = glb_useKvittering

        ' comboText sets the column order that HentOgVisData builds and fills. For example, with
        ' only RegNrWithInchk on, it holds Automat, Order ID, Transaction ID, Reg. nummer, Beløb,
        ' Parkeringstid, Ankomst and Betaling, so Beløb is index 4.
        ComboBoxFelt.Items.Clear()
        comboText.Clear()
        comboText.AddRange(New String() {"Automat", "Order ID", "Transaction ID"})
        If mainInt.RegNrWithInchk Then comboText.Add("Reg. nummer")
        If mainInt.multiTakst Then comboText.Add("Takst")
        comboText.AddRange(New String() {"Beløb", "Parkeringstid"})
        If mainInt.rabatkode Then comboText.AddRange(New String() {"Rabatkode", "Rabat"})
        comboText.AddRange(New String() {"Ankomst", "Betaling"})

        ' The search field is reset unless its current text is one of the new field names.
        If Not comboText.Contains(ComboBoxFelt.SelectedText) Then
            ComboBoxFelt.Text = ""
            ComboBoxFelt.SelectedIndex = -1
        End If
        ComboBoxFelt.Items.AddRange(comboText.ToArray)
    End Sub

    Private Sub HentOgVisData()
        Dim rowDB As ArrayList = Nothing
        Dim r As MyListView.ListViewItemStruct = Nothing
        Dim columns As New ArrayList
        Dim colWidth As Integer
        Dim ListRowToListView As ArrayList = Nothing

        ' Pending window messages are handled before the wait cursor is shown and the load starts.
        Application.DoEvents()
        Cursor = Cursors.WaitCursor
        LabelCount.Text = "0"

        Dim selectedAutomater As List(Of Long) = UserControlCheckedListBoxAutomaterHaen.GetSelectedAutomaterID

        ' When no machine is checked, all machines are checked and used.
        If selectedAutomater.Count = 0 Then
            UserControlCheckedListBoxAutomaterHaen.SelectAll()
            selectedAutomater = UserControlCheckedListBoxAutomaterHaen.GetSelectedAutomaterID
        End If

        ' One column is built per comboText entry, with its width read from the saved settings
        ' under mUserControlName.
        For Each s As String In comboText
            colWidth = GetColumnWidth(mUserControlName, s)

            Select Case s
                Case "Automat"
                    columns.Add(New MyListView.ColumnStruct(s, colWidth, HorizontalAlignment.Center))

                Case "Order ID", "Transaction ID", "Reg. nummer", "Takst"
                    columns.Add(New MyListView.ColumnStruct(s, colWidth, HorizontalAlignment.Left))

                Case "Beløb", "Parkeringstid"
                    columns.Add(New MyListView.ColumnStruct(s, colWidth, HorizontalAlignment.Right))

                Case "Rabatkode", "Rabat"
                    columns.Add(New MyListView.ColumnStruct(s, colWidth, HorizontalAlignment.Left))

                Case "Ankomst", "Betaling"
                    columns.Add(New MyListView.ColumnStruct(s, colWidth, HorizontalAlignment.Center))

                Case Else
                    columns.Add(New MyListView.ColumnStruct(s, colWidth, HorizontalAlignment.Left))
            End Select
        Next

        ' Both ends are written as yyyy-MM-dd HH:mm. Time text that does not parse falls back to
        ' the whole day, so an empty start and end give 00:00 and 23:59.
        Dim DateWhere As String = " between CONVERT(DATETIME, '" & DateTimePickerFraDato.Value.ToString("yyyy-MM-dd") & " " & SafeTimeText(ComboBoxFraTid.Text, "00:00") & "', 102) and CONVERT(DATETIME, '" & DateTimePickerTilDato.Value.ToString("yyyy-MM-dd") & " " & SafeTimeText(ComboBoxTilTid.Text, "23:59") & "', 102) "
        mALRowsToListView = getData(DateWhere, selectedAutomater)

        If mainInt.RegNrWithInchk Then
            Dim fraDatoInchk As String = DateFunctions.FormatDateDD_MM_YYYY(DateTimePickerFraDato.Value, DateFunctions.Delimiter.dot)

            Dim tilDatoInchk As String = DateFunctions.FormatDateDD_MM_YYYY(DateTimePickerTilDato.Value, DateFunctions.Delimiter.dot)
        End If

        Dim llrn As New Sydalor.Util.DataLayer.RegNumbers

        ListRowToListView = New ArrayList
        ' Values must be added in the same order as comboText in Init. Any field added there must
        ' be added here at the same position, or values will land under the wrong headings.
        For Each cal As MobilData In mALRowsToListView
            rowDB = New ArrayList
            rowDB.Add(cal.device)
            rowDB.Add(cal.OrderID)
            rowDB.Add(cal.transactionID)

            If mainInt.RegNrWithInchk Then rowDB.Add(cal.regNr)
            If mainInt.multiTakst Then rowDB.Add(mainInt.TakstTypeTxt(cal.takstType))
            rowDB.Add(cal.Amount(mainInt.OreInAmount()))

            rowDB.Add(cal.parktime)
            If mainInt.rabatkode Then
                rowDB.Add(cal.rabatKode)
                rowDB.Add(mainInt.RabatkodeTxt(cal.rabatType))
            End If

            rowDB.Add(cal.starttid)
            rowDB.Add(cal.paytime)

            ' The MobilData travels with the row as TagObject. mPrintKvit_Click reads the list
            ' item's Tag as MobilData and prints only when that cast succeeds.
            r = New MyListView.ListViewItemStruct(rowDB, Color.FromKnownColor(KnownColor.Window), cal.Key)
            r.TagObject = cal
            ListRowToListView.Add(r)
        Next


        listContext.ListViewShow = New MyListView(ListViewHaendelsesLog, StdHeader, columns, ListRowToListView, 1)
        listContext.ListViewShow.Display(listContext)
        ' The count shown is taken from the list view's items.
        LabelCount.Text = ListViewHaendelsesLog.Items.Count.ToString

        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Accepts a one- or two-digit hour with two-digit minutes in the invariant culture and
    ''' normalises it, so "9:30" becomes "09:30". Nothing, or text such as "9.30", returns the
    ''' fallback.
    ''' </summary>
    Private Function SafeTimeText(ByVal text As String, ByVal fallback As String) As String
        Dim parsed As DateTime
        If text IsNot Nothing AndAlso DateTime.TryParseExact(text.Trim, New String() {"H:mm", "HH:mm"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, parsed) Then
            Return parsed.ToString("HH:mm", Globalization.CultureInfo.InvariantCulture)
        End If
        Return fallback
    End Function

    ''' <summary>
    ''' Builds an IN list from the machine ids, so ids 3, 7 and 12 give " IN(3,7,12)". The list must
    ''' not be empty, because automater(0) throws on an empty list.
    ''' </summary>
    Private Function getData(ByVal fraTilDatoTid As String, ByVal automater As List(Of Long)) As SortedSet(Of MobilData)
        Dim automatIN As String = Nothing
        Dim returObj As New SortedSet(Of MobilData)
        Dim x As Integer

        automatIN = " IN(" & automater(0).ToString
        For x = 1 To automater.Count - 1
            automatIN = automatIN & "," & automater(x).ToString
        Next
        automatIN = automatIN & ")"

        ' The added text starts with "and", so the base select from MobilData is combined with the
        ' device filter and the paytime range.
        Dim selectstring As String = MobilData.selectStrMobilePay & " and Device " & automatIN & " AND (paytime " & fraTilDatoTid & ")"

        Dim rd As SqlClient.SqlDataReader = SolBase.GetInstance().OpenDataReader(selectstring, Nothing)
        ' If no reader is returned, the result is an empty set.
        If rd Is Nothing Then
            Return returObj
        End If
        ' A read error is written to the console and shown to the user, and no rows are
        ' returned. The reader is closed either way.
        Try
            While rd.Read
                Dim newrow As MobilData = MobilData.Parse(rd)
                ' Rows for which Parse returns Nothing are skipped.
                If newrow IsNot Nothing Then
                    returObj.Add(newrow)
                End If
            End While
        Catch ex As Exception
            Console.WriteLine("UserControlMobilePay.getData:" & ex.Message)
            returObj.Clear()
            MessageBox.Show(Me, "Betalinger kunne ikke læses: " & ex.Message, "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            rd.Close()
        End Try
        Return returObj
    End Function

    ''' <summary>
    ''' Checks all machines when none is checked, then reloads through HentOgVisData, which makes
    ''' the same check again.
    ''' </summary>
    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim selectedAutomater As List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID) = New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)
        Dim selected As UserControlCheckedListBoxAutomater.SelectedDeviceID
        Dim deblockIDServer As ArrayList = New ArrayList

        LabelCount.Text = "0"
        Cursor = Cursors.WaitCursor
        selectedAutomater = UserControlCheckedListBoxAutomaterHaen.GetSelectedAutomater
        If selectedAutomater.Count = 0 Then
            UserControlCheckedListBoxAutomaterHaen.SelectAll()
            selectedAutomater = UserControlCheckedListBoxAutomaterHaen.GetSelectedAutomater
        End If

        For Each selected In selectedAutomater
            deblockIDServer.Add(selected.Device_ID)
        Next

        HentOgVisData()
    End Sub

    ''' <summary>
    ''' The print header holds only today's date in the current culture's short format.
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim str As New StringBuilder
        str.Append(Now.ToShortDateString)
        Return str.ToString
    End Function

    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        HentOgVisData()
    End Sub

    ''' <summary>
    ''' The combo index is used as the column index. This works because the combo items and the
    ''' columns are both built from comboText in the same order. CByte limits the index to 0–255.
    ''' </summary>
    Private Sub Find()
        If ComboBoxFelt.SelectedIndex <> -1 Then
            Try

                ' Any exception from the search is shown to the user as an error message.
                If listContext.ListViewShow.SearchListViewColumn(TextBoxFind.Text, CByte(ComboBoxFelt.SelectedIndex), False) = False Then
                    MessageBox.Show(Me, TextBoxFind.Text & " findes ikke i " & ComboBoxFelt.Text & ".", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If

            Catch ex As Exception
                MessageBox.Show(Me, "Søgningen fejlede: " & ex.Message, "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try
        End If
    End Sub

    Private comboText As New List(Of String)
    Private Sub ButtonFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFind.Click
        Find()

    End Sub

    ''' <summary>
    ''' Clears the search text and field, and removes the list selection.
    ''' </summary>
    Private Sub ButtonReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReset.Click
        TextBoxFind.Text = ""
        ComboBoxFelt.SelectedIndex = -1
        ComboBoxFelt.Text = ""
        listContext.ListViewShow.DeselectAllListViewItems()
    End Sub

    ''' <summary>
    ''' Together with lastChange, this records the arguments of the last ChangeMaster call.
    ''' </summary>
    Private currentMaster As String = ""
    Private lastChange As Long = -1
    ''' <summary>
    ''' Clears the list and runs Init only when the master or the change stamp differs from the last
    ''' call. The first call always does this unless it passes an empty master and -1. No data is
    ''' loaded here; rows appear only after OK is clicked.
    ''' </summary>
    Public Function ChangeMaster(ByVal master As String, ByVal changeAt As Long) As System.Windows.Forms.UserControl Implements MainUserinterface.ChangeMaster
        If lastChange <> changeAt Or currentMaster <> master Then
            listContext.ClearListView()
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function

    ''' <summary>
    ''' Prints a receipt for the first selected row, using the receipt settings loaded under
    ''' "kvittering".
    ''' </summary>
    Private Sub mPrintKvit_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        If ListViewHaendelsesLog.SelectedItems.Count > 0 Then
            Dim selectedItem As ListViewItem = ListViewHaendelsesLog.SelectedItems(0)
            Dim kvittering As PrintKvitteringData = PrintKvitteringData.LoadData("kvittering")

            ' An empty receipt name is replaced by the current master.
            If kvittering.name.text.Length < 1 Then
                kvittering.name.text = currentMaster
            End If

            Dim prt As New PrintKvittering(kvittering)

            Dim selectedData As MobilData = TryCast(selectedItem.Tag, MobilData)

            If selectedData IsNot Nothing Then
                prt.card = selectedData.OrderID
                prt.regNr = selectedData.regNr
                prt.amountStr = selectedData.Amount(mainInt.OreInAmount)
                prt.startTime = selectedData.starttid_
                prt.payTime = selectedData.paytime_
                prt.endTime = selectedData.sluttid_
                prt.Print()

            End If
        End If
    End Sub
End Class
End Namespace
