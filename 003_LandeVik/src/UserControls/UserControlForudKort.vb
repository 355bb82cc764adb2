' Lists card payments for the selected machines and date/time range, and prints a receipt for a
' chosen payment. HentOgVisData builds the column layout, and getKortData reads matching rows from
' NoneTransActionTable and TransActionTable. KortData.Parse turns each row into a KortData, and a
' SortedSet keeps them ordered by payment time, machine, card and amount before they reach the
' list view. ChangeMaster resets the list and calls Init, which rebuilds the search field choices
' in the same order as the columns. Find relies on that order because it uses the selected index
' as the column number.
Imports System.Text
Imports Sydalor.Util
Imports Sydalor.Util.Data
Imports Sydalor.Util.DataLayer
Imports Sydalor.Util.Functions
Imports Sydalor.Util.Controls


Namespace UserControls
Public Class UserControlForudKort
    Inherits System.Windows.Forms.UserControl
    Implements PrintAndSave, MainUserinterface

    Private listContext As ListViewContextMenu
    Private mainInt As MainFormInterface

    ''' <summary>
    ''' One payment row. The nullable columns become empty strings, and the sort order comes from
    ''' CompareTo.
    ''' </summary>
    Private Class KortData
        Implements IComparable

        ''' <summary>
        ''' Reads columns by position, so their order must match selStr: 0 DeviceID through 12
        ''' rabatType. pTid arrives as text and is parsed to a Long, so non-numeric text throws
        ''' here.
        ''' </summary>
        Public Shared Function Parse(ByVal reader As SqlClient.SqlDataReader) As KortData
            Dim kd = New KortData
            kd.deviceID = reader.GetInt64(0)
            kd.cardNr = reader.GetString(1)
            kd.cardType = reader.GetString(2)
            kd.amount100 = reader.GetInt64(3)
            kd.gebyr100 = reader.GetInt64(4)
            kd.pTid = Long.Parse(reader.GetString(5))
            kd.clientTime_ = reader.GetDateTime(6)
            If reader.IsDBNull(7) Then
                kd.regNr = ""
            Else
                kd.regNr = reader.GetString(7)
            End If
            ' If either stored time is missing, the parking period is taken from the payment time
            ' and pTid minutes. For example, a payment at 10:00 with pTid 90 gives start 10:00 and
            ' end 11:30.
            If reader.IsDBNull(8) Or reader.IsDBNull(9) Then
                kd.starttid_ = kd.clientTime_
                kd.sluttid_ = DateAdd(DateInterval.Minute, kd.pTid, kd.clientTime_)
            Else
                kd.starttid_ = reader.GetDateTime(8)
                kd.sluttid_ = reader.GetDateTime(9)
            End If
            If reader.IsDBNull(10) Then
                kd.takstType = ""
            Else
                kd.takstType = reader.GetString(10)
            End If
            If reader.IsDBNull(11) Then
                kd.rabatKode = ""
            Else
                kd.rabatKode = reader.GetString(11)
            End If
            If reader.IsDBNull(12) Then
                kd.rabatType = ""
            Else
                kd.rabatType = reader.GetString(12)
            End If
            Return kd
        End Function
        Public deviceID As Long
        Public cardNr As String
        Public cardType As String
        ''' <summary>
        ''' Money is held as whole hundredths. For example, 1205 means 12,05.
        ''' </summary>
        Public amount100 As Long
        Public gebyr100 As Long
        Public pTid As Long
        Public regNr As String
        Public takstType As String
        Public rabatKode As String
        Public rabatType As String
        Public clientTime_ As DateTime
        Public starttid_ As DateTime = Date.MinValue
        Public sluttid_ As DateTime = Date.MinValue

        ''' <summary>
        ''' With shOre True, 1205 gives "12,05" because the remainder is padded to two digits, so
        ''' 1207 gives "12,07". With shOre False, the hundredths are dropped and the result is "12".
        ''' </summary>
        Public Function Amount(ByVal shOre As Boolean) As String
            Dim res As String
            If shOre Then
                res = (amount100 \ 100).ToString + "," + (amount100 Mod 100).ToString("0#")
            Else
                res = (amount100 \ 100).ToString()
            End If
            Return res
        End Function

        ''' <summary>
        ''' Always formatted with two decimals, whatever the amount setting is.
        ''' </summary>
        Public ReadOnly Property Gebyr() As String
            Get
                Return (gebyr100 \ 100).ToString + "," + (gebyr100 Mod 100).ToString("0#")
            End Get
        End Property

        Public ReadOnly Property clientTime() As String
            Get
                Return clientTime_.ToString("dd-MM-yyyy HH:mm:ss")
            End Get
        End Property

        Public ReadOnly Property starttid() As String
            Get
                Return starttid_.ToString("dd-MM-yyyy HH:mm:ss")
            End Get
        End Property

        Public ReadOnly Property sluttid() As String
            Get
                Return sluttid_.ToString("dd-MM-yyyy HH:mm:ss")
            End Get
        End Property

        ''' <summary>
        ''' Builds a list item key from the time to the second, the machine id padded to eight
        ''' digits, the card number and the amount. For example, machine 42 becomes "00000042".
        ''' </summary>
        Public Function Key() As String
            Return Me.clientTime_.ToString("yyyyMMddHHmmss") & Me.deviceID.ToString.PadLeft(8, "0"c) & Me.cardNr & Me.amount100.ToString
        End Function

        ''' <summary>
        ''' Masks the card number by keeping its first LEN-10 characters, adding six asterisks and
        ''' then appending the last four. A 16-digit number therefore shows 6 digits, ******, and 4
        ''' digits. The column order here is the order Parse reads.
        ''' </summary>
        Public Shared ReadOnly Property selStr As String
            Get
                Return "SELECT DeviceID AS Device_ID, SUBSTRING(CardNbr, 1, LEN(CardNbr) - 10) + REPLICATE('*', 6) + SUBSTRING(CardNbr, LEN(CardNbr) - 3, 4) AS CardNumber, CardFirm AS CardType, Amount100, Gebyr100, pTid, TransactionTimeStampdt AS ClientTime ,[regNumber], starttid, sluttid ,[takstType],[rabatKode],[rabatType]"
            End Get
        End Property

        ''' <summary>
        ''' Orders rows by time, then machine, then card text, then amount. A non-KortData argument
        ''' compares as equal. The first test compares the second-precision strings, so two rows in
        ''' the same second go on to the machine id even if their milliseconds differ.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            Dim x As KortData = TryCast(obj, KortData)
            Dim res As Integer
            If x Is Nothing Then
                res = 0
            ElseIf Me.clientTime <> x.clientTime Then
                res = DateTime.Compare(Me.clientTime_, x.clientTime_)
            ElseIf Me.deviceID <> x.deviceID Then
                res = CInt(Me.deviceID - x.deviceID)
            Else
                Dim y = String.Compare(Me.cardNr, x.cardNr)
                ' Rows with equal time, machine, card and amount give 0, so the SortedSet keeps
                ' only the first one added.
                If y <> 0 Then
                    res = y
                Else
                    res = CInt(Me.amount100 - x.amount100)
                End If
            End If
            Return res
        End Function
    End Class
    ''' <summary>
    ''' mainInt is set before InitializeComponent. listContext needs the designer-created list view
    ''' and GroupBoxForudkort.Tag, so it must come after InitializeComponent.
    ''' </summary>
    Public Sub New(ByVal mi As MainFormInterface)

        ' This call is required by the Windows Form Designer.
        mainInt = mi
        InitializeComponent()

        listContext = New ListViewContextMenu(ListViewHaendelsesLog, GroupBoxForudkort.Tag.ToString, Me)
        mPrintKvit = listContext.AddMenu("Udskriv kvittering", AddressOf mPrintKvit_Click, True)
        ' Kept hidden until Init shows it according to glb_useKvittering.
        mPrintKvit.Visible = False
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Friend WithEvents mPrintKvit As System.Windows.Forms.MenuItem
    Private mALRowsToListView As SortedSet(Of KortData) = Nothing
    Private mUserControlName As String = "USERCONTROLFORUDKORT"
    Private mSaveColumnWidth As Boolean = False
    ''' <summary>
    ''' Column widths are saved when the control is hidden, but only after it has been visible at
    ''' least once.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth = True Then
                SaveColumnWidth(mUserControlName, ListViewHaendelsesLog)
            End If
        End If
    End Sub

    Private Sub PictureBoxClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    ''' <summary>
    ''' Called from ChangeMaster. It refills the machine list and rebuilds the search field list
    ''' with the same optional entries as the columns in HentOgVisData.
    ''' </summary>
    Private Sub Init()
        UserControlCheckedListBoxAutomaterHaen.FillCheckedListBoxAutomater(False, Nothing)
        LabelAutomater.Text = LabelAutomater.Tag.ToString & " " & UserControlCheckedListBoxAutomaterHaen.CheckedListBoxAutomater.Items.Count.ToString
        mPrintKvit.Visible = glb_useKvittering
        ComboBoxFelt.Items.Clear()
        comboText.Clear()
        ' The order here must match the column order in HentOgVisData, because Find passes the
        ' selected index as the column number.
        comboText.AddRange(New String() {"Automat", "Korttype", "Kortnummer"})
        If mainInt.RegNrWithInchk Then
            comboText.Add("Reg. nummer")
        End If
        If mainInt.multiTakst Then
            comboText.Add("Takst")
        End If
        comboText.AddRange(New String() {"Beløb", "Gebyr", "Parkeringstid"})
        If mainInt.rabatkode Then
            comboText.AddRange(New String() {"Rabatkode", "Rabat"})
        End If
        comboText.AddRange(New String() {"Ankomst", "Betaling"})
        If Not comboText.Contains(ComboBoxFelt.SelectedText) Then
            ComboBoxFelt.Text = ""
            ComboBoxFelt.SelectedIndex = -1
        End If
        ComboBoxFelt.Items.AddRange(comboText.ToArray)
    End Sub

    ''' <summary>
    ''' Accepts "HH:mm" or "H:mm" and normalises the result, so "7:05" becomes "07:05". Anything
    ''' else, including an empty box, returns the default.
    ''' </summary>
    Private Shared Function SqlTid(ByVal txt As String, ByVal standard As String) As String
        Dim t As DateTime
        If DateTime.TryParseExact(txt, New String() {"HH:mm", "H:mm"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, t) Then
            Return t.ToString("HH:mm", Globalization.CultureInfo.InvariantCulture)
        End If
        Return standard
    End Function

    ''' <summary>
    ''' Runs on OK. It builds the columns and reads the payments, then fills the list view, shows
    ''' the row count and sets the cursor back.
    ''' </summary>
    Private Sub HentOgVisData()
        Dim rowsToListView As New ArrayList
        Dim colDefs As New ArrayList
        System.Windows.Forms.Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor
        LabelCount.Text = "0"

        ' If no machine is ticked, all machines are ticked and used, so getKortData always gets at
        ' least one id here.
        Dim automater = UserControlCheckedListBoxAutomaterHaen.GetSelectedAutomaterID
        If automater.Count = 0 Then
            UserControlCheckedListBoxAutomaterHaen.SelectAll()
            automater = UserControlCheckedListBoxAutomaterHaen.GetSelectedAutomaterID
        End If
        Dim w As Int32 = 0

        ' Each width comes from the stored settings under this control's name. The optional
        ' columns follow the same feature flags as Init and the row loop below.
        w = GetColumnWidth(mUserControlName, "Automat")
        colDefs.Add(New MyListView.ColumnStruct("Automat", w, HorizontalAlignment.Center))
        w = GetColumnWidth(mUserControlName, "Korttype")
        colDefs.Add(New MyListView.ColumnStruct("Korttype", w, HorizontalAlignment.Left))
        w = GetColumnWidth(mUserControlName, "Kortnummer")
        colDefs.Add(New MyListView.ColumnStruct("Kortnummer", w, HorizontalAlignment.Center))
        If mainInt.RegNrWithInchk Then
            w = GetColumnWidth(mUserControlName, "Reg. nummer")
            colDefs.Add(New MyListView.ColumnStruct("Reg. nummer", w, HorizontalAlignment.Left))
        End If
        If mainInt.multiTakst Then
            w = GetColumnWidth(mUserControlName, "Takst")
            colDefs.Add(New MyListView.ColumnStruct("Takst", w, HorizontalAlignment.Left))
        End If
        w = GetColumnWidth(mUserControlName, "Beløb")
        colDefs.Add(New MyListView.ColumnStruct("Beløb", w, HorizontalAlignment.Right))
        w = GetColumnWidth(mUserControlName, "Gebyr")
        colDefs.Add(New MyListView.ColumnStruct("Gebyr", w, HorizontalAlignment.Right))
        w = GetColumnWidth(mUserControlName, "Parkeringstid")
        colDefs.Add(New MyListView.ColumnStruct("Parkeringstid", w, HorizontalAlignment.Right))
        If mainInt.rabatkode Then
            w = GetColumnWidth(mUserControlName, "Rabatkode")
            colDefs.Add(New MyListView.ColumnStruct("Rabatkode", w, HorizontalAlignment.Left))

            w = GetColumnWidth(mUserControlName, "Rabat")
            colDefs.Add(New MyListView.ColumnStruct("Rabat", w, HorizontalAlignment.Left))
        End If
        w = GetColumnWidth(mUserControlName, "Ankomst")
        colDefs.Add(New MyListView.ColumnStruct("Ankomst", w, HorizontalAlignment.Left))
        w = GetColumnWidth(mUserControlName, "Betaling")
        colDefs.Add(New MyListView.ColumnStruct("Betaling", w, HorizontalAlignment.Left))

        ' BETWEEN includes both ends. The end runs to the last moment of its minute, so with
        ' "23:59" payments in the last minute of the end day are included.
        Dim fraTilDatoTid As String = " between CONVERT(DATETIME, '" & DateTimePickerFraDato.Value.ToString("yyyy-MM-dd") & " " & SqlTid(ComboBoxFraTid.Text, "00:00") & "', 102) and CONVERT(DATETIME, '" & DateTimePickerTilDato.Value.ToString("yyyy-MM-dd") & " " & SqlTid(ComboBoxTilTid.Text, "23:59") & ":59.997', 102) "
        ' Replaces the set held in mALRowsToListView on every fetch.
        mALRowsToListView = getKortData(fraTilDatoTid, automater)
        If mainInt.RegNrWithInchk Then
            Dim fraDato As String = DateFunctions.FormatDateDD_MM_YYYY(DateTimePickerFraDato.Value, DateFunctions.Delimiter.Minus)
            Dim tilDato As String = DateFunctions.FormatDateDD_MM_YYYY(DateTimePickerTilDato.Value, DateFunctions.Delimiter.Minus)
        End If
        Dim rn As New RegNumbers


        Dim row As ArrayList
        ' The values are added in exactly the column order of colDefs. The optional fields are
        ' added only under the same flags as their columns.
        For Each kd As KortData In mALRowsToListView
            row = New ArrayList
            row.Add(kd.deviceID)
            row.Add(kd.cardType)
            row.Add(kd.cardNr)
            If mainInt.RegNrWithInchk Then
                row.Add(kd.regNr)
            End If
            If mainInt.multiTakst Then
                row.Add(mainInt.TakstTypeTxt(kd.takstType))
            End If
            row.Add(kd.Amount(mainInt.OreInAmount))
            row.Add(kd.Gebyr)
            row.Add(kd.pTid)
            If mainInt.rabatkode Then
                row.Add(kd.rabatKode)
                row.Add(mainInt.RabatkodeTxt(kd.rabatType))
            End If
            row.Add(kd.starttid)
            ' The Betaling column shows the payment time, not the end time.
            row.Add(kd.clientTime)

            Dim item As New MyListView.ListViewItemStruct(row, System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Window), kd.Key)
            ' Keeps the KortData with the row, and mPrintKvit_Click expects it in the selected
            ' item's Tag.
            item.TagObject = kd
            rowsToListView.Add(item)
        Next
        listContext.ListViewShow = New MyListView(ListViewHaendelsesLog, StdHeader, colDefs, rowsToListView, 1)
        listContext.ListViewShow.Display(listContext)
        LabelCount.Text = ListViewHaendelsesLog.Items.Count.ToString
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Joins the ids into an IN list, so [3, 7] becomes " IN(3,7)". automater(0) requires at least
    ''' one id. Both tables are read into the same set, so a row equal by CompareTo to one already
    ''' read is not added again.
    ''' </summary>
    Private Function getKortData(ByVal fraTilDatoTid As String, ByVal automater As List(Of Long)) As SortedSet(Of KortData)
        Dim res As New SortedSet(Of KortData)
        Dim i As Int32
        Dim automaterIn As String = " IN(" & automater(0).ToString
        For i = 1 To automater.Count - 1
            automaterIn &= "," & automater(i).ToString
        Next
        automaterIn = automaterIn + ")"

        getDebit(res, fraTilDatoTid, automaterIn)
        getKredit(res, fraTilDatoTid, automaterIn)
        Return res
    End Function
    ''' <summary>
    ''' Returns how many rows were added, or 0 when no reader is returned. A read error is
    ''' written to the console and shown to the user, and the rows already read stay in resList.
    ''' </summary>
    Private Function getDebit(ByRef resList As SortedSet(Of KortData), ByVal fraTilDatoTid As String, ByVal automater As String) As Long
        Dim sSql As String
        ' The machine list and the time range are inserted into the SQL text as built strings.
        sSql = KortData.selStr & " FROM NoneTransActionTable " & _
                " where DeviceID" & automater & _
                " AND (TransactionTimeStampDT " & fraTilDatoTid & ")"
        Dim sdr As SqlClient.SqlDataReader = SolBase.GetInstance.OpenDataReader(sSql, Nothing)
        Dim res As Int64
        res = 0
        If sdr Is Nothing Then
            Return 0
        End If
        Try
            While sdr.Read
                Dim kd = KortData.Parse(sdr)
                If kd IsNot Nothing Then
                    resList.Add(kd)
                    res += 1
                End If
            End While
        Catch ex As Exception
            Console.WriteLine("UserControlForudKort.getDebit:" & ex.Message)
            MessageBox.Show(CType(Me, IWin32Window), "Ikke alle betalinger kunne hentes. Listen er ufuldstændig." & vbCrLf & ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Finally
            ' Closes the reader both after a normal read and after an error.
            sdr.Close()
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Reads TransActionTable in the same way getDebit reads NoneTransActionTable. It returns the
    ''' number of rows added, or 0 when no reader is returned.
    ''' </summary>
    Private Function getKredit(ByRef resList As SortedSet(Of KortData), ByVal fraTilDatoTid As String, ByVal automater As String) As Long
        Dim sSql As String

        sSql = KortData.selStr & " FROM TransActionTable " & _
                    " where DeviceID" & automater & _
                    " AND (TransactionTimeStampDt " & fraTilDatoTid & ")"

        Dim sdr As SqlClient.SqlDataReader = SolBase.GetInstance.OpenDataReader(sSql, Nothing)
        Dim res As Int64
        res = 0
        If sdr Is Nothing Then
            Return 0
        End If
        Try
            While sdr.Read
                Dim kd = KortData.Parse(sdr)
                If kd IsNot Nothing Then
                    resList.Add(kd)
                    res += 1
                End If
            End While
        Catch ex As Exception
            ' After a read error, the rows already added stay in resList, and the user is warned
            ' that the list is incomplete.
            Console.WriteLine("UserControlForudKort.getKredit:" & ex.Message)
            MessageBox.Show(CType(Me, IWin32Window), "Ikke alle betalinger kunne hentes. Listen er ufuldstændig." & vbCrLf & ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Finally
            sdr.Close()
        End Try
        Return res
    End Function

    ''' <summary>
    ''' The print header holds only today's date in short format.
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim sbText As New StringBuilder
        sbText.Append(Now.ToShortDateString)
        Return sbText.ToString
    End Function

    ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        HentOgVisData()
    End Sub

    ''' <summary>
    ''' Does nothing until a search field is chosen. Any exception from the search is caught and
    ''' nothing is shown.
    ''' </summary>
    Private Sub Find()
        If ComboBoxFelt.SelectedIndex <> -1 Then
            Try
                If Not listContext.ListViewShow.SearchListViewColumn(TextBoxFind.Text, CByte(ComboBoxFelt.SelectedIndex), False) Then
                    MessageBox.Show(CType(Me, IWin32Window), TextBoxFind.Text & " findes ikke i " & ComboBoxFelt.Text & ".", "Information", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub ButtonFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFind.Click
        Find()
    End Sub

    ''' <summary>
    ''' Clears the search text and field, and deselects all rows.
    ''' </summary>
    Private Sub ButtonReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReset.Click
        TextBoxFind.Text = ""
        ComboBoxFelt.SelectedIndex = -1
        ComboBoxFelt.Text = ""
        listContext.ListViewShow.DeselectAllListViewItems()
    End Sub

    Private comboText As New List(Of String)
    ''' <summary>
    ''' Starts as "" and lastChange starts as -1. The first call with another master or stamp
    ''' therefore clears the list and calls Init.
    ''' </summary>
    Private currentMaster As String = "" 'hvad vises af Master kode
    Private lastChange As Int64 = -1

    ''' <summary>
    ''' The list is cleared and rebuilt only when the master or the change stamp differs from the
    ''' last call. Otherwise the current list is kept, and the control is returned either way.
    ''' </summary>
    Function ChangeMaster(ByVal master As String, ByVal changeAt As Long) As System.Windows.Forms.UserControl Implements MainUserinterface.ChangeMaster
        If lastChange <> changeAt Or currentMaster <> master Then
            listContext.ClearListView()
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function

    Private Sub mPrintKvit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only the first selected row is printed. A row without a KortData in its Tag is skipped.
        If ListViewHaendelsesLog.SelectedItems.Count > 0 Then
            Dim lvi As ListViewItem = ListViewHaendelsesLog.SelectedItems(0)
            Dim kd As KortData = TryCast(lvi.Tag, KortData)
            If kd Is Nothing Then Exit Sub
            Dim prtData As PrintKvitteringData = PrintKvitteringData.LoadData("kvittering")
            ' If the saved receipt data has no name, the name of the current master is used.
            If prtData.name.text.Length < 1 Then
                prtData.name.text = currentMaster
            End If
            ' The times are passed as DateTime values, not as the formatted strings shown in the
            ' list.
            Dim pkt As New PrintKvittering(prtData) With {
                 .card = kd.cardNr,
                 .regNr = kd.regNr,
                 .amountStr = kd.Amount(mainInt.OreInAmount),
                 .fee = kd.Gebyr,
                 .startTime = kd.starttid_,
                 .payTime = kd.clientTime_,
                 .endTime = kd.sluttid_
                 }
            pkt.Print()
        End If
    End Sub

End Class
End Namespace
