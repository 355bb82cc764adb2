' Shows one of six transaction summaries for a chosen date and time window in a single list view.
' The TransActionTypeE given to the constructor fixes which summary. The constructor sets the ini
' section, control name and group caption for that variant. ButtonUpdate_Click then dispatches to
' a HentOgVisData_ method, which fetches per-device sums (and, for the card variants, per-issuer
' sums) from Util.DataLayer, builds the column headers, fills the shared row list
' mALRowsToListView through Insert helpers and hands that list to a new MyListView displayed
' through listContext. ChangeMaster clears the list and runs Init, which sets the hasInit flag
' that GemTid needs before it stores a time, and column widths are read by mUserControlName when
' headers are built and written back when the control is hidden.
Imports Sydalor

Namespace UserControls
''' <summary>
''' Implements PrintAndSave through MakePrintHeader and UserControlName, and MainUserinterface
''' through ChangeMaster.
''' </summary>
Public Class UserControlTransAction
    Inherits System.Windows.Forms.UserControl
    Implements PrintAndSave, MainUserinterface
    ''' <summary>
    ''' mi supplies navigation and the OreInAmount and gebyrOnCoin switches read later. _type fixes
    ''' the variant, because every later dispatch reads transType.
    ''' </summary>
    Public Sub New(ByVal mi As MainFormInterface, ByVal _type As TransActionTypeE)
        MyBase.New()

        'Dette kald er nødvendigt for Windows Form-designeren.
        InitializeComponent()

        transType = _type
        mainInt = mi
        ' Each case sets the ini section that GemTid writes to, the name that column widths are
        ' saved under, and the caption. lblKard is shown for KreditCardTra, GebyrCardTra and
        ' DebitCardTra and hidden for the other three. If _type matched no case, the field
        ' defaults TRANSACTION and USERCONTROLSTATUSCOINS would stay in force.
        Select Case transType
            Case TransActionTypeE.KreditCardTra
                mTRANSACTIONSection = "CREDITCARDTRANSACTION"
                mUserControlName = "USERCONTROLCREDITCARDTRANSACTION"
                GroupBoxTransAction.Tag = "Kort transaktioner"
                GroupBoxTransAction.Text = "Kort transaktioner"
                lblKard.Visible = True
            Case TransActionTypeE.GebyrCardTra
                mTRANSACTIONSection = "GEBYRTRANSACTION"
                mUserControlName = "USERCONTROLGEBYRTRANSACTION"
                GroupBoxTransAction.Tag = "Gebyrer på transaktioner"
                GroupBoxTransAction.Text = "Gebyrer på transaktioner"
                lblKard.Visible = True
            Case TransActionTypeE.DebitCardTra
                mTRANSACTIONSection = "DEBITCARDTRANSACTION"
                mUserControlName = "USERCONTROLDEBITCARDTRANSACTION"
                GroupBoxTransAction.Tag = "Benzin Kort transaktioner"
                GroupBoxTransAction.Text = "Benzin Kort transaktioner"
                lblKard.Visible = True
            Case TransActionTypeE.CoinCardTra
                mTRANSACTIONSection = "COINTRANSACTION"
                mUserControlName = "USERCONTROLCOINTRANSACTION"
                GroupBoxTransAction.Tag = "Mønt transaktioner"
                GroupBoxTransAction.Text = "Mønt transaktioner"
                lblKard.Visible = False
            Case TransActionTypeE.MobilPayTra
                mTRANSACTIONSection = "MOBILEPAYTRANSACTION"
                mUserControlName = "USERCONTROLMOBILEPAYTRANSACTION"
                GroupBoxTransAction.Tag = "MobilePay transaktioner"
                GroupBoxTransAction.Text = "MobilePay transaktioner"
                lblKard.Visible = False
            Case TransActionTypeE.SwippTra
                mTRANSACTIONSection = "SWIPPTRANSACTION"
                mUserControlName = "USERCONTROLSWIPPTRANSACTION"
                GroupBoxTransAction.Tag = "Swipp transaktioner"
                GroupBoxTransAction.Text = "Swipp transaktioner"
                lblKard.Visible = False
        End Select

        ' Must follow the Select Case, because it reads GroupBoxTransAction.Tag as its title, and
        ' the Tag only holds the variant caption once the case above has run.
        listContext = New ListViewContextMenu(ListViewTransAction, GroupBoxTransAction.Tag.ToString, Me)

    End Sub


#Region "Private variables"
    ''' <summary>
    ''' Host form interface: navigation back to the right panel, plus the OreInAmount and
    ''' gebyrOnCoin switches that change amount formatting and whether coin figures are merged into
    ''' the gebyr list.
    ''' </summary>
    Private mainInt As MainFormInterface

    ''' <summary>
    ''' Selects the data source, the columns and the amount formatting used by ButtonUpdate_Click;
    ''' the value is stored once, in the constructor.
    ''' </summary>
    Public Enum TransActionTypeE
        KreditCardTra
        DebitCardTra
        CoinCardTra
        GebyrCardTra
        MobilPayTra
        SwippTra
    End Enum
    Private transType As TransActionTypeE
    ''' <summary>
    ''' Holds the current MyListView in ListViewShow; each fetch replaces it, and ChangeMaster
    ''' clears the list view through it.
    ''' </summary>
    Private listContext As ListViewContextMenu
#End Region

    Private Sub PictureClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        '--- Close 
        mainInt.ShowNavigationInRightPanel()
    End Sub

    ''' <summary>
    ''' Fills blank time boxes with the full-day window 00:00 to 23:59, so a first fetch covers
    ''' whole days; text already present is kept on later calls. Setting hasInit lets GemTid save.
    ''' </summary>
    Private Sub Init()
        If ComboBoxFraTid.Text = "" Then ComboBoxFraTid.Text = "00:00"
        If ComboBoxTilTid.Text = "" Then ComboBoxTilTid.Text = "23:59"
        hasInit = True
    End Sub

    ''' <summary>
    ''' The fetch runs synchronously on the UI thread, so the wait cursor and progress bar frame it,
    ''' and the fetch methods call Application.DoEvents between queries to let the form repaint. The
    ''' total box is cleared first so the previous figure does not stay while new rows are built.
    ''' </summary>
    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click
        Me.Cursor = Cursors.WaitCursor
        TextBoxAmountTotal.Text = ""
        ProgressBar1.Visible = True

        Select Case transType
            Case TransActionTypeE.KreditCardTra
                HentOgVisData_KreditCard()
            Case TransActionTypeE.DebitCardTra
                HentOgVisData_DebitCard()
            Case TransActionTypeE.CoinCardTra
                HentOgVisData_Coin()
            Case TransActionTypeE.GebyrCardTra
                HentOgVisData_Gebyr()
            Case TransActionTypeE.MobilPayTra
                HentOgVisData_MobilePay()
            Case TransActionTypeE.SwippTra
                HentOgVisData_Swipp()
        End Select
        ' The coin path also hides the bar inside its own helper; this line covers the other five
        ' paths.
        ProgressBar1.Visible = False
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Lists gebyr per device and then per card issuer, with coin gebyr merged into the device list
    ''' when mainInt.gebyrOnCoin is set. gebyr values are integers shown as value \ 100, a comma,
    ''' then value Mod 100.
    ''' </summary>
    Private Sub HentOgVisData_Gebyr()
        Dim al As New ArrayList
        Dim cols As New ArrayList
        Dim newTrList As SortedList(Of Long, Util.Data.DeviceIDAndAmount)
        Dim firmList As SortedList(Of String, Util.Data.CardFirmAndAmount)

        LabelCount.Text = "0"

        ' Keyed by device ID; the time boxes are passed as text, unchanged, next to the picker
        ' dates.
        newTrList = Util.DataLayer.TransActionTable.HentTransActionStatusByDate(dtpFraDato.Value, dtpTilDato.Value, ComboBoxFraTid.Text, ComboBoxTilTid.Text)
        Application.DoEvents()
        ' Stays Nothing unless coins are merged; InsertCardFirmIntoALRowsToListView_Gebyr tests
        ' for Nothing to skip its issuer subtotal and coin rows.
        Dim totals As Util.Data.CardFirmAndAmount = Nothing
        If mainInt.gebyrOnCoin Then
            Dim coinTrList As SortedList(Of Long, Util.Data.DeviceIDAndAmount)
            coinTrList = Util.DataLayer.CoinEvents.HentCoinStatusByDate(dtpFraDato.Value, dtpTilDato.Value, ComboBoxFraTid.Text, ComboBoxTilTid.Text)
            Application.DoEvents()
            totals = New Util.Data.CardFirmAndAmount
            totals.CardFirm = "Mønt"
            ' Each coin device adds to the Mønt totals and to the device list. A device already
            ' present has its Amount, gebyr and Count raised; a coin-only device gets a new entry
            ' with withPart True. Example: device 7 with card gebyr 300 and coin gebyr 150 gives
            ' one row 7 with gebyr 450.
            For Each devAndAm As Util.Data.DeviceIDAndAmount In coinTrList.Values
                totals.Amount += devAndAm.Amount
                totals.gebyr += devAndAm.gebyr
                totals.Count += devAndAm.Count
                Dim trDevAndAm As Util.Data.DeviceIDAndAmount = Nothing
                If newTrList.TryGetValue(devAndAm.DeviceID, trDevAndAm) Then
                    trDevAndAm.Amount += devAndAm.Amount
                    trDevAndAm.gebyr += devAndAm.gebyr
                    trDevAndAm.Count += devAndAm.Count
                Else
                    trDevAndAm = New Util.Data.DeviceIDAndAmount
                    trDevAndAm.DeviceID = devAndAm.DeviceID
                    trDevAndAm.Amount = devAndAm.Amount
                    trDevAndAm.gebyr = devAndAm.gebyr
                    trDevAndAm.Count = devAndAm.Count
                    trDevAndAm.withPart = True
                    newTrList.Item(trDevAndAm.DeviceID) = trDevAndAm
                End If
            Next
            Application.DoEvents()
        End If

        firmList = Util.DataLayer.TransActionTable.HentTransActionCardFirmSum(dtpFraDato.Value, dtpTilDato.Value, ComboBoxFraTid.Text, ComboBoxTilTid.Text)
        Application.DoEvents()

        Dim newWidth As Integer
        ' With no device rows, one Information column is built to hold the Ingen data row.
        If newTrList.Count = 0 Then
            cols.Add(New MyListView.ColumnStruct("Information", -2, HorizontalAlignment.Left))
        Else
            ' Widths are looked up by control name and header text, so renaming a header loses its
            ' saved width.
            newWidth = GetColumnWidth(mUserControlName, "Automat")
            cols.Add(New MyListView.ColumnStruct("Automat", newWidth, HorizontalAlignment.Left))
            newWidth = GetColumnWidth(mUserControlName, "Gebyr")
            cols.Add(New MyListView.ColumnStruct("Gebyr", newWidth, HorizontalAlignment.Right))
            newWidth = GetColumnWidth(mUserControlName, "Antal")
            cols.Add(New MyListView.ColumnStruct("Antal", newWidth, HorizontalAlignment.Right))
        End If

        ' Cleared here because both _Gebyr helpers only append.
        mALRowsToListView.Clear()
        InsertIntoALRowsToListView_Gebyr(newTrList)

        ' Issuer rows follow the device block and are skipped when there are no device rows, even
        ' if firmList holds entries.
        If newTrList.Count > 0 Then
            InsertCardFirmIntoALRowsToListView_Gebyr(firmList, totals)
        End If
        '------ update ListView Header 
        listContext.ListViewShow = (New MyListView(ListViewTransAction, StdHeader, cols, mALRowsToListView, 1))
        ' A new MyListView is built on each update and stored in listContext before Display, which
        ' is passed listContext itself.
        listContext.ListViewShow.Display(listContext)

        ' Read after Display, so it counts what the list view now holds.
        LabelCount.Text = ListViewTransAction.Items.Count.ToString

    End Sub

    Private Sub HentOgVisData_MobilePay()
        ' Same display path as Swipp; only the data-layer source differs.
        VisMobilBetalinger(Util.DataLayer.MobilPayment.HentCoinStatusByDate(dtpFraDato.Value, dtpTilDato.Value, ComboBoxFraTid.Text, ComboBoxTilTid.Text))
    End Sub

    Private Sub HentOgVisData_Swipp()
        ' Same display path as MobilePay; only the data-layer source differs.
        VisMobilBetalinger(Util.DataLayer.SwippPayment.HentCoinStatusByDate(dtpFraDato.Value, dtpTilDato.Value, ComboBoxFraTid.Text, ComboBoxTilTid.Text))
    End Sub

    ''' <summary>
    ''' MobilePay and Swipp have no issuer section. The row list is cleared inside
    ''' InsertIntoALRowsToListView.
    ''' </summary>
    Private Sub VisMobilBetalinger(ByVal newTrList As SortedList(Of Long, Util.Data.DeviceIDAndAmount))
        Dim al As New ArrayList
        Dim cols As New ArrayList
        Cursor = Cursors.WaitCursor
        LabelCount.Text = "0"

        ' Columns as in the card view: Automat, Kr and Antal, or a single Information column when
        ' there is no data.
        If newTrList.Count = 0 Then
            cols.Add(New MyListView.ColumnStruct("Information", -2, HorizontalAlignment.Left))
        Else
            Dim newWidth As Integer
            newWidth = GetColumnWidth(mUserControlName, "Automat")
            cols.Add(New MyListView.ColumnStruct("Automat", newWidth, HorizontalAlignment.Left))
            newWidth = GetColumnWidth(mUserControlName, "Kr")
            cols.Add(New MyListView.ColumnStruct("Kr", newWidth, HorizontalAlignment.Right))
            newWidth = GetColumnWidth(mUserControlName, "Antal")
            cols.Add(New MyListView.ColumnStruct("Antal", newWidth, HorizontalAlignment.Right))
        End If

        ' Device rows only; rows with withPart follow the OreInAmount formatting in
        ' InsertIntoALRowsToListView.
        InsertIntoALRowsToListView(newTrList)
        listContext.ListViewShow = (New MyListView(ListViewTransAction, StdHeader, cols, mALRowsToListView, 1))
        listContext.ListViewShow.Display(listContext)

        LabelCount.Text = ListViewTransAction.Items.Count.ToString
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Appends one row per issuer. When coins is given, it then appends an Ialt kort subtotal of
    ''' the issuers alone and a coin row. A grand total row comes last. Example: issuers with gebyr
    ''' 1000 and 234 and coins with 111 give Ialt kort 12,34 and Ialt 13,45.
    ''' </summary>
    Private Sub InsertCardFirmIntoALRowsToListView_Gebyr(ByVal li As SortedList(Of String, Util.Data.CardFirmAndAmount), ByVal coins As Util.Data.CardFirmAndAmount)

        Dim totalAmount As Long
        Dim totalCount As Long
        Dim alrow As ArrayList
        Dim progressValue As Integer
        Dim cardTotals As New Util.Data.CardFirmAndAmount
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = li.Count
        For Each firmAndAmount As Util.Data.CardFirmAndAmount In li.Values

            alrow = New ArrayList
            With firmAndAmount
                ' A CardFirm of Nothing makes ToString throw; the exception is caught and the row
                ' shows UKENDT_KORT instead. An empty name is not caught and is shown as it is.
                Try
                    alrow.Add(.CardFirm.ToString)
                Catch ex As Exception
                    alrow.Add(KortPrefix.KortType.UKENDT_KORT.ToString)
                End Try

                ' cardTotals sums the issuer rows only, so the Ialt kort row excludes coins.
                cardTotals.Amount += .Amount
                cardTotals.Count += .Count
                cardTotals.gebyr += .gebyr


                ' Integer division and Mod split gebyr into a whole part and a remainder: 1234
                ' gives 12 and 34, shown as 12,34.
                alrow.Add((.gebyr \ 100).ToString & "," & (.gebyr Mod 100).ToString(",0#"))
                alrow.Add(.Count.ToString)
            End With
            Dim listitem As New MyListView.ListViewItemStruct(alrow, mSubColor, "")
            mALRowsToListView.Add(listitem)
            ' The running totals use gebyr, not Amount, so the grand total matches the gebyr
            ' column.
            totalAmount += firmAndAmount.gebyr
            totalCount += firmAndAmount.Count
            progressValue += 1
            ProgressBar1.Value = progressValue
        Next
        If Not coins Is Nothing Then
            alrow = New ArrayList
            alrow.Add("Ialt kort")
            With cardTotals
                alrow.Add((.gebyr \ 100).ToString & "," & (.gebyr Mod 100).ToString(",0#"))
                alrow.Add(.Count.ToString)
            End With
            ' The subtotal row uses the grey mTotalColor, set apart from the blue grand total.
            Dim listitem As New MyListView.ListViewItemStruct(alrow, mTotalColor, "")
            mALRowsToListView.Add(listitem)

            alrow = New ArrayList

            With coins
                Try
                    alrow.Add(.CardFirm.ToString)
                Catch ex As Exception
                    alrow.Add(KortPrefix.KortType.UKENDT_KORT.ToString)
                End Try
                alrow.Add((.gebyr \ 100).ToString & "," & (.gebyr Mod 100).ToString(",0#"))
                alrow.Add(.Count.ToString)
            End With
            listitem = New MyListView.ListViewItemStruct(alrow, mSubColor, "")
            mALRowsToListView.Add(listitem)
            ' Coin gebyr is added after the subtotal row is written, so only the grand total
            ' includes it.
            totalAmount += coins.gebyr
            totalCount += coins.Count
        End If


        ' Overwrites the device total left by InsertIntoALRowsToListView_Gebyr, so the box ends
        ' with the issuer-plus-coin sum.
        TextBoxAmountTotal.Text = (totalAmount \ 100).ToString & "," & (totalAmount Mod 100).ToString(",0#")
        alrow = New ArrayList
        ' With no issuers, the closing row is Ingen data even if coin rows were just added, and no
        ' Ialt row is written.
        If li.Count = 0 Then
            alrow.Add("Ingen data")
            Dim myListItem As New MyListView.ListViewItemStruct(alrow, mSubColor, "")
            mALRowsToListView.Add(myListItem)
        Else
            alrow.Add("Ialt")
            alrow.Add((totalAmount \ 100).ToString & "," & (totalAmount Mod 100).ToString(",0#"))
            alrow.Add(totalCount.ToString)
            Dim myListItem As New MyListView.ListViewItemStruct(alrow, Color.White, mGrandTotalColor, "")
            mALRowsToListView.Add(myListItem)
        End If

    End Sub

    ''' <summary>
    ''' Lists gebyr per device, followed by a closing row, formatted as whole,remainder like the
    ''' issuer rows.
    ''' </summary>
    Private Sub InsertIntoALRowsToListView_Gebyr(ByVal trList As SortedList(Of Long, Util.Data.DeviceIDAndAmount))
        Dim totalAmount As Long
        Dim totalCount As Long
        Dim alrow As ArrayList
        Dim progressValue As Integer
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = trList.Count
        For Each deviceIDAndAmount As Util.Data.DeviceIDAndAmount In trList.Values

            alrow = New ArrayList
            With deviceIDAndAmount
                alrow.Add(.DeviceID.ToString)
                alrow.Add((.gebyr \ 100).ToString & "," & (.gebyr Mod 100).ToString(",0#"))
                alrow.Add(.Count.ToString)
            End With
            Dim listitem As New MyListView.ListViewItemStruct(alrow, mSubColor, "")
            mALRowsToListView.Add(listitem)
            totalAmount += deviceIDAndAmount.gebyr
            totalCount += deviceIDAndAmount.Count
            progressValue += 1
            ProgressBar1.Value = progressValue
            ' Set on each pass, so the box grows while the loop runs and ends holding the full
            ' device total.
            TextBoxAmountTotal.Text = (totalAmount \ 100).ToString & "," & (totalAmount Mod 100).ToString(",0#")
        Next

        alrow = New ArrayList
        If trList.Count = 0 Then
            alrow.Add("Ingen data")
            Dim myListItem As New MyListView.ListViewItemStruct(alrow, mSubColor, "")
            mALRowsToListView.Add(myListItem)
        Else
            ' In the merged case this total includes coin gebyr, because the coin figures were
            ' already folded into trList.
            alrow.Add("Ialt automater")
            alrow.Add((totalAmount \ 100).ToString & "," & (totalAmount Mod 100).ToString(",0#"))
            alrow.Add(totalCount.ToString)
            Dim myListItem As New MyListView.ListViewItemStruct(alrow, Color.White, mGrandTotalColor, "")
            mALRowsToListView.Add(myListItem)
        End If

    End Sub

    ''' <summary>
    ''' Lists Amount per device and then per card issuer from TransActionTable, each block closed by
    ''' its own Ialt row.
    ''' </summary>
    Private Sub HentOgVisData_KreditCard()
        Dim al As New ArrayList
        Dim cols As New ArrayList
        Dim newTrList As SortedList(Of Long, Util.Data.DeviceIDAndAmount)
        Dim firmList As SortedList(Of String, Util.Data.CardFirmAndAmount)

        LabelCount.Text = "0"

        newTrList = Util.DataLayer.TransActionTable.HentTransActionStatusByDate(dtpFraDato.Value, dtpTilDato.Value, ComboBoxFraTid.Text, ComboBoxTilTid.Text)
        Application.DoEvents()
        firmList = Util.DataLayer.TransActionTable.HentTransActionCardFirmSum(dtpFraDato.Value, dtpTilDato.Value, ComboBoxFraTid.Text, ComboBoxTilTid.Text)
        Application.DoEvents()

        Dim newWidth As Integer
        If newTrList.Count = 0 Then
            cols.Add(New MyListView.ColumnStruct("Information", -2, HorizontalAlignment.Left))
        Else
            newWidth = GetColumnWidth(mUserControlName, "Automat")
            cols.Add(New MyListView.ColumnStruct("Automat", newWidth, HorizontalAlignment.Left))
            newWidth = GetColumnWidth(mUserControlName, "Kr")
            cols.Add(New MyListView.ColumnStruct("Kr", newWidth, HorizontalAlignment.Right))
            newWidth = GetColumnWidth(mUserControlName, "Antal")
            cols.Add(New MyListView.ColumnStruct("Antal", newWidth, HorizontalAlignment.Right))
        End If

        ' InsertIntoALRowsToListView clears the list again itself, so the issuer rows must be
        ' added after it.
        mALRowsToListView.Clear()
        InsertIntoALRowsToListView(newTrList)

        If newTrList.Count > 0 Then
            InsertCardFirmIntoALRowsToListView(firmList)
        End If
        '------ update ListView Header 
        listContext.ListViewShow = (New MyListView(ListViewTransAction, StdHeader, cols, mALRowsToListView, 1))
        listContext.ListViewShow.Display(listContext)

        LabelCount.Text = ListViewTransAction.Items.Count.ToString

    End Sub

    ''' <summary>
    ''' Each Amount is formatted by its own withPart flag. The closing total uses one format, chosen
    ''' by whether any row had withPart. Example: Amount 12345 with withPart shows 123,45 when
    ''' mainInt.OreInAmount is set and 123 when it is not; without withPart it shows 12345.
    ''' </summary>
    Private Sub InsertIntoALRowsToListView(ByVal trList As SortedList(Of Long, Util.Data.DeviceIDAndAmount))
        Dim totalAmount As Long = 0
        Dim totalCount As Long = 0
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = trList.Count
        Dim alrow As ArrayList
        Dim progressValue As Integer
        Dim withPart As Boolean = False
        ' Clears the shared list itself, so callers get the device rows first and must append
        ' anything else afterwards.
        mALRowsToListView.Clear()
        For Each deviceIDAndAmount As Util.Data.DeviceIDAndAmount In trList.Values
            alrow = New ArrayList
            With deviceIDAndAmount
                alrow.Add(.DeviceID.ToString)
                If .withPart Then
                    withPart = True
                    If mainInt.OreInAmount Then
                        ' PadLeft keeps two remainder digits: 12305 shows as 123,05.
                        alrow.Add((.Amount \ 100).ToString & "," & (.Amount Mod 100).ToString.PadLeft(2, "0"c))
                    Else
                        alrow.Add((.Amount \ 100).ToString)
                    End If
                Else
                    alrow.Add(.Amount.ToString)
                End If
                alrow.Add(.Count.ToString)
            End With
            Dim listitem As New MyListView.ListViewItemStruct(alrow, mSubColor, "")
            mALRowsToListView.Add(listitem)
            ' The total adds the raw Amount whatever withPart says. The text box below and the
            ' Ialt row divide it by 100 only if at least one row had withPart.
            totalAmount += deviceIDAndAmount.Amount
            totalCount += deviceIDAndAmount.Count
            progressValue += 1
            ProgressBar1.Value = progressValue
        Next
        ' One withPart row is enough to switch the whole total to the divided format.
        If withPart Then
            If mainInt.OreInAmount Then
                TextBoxAmountTotal.Text = (totalAmount \ 100).ToString & "," & (totalAmount Mod 100).ToString.PadLeft(2, "0"c)
            Else
                TextBoxAmountTotal.Text = (totalAmount \ 100).ToString
            End If
        Else
            TextBoxAmountTotal.Text = totalAmount.ToString
        End If

        alrow = New ArrayList
        ' With an empty list, the only row is Ingen data, and the text box above still shows 0.
        If trList.Count = 0 Then
            alrow.Add("Ingen data")
            Dim myListItem As New MyListView.ListViewItemStruct(alrow, mSubColor, "")
            mALRowsToListView.Add(myListItem)
        Else
            alrow.Add("Ialt")
            If withPart Then
                If mainInt.OreInAmount Then
                    alrow.Add((totalAmount \ 100).ToString & "," & (totalAmount Mod 100).ToString(",0#"))
                Else
                    alrow.Add((totalAmount \ 100).ToString)
                End If
            Else
                alrow.Add(totalAmount.ToString)
            End If
            alrow.Add(totalCount.ToString)
            Dim myListItem As New MyListView.ListViewItemStruct(alrow, Color.White, mGrandTotalColor, "")
            mALRowsToListView.Add(myListItem)
        End If

    End Sub


    ''' <summary>
    ''' Applies the same per-row and total formatting rules per issuer, and a null or empty CardFirm
    ''' shows as UKENDT_KORT. It neither clears the list nor touches TextBoxAmountTotal, so the box
    ''' keeps the device total.
    ''' </summary>
    Private Sub InsertCardFirmIntoALRowsToListView(ByVal li As SortedList(Of String, Util.Data.CardFirmAndAmount))
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = li.Count
        Dim totalAmount As Long
        Dim totalCount As Long
        Dim alrow As ArrayList
        Dim progressValue As Integer
        Dim withPart As Boolean = False
        For Each firmAndAmount As Util.Data.CardFirmAndAmount In li.Values

            alrow = New ArrayList
            With firmAndAmount
                If String.IsNullOrEmpty(.CardFirm) Then
                    alrow.Add(KortPrefix.KortType.UKENDT_KORT.ToString)
                Else
                    alrow.Add(.CardFirm.ToString)
                End If
                If .withPart Then
                    withPart = True
                    If mainInt.OreInAmount Then
                        alrow.Add((.Amount \ 100).ToString & "," & (.Amount Mod 100).ToString(",0#"))
                    Else
                        alrow.Add((.Amount \ 100).ToString)
                    End If
                Else
                    alrow.Add(.Amount.ToString)
                End If
                alrow.Add(.Count.ToString)
            End With
            Dim listitem As New MyListView.ListViewItemStruct(alrow, mSubColor, "")
            mALRowsToListView.Add(listitem)
            ' Raw Amount is summed whatever withPart says; only the Ialt row formatting depends on
            ' it.
            totalAmount += firmAndAmount.Amount
            totalCount += firmAndAmount.Count
            progressValue += 1
            ProgressBar1.Value = progressValue
        Next

        alrow = New ArrayList
        If li.Count = 0 Then
            alrow.Add("Ingen data")
            Dim myListItem As New MyListView.ListViewItemStruct(alrow, mSubColor, "")
            mALRowsToListView.Add(myListItem)
        Else
            alrow.Add("Ialt")
            If withPart Then
                If mainInt.OreInAmount Then
                    alrow.Add((totalAmount \ 100).ToString & "," & (totalAmount Mod 100).ToString(",0#"))
                Else
                    alrow.Add((totalAmount \ 100).ToString)
                End If
            Else
                alrow.Add(totalAmount.ToString)
            End If
            alrow.Add(totalCount.ToString)
            Dim myListItem As New MyListView.ListViewItemStruct(alrow, Color.White, mGrandTotalColor, "")
            mALRowsToListView.Add(myListItem)
        End If

    End Sub


#Region "Debit"

    ''' <summary>
    ''' Reads from NoneTransActionTable; amounts are shown as stored, with no division by 100 and no
    ''' OreInAmount check.
    ''' </summary>
    Private Sub HentOgVisData_DebitCard()
        Dim al As New ArrayList
        Dim cols As New ArrayList
        Dim newTrList As SortedList(Of Long, Util.Data.DeviceIDAndAmount)
        Dim firmList As SortedList(Of String, Util.Data.CardFirmAndAmount)

        newTrList = Util.DataLayer.NoneTransActionTable.HentNoneTransActionStatusByDate(dtpFraDato.Value, dtpTilDato.Value, ComboBoxFraTid.Text, ComboBoxTilTid.Text)
        Application.DoEvents()
        firmList = Util.DataLayer.NoneTransActionTable.HentNoneTransActionCardFirmSum(dtpFraDato.Value, dtpTilDato.Value, ComboBoxFraTid.Text, ComboBoxTilTid.Text)
        Application.DoEvents()

        Dim newWidth As Integer
        If newTrList.Count = 0 Then
            cols.Add(New MyListView.ColumnStruct("Information", -2, HorizontalAlignment.Left))
        Else
            newWidth = GetColumnWidth(mUserControlName, "Automat")
            cols.Add(New MyListView.ColumnStruct("Automat", newWidth, HorizontalAlignment.Left))
            newWidth = GetColumnWidth(mUserControlName, "Kr")
            cols.Add(New MyListView.ColumnStruct("Kr", newWidth, HorizontalAlignment.Right))
            newWidth = GetColumnWidth(mUserControlName, "Antal")
            cols.Add(New MyListView.ColumnStruct("Antal", newWidth, HorizontalAlignment.Right))
        End If

        ' Cleared here because both _DebitCard helpers only append.
        mALRowsToListView.Clear()
        InsertIntoALRowsToListView_DebitCard(newTrList)
        If newTrList.Count > 0 Then
            InsertCardFirmIntoALRowsToListView_DebitCard(firmList)
        End If

        listContext.ListViewShow = (New MyListView(ListViewTransAction, StdHeader, cols, mALRowsToListView, 1))
        listContext.ListViewShow.Display(listContext)

        LabelCount.Text = ListViewTransAction.Items.Count.ToString
    End Sub

    ''' <summary>
    ''' Device rows with raw Amount values and a closing Ialt row.
    ''' </summary>
    Private Sub InsertIntoALRowsToListView_DebitCard(ByVal trList As SortedList(Of Long, Util.Data.DeviceIDAndAmount))
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = trList.Count
        Dim totalAmount As Long
        Dim totalCount As Long
        Dim alrow As ArrayList
        Dim progressValue As Integer
        For Each deviceIDAndAmount As Util.Data.DeviceIDAndAmount In trList.Values

            alrow = New ArrayList
            With deviceIDAndAmount
                alrow.Add(.DeviceID.ToString)
                alrow.Add(.Amount.ToString)
                alrow.Add(.Count.ToString)
            End With
            Dim listitem As New MyListView.ListViewItemStruct(alrow, mSubColor, "")
            mALRowsToListView.Add(listitem)
            totalAmount += deviceIDAndAmount.Amount
            totalCount += deviceIDAndAmount.Count
            progressValue += 1
            ProgressBar1.Value = progressValue
            ' Updated each pass; it ends as the device total unless issuer rows follow.
            TextBoxAmountTotal.Text = totalAmount.ToString
        Next

        alrow = New ArrayList
        If trList.Count = 0 Then
            alrow.Add("Ingen data")
            Dim myListItem As New MyListView.ListViewItemStruct(alrow, mSubColor, "")
            mALRowsToListView.Add(myListItem)
        Else
            alrow.Add("Ialt")
            alrow.Add(totalAmount.ToString)
            alrow.Add(totalCount.ToString)
            Dim myListItem As New MyListView.ListViewItemStruct(alrow, Color.White, mGrandTotalColor, "")
            mALRowsToListView.Add(myListItem)
        End If

    End Sub

    ''' <summary>
    ''' Issuer rows with raw Amount values and their own Ialt row, appended after the device block.
    ''' </summary>
    Private Sub InsertCardFirmIntoALRowsToListView_DebitCard(ByVal li As SortedList(Of String, Util.Data.CardFirmAndAmount))
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = li.Count
        Dim totalAmount As Long
        Dim totalCount As Long
        Dim alrow As ArrayList
        Dim progressValue As Integer
        For Each firmAndAmount As Util.Data.CardFirmAndAmount In li.Values

            alrow = New ArrayList
            With firmAndAmount
                alrow.Add(.CardFirm.ToString)
                alrow.Add(.Amount.ToString)
                alrow.Add(.Count.ToString)
            End With
            Dim listitem As New MyListView.ListViewItemStruct(alrow, mSubColor, "")
            mALRowsToListView.Add(listitem)
            totalAmount += firmAndAmount.Amount
            totalCount += firmAndAmount.Count
            progressValue += 1
            ProgressBar1.Value = progressValue
            ' Overwrites the device total, so when issuer rows exist the box ends with the issuer
            ' total.
            TextBoxAmountTotal.Text = totalAmount.ToString
        Next

        alrow = New ArrayList
        If li.Count = 0 Then
            alrow.Add("Ingen data")
            Dim myListItem As New MyListView.ListViewItemStruct(alrow, mSubColor, "")
            mALRowsToListView.Add(myListItem)
        Else
            alrow.Add("Ialt")
            alrow.Add(totalAmount.ToString)
            alrow.Add(totalCount.ToString)
            Dim myListItem As New MyListView.ListViewItemStruct(alrow, Color.White, mGrandTotalColor, "")
            mALRowsToListView.Add(myListItem)
        End If

    End Sub

#End Region

#Region "Coins"

    ''' <summary>
    ''' Lists coin Amount per device from CoinEvents, with no issuer section.
    ''' </summary>
    Private Sub HentOgVisData_Coin()
        Dim al As New ArrayList
        Dim cols As New ArrayList
        Dim newTrList As SortedList(Of Long, Util.Data.DeviceIDAndAmount)

        Cursor = Cursors.WaitCursor
        LabelCount.Text = "0"

        newTrList = Util.DataLayer.CoinEvents.HentCoinStatusByDate(dtpFraDato.Value, dtpTilDato.Value, ComboBoxFraTid.Text, ComboBoxTilTid.Text)
        ' With no devices, one Information column holds the Ingen data row.
        If newTrList.Count = 0 Then
            cols.Add(New MyListView.ColumnStruct("Information", -2, HorizontalAlignment.Left))
        Else
            Dim newWidth As Integer
            newWidth = GetColumnWidth(mUserControlName, "Automat")
            cols.Add(New MyListView.ColumnStruct("Automat", newWidth, HorizontalAlignment.Left))
            newWidth = GetColumnWidth(mUserControlName, "Kr")
            cols.Add(New MyListView.ColumnStruct("Kr", newWidth, HorizontalAlignment.Right))
            newWidth = GetColumnWidth(mUserControlName, "Antal")
            cols.Add(New MyListView.ColumnStruct("Antal", newWidth, HorizontalAlignment.Right))
        End If
        ' This helper clears the list and shows and hides the progress bar itself.
        insertIntoALRowsToListView_Coin(newTrList)

        listContext.ListViewShow = (New MyListView(ListViewTransAction, StdHeader, cols, mALRowsToListView, 1))
        listContext.ListViewShow.Display(listContext)


        LabelCount.Text = ListViewTransAction.Items.Count.ToString
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Each Amount is divided by 100 and truncated both for display and before it is added, so the
    ''' total is the sum of the truncated values: amounts 250 and 250 show 2 and 2, with total 4.
    ''' </summary>
    Private Sub insertIntoALRowsToListView_Coin(ByVal trList As SortedList(Of Long, Util.Data.DeviceIDAndAmount))
        Dim al As ArrayList
        Dim progressValue As Integer
        Dim myListItem As MyListView.ListViewItemStruct
        Dim totalAmount As Long = 0
        Dim totalCount As Long = 0

        ' Blank until the loop sets it; an empty list leaves it blank.
        TextBoxAmountTotal.Text = ""
        ProgressBar1.Visible = True

        mALRowsToListView.Clear()
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = trList.Count
        For Each deviceIDAndAmount As Util.Data.DeviceIDAndAmount In trList.Values

            al = New ArrayList
            With deviceIDAndAmount
                al.Add(.DeviceID.ToString)
                al.Add((.Amount \ 100).ToString)
                al.Add(.Count.ToString)
            End With
            myListItem = New MyListView.ListViewItemStruct(al, mSubColor, "")
            mALRowsToListView.Add(myListItem)
            totalAmount += deviceIDAndAmount.Amount \ 100
            totalCount += deviceIDAndAmount.Count
            progressValue += 1
            ProgressBar1.Value = progressValue
            TextBoxAmountTotal.Text = totalAmount.ToString
        Next

        al = New ArrayList
        If trList.Count = 0 Then
            al.Add("Ingen data")
            myListItem = New MyListView.ListViewItemStruct(al, mSubColor, "")
        Else
            al.Add("Ialt")
            al.Add(totalAmount.ToString)
            al.Add(totalCount.ToString)
            myListItem = New MyListView.ListViewItemStruct(al, Color.White, mGrandTotalColor, "")
        End If
        ' Either case yields exactly one closing row, added once here.
        mALRowsToListView.Add(myListItem)
        ProgressBar1.Visible = False
    End Sub

#End Region

    ''' <summary>
    ''' Stores a time box's text under key pName in this variant's ini section and saves the file at
    ''' once. Nothing happens until Init has set hasInit. The range test compares strings, so it
    ''' relies on two-digit hours: 09:30 passes, while 9:30 sorts after 23:59 and is refused.
    ''' </summary>
    Private Sub GemTid(ByVal pName As String, ByVal pObj As ComboBox)
        If hasInit Then
            If pObj.Text >= "00:00" And pObj.Text <= "23:59" Then
                glbNewIniFile.AddKey(pName, pObj.Text, mTRANSACTIONSection, False, Nothing)
                glbNewIniFile.Save()
            Else
                MessageBox.Show(Me, "Fejl i tid min. '00:00' max. '23:59'", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub


#Region "PrintAndSave"

    'udskriv og gem

    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        ' Gives the selected window as from date and time, a dash, then to date and time, with
        ' dates in the current culture's short format.
        Dim headerText As New System.Text.StringBuilder
        headerText.Append(dtpFraDato.Value.ToShortDateString & " " & ComboBoxFraTid.Text & " - " & dtpTilDato.Value.ToShortDateString & " " & ComboBoxTilTid.Text)

        Return headerText.ToString
    End Function

#End Region

#Region "ChangeMaster"

#Region "MainUserinterface"

    ''' <summary>
    ''' False until Init runs; GemTid does nothing while it is False.
    ''' </summary>
    Dim hasInit As Boolean = False
    Dim currentMaster As String = ""
    ''' <summary>
    ''' Starts at -1 so that, on the first ChangeMaster, any other change stamp counts as a change.
    ''' </summary>
    Dim lastChange As Long = -1
    ''' <summary>
    ''' Clears the list and reruns Init when the master or the change stamp differs from the
    ''' previous call, then records both. The first call does this unless it passes an empty master
    ''' with stamp -1. Returns the control itself for the host to show.
    ''' </summary>
    Public Function ChangeMaster(master As String, changeAt As Long) As System.Windows.Forms.UserControl Implements MainUserinterface.ChangeMaster
        If lastChange <> changeAt Or currentMaster <> master Then
            listContext.ClearListView()
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function

    ''' <summary>
    ''' Also the key under which column widths are read and saved.
    ''' </summary>
    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property
#End Region

#End Region


#Region "Private variable"

    ''' <summary>
    ''' ListViewItemStruct rows shared by all Insert helpers: a fetch clears it, the helpers append
    ''' in display order, and the whole list goes to MyListView.
    ''' </summary>
    Private mALRowsToListView As New ArrayList
    ''' <summary>
    ''' Replaced in the constructor by the variant's section name.
    ''' </summary>
    Private mTRANSACTIONSection As String = "TRANSACTION"
    ''' <summary>
    ''' Background for ordinary device, issuer and coin rows.
    ''' </summary>
    Private mSubColor As Drawing.Color = Color.FromKnownColor(KnownColor.Window)
    ''' <summary>
    ''' Background for the Ialt kort subtotal row.
    ''' </summary>
    Private mTotalColor As Drawing.Color = Color.LightGray
    ''' <summary>
    ''' Background of the closing Ialt rows, drawn with white text.
    ''' </summary>
    Private mGrandTotalColor As Drawing.Color = Color.Blue

#End Region


#Region "User Control form property"

    ''' <summary>
    ''' Replaced in the constructor by the variant's name, so each variant saves its own column
    ''' widths.
    ''' </summary>
    Private mUserControlName As String = "USERCONTROLSTATUSCOINS"

    ''' <summary>
    ''' Widths are saved on hide only after the control has been shown at least once, which keeps
    ''' widths from being written for a list that never appeared.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        If Me.Visible = True Then
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                SaveColumnWidth(mUserControlName, ListViewTransAction)
            End If
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

#End Region

#Region "User Control form property"
    ''' <summary>
    ''' Set on the first show and never reset here, so every later hide saves widths.
    ''' </summary>
    Private mSaveColumnWidth As Boolean = False

#End Region


#Region "Save properties"
#End Region

End Class
End Namespace
