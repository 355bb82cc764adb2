' Shows a statistics view of machine emptyings: for each selected machine it turns matching rows
' of AllertsTable into TommeStatistik rows, fills in their coin totals and card totals, then lists
' the stored rows for a date range. ChangeMaster calls Init, which reads the TommeStatistik schema
' to learn which amount columns exist. ButtonOK then runs HentOgVisDataMøntPSAM, which calls
' UpdatePSAMtommedata before querying, so new emptyings appear in the same run. The nested
' CoinData class builds the SELECT, reads each row by column position and turns it into list
' cells. Those positions must stay in step with the column headers that VisMøntPSAM builds.
Option Explicit On

Imports System.Data.SqlClient
Imports Sydalor.Util.Data
Imports Sydalor.Action.SqlTablesAcc

Namespace UserControls
''' <summary>
''' The hasCoinAmount, hasCreditCard and hasDebitCard flags that Init sets are shared by the update,
''' the query and the display, so Init must run before ButtonOK is used.
''' </summary>
Public Class UserControlTømmeStatistik
    Inherits System.Windows.Forms.UserControl
    Implements PrintAndSave, MainUserinterface

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The MainFormInterface is kept so the close picture can hand the right panel back to
    ''' navigation.
    ''' </summary>
    Public Sub New(ByVal mi As MainFormInterface)
        MyBase.New()
        mainInt = mi

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The group box Tag is passed to the context menu along with the list view, and the menu
        ' items below are appended to that menu.
        listContext = New ListViewContextMenu(ListViewTømmeStatistik, CStr(GroupBoxTømmeStatistik.Tag), Me)
        listContext.AddMenu("-", Nothing, False)
        listContext.AddMenu("Slet rækker", New EventHandler(AddressOf MenuItemDeleteRows_Click), True)
        ' The separator and the detail item are kept in fields so Init and HentOgVisDataMøntPSAM
        ' can show, hide or check them later.
        mDetailMenuSep = listContext.AddMenu("-", Nothing, False)
        mDetailMenu = listContext.AddMenu("Detaljeret data", New EventHandler(AddressOf MenuDetaljeretData_Click), True)
    End Sub

#End Region

    ''' <summary>
    ''' Column widths are saved only when the control is hidden after it has been shown at least
    ''' once, because mSaveColumnWidth becomes True only on a visible change.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            mSaveColumnWidth = True
            Return
        End If
        If mSaveColumnWidth Then
            SaveColumnWidth(mUserControlName, ListViewTømmeStatistik)
        End If
    End Sub

    Private Sub PictureBoxClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        ' Close
        mainInt.ShowNavigationInRightPanel()
    End Sub

    ''' <summary>
    ''' Resets the flags, reads the TommeStatistik column names, restores the detail setting from
    ''' the ini file and reloads the machine list. ChangeMaster calls it whenever the master or the
    ''' change stamp differs.
    ''' </summary>
    Private Sub Init()
        firstPSAMupdate = True
        hasCreditCard = False
        hasDebitCard = False
        hasCoinAmount = False

        mDetailMenu.Visible = True
        mDetailMenuSep.Visible = True
        mDetailMenu.Enabled = True

        ' Init labels
        GroupBoxTømmeStatistik.Text = "Tømme statistik"

        Dim sBase As SolBase = SolBase.GetInstance
        Dim sqlComm As New SqlClient.SqlCommand
        sqlComm.Connection = sBase.DBConnection
        If Not sBase.IsOpen Then sqlComm.Connection.Open()
        sqlComm.CommandText = "SELECT * FROM TommeStatistik"
        ' SchemaOnly returns column metadata without fetching rows, and the first column of each
        ' schema row holds the column name.
        Dim re As SqlClient.SqlDataReader = sqlComm.ExecuteReader(CommandBehavior.SchemaOnly)
        Dim dt As DataTable = re.GetSchemaTable()
        If Not re Is Nothing Then

            ' A table that has a coinamount column is read through that column; one that has only
            ' an amount column is read through amount. The two card flags are set only when their
            ' columns exist.
            For Each dr As DataRow In dt.Rows
                Dim fName As String = dr(0).ToLower
                Select Case fName
                    Case "amount"
                        hasCoinAmount = False
                    Case "coinamount"
                        hasCoinAmount = True
                    Case "creditcardamount"
                        hasCreditCard = True
                    Case "debitcardamount"
                        hasDebitCard = True
                End Select
            Next
            re.Close()
        End If

        ' This only ever sets showDetailData to True; any other ini value leaves the field as it
        ' already was.
        If glbNewIniFile.GetValueBySectionAndKey("GENEREL", "SHOW_DETAIL_COIN_DATA").ToUpper = "TRUE" Then
            showDetailData = True
        End If
        mDetailMenu.Checked = showDetailData
        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)

        ' The label shows its Tag text followed by the number of machines in the list, for example
        ' "Automater 12".
        LabelAutomater.Text = LabelAutomater.Tag & " " & UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        HentOgVisDataMøntPSAM()
    End Sub
    'has selection

    Private Function SQLtommeDevice(ByRef lDeviceIDarr As List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)) As String
        ' Builds a WHERE fragment that ANDs onto an existing condition. No devices gives "", one
        ' device 3 gives "and (device  = 3)", and devices 3 and 7 give "and (device  IN( 3,7))".
        Dim lDeviceIDs As String = ""
        If lDeviceIDarr.Count = 0 Then
            Return lDeviceIDs
        End If
        lDeviceIDs = "and (device "
        If lDeviceIDarr.Count = 1 Then
            lDeviceIDs = lDeviceIDs & " = " & lDeviceIDarr.Item(0).Device_ID.ToString & ")"
        Else
            lDeviceIDs = lDeviceIDs & " IN( "
            For i As Integer = 0 To lDeviceIDarr.Count - 1
                If i > 0 Then lDeviceIDs = lDeviceIDs & ","
                lDeviceIDs = lDeviceIDs & CType(lDeviceIDarr.Item(i), UserControlCheckedListBoxAutomater.SelectedDeviceID).Device_ID.ToString
            Next
            lDeviceIDs = lDeviceIDs & "))"
        End If
        Return lDeviceIDs
    End Function


    ''' <summary>
    ''' Copies each AllertsTable row with mErrorID 92 and mErrorOn above zero for this device into
    ''' TommeStatistik, taking its client time as TommeTid. Times that already exist for the device
    ''' are skipped, so running it again adds no duplicates.
    ''' </summary>
    Private Sub UpdatePSAMtommedataTime(ByRef lDeviceID As UserControlCheckedListBoxAutomater.SelectedDeviceID)   'has selection
        Dim sBase As SolBase = SolBase.GetInstance
        Dim sqlCmd As String = "INSERT INTO TommeStatistik (TommeTid, Device) " & _
            "SELECT mClientTime, mMachinID FROM AllertsTable  WHERE  " & _
            "(mErrorID = 92)AND (mErrorOn > 0) AND (mMachinID = " & lDeviceID.Device_ID.ToString & ")" & _
                        " AND (NOT (mClientTime IN  (SELECT TommeTid FROM TommeStatistik WHERE    " & _
                        "  (Device = " & lDeviceID.Device_ID.ToString & "))))"
        sBase.ExecuteQuery(sqlCmd, Nothing)

    End Sub

    ''' <summary>
    ''' Fills one emptying row per call and returns True, so the caller's Do While loop repeats
    ''' until no row with an empty felt column is left. felt is either CoinAmount or Amount.
    ''' </summary>
    Private Function UpdatePSAMtommedataCoinAmount(ByVal felt As String, ByVal lDeviceID As UserControlCheckedListBoxAutomater.SelectedDeviceID) As Boolean  ' has selection
        Dim sBase As SolBase = SolBase.GetInstance
        Dim sqlCmd As String = "SELECT MIN(TommeTid) FROM TommeStatistik WHERE (Device = " & lDeviceID.Device_ID.ToString & ") AND (" & felt & " IS NULL)"
        Dim reader As SqlDataReader = sBase.OpenDataReader(sqlCmd, Nothing)
        ' endTime is the earliest emptying of this device whose felt column is still NULL; it
        ' becomes the upper bound of the coin sum.
        Dim endTime As Date = Date.MinValue

        ' minimum datetime på første tømning der ikke er opdateret
        If Not reader.Read Then
            Return False
        End If
        If Not reader.IsDBNull(0) Then
            endTime = reader.GetDateTime(0)
        End If
        reader.Close()
        ' When MIN returns NULL, every row is already filled, so False ends the caller's loop.
        If endTime = Date.MinValue Then

            Return False
        End If
        ' Called once per filled row, which matches the count of NULL cells that
        ' UpdatePSAMtommedata used as the progress maximum.
        UpdateProgressBar()

        ' maximum datetime på seneste opdaterede, vær klar over der kan være historik der ikke er med i tømme statistik
        sqlCmd = "SELECT MAX(TommeTid),MAX(Tommenr)  FROM TommeStatistik WHERE (Device = " & lDeviceID.Device_ID.ToString & ") AND (" & felt & " IS NOT NULL)"
        reader = sBase.OpenDataReader(sqlCmd, Nothing)
        ' The new emptying number continues from the highest one already filled, or starts at 1.
        ' For example, if the last filled row has Tommenr 4, this row gets 5.
        Dim tommeNr As Int64 = 1
        Dim startTime As Date = Date.MinValue
        If reader.Read Then
            If Not reader.IsDBNull(0) Then
                startTime = reader.GetDateTime(0)
            End If
            If Not reader.IsDBNull(1) Then
                tommeNr = reader.GetInt64(1) + 1
            End If
        End If
        reader.Close()
        ' jeg laver forespørgsel mod mønt tabel begrænser tid
        Dim alPar As New ArrayList
        ' With no filled row before it, the first emptying takes every coin event before its time.
        ' Later rows take the events between the last filled emptying and this one.
        If startTime = Date.MinValue Then
            sqlCmd = "SELECT SUM(Amount) FROM CoinEvents WHERE (ClientTime < @endTime  ) AND (Device_ID = " & lDeviceID.Device_ID.ToString & " )"
            Dim spar As New SqlParameter("@endTime", endTime) : alPar.Add(spar)
        Else
            ' BETWEEN includes both ends, so an event stamped exactly at an emptying time falls
            ' into both neighbouring windows. For example, filled at 10:00 and pending at 12:00
            ' sums the events from 10:00 to 12:00, and the next call sums 12:00 to 15:00.
            sqlCmd = "SELECT SUM(Amount) FROM CoinEvents WHERE (ClientTime between @startTime and @endTime  ) AND (Device_ID = " & lDeviceID.Device_ID.ToString & " )"
            Dim spar2 As New SqlParameter("@endTime", endTime) : alPar.Add(spar2)
            Dim spar1 As New SqlParameter("@startTime", startTime) : alPar.Add(spar1)
        End If

        reader = sBase.OpenDataReader(sqlCmd, alPar)
        If reader Is Nothing Then
            Return False
        End If
        If Not reader.Read Then
            Return False
        End If
        Dim øreAmount As Int64
        ' SUM returns NULL when no event matches, and that is stored as 0. The row therefore
        ' counts as filled and is not picked again.
        If reader.IsDBNull(0) Then
            øreAmount = 0
        Else
            øreAmount = reader.GetInt64(0)
        End If
        reader.Close()

        ' Both the amount and the emptying number are written to the single row chosen by device
        ' and endTime.
        sqlCmd = "UPDATE TommeStatistik SET " & felt & " = " & øreAmount.ToString & ", tommenr=" & tommeNr.ToString & " WHERE (Device = " & lDeviceID.Device_ID.ToString & ") AND (TommeTid = @endTime)"
        alPar.Clear()
        Dim spar3 As New SqlParameter("@endTime", endTime) : alPar.Add(spar3)
        sBase.ExecuteQuery(sqlCmd, alPar)

        Return True
    End Function

    ''' <summary>
    ''' Works the same way as UpdatePSAMtommedataCoinAmount, but sums a card transaction table
    ''' instead of CoinEvents and leaves Tommenr alone.
    ''' </summary>
    Private Function UpdatePSAMtommedataCardPSAM(ByVal felt As String, ByVal table As String, ByVal lDeviceID As UserControlCheckedListBoxAutomater.SelectedDeviceID) As Boolean  ' has selection
        ' OK,  transactionTimeStamp Convert(dateTime, transactionTimeStamp, 105) 
        Dim sBase As SolBase = SolBase.GetInstance
        Dim sqlCmd As String = "SELECT MIN(TommeTid) FROM TommeStatistik WHERE (Device = " & lDeviceID.Device_ID.ToString & ") AND (" & felt & " IS NULL)"
        Dim reader As SqlDataReader = sBase.OpenDataReader(sqlCmd, Nothing)
        Dim endTime As Date = Date.MinValue

        ' minimum datetime på første tømning der ikke er opdateret
        If Not reader.Read Then
            Return False
        End If
        If Not reader.IsDBNull(0) Then
            endTime = reader.GetDateTime(0)
        End If
        reader.Close()
        If endTime = Date.MinValue Then
            Return False
        End If

        UpdateProgressBar()

        ' maximum datetime på seneste opdaterede, vær klar over der kan være historik der ikke er med i tømme statistik
        sqlCmd = "SELECT MAX(TommeTid),MAX(Tommenr)  FROM TommeStatistik WHERE (Device = " & lDeviceID.Device_ID.ToString & ") AND (" & felt & " IS NOT NULL)"
        reader = sBase.OpenDataReader(sqlCmd, Nothing)
        ' Only the latest filled time is needed here, because the emptying number is set by the
        ' coin pass.
        Dim startTime As Date = Date.MinValue
        If reader.Read Then
            If Not reader.IsDBNull(0) Then
                startTime = reader.GetDateTime(0)
            End If
        End If
        reader.Close()
        ' jeg laver forespørgsel mod kort tabel begrænser tid
        Dim alPar As New ArrayList
        If startTime = Date.MinValue Then
            ' transactionTimeStamp is converted with SQL Server style 105 (dd-mm-yyyy) before it
            ' is compared. Amount100 holds the amount times 100, so the division gives whole units
            ' again; for example, 3500 becomes 35.
            sqlCmd = "SELECT SUM(Amount100)/100 FROM " & table & " WHERE (convert(datetime,transactionTimeStamp,105) < @endTime  ) AND (DeviceID = " & lDeviceID.Device_ID.ToString & " )"
            Dim spar As New SqlParameter("@endTime", endTime) : alPar.Add(spar)
        Else
            sqlCmd = "SELECT SUM(Amount100)/100 FROM " & table & " WHERE (convert(datetime,transactionTimeStamp,105) between @startTime and @endTime  ) AND (DeviceID = " & lDeviceID.Device_ID.ToString & " )"
            Dim spar2 As New SqlParameter("@endTime", endTime) : alPar.Add(spar2)
            Dim spar1 As New SqlParameter("@startTime", startTime) : alPar.Add(spar1)
        End If

        reader = sBase.OpenDataReader(sqlCmd, alPar)
        If reader Is Nothing Then
            Return False
        End If
        If Not reader.Read Then
            Return False
        End If
        Dim øreAmount As Int64
        If reader.IsDBNull(0) Then
            øreAmount = 0
        Else
            øreAmount = reader.GetInt64(0)
        End If
        reader.Close()

        ' The card total is stored in the felt column of the emptying row that ends the window.
        sqlCmd = "UPDATE TommeStatistik SET " & felt & " = " & øreAmount.ToString
        sqlCmd = sqlCmd & " WHERE (Device = " & lDeviceID.Device_ID.ToString & ") AND (TommeTid = @endTime)"
        alPar.Clear()
        Dim spar3 As New SqlParameter("@endTime", endTime) : alPar.Add(spar3)
        sBase.ExecuteQuery(sqlCmd, alPar)

        Return True
    End Function

    ''' <summary>
    ''' Counts TommeStatistik rows whose felt column is NULL, limited by the device fragment from
    ''' SQLtommeDevice. It returns 0 when no reader comes back.
    ''' </summary>
    Private Function CountNull(ByRef sBase As SolBase, ByVal felt As String, ByVal devices As String) As Int64
        Dim count As Int64
        Dim sCount As String = "SELECT COUNT(*) FROM TommeStatistik WHERE (" & felt & " Is NULL) " & devices
        Dim reader As SqlDataReader = sBase.OpenDataReader(sCount, Nothing)
        If Not reader Is Nothing Then
            If reader.Read AndAlso Not reader.IsDBNull(0) Then
                ' COUNT(*) comes back as a 32-bit int, so it is read with GetInt32 and widened.
                count = reader.GetInt32(0)
            End If
            reader.Close()
        End If
        Return count
    End Function

#Region "Vis mønt PSAM"


    ''' <summary>
    ''' Brings TommeStatistik up to date for the selected machines. It adds the new emptying rows,
    ''' counts the empty amount cells to size the progress bar, and then fills the coin, credit and
    ''' debit cells one row at a time for each machine.
    ''' </summary>
    Private Sub UpdatePSAMtommedata()
        Dim automatArr As List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID) = UserControlCheckedListBoxAutomater1.GetAutomater()
        Dim sBase As SolBase = SolBase.GetInstance

        Dim lDeviceIDs As List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)

        ' With no machine selected, the progress bar is hidden and nothing is written.
        lDeviceIDs = UserControlCheckedListBoxAutomater1.GetSelectedAutomater
        If lDeviceIDs.Count = 0 Then
            ExitProgressBar()
            Return
        End If
        ' The emptying alarms become emptying rows first, so the count below finds them.
        For Each lDeviceID As UserControlCheckedListBoxAutomater.SelectedDeviceID In lDeviceIDs
            UpdatePSAMtommedataTime(lDeviceID)
        Next

        ' The total is the sum of NULL cells over each amount column that exists. For example, 3
        ' coin, 2 credit and 2 debit cells give a maximum of 7.
        Dim antalPunkter As Int32 = 0
        If hasCoinAmount Then
            antalPunkter = antalPunkter + CountNull(sBase, "coinAmount", SQLtommeDevice(lDeviceIDs))
        Else
            antalPunkter = antalPunkter + CountNull(sBase, "Amount", SQLtommeDevice(lDeviceIDs))
        End If
        If hasCreditCard Then antalPunkter = antalPunkter + CountNull(sBase, "CreditCardAmount", SQLtommeDevice(lDeviceIDs))
        If hasDebitCard Then antalPunkter = antalPunkter + CountNull(sBase, "DebitCardAmount", SQLtommeDevice(lDeviceIDs))
        If antalPunkter = 0 Then
            ExitProgressBar()
            Return
        End If
        InitProgressBar(antalPunkter)

        ' InitProgressBar has just set this text to "af N", so it now reads "af N opdaterer
        ' tømmedata".
        TextBoxAfMax.Text = TextBoxAfMax.Text & " opdaterer tømmedata"
        ' kortbetalinger kan efterfortolkes senere minimum = 0, maximum = Null ingen dag kommer tilbage å popluerer
        Dim feltet As String
        If hasCoinAmount Then
            feltet = "CoinAmount"
        Else
            feltet = "Amount"
        End If
        ' The machine name is shown while its rows are filled, and the label is cleared after the
        ' last machine.
        For Each lDeviceID As UserControlCheckedListBoxAutomater.SelectedDeviceID In lDeviceIDs
            LabelDevice.Text = lDeviceID.DeviceName
            ' The loop body is empty; each call fills one row and the loop stops when the call
            ' returns False.
            Do While UpdatePSAMtommedataCoinAmount(feltet, lDeviceID)
            Loop
            ' Amount100 is filled from Amount for this device's card rows before the card sums
            ' run, since the card queries read only Amount100.
            If Me.hasCreditCard Then
                ' Konverter felt
                sBase.ExecuteQuery("UPDATE TransActionTable SET Amount100 = CAST(Amount AS int) * 100 WHERE(Amount100 Is NULL) and (deviceid=" & lDeviceID.Device_ID.ToString & ")", Nothing)
                ' Credit cards are summed from TransActionTable and debit cards from
                ' NoneTransActionTable, each into its own column.
                Do While UpdatePSAMtommedataCardPSAM("creditcardamount", "TransActionTable", lDeviceID)
                Loop
            End If
            If Me.hasDebitCard Then
                ' Konverter felt
                sBase.ExecuteQuery("UPDATE NoneTransActionTable SET Amount100 = CAST(Amount AS int) * 100 WHERE(Amount100 Is NULL) and (deviceid=" & lDeviceID.Device_ID.ToString & ")", Nothing)
                Do While UpdatePSAMtommedataCardPSAM("debitcardamount", "NoneTransActionTable", lDeviceID)
                Loop
            End If
        Next

        LabelDevice.Text = ""

        ExitProgressBar()

    End Sub

    ''' <summary>
    ''' Builds the list view columns and rows from PSAMcoinData. The header order here must match
    ''' the cell order in CoinData.ViewList.
    ''' </summary>
    Private Sub VisMøntPSAM()

        Dim listViewFormatStruct As New ArrayList
        ListViewTømmeStatistik.Items.Clear()
        Dim Width As Integer

        ' View
        Width = GetColumnWidth(mUserControlName, "Automat ID")
        listViewFormatStruct.Add(New MyListView.ColumnStruct("Automat ID", Width, HorizontalAlignment.Left))

        Width = GetColumnWidth(mUserControlName, "Tidspunkt")
        listViewFormatStruct.Add(New MyListView.ColumnStruct("Tidspunkt", Width, HorizontalAlignment.Left))

        Width = GetColumnWidth(mUserControlName, "Tømning")
        listViewFormatStruct.Add(New MyListView.ColumnStruct("Tømning", Width, HorizontalAlignment.Right))

        ' The per-coin columns appear only when the user asked for detail and every loaded row has
        ' detail data; otherwise a single coin column is shown.
        If showDetailData And canShowDetail Then
            Width = GetColumnWidth(mUserControlName, "Totalsum mønter")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("Totalsum  mønter", Width, HorizontalAlignment.Right))

            Width = GetColumnWidth(mUserControlName, "20 kr. beløb")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("20 kr. beløb", Width, HorizontalAlignment.Right))
            Width = GetColumnWidth(mUserControlName, "20 kr. antal")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("20 kr. antal", Width, HorizontalAlignment.Right))

            Width = GetColumnWidth(mUserControlName, "10 kr. beløb")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("10 kr. beløb", Width, HorizontalAlignment.Right))
            Width = GetColumnWidth(mUserControlName, "10 kr. antal")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("10 kr. antal", Width, HorizontalAlignment.Right))

            Width = GetColumnWidth(mUserControlName, "5 kr. beløb")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("5 kr. beløb", Width, HorizontalAlignment.Right))
            Width = GetColumnWidth(mUserControlName, "5 kr. antal")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("5 kr. antal", Width, HorizontalAlignment.Right))

            Width = GetColumnWidth(mUserControlName, "2 kr. beløb")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("2 kr. beløb", Width, HorizontalAlignment.Right))
            Width = GetColumnWidth(mUserControlName, "2 kr. antal")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("2 kr. antal", Width, HorizontalAlignment.Right))

            Width = GetColumnWidth(mUserControlName, "1 kr. beløb")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("1 kr. beløb", Width, HorizontalAlignment.Right))
            Width = GetColumnWidth(mUserControlName, "1 kr. antal")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("1 kr. antal", Width, HorizontalAlignment.Right))

            Width = GetColumnWidth(mUserControlName, "Beløb")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("Beløb", Width, HorizontalAlignment.Right))
            Width = GetColumnWidth(mUserControlName, "Antal")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("Antal", Width, HorizontalAlignment.Right))
        Else
            ' Widths are looked up by header text under this control's name, so each column keeps
            ' its saved width between sessions.
            Width = GetColumnWidth(mUserControlName, "Mønter")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("Mønter", Width, HorizontalAlignment.Right))

        End If

        If hasCreditCard Then
            Width = GetColumnWidth(mUserControlName, "Kredit kort")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("Kredit kort", Width, HorizontalAlignment.Right))
        End If
        If hasDebitCard Then
            Width = GetColumnWidth(mUserControlName, "Debit kort")
            listViewFormatStruct.Add(New MyListView.ColumnStruct("Debit kort", Width, HorizontalAlignment.Right))
        End If
        ' The total column appears only when at least one card column exists, because ViewList
        ' adds a total cell only in that case.
        If hasCreditCard Or hasDebitCard Then
            If showDetailData Then
                Width = GetColumnWidth(mUserControlName, "Sum tømning")
                listViewFormatStruct.Add(New MyListView.ColumnStruct("Sum tømning", Width, HorizontalAlignment.Right))
            Else
                Width = GetColumnWidth(mUserControlName, "Totalsum")
                listViewFormatStruct.Add(New MyListView.ColumnStruct("Totalsum", Width, HorizontalAlignment.Right))
            End If
        End If

        ' Felt liste default værdier
        If ComboBoxFelt.Items.Count = 0 Then
            ' The field list defaults to the first two columns, and Find uses the selected index
            ' as the column to search, so 0 is Automat ID and 1 is Tidspunkt.
            With ComboBoxFelt.Items
                .Add("Automat ID")
                .Add("Tidspunkt")
            End With
        End If

        ' Create IList
        Dim alItem As New ArrayList
        ' Each CoinData becomes one row of cells; the detail choice passed here must match the
        ' headers built above.
        For Each cData As CoinData In PSAMcoinData
            alItem.Add(cData.ViewList(showDetailData And canShowDetail))
        Next

        ' The context menu holds the MyListView, so Find, reset and row deletion act on the list
        ' shown last.
        listContext.ListViewShow = New MyListView(ListViewTømmeStatistik, listViewFormatStruct, alItem)
        listContext.ListViewShow.Display(listContext)

        LabelCount.Text = alItem.Count.ToString

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs the whole cycle for ButtonOK: update the table, load the rows for the date range and
    ''' selected machines, then display them. VisMøntPSAM restores the normal cursor at the end.
    ''' </summary>
    Private Sub HentOgVisDataMøntPSAM()
        Application.DoEvents()
        ' Set cursor
        Cursor = Cursors.WaitCursor

        LabelCount.Text = CInt(0).ToString
        ' The update runs before the query so that emptyings just added and filled are part of the
        ' result.
        UpdatePSAMtommedata()
        PSAMcoinData = New ArrayList
        Dim lDeviceIDarr As List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID) = UserControlCheckedListBoxAutomater1.GetSelectedAutomater
        If lDeviceIDarr.Count > 0 Then

            Dim selStr As String = CoinData.SelStr(hasCreditCard, hasDebitCard, hasCoinAmount)
            ' Dates are written as dd-MM-yyyy and converted with style 105, covering from 00:00:01
            ' on the start day to 23:59:59 on the end day. Rows are ordered by time and then by
            ' device.
            selStr = selStr & " WHERE (TommeTid between convert(datetime, N'" & DateTimePickerFraDato.Value.ToString("dd-MM-yyyy") & " 00:00:01',105) and  convert(datetime, N'" & DateTimePickerTilDato.Value.ToString("dd-MM-yyyy") & " 23:59:59',105) ) " & SQLtommeDevice(lDeviceIDarr) & " ORDER BY TommeTid, Device"
            Dim sBase As SolBase = SolBase.GetInstance
            Dim reader As SqlDataReader = sBase.OpenDataReader(selStr, Nothing)

            ' Detail stays possible only while every row read has detail values; one row without
            ' them turns it off for the whole list.
            canShowDetail = True
            If Not reader Is Nothing Then
                While reader.Read

                    Dim cData As CoinData = CoinData.Parse(reader, hasCreditCard, hasDebitCard)
                    If Not cData.HasShowDetail Then canShowDetail = False
                    PSAMcoinData.Add(cData)
                End While
                reader.Close()
            End If
        End If

        ' The detail menu item is hidden when the loaded rows cannot supply per-coin data.
        mDetailMenu.Visible = canShowDetail
        ' Vis den nu, da det er vis vi kan

        VisMøntPSAM()
    End Sub

#End Region

#Region "ProgressBar"

    ''' <summary>
    ''' The bar runs from 0 to the number of empty cells counted in UpdatePSAMtommedata, and the two
    ''' text boxes show progress as "n" and "af N".
    ''' </summary>
    Private Sub InitProgressBar(ByVal pMaxCount As Integer)
        ProgressBarVisible(True)
        TextBoxCount.Text = CInt(0).ToString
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

    ''' <summary>
    ''' Each step refreshes the bar and its counter and pumps messages, so the form repaints during
    ''' the long update loops.
    ''' </summary>
    Private Sub UpdateProgressBar()
        mProgressBarValue = mProgressBarValue + 1
        TextBoxCount.Text = mProgressBarValue.ToString
        ProgressBar1.Value = mProgressBarValue
        ProgressBar1.Refresh()
        TextBoxCount.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub ProgressBarVisible(ByVal pVisible As Boolean)
        ProgressBar1.Visible = pVisible
        TextBoxCount.Visible = pVisible
        TextBoxAfMax.Visible = pVisible
    End Sub

#End Region

    Private Sub ButtonFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFind.Click
        Find()
    End Sub
    'has selection
    Private Sub Find()
        ' Nothing happens without a chosen field. A value that is not found shows a message, and
        ' an exception from the search ends it without any message.
        If ComboBoxFelt.SelectedIndex <> -1 Then
            Try
                If Not listContext.ListViewShow.SearchListViewColumn(TextBoxFind.Text, CType(ComboBoxFelt.SelectedIndex, Byte), False) Then
                    MessageBox.Show(Me, TextBoxFind.Text & " findes ikke i " & ComboBoxFelt.Text & ".", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Clears the search text and field choice and removes any selection the search made in the
    ''' list.
    ''' </summary>
    Private Sub ButtonReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReset.Click
        TextBoxFind.Text = ""
        ComboBoxFelt.SelectedIndex = -1
        ComboBoxFelt.Text = ""
        listContext.ListViewShow.DeselectAllListViewItems()
    End Sub

    Private Sub TextBoxFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxFind.KeyDown
        If e.KeyCode = Keys.Enter Then
            Find()
        End If
    End Sub

#Region "Implement - PrintAndSave"

    ''' <summary>
    ''' The print header is the chosen date range followed by an HTML line break.
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim sb As New Text.StringBuilder
        sb.Append(DateTimePickerFraDato.Value.ToShortDateString & "  - " & DateTimePickerTilDato.Value.ToShortDateString & " <br>")
        Return sb.ToString
    End Function

    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

#End Region
    'has selection
    Private Sub MenuItemOpdater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)
    End Sub

    ''' <summary>
    ''' Removes the selected rows from the list view only; TommeStatistik is not changed.
    ''' </summary>
    Private Sub MenuItemDeleteRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemDeleteRows.Click
        listContext.ListViewShow.DeleteSelectedListViewItems()
    End Sub
    ''' <summary>
    ''' Toggles detail mode, stores it in the GENEREL section of the ini file, and redraws the
    ''' current data without querying again.
    ''' </summary>
    Private Sub MenuDetaljeretData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not mDetailMenu Is Nothing Then
            mDetailMenu.Checked = Not mDetailMenu.Checked
            showDetailData = mDetailMenu.Checked
            If showDetailData Then
                glbNewIniFile.AddKey("SHOW_DETAIL_COIN_DATA", "TRUE", "GENEREL", False, Nothing)
            Else
                glbNewIniFile.AddKey("SHOW_DETAIL_COIN_DATA", "FALSE", "GENEREL", False, Nothing)
            End If
            glbNewIniFile.Save()
            If PSAMcoinData.Count > 0 Then VisMøntPSAM()
        End If
    End Sub
    ''' <summary>
    ''' Called by the main form when this view is shown.
    ''' </summary>
    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        ' Comparisons bind before Or, so Init runs when changeAt differs from the last stamp or
        ' when the master name changed. Because lastChange starts at -1, the first call with any
        ' other stamp always initialises.
        If lastChange = changeAt = False Or currentMaster <> master Then
            listContext.ClearListView()
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function
    ''' <summary>
    ''' Owns the list view menu and the MyListView that Find, reset and row deletion use.
    ''' </summary>
    Private listContext As ListViewContextMenu
    Private mUserControlName As String = "USERCONTROLTØMMESTATISTIK"
    ''' <summary>
    ''' Becomes True once the control has been visible, so widths are not saved before the columns
    ''' exist.
    ''' </summary>
    Private mSaveColumnWidth As Boolean = False
    Private firstPSAMupdate As Boolean
    ' mønter
    ' Mønter PSAM
    Private Class CoinData
        ''' <summary>
        ''' Holds one TommeStatistik row. Amounts read from the value_ columns are in hundredths,
        ''' while coinAmount and the card amounts are in whole units.
        ''' </summary>
        Private device, tommeNr As Int64
        Private tommeTid As Date
        Private coinAmount, debitcardAmount, creditcardAmount As Int64
        Private value_DK00100, count_DK00100, value_DK00200, count_DK00200 As Int64
        Private value_DK00500, count_DK00500, value_DK01000, count_DK01000 As Int64
        Private value_DK02000, count_DK02000, value_DKtomme, count_DKtomme As Int64
        Private value_total As Int64
        ''' <summary>
        ''' False when the row's first detail column is NULL, which is how Parse marks a row without
        ''' per-coin data.
        ''' </summary>
        Private canShowDetail As Boolean
        Public ReadOnly Property HasShowDetail() As Boolean
            Get
                Return canShowDetail
            End Get
        End Property


        ''' <summary>
        ''' Builds a SELECT whose column positions are fixed: 0 Device, 1 TommeNr, 2 TommeTid, 3
        ''' coin amount, 4 debit, 5 credit, then 6 to 18 for the detail values. Parse reads by these
        ''' positions.
        ''' </summary>
        Public Shared Function SelStr(ByVal hasCreditCard As Boolean, ByVal hasDebitCard As Boolean, ByVal hasCoinAmount As Boolean) As String
            Dim selectStr As String = "SELECT Device, TommeNr, TommeTid, "
            If hasCoinAmount Then
                selectStr = selectStr & "coinAmount, "
            Else
                selectStr = selectStr & "amount, "
            End If
            If hasDebitCard Then
                selectStr = selectStr & "debitcardAmount, "
            Else
                ' A missing card column is replaced by the constant -1, so the later positions do
                ' not shift.
                selectStr = selectStr & "-1 as da, "
            End If
            If hasCreditCard Then
                selectStr = selectStr & "creditcardAmount, "
            Else
                selectStr = selectStr & "-1 as da, "
            End If
            selectStr = selectStr & " value_DK00100, count_DK00100, value_DK00200, count_DK00200, value_DK00500, count_DK00500, value_DK01000, count_DK01000, value_DK02000, count_DK02000, value_DKtomme, count_DKtomme, value_total FROM TommeStatistik"
            Return selectStr
        End Function
        ''' <summary>
        ''' Reads one row at the positions SelStr fixed. A card amount is read only when its flag is
        ''' set; otherwise it is marked with -1.
        ''' </summary>
        Public Shared Function Parse(ByVal re As SqlDataReader, ByVal hasCreditCard As Boolean, ByVal hasDebitCard As Boolean) As CoinData
            Dim cd As New CoinData
            cd.device = re.GetInt64(0)
            cd.tommeNr = re.GetInt64(1)
            cd.tommeTid = re.GetDateTime(2)
            cd.coinAmount = re.GetInt64(3)
            If hasDebitCard Then
                cd.debitcardAmount = re.GetInt64(4)
            Else
                cd.debitcardAmount = -1
            End If
            If hasCreditCard Then
                cd.creditcardAmount = re.GetInt64(5)
            Else
                cd.creditcardAmount = -1
            End If
            ' When the detail columns are NULL, they are not read and the row is returned without
            ' them.
            If re.IsDBNull(6) Then
                cd.canShowDetail = False
                Return cd
            End If
            cd.canShowDetail = True
            cd.value_DK00100 = re.GetInt64(6)
            cd.count_DK00100 = re.GetInt64(7)
            cd.value_DK00200 = re.GetInt64(8)
            cd.count_DK00200 = re.GetInt64(9)
            cd.value_DK00500 = re.GetInt64(10)
            cd.count_DK00500 = re.GetInt64(11)
            cd.value_DK01000 = re.GetInt64(12)
            cd.count_DK01000 = re.GetInt64(13)
            cd.value_DK02000 = re.GetInt64(14)
            cd.count_DK02000 = re.GetInt64(15)
            cd.value_DKtomme = re.GetInt64(16)
            cd.count_DKtomme = re.GetInt64(17)
            cd.value_total = re.GetInt64(18)
            Return cd

        End Function

        ''' <summary>
        ''' Returns the cells for one list row in header order: device, time, emptying number, the
        ''' coin cells, each card present, then the total when any card is present.
        ''' </summary>
        Public Function ViewList(ByVal showDetailData As Boolean) As ArrayList
            Dim al As New ArrayList
            ' In detail mode moent stays this value in whole units, and the total below uses it.
            ' For example, value_DKtomme 12000 gives 120.
            Dim moent As Double = value_DKtomme / 100
            al.Add(device)
            al.Add(tommeTid)
            al.Add(tommeNr)
            If showDetailData Then
                ' Detail values are divided by 100 for display. For example, value_DK02000 4000
                ' shows as 40, next to its count.
                al.Add(value_total / 100)
                al.Add(value_DK02000 / 100)
                al.Add(count_DK02000)
                al.Add(value_DK01000 / 100)
                al.Add(count_DK01000)
                al.Add(value_DK00500 / 100)
                al.Add(count_DK00500)
                al.Add(value_DK00200 / 100)
                al.Add(count_DK00200)
                al.Add(value_DK00100 / 100)
                al.Add(count_DK00100)
                al.Add(value_DKtomme / 100)
                al.Add(count_DKtomme)
            Else
                ' The coin sum the update computed from the coin events, in whole units.
                moent = coinAmount
                al.Add(moent)
            End If
            Dim sum As Int64 = 0I
            ' A card amount of -1 means the column does not exist, so no cell is added and nothing
            ' goes into the sum.
            If creditcardAmount > -1 Then
                al.Add(creditcardAmount)
                sum = sum + creditcardAmount
            End If
            If debitcardAmount > -1 Then
                al.Add(debitcardAmount)
                sum = sum + debitcardAmount
            End If
            ' Card totals and the coin column are in whole units. For example, credit 35 + debit
            ' 10 + coins 120 = 165.
            If debitcardAmount > -1 Or creditcardAmount > -1 Then
                al.Add(sum + moent)
            End If
            Return al
        End Function
    End Class
    ''' <summary>
    ''' Holds the CoinData rows from the last query; a new list is made on every run.
    ''' </summary>
    Private PSAMcoinData As New ArrayList
    ''' <summary>
    ''' Shared between HentOgVisDataMøntPSAM, which sets it, and VisMøntPSAM, which reads it.
    ''' </summary>
    Private canShowDetail As Boolean
    Private mProgressBarValue As Integer
    Friend WithEvents mDetailMenu As System.Windows.Forms.MenuItem = Nothing
    Friend WithEvents mDetailMenuSep As System.Windows.Forms.MenuItem = Nothing
    ''' <summary>
    ''' Restored from the ini file in Init and flipped by the detail menu; it selects both the
    ''' header set and the cell set.
    ''' </summary>
    Private showDetailData As Boolean
    Private mainInt As MainFormInterface
    Private hasCreditCard As Boolean
    Private hasDebitCard As Boolean
    Private hasCoinAmount As Boolean
    Private currentMaster As String = ""
    ''' <summary>
    ''' Change stamp and master name from the last ChangeMaster call, compared on the next call to
    ''' decide whether to run Init again.
    ''' </summary>
    Private lastChange As Int64 = -1
End Class
End Namespace
