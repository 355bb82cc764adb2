' Lists payment records for the selected machines and time window, grouped by payment type with
' subtotal and grand-total rows. The control has two modes: an all-transactions mode and a fee
' mode. Clicking the update button builds SQL date and machine filters, fills four source lists
' (cards, other cards, coins, mobile payments), then calls HentOgVisData. HentOgVisData builds the
' column set, and InsertIntoALRowsToListView turns the lists into coloured rows held in
' mALRowsToListView. The host calls ChangeMaster to bring the control forward, and it
' reinitialises only when the master or change stamp differs from the last call.
Imports Sydalor.Util.DataLayer

Namespace UserControls
Public Class UserControlDetailTransAction
    Implements MainUserinterface, PrintAndSave

#Region "già"
    Private listContext As ListViewContextMenu
    ''' <summary>
    ''' Selects the control's mode, fixed in the constructor; ALL (0) shows every payment type with
    ''' optional time, tariff and discount columns, while Gebyr (2) shows card rows with fee columns
    ''' and subtotals per card type.
    ''' </summary>
    Enum Pay_Parm_Name
        ALL = 0
        Gebyr = 2
    End Enum
    ''' <summary>
    ''' Row structures handed to MyListView; cleared and rebuilt on every update, so rows from an
    ''' earlier query never carry over.
    ''' </summary>
    Private mALRowsToListView As New ArrayList
    Private mFraDato As Date
    Private mTilDato As Date
    ''' <summary>
    ''' The four source lists are assigned only in ButtonUpdate_Click; when a mode or setting
    ''' excludes a source, it gets an empty list rather than Nothing, so later Count checks and
    ''' loops need no null tests.
    ''' </summary>
    Private mALTransAction As List(Of DeviceIDAndAmountGebyr)
    Private mALNoneTransAction As List(Of DeviceIDAndAmountGebyr)
    Private mALCoins As List(Of DeviceIDAndAmountGebyr)
    Private mALMobilPay As New List(Of DeviceIDAndAmountGebyr)
    Private mTRANSACTIONSection As String = "ALLETRANSACTION"
    ''' <summary>
    ''' Detail rows use the window background, subtotal rows light grey, and grand-total rows white
    ''' text on blue.
    ''' </summary>
    Private mSubColor As Color = Color.FromKnownColor(KnownColor.Window)
    Private mTotalColor As Color = Color.LightGray
    Private mGrandTotalColor As Color = Color.Blue
    Private mUserControlName As String = "USERCONTROLDETAILTRANSACTION"
    ''' <summary>
    ''' Column widths are saved on hide only after the control has been shown once, so the
    ''' designer's starting widths are never written back.
    ''' </summary>
    Private mSaveColumnWidth As Boolean = False
    Private mSumRows As Integer
    ''' <summary>
    ''' Created only in ALL mode, so both menu items stay Nothing in Gebyr mode; Init checks the
    ''' mode before touching them.
    ''' </summary>
    Friend WithEvents mShowHHmmMenu As Windows.Forms.MenuItem = Nothing
    Friend WithEvents mShowHHmmMenuBr As Windows.Forms.MenuItem = Nothing
    ''' <summary>
    ''' Passed to pTidStr to choose the parking-time format, both for new rows and when the menu
    ''' toggle rewrites existing rows.
    ''' </summary>
    Private showHHmm As Boolean = False
    Private mPay_Parm_Name As Pay_Parm_Name
    Private mainInt As MainFormInterface
    ''' <summary>
    ''' Together with lastChange, remembers the last ChangeMaster arguments so a repeat call with
    ''' the same values keeps the shown rows.
    ''' </summary>
    Private currentMaster As String = ""
    Private lastChange As Long = -1

    ''' <summary>
    ''' Sets the mode before anything else reads mPay_Parm_Name, and shows the fee total box only in
    ''' Gebyr mode.
    ''' </summary>
    Public Sub New(ByVal mi As MainFormInterface, ByVal pPay_Parm_Name As Pay_Parm_Name)

        mainInt = mi
        'This call is required by the Designer.
        InitializeComponent()
        ' Built right after InitializeComponent because it needs the designer-created list view
        ' and group box.
        listContext = New ListViewContextMenu(Me.ListViewTransAction, Me.GroupBoxTransAction.Tag, Me)
        mPay_Parm_Name = pPay_Parm_Name
        Select Case mPay_Parm_Name
            Case Pay_Parm_Name.ALL
                Me.TextBoxGebyrTotal.Visible = False
                Me.GroupBoxTransAction.Tag = "Alle transaktioner"
                ' A separator plus the HH:mm toggle are added to the context menu, both hidden at
                ' first; Init decides whether they become visible.
                mShowHHmmMenuBr = listContext.AddMenu("-", Nothing, False)
                mShowHHmmMenu = listContext.AddMenu("Vis tid som [HH:mm]", AddressOf MenuItemShowHHmmMenu_Click, False)
            Case Pay_Parm_Name.Gebyr
                Me.TextBoxGebyrTotal.Visible = True
                Me.GroupBoxTransAction.Tag = "Transaktioner med gebyr"
        End Select
        ' The group box caption comes from the Tag chosen by the mode above.
        Me.GroupBoxTransAction.Text = Me.GroupBoxTransAction.Tag


    End Sub

    ''' <summary>
    ''' Hiding saves the widths the user gave the list columns; showing only arms that save.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            mSaveColumnWidth = True
        ElseIf mSaveColumnWidth Then
            SaveColumnWidth(mUserControlName, ListViewTransAction)
        End If

    End Sub


    ''' <summary>
    ''' Closing hands the right panel back to navigation through the main form interface.
    ''' </summary>
    Private Sub PictureClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub
    ''' <summary>
    ''' Run from ChangeMaster when the master or change stamp differs; restores the machine list,
    ''' the saved time window and, in ALL mode, the HH:mm toggle state.
    ''' </summary>
    Private Sub Init()
        ' Only ALL mode owns the toggle menu items, and they are shown only when the parking-time
        ' column exists.
        If mPay_Parm_Name = Pay_Parm_Name.ALL Then
            If mainInt.alleTransaktionerPtid Then
                mShowHHmmMenu.Visible = True
                mShowHHmmMenuBr.Visible = True
                ' A stored value of TRUE in any letter case turns HH:mm display on; any other
                ' value leaves the current setting untouched.
                If glbNewIniFile.GetValueBySectionAndKey("GENEREL", "SHOW_ALLTRANSAK_HHMM").ToUpper() = "TRUE" Then
                    showHHmm = True
                End If
                mShowHHmmMenu.Checked = showHHmm
            Else
                mShowHHmmMenu.Visible = False
                mShowHHmmMenuBr.Visible = False
            End If
        End If
        ' Refills the machine check list so the selection starts from a known state each time the
        ' control is reinitialised.
        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)


        Me.ComboBoxFraTid.Text = glbNewIniFile.GetValueBySectionAndKey(mTRANSACTIONSection, "FRATID")
        Me.ComboBoxTilTid.Text = glbNewIniFile.GetValueBySectionAndKey(mTRANSACTIONSection, "TILTID")
        ' An empty stored start or end time falls back to the whole day, 00:00 to 23:59.
        If Me.ComboBoxFraTid.Text = "" Then
            Me.ComboBoxFraTid.Text = "00:00"
        End If

        If Me.ComboBoxTilTid.Text = "" Then
            Me.ComboBoxTilTid.Text = "23:59"
        End If

    End Sub

    ''' <summary>
    ''' Runs the query on demand: builds the WHERE fragments, fetches each source list according to
    ''' the mode and main-form flags, then renders the rows. Every path ends by hiding the progress
    ''' bar and restoring the cursor.
    ''' </summary>
    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click
        Dim alWhereDate As String
        Dim alWhereAutomat As String
        Dim automatAL As New List(Of Long)
        Dim fraTid As String
        Dim tilTid As String
        Dim parsedTid As Date

        Me.Cursor = Cursors.WaitCursor

        Me.TextBoxAmountTotal.Text = ""
        Me.ProgressBar1.Visible = True

        'Preparing the sql line with automatID    
        alWhereAutomat = ""
        automatAL = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID
        If automatAL.Count <> 0 Then
            For i As Integer = 0 To automatAL.Count - 1
                If i = 0 Then
                    alWhereAutomat = " IN (" & automatAL(i).ToString()
                Else
                    alWhereAutomat &= " , " & automatAL(i).ToString()
                End If
            Next
            alWhereAutomat &= ")"
        End If

        mFraDato = DateTimePickerFraDato.Value
        mTilDato = DateTimePickerTilDato.Value

        fraTid = Me.ComboBoxFraTid.Text
        ' Only text matching HH:mm exactly reaches the SQL string; anything else, such as "7:30"
        ' or "abc", is replaced by the full-day start.
        If Not Date.TryParseExact(fraTid, "HH:mm", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, parsedTid) Then
            fraTid = "00:00"
        End If
        tilTid = Me.ComboBoxTilTid.Text
        If Not Date.TryParseExact(tilTid, "HH:mm", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, parsedTid) Then
            tilTid = "23:59"
        End If

        ' Style 105 in SQL Server's CONVERT reads dd-mm-yyyy, matching the format used here. The
        ' start time gets ":00" and the end time ":59", so an end of 18:15 includes the whole last
        ' minute, 18:15:59.
        alWhereDate = "BETWEEN  CONVERT(DATETIME, '" & mFraDato.ToString("dd-MM-yyyy") & " " & fraTid & ":00" & "', 105) AND "
        alWhereDate &= "CONVERT(DATETIME, '" & mTilDato.ToString("dd-MM-yyyy") & " " & tilTid & ":59" & "', 105) "

        ' Card transactions are fetched in both modes; the mode only decides which of the other
        ' sources are fetched.
        mALTransAction = TransActionTable.HentAlleDevAmount(alWhereDate, alWhereAutomat)
        Select Case mPay_Parm_Name
            Case Pay_Parm_Name.ALL
                ' Fee mode never lists other-card rows, so it gets an empty list.
                mALNoneTransAction = NoneTransActionTable.HentAlleDevAmount(alWhereDate, alWhereAutomat)
            Case Pay_Parm_Name.Gebyr
                mALNoneTransAction = New List(Of DeviceIDAndAmountGebyr)
        End Select
        Select Case mPay_Parm_Name
            Case Pay_Parm_Name.ALL
                mALCoins = CoinEvents.HentAlleDevAmount(alWhereDate, alWhereAutomat)
            Case Pay_Parm_Name.Gebyr
                ' In fee mode, coin rows appear only when the main form says fees apply to coins.
                If mainInt.gebyrOnCoin Then
                    mALCoins = CoinEvents.HentAlleDevAmount(alWhereDate, alWhereAutomat)
                Else
                    mALCoins = New List(Of DeviceIDAndAmountGebyr)
                End If
        End Select

        ' Mobile payments are fetched only in ALL mode and only when the installation has them;
        ' every other case gets an empty list.
        If mainInt.hasMobilPay Then
            Select Case mPay_Parm_Name
                Case Pay_Parm_Name.ALL
                    mALMobilPay = MobilPayment.HentAlleDevAmount(alWhereDate, alWhereAutomat)
                Case Pay_Parm_Name.Gebyr
                    mALMobilPay = New List(Of DeviceIDAndAmountGebyr)
            End Select
        Else
            mALMobilPay = New List(Of DeviceIDAndAmountGebyr)
        End If

        ' Must follow the fetches, because HentOgVisData and the row builder read all four lists.
        HentOgVisData()
        ProgressBar1.Visible = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds the column definitions, rebuilds the rows, hands both to a new MyListView, and writes
    ''' a per-type count summary into LabelCount.
    ''' </summary>
    Private Sub HentOgVisData()
        Dim i As Integer
        Dim ALColumns As New ArrayList
        Dim totalStringBuilder As System.Text.StringBuilder

        LabelCount.Text = "0"
        ' Lets the cleared label repaint before the slower row building starts.
        Application.DoEvents()
        ' With nothing found in any source, a single Information column is used to hold the "Ingen
        ' data" row.
        If mALTransAction.Count = 0 And mALNoneTransAction.Count = 0 And mALCoins.Count = 0 And mALMobilPay.Count = 0 Then
            ALColumns.Add(New MyListView.ColumnStruct("Information", -2, HorizontalAlignment.Left))
        Else
            Select Case mPay_Parm_Name
                Case Pay_Parm_Name.ALL
                    ' Each width comes from GetColumnWidth under this control's name and the
                    ' column title, so widths saved on hide come back here.
                    i = GetColumnWidth(mUserControlName, "Automat")
                    ALColumns.Add(New MyListView.ColumnStruct("Automat", i, HorizontalAlignment.Left))

                    i = GetColumnWidth(mUserControlName, "Kr")
                    ALColumns.Add(New MyListView.ColumnStruct("Kr", i, HorizontalAlignment.Right))

                    i = GetColumnWidth(mUserControlName, "Type")
                    ALColumns.Add(New MyListView.ColumnStruct("Type", i, HorizontalAlignment.Left))

                    i = GetColumnWidth(mUserControlName, "Tidspunkt")
                    ALColumns.Add(New MyListView.ColumnStruct("Tidspunkt", i, HorizontalAlignment.Center))

                    ' These optional columns must appear in the same order and under the same
                    ' flags as the cells added by LineAll, or the cells would shift under the
                    ' wrong headers.
                    If mainInt.alleTransaktionerPtid Then
                        i = GetColumnWidth(mUserControlName, "P-tid")
                        ALColumns.Add(New MyListView.ColumnStruct("P-tid", i, HorizontalAlignment.Right))
                    End If
                    i = GetColumnWidth(mUserControlName, "Ankomst")
                    ALColumns.Add(New MyListView.ColumnStruct("Ankomst", i, HorizontalAlignment.Center))

                    If mainInt.multiTakst Then
                        i = GetColumnWidth(mUserControlName, "Takst")
                        ALColumns.Add(New MyListView.ColumnStruct("Takst", i, HorizontalAlignment.Center))
                    End If
                    If mainInt.rabatkode Then
                        i = GetColumnWidth(mUserControlName, "Rabatkode")
                        ALColumns.Add(New MyListView.ColumnStruct("Rabatkode", i, HorizontalAlignment.Center))

                        i = GetColumnWidth(mUserControlName, "Rabat")
                        ALColumns.Add(New MyListView.ColumnStruct("Rabat", i, HorizontalAlignment.Center))
                    End If
                Case Pay_Parm_Name.Gebyr
                    i = GetColumnWidth(mUserControlName, "Automat")
                    ALColumns.Add(New MyListView.ColumnStruct("Automat", i, HorizontalAlignment.Left))

                    i = GetColumnWidth(mUserControlName, "Kortnummer")
                    ALColumns.Add(New MyListView.ColumnStruct("Kortnummer", i, HorizontalAlignment.Left))

                    i = GetColumnWidth(mUserControlName, "Korttype")
                    ALColumns.Add(New MyListView.ColumnStruct("Korttype", i, HorizontalAlignment.Left))

                    i = GetColumnWidth(mUserControlName, "Beløb")
                    ALColumns.Add(New MyListView.ColumnStruct("Beløb", i, HorizontalAlignment.Right))

                    i = GetColumnWidth(mUserControlName, "Gebyr")
                    ALColumns.Add(New MyListView.ColumnStruct("Gebyr", i, HorizontalAlignment.Right))

                    i = GetColumnWidth(mUserControlName, "Tidspunkt")
                    ALColumns.Add(New MyListView.ColumnStruct("Tidspunkt", i, HorizontalAlignment.Center))

            End Select
        End If
        ' Clearing first stops rows from the previous update from being shown again.
        mALRowsToListView.Clear()
        InsertIntoALRowsToListView()
        listContext.ListViewShow = New MyListView(ListViewTransAction, StdHeader, ALColumns, mALRowsToListView, 1)
        listContext.ListViewShow.Display(listContext)

        ' Types appear in the fixed order coins, other cards, cards, mobile payments, and empty
        ' types are left out; 3 coin rows and 5 card rows give "Møntbetalinger (3) Kort (5) ".
        totalStringBuilder = New System.Text.StringBuilder
        With totalStringBuilder
            If mALCoins.Count > 0 Then
                .Append("Møntbetalinger (" & mALCoins.Count & ") ")
            End If
            If mALNoneTransAction.Count > 0 Then
                .Append("Øvrige kort (" & mALNoneTransAction.Count & ") ")
            End If
            If mALTransAction.Count > 0 Then
                .Append("Kort (" & mALTransAction.Count & ") ")
            End If
            If mainInt.hasMobilPay AndAlso mALMobilPay.Count > 0 Then
                .Append("MobilePay (" & mALMobilPay.Count & ") ")
            End If
        End With

        LabelCount.Text = totalStringBuilder.ToString()

    End Sub

    ''' <summary>
    ''' One fee-mode row, whose six cells line up with the six Gebyr columns from Automat to
    ''' Tidspunkt.
    ''' </summary>
    Private Function LineGebyr(ByVal lDeviceIDAndAmountGebyr As DeviceIDAndAmountGebyr) As ArrayList
        Dim alRow As New ArrayList
        alRow.Add(lDeviceIDAndAmountGebyr.DeviceID.ToString)
        alRow.Add(lDeviceIDAndAmountGebyr.cardNbr.ToString)
        alRow.Add(lDeviceIDAndAmountGebyr.cardFirm.ToString)
        alRow.Add(lDeviceIDAndAmountGebyr.Amount100Str)
        alRow.Add(lDeviceIDAndAmountGebyr.Gebyr)
        alRow.Add(lDeviceIDAndAmountGebyr.Time)
        Return alRow
    End Function

    ''' <summary>
    ''' One ALL-mode row: machine, amount, type and time, then the optional parking-time, arrival,
    ''' tariff and discount cells under the same flags as the ALL column list.
    ''' </summary>
    Private Function LineAll(ByVal lDeviceIDAndAmountGebyr As DeviceIDAndAmountGebyr) As ArrayList
        Dim alRow As New ArrayList
        alRow.Add(lDeviceIDAndAmountGebyr.DeviceID.ToString)
        ' OreInAmount picks Amount100Str over AmountStr; the same choice is made for every
        ' subtotal so rows and totals use one format.
        If mainInt.OreInAmount Then
            alRow.Add(lDeviceIDAndAmountGebyr.Amount100Str)
        Else
            alRow.Add(lDeviceIDAndAmountGebyr.AmountStr)
        End If
        alRow.Add(lDeviceIDAndAmountGebyr.cardFirm.ToString)
        alRow.Add(lDeviceIDAndAmountGebyr.Time)
        If mainInt.alleTransaktionerPtid Then
            alRow.Add(lDeviceIDAndAmountGebyr.pTidStr(showHHmm))
        End If
        alRow.Add(lDeviceIDAndAmountGebyr.slutTidStr)
        If mainInt.multiTakst Then
            alRow.Add(mainInt.TakstTypeTxt(lDeviceIDAndAmountGebyr.takstType))
        End If
        If mainInt.rabatkode Then
            alRow.Add(lDeviceIDAndAmountGebyr.rabatKode)
            alRow.Add(mainInt.RabatkodeTxt(lDeviceIDAndAmountGebyr.rabatType))
        End If
        Return alRow
    End Function

    ''' <summary>
    ''' Walks the source lists in a fixed order and adds detail rows, a grey subtotal after each
    ''' non-empty type, and a blue grand total. Each row's oTag holds its record or accumulator,
    ''' which lets the HH:mm toggle recompute cells later. The total text boxes are also set here.
    ''' </summary>
    Private Sub InsertIntoALRowsToListView()
        Dim alRow As ArrayList
        Dim i As Integer
        Dim oListViewItemStruct As MyListView.ListViewItemStruct
        Dim lDeviceIDAndAmountGebyr As DeviceIDAndAmountGebyr
        Dim totDeviceIDAndAmountGebyr As New DeviceIDAndAmountGebyr
        Dim tempDeviceIDAndAmountGebyr As DeviceIDAndAmountGebyr
        Dim totTransDevIDAndAmountGebyr As New DeviceIDAndAmountGebyr
        Dim totCoinsDevIDAndAmountGebyr As New DeviceIDAndAmountGebyr
        Dim totNoneDevIDAndAmountGebyr As New DeviceIDAndAmountGebyr
        Dim totalMopay As New DeviceIDAndAmountGebyr

        Me.ProgressBar1.Minimum = 0
        ' The maximum is the sum of all four list counts; each detail row processed moves the bar
        ' one step.
        Me.ProgressBar1.Maximum = mALTransAction.Count + mALNoneTransAction.Count + mALCoins.Count + mALMobilPay.Count
        i = 0
        ' Used only in fee mode to add up card records per cardFirm; SortedList keeps the keys in
        ' order, so the per-type subtotal rows come out sorted by card type.
        Dim mSortedLis As New SortedList(Of String, DeviceIDAndAmountGebyr)
        Select Case mPay_Parm_Name
            Case Pay_Parm_Name.ALL
                ' In ALL mode, totDeviceIDAndAmountGebyr sums only card rows for their subtotal,
                ' while totTransDevIDAndAmountGebyr sums every type for the grand total.
                For Each lDeviceIDAndAmountGebyr In mALTransAction
                    oListViewItemStruct = New MyListView.ListViewItemStruct(LineAll(lDeviceIDAndAmountGebyr), mSubColor, "")
                    oListViewItemStruct.oTag = lDeviceIDAndAmountGebyr
                    mALRowsToListView.Add(oListViewItemStruct)
                    totTransDevIDAndAmountGebyr.Add(lDeviceIDAndAmountGebyr)
                    totDeviceIDAndAmountGebyr.Add(lDeviceIDAndAmountGebyr)
                    i = i + 1
                    ProgressBar1.Value = i
                Next
                If mALTransAction.Count > 0 Then
                    alRow = New ArrayList
                    alRow.Add("Ialt")
                    If mainInt.OreInAmount Then
                        alRow.Add(totDeviceIDAndAmountGebyr.Amount100Str)
                    Else
                        alRow.Add(totDeviceIDAndAmountGebyr.AmountStr)
                    End If
                    alRow.Add("Kredit kort")
                    alRow.Add("")
                    If mainInt.alleTransaktionerPtid Then
                        alRow.Add(totDeviceIDAndAmountGebyr.pTidStr(showHHmm))
                    End If
                    ' Five blank cells fill the columns after the optional parking time; at most
                    ' four can follow it (Ankomst, Takst, Rabatkode, Rabat).
                    alRow.AddRange(New String() {"", "", "", "", ""})
                    oListViewItemStruct = New MyListView.ListViewItemStruct(alRow, mTotalColor, "")
                    oListViewItemStruct.oTag = totDeviceIDAndAmountGebyr
                    mALRowsToListView.Add(oListViewItemStruct)
                End If
                For Each lDeviceIDAndAmountGebyr In mALNoneTransAction
                    ' The record's cardFirm is overwritten so LineAll shows the category name in
                    ' the Type column; this changes the fetched record itself.
                    lDeviceIDAndAmountGebyr.cardFirm = "Øvrige kort"
                    oListViewItemStruct = New MyListView.ListViewItemStruct(LineAll(lDeviceIDAndAmountGebyr), mSubColor, "")
                    oListViewItemStruct.oTag = lDeviceIDAndAmountGebyr
                    mALRowsToListView.Add(oListViewItemStruct)
                    totTransDevIDAndAmountGebyr.Add(lDeviceIDAndAmountGebyr)
                    totNoneDevIDAndAmountGebyr.Add(lDeviceIDAndAmountGebyr)
                    i = i + 1
                    ProgressBar1.Value = i
                Next
                If mALNoneTransAction.Count > 0 Then
                    alRow = New ArrayList
                    alRow.Add("Ialt")
                    If mainInt.OreInAmount Then
                        alRow.Add(totNoneDevIDAndAmountGebyr.Amount100Str)
                    Else
                        alRow.Add(totNoneDevIDAndAmountGebyr.AmountStr)
                    End If
                    alRow.Add("Øvrige kort")
                    alRow.Add("")
                    If mainInt.alleTransaktionerPtid Then
                        alRow.Add(totNoneDevIDAndAmountGebyr.pTidStr(showHHmm))
                    End If
                    alRow.AddRange(New String() {"", "", "", "", ""})
                    oListViewItemStruct = New MyListView.ListViewItemStruct(alRow, mTotalColor, "")
                    oListViewItemStruct.oTag = totNoneDevIDAndAmountGebyr
                    mALRowsToListView.Add(oListViewItemStruct)
                End If
                For Each lDeviceIDAndAmountGebyr In mALCoins
                    lDeviceIDAndAmountGebyr.cardFirm = "Mønt"
                    oListViewItemStruct = New MyListView.ListViewItemStruct(LineAll(lDeviceIDAndAmountGebyr), mSubColor, "")
                    oListViewItemStruct.oTag = lDeviceIDAndAmountGebyr
                    mALRowsToListView.Add(oListViewItemStruct)
                    totTransDevIDAndAmountGebyr.Add(lDeviceIDAndAmountGebyr)
                    totCoinsDevIDAndAmountGebyr.Add(lDeviceIDAndAmountGebyr)
                    i = i + 1
                    ProgressBar1.Value = i
                Next
                If mALCoins.Count > 0 Then
                    alRow = New ArrayList
                    alRow.Add("Ialt")
                    If mainInt.OreInAmount Then
                        alRow.Add(totCoinsDevIDAndAmountGebyr.Amount100Str)
                    Else
                        alRow.Add(totCoinsDevIDAndAmountGebyr.AmountStr)
                    End If
                    alRow.Add("Mønt")
                    alRow.Add("")
                    If mainInt.alleTransaktionerPtid Then
                        alRow.Add(totCoinsDevIDAndAmountGebyr.pTidStr(showHHmm))
                    End If
                    alRow.AddRange(New String() {"", "", "", "", ""})
                    oListViewItemStruct = New MyListView.ListViewItemStruct(alRow, mTotalColor, "")
                    oListViewItemStruct.oTag = totCoinsDevIDAndAmountGebyr
                    mALRowsToListView.Add(oListViewItemStruct)
                End If

                ' At this point the box holds the sum of cards, other cards and coins; the
                ' assignment after the mobile-payment loop replaces it with the full sum.
                If mainInt.OreInAmount Then
                    TextBoxAmountTotal.Text = totTransDevIDAndAmountGebyr.Amount100Str
                Else
                    TextBoxAmountTotal.Text = totTransDevIDAndAmountGebyr.AmountStr
                End If
                For Each lDeviceIDAndAmountGebyr In mALMobilPay
                    lDeviceIDAndAmountGebyr.cardFirm = "MobilePay"
                    oListViewItemStruct = New MyListView.ListViewItemStruct(LineAll(lDeviceIDAndAmountGebyr), mSubColor, "")
                    oListViewItemStruct.oTag = lDeviceIDAndAmountGebyr
                    mALRowsToListView.Add(oListViewItemStruct)
                    totTransDevIDAndAmountGebyr.Add(lDeviceIDAndAmountGebyr)
                    totalMopay.Add(lDeviceIDAndAmountGebyr)
                    i = i + 1
                    ProgressBar1.Value = i
                Next
                If mALMobilPay.Count > 0 Then
                    alRow = New ArrayList
                    alRow.Add("Ialt")
                    If mainInt.OreInAmount Then
                        alRow.Add(totalMopay.Amount100Str)
                    Else
                        alRow.Add(totalMopay.AmountStr)
                    End If
                    alRow.Add("MobilePay")
                    alRow.Add("")
                    If mainInt.alleTransaktionerPtid Then
                        alRow.Add(totalMopay.pTidStr(showHHmm))
                    End If
                    alRow.AddRange(New String() {"", "", "", "", ""})
                    oListViewItemStruct = New MyListView.ListViewItemStruct(alRow, mTotalColor, "")
                    oListViewItemStruct.oTag = totalMopay
                    mALRowsToListView.Add(oListViewItemStruct)
                End If

                ' Set again after mobile payments so the shown total covers all four types.
                If mainInt.OreInAmount Then
                    TextBoxAmountTotal.Text = totTransDevIDAndAmountGebyr.Amount100Str
                Else
                    TextBoxAmountTotal.Text = totTransDevIDAndAmountGebyr.AmountStr
                End If
                alRow = New ArrayList
                ' An empty result still gets one row, "Ingen data", which fits the single
                ' Information column chosen in HentOgVisData.
                If mALTransAction.Count = 0 And mALNoneTransAction.Count = 0 And mALCoins.Count = 0 And mALMobilPay.Count = 0 Then
                    alRow.Add("Ingen data")
                    oListViewItemStruct = New MyListView.ListViewItemStruct(alRow, mSubColor, "")
                Else
                    alRow.Add("Ialt")
                    If mainInt.OreInAmount Then
                        alRow.Add(totTransDevIDAndAmountGebyr.Amount100Str)
                    Else
                        alRow.Add(totTransDevIDAndAmountGebyr.AmountStr)
                    End If
                    alRow.Add("Alle typer")
                    alRow.Add("")
                    If mainInt.alleTransaktionerPtid Then
                        alRow.Add(totTransDevIDAndAmountGebyr.pTidStr(showHHmm))
                    End If
                    alRow.AddRange(New String() {"", "", "", "", ""})
                    ' This constructor overload takes a text colour and a back colour, so the
                    ' grand total shows white on blue.
                    oListViewItemStruct = New MyListView.ListViewItemStruct(alRow, Color.White, mGrandTotalColor, "")
                    oListViewItemStruct.oTag = totTransDevIDAndAmountGebyr
                End If
                mALRowsToListView.Add(oListViewItemStruct)

            Case Pay_Parm_Name.Gebyr
                ' Fee mode: each card row is added to the overall fee total, the card total and
                ' the per-card-type accumulator.
                For Each lDeviceIDAndAmountGebyr In mALTransAction
                    oListViewItemStruct = New MyListView.ListViewItemStruct(LineGebyr(lDeviceIDAndAmountGebyr), mSubColor, "")
                    oListViewItemStruct.oTag = lDeviceIDAndAmountGebyr
                    mALRowsToListView.Add(oListViewItemStruct)
                    totDeviceIDAndAmountGebyr.Add(lDeviceIDAndAmountGebyr)
                    totTransDevIDAndAmountGebyr.Add(lDeviceIDAndAmountGebyr)
                    ' The first record of a card type starts a new accumulator with DeviceID -1
                    ' and no card number, so it is not taken for a real machine row; later records
                    ' of that type are added to it. Writing the accumulator back after Add keeps
                    ' the stored entry current whether DeviceIDAndAmountGebyr is a value or
                    ' reference type.
                    If mSortedLis.IndexOfKey(lDeviceIDAndAmountGebyr.cardFirm) < 0 Then
                        tempDeviceIDAndAmountGebyr = New DeviceIDAndAmountGebyr
                        tempDeviceIDAndAmountGebyr.DeviceID = -1
                        tempDeviceIDAndAmountGebyr.cardNbr = ""
                        tempDeviceIDAndAmountGebyr.cardFirm = lDeviceIDAndAmountGebyr.cardFirm
                        tempDeviceIDAndAmountGebyr.Add(lDeviceIDAndAmountGebyr)
                        mSortedLis(tempDeviceIDAndAmountGebyr.cardFirm) = tempDeviceIDAndAmountGebyr
                    Else
                        tempDeviceIDAndAmountGebyr = mSortedLis(lDeviceIDAndAmountGebyr.cardFirm)
                        tempDeviceIDAndAmountGebyr.Add(lDeviceIDAndAmountGebyr)
                        mSortedLis(tempDeviceIDAndAmountGebyr.cardFirm) = tempDeviceIDAndAmountGebyr
                    End If
                    i = i + 1
                    ProgressBar1.Value = i
                Next
                ' When coins also carry fees, the card sum is only a grey "Kort" subtotal and the
                ' blue grand total comes after the coin rows; otherwise the card sum is itself the
                ' blue grand total.
                If mainInt.gebyrOnCoin Then
                    alRow = New ArrayList
                    alRow.Add("Ialt")
                    alRow.Add("Kort")
                    alRow.Add("")
                    alRow.Add(totTransDevIDAndAmountGebyr.Amount100Str)
                    alRow.Add(totTransDevIDAndAmountGebyr.Gebyr)
                    alRow.Add("")
                    oListViewItemStruct = New MyListView.ListViewItemStruct(alRow, mTotalColor, "")
                    oListViewItemStruct.oTag = totTransDevIDAndAmountGebyr
                    mALRowsToListView.Add(oListViewItemStruct)
                Else
                    alRow = New ArrayList
                    alRow.Add("Ialt")
                    alRow.Add("")
                    alRow.Add("")
                    alRow.Add(totDeviceIDAndAmountGebyr.Amount100Str)
                    alRow.Add(totDeviceIDAndAmountGebyr.Gebyr)
                    alRow.Add("")
                    oListViewItemStruct = New MyListView.ListViewItemStruct(alRow, Color.White, mGrandTotalColor, "")
                    oListViewItemStruct.oTag = totDeviceIDAndAmountGebyr
                    mALRowsToListView.Add(oListViewItemStruct)
                End If
                ' One grey row per card type, with type, amount and fee, following the card total
                ' row.
                For Each tempDeviceIDAndAmountGebyr In mSortedLis.Values
                    alRow = New ArrayList
                    alRow.Add("")
                    alRow.Add("")
                    alRow.Add(tempDeviceIDAndAmountGebyr.cardFirm)
                    alRow.Add(tempDeviceIDAndAmountGebyr.Amount100Str)
                    alRow.Add(tempDeviceIDAndAmountGebyr.Gebyr)
                    alRow.Add("")
                    oListViewItemStruct = New MyListView.ListViewItemStruct(alRow, mTotalColor, "")
                    oListViewItemStruct.oTag = tempDeviceIDAndAmountGebyr
                    mALRowsToListView.Add(oListViewItemStruct)
                Next
                ' Coin rows are added to totDeviceIDAndAmountGebyr, so from here on it holds cards
                ' plus coins, and the grand total and text boxes below include both.
                If mainInt.gebyrOnCoin Then
                    For Each lDeviceIDAndAmountGebyr In mALCoins
                        oListViewItemStruct = New MyListView.ListViewItemStruct(LineGebyr(lDeviceIDAndAmountGebyr), mSubColor, "")
                        oListViewItemStruct.oTag = lDeviceIDAndAmountGebyr
                        mALRowsToListView.Add(oListViewItemStruct)
                        totDeviceIDAndAmountGebyr.Add(lDeviceIDAndAmountGebyr)
                        totCoinsDevIDAndAmountGebyr.Add(lDeviceIDAndAmountGebyr)
                    Next

                    alRow = New ArrayList
                    alRow.Add("Ialt")
                    alRow.Add("Mønt")
                    alRow.Add("")
                    alRow.Add(totCoinsDevIDAndAmountGebyr.Amount100Str)
                    alRow.Add(totCoinsDevIDAndAmountGebyr.Gebyr)
                    alRow.Add("")
                    oListViewItemStruct = New MyListView.ListViewItemStruct(alRow, mTotalColor, "")
                    oListViewItemStruct.oTag = totCoinsDevIDAndAmountGebyr
                    mALRowsToListView.Add(oListViewItemStruct)

                    ' The grand-total row carries its summed parking time after five blanks,
                    ' beyond the six Gebyr columns.
                    alRow = New ArrayList
                    alRow.Add("Ialt")
                    alRow.Add("")
                    alRow.Add("")
                    alRow.Add(totDeviceIDAndAmountGebyr.Amount100Str)
                    alRow.Add(totDeviceIDAndAmountGebyr.Gebyr)
                    alRow.AddRange(New String() {"", "", "", "", ""})
                    alRow.Add(totDeviceIDAndAmountGebyr.pTidStr(showHHmm))
                    oListViewItemStruct = New MyListView.ListViewItemStruct(alRow, Color.White, mGrandTotalColor, "")
                    oListViewItemStruct.oTag = totDeviceIDAndAmountGebyr
                    mALRowsToListView.Add(oListViewItemStruct)
                End If
                ' In fee mode both boxes show the card total, plus coins when gebyrOnCoin is set.
                TextBoxAmountTotal.Text = totDeviceIDAndAmountGebyr.Amount100Str
                TextBoxGebyrTotal.Text = totDeviceIDAndAmountGebyr.Gebyr
        End Select

    End Sub
    'Print
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        ' Builds the print header from the picker dates and machine IDs; with machines 4 and 9
        ' selected the second line reads "Automater : 4, 9". With no machines selected only the
        ' date line with its <br> is returned.
        Dim automatAL As List(Of Long)
        Dim i As Integer
        Dim ret As New System.Text.StringBuilder

        ret.Append(DateTimePickerFraDato.Value.ToShortDateString & "  - " & DateTimePickerTilDato.Value.ToShortDateString & " <br>")

        automatAL = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID
        For i = 0 To automatAL.Count - 1
            If i = 0 Then
                ret.Append("Automater : ")
            End If
            If i > 0 Then
                ret.Append(", ")
            End If
            ret.Append(automatAL(i).ToString)
        Next
        Return ret.ToString
    End Function

#End Region

#Region "Master/Details"
    ''' <summary>
    ''' The name under which column widths are stored and read back.
    ''' </summary>
    Public ReadOnly Property UserControlName As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property
    ''' <summary>
    ''' Called by the host when this control becomes the detail view. It clears and reinitialises
    ''' only if the master or change stamp differs from the previous call, so the first call always
    ''' does unless it passes -1 and an empty master. The control itself is returned so the host can
    ''' place it.
    ''' </summary>
    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        If lastChange <> changeAt Or currentMaster <> master Then
            listContext.ClearListView()
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function

#End Region
    ''' <summary>
    ''' Flips HH:mm display, stores the choice at once, and rewrites the parking-time cell of the
    ''' rows already shown instead of querying again.
    ''' </summary>
    Private Sub MenuItemShowHHmmMenu_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim devID As DeviceIDAndAmountGebyr
        If mShowHHmmMenu IsNot Nothing Then
            mShowHHmmMenu.Checked = Not mShowHHmmMenu.Checked
            showHHmm = mShowHHmmMenu.Checked
            If showHHmm Then
                ' The setting is written under the same section and key that Init reads, so the
                ' choice is kept for the next Init.
                glbNewIniFile.AddKey("SHOW_ALLTRANSAK_HHMM", "TRUE", "GENEREL", False, Nothing)
            Else
                glbNewIniFile.AddKey("SHOW_ALLTRANSAK_HHMM", "FALSE", "GENEREL", False, Nothing)
            End If
            glbNewIniFile.Save()
            Me.ListViewTransAction.BeginUpdate()
            For Each litem As ListViewItem In Me.ListViewTransAction.Items
                ' Index 4 is the P-tid column in the ALL layout (Automat, Kr, Type, Tidspunkt,
                ' P-tid), and the menu is visible only when that column exists. Both detail and
                ' total rows carry a DeviceIDAndAmountGebyr tag, so the check covers subtotals
                ' too, while the single-cell "Ingen data" row fails the count check.
                If TypeOf litem.Tag Is DeviceIDAndAmountGebyr AndAlso litem.SubItems.Count > 4 Then
                    devID = litem.Tag
                    litem.SubItems(4).Text = devID.pTidStr(showHHmm)
                End If
            Next
            Me.ListViewTransAction.EndUpdate()
        End If

    End Sub

End Class

End Namespace
