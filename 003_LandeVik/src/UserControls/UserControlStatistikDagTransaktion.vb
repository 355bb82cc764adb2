' Builds a per-day statistics table of card transactions, coin events and, when any exist,
' NoneTransActionTable records for the selected devices over a chosen date range.
' ButtonUpdate_Click queries the three sources and creates one LineDataGrp per selected device
' plus an aggregate group. HentOgVisData then feeds each record into its groups, which route it to
' a LineData row by calendar day and to a total row. Each group emits its day rows followed by its
' total row into mALRowsToListView, which MyListView renders with column widths persisted through
' [global] under mUserControlName. ChangeMaster clears the list and reloads the device checklist
' when the host signals a change.
Imports System.DateTime
Imports System.Text
Imports Sydalor.Util
Imports Sydalor.Util.DataLayer

Namespace UserControls
Public Class UserControlStatistikDagTransaktion
    Implements MainUserinterface, PrintAndSave

    ''' <summary>
    ''' Wraps ListViewTransAction; its ListViewShow is replaced on every refresh, and ChangeMaster
    ''' clears it.
    ''' </summary>
    Private listContext As ListViewContextMenu
    ''' <summary>
    ''' Rows handed to MyListView, each an ArrayList of cell values from LineData.Show; cleared and
    ''' refilled on every refresh.
    ''' </summary>
    Private mALRowsToListView As New ArrayList
    Private mALTransAction As ArrayList
    ''' <summary>
    ''' Only reloaded when NoneTransActionTable.HasData returns True; otherwise it keeps its
    ''' previous contents or stays Nothing.
    ''' </summary>
    Private mALNoneTransAction As ArrayList
    Private mALCoins As List(Of CoinEvents)


    ''' <summary>
    ''' One group per selected device ID, keyed by that ID; a record whose device is not a key goes
    ''' into no per-device group.
    ''' </summary>
    Dim mRefList As SortedList(Of Long, LineDataGrp)
    ''' <summary>
    ''' Aggregate group built with ID 0, so its rows show "Alle" in the Automat column.
    ''' </summary>
    Dim mAllGrp As LineDataGrp
    Private mSubColor As Color = Color.FromKnownColor(System.Drawing.KnownColor.Window)
    Private mTotalColor As Color = Color.LightGray
    Private mGrandTotalColor As Color = Color.Blue
    Private mUserControlName As String = "USERCONTROLSTATISTIKDAGTRANSAKTION"
    ''' <summary>
    ''' Set once the control has been shown, so hiding it before it was ever visible saves nothing;
    ''' the flag is never cleared again.
    ''' </summary>
    Private mSaveColumnWidth As Boolean = False
    Private mSumRows As Integer

    Private mainInt As MainFormInterface
    Public Sub New(ByVal mi As MainFormInterface)
        ' This call is required by the Windows Form Designer.
        mainInt = mi
        InitializeComponent()

        ' Tag must be set in the designer, because the same text also names the list for
        ' ListViewContextMenu.
        GroupBoxTransAction.Text = GroupBoxTransAction.Tag.ToString

        listContext = New ListViewContextMenu(ListViewTransAction, GroupBoxTransAction.Tag.ToString, Me)
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                [global].SaveColumnWidth(mUserControlName, ListViewTransAction)

            End If
        End If
    End Sub

    Private Sub PictureClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click

        ' Saves widths before the host swaps the right panel.
        [global].SaveColumnWidth(mUserControlName, ListViewTransAction)
        mainInt.ShowNavigationInRightPanel()
    End Sub

    Private Sub Init()
        ' Reloads the device checklist that GetSelectedAutomaterID and GetSelectedAutomater read
        ' later.
        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)
    End Sub

    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click
        Cursor = Cursors.WaitCursor

        Dim sQuery As New StringBuilder
        Dim sQueryOr As New StringBuilder
        Dim sQueryChk As New StringBuilder

        TextBoxAmountTotal.Text = ""
        ProgressBar1.Visible = True
        Dim astringDev As String = ""

        Dim fraDato As DateTime = DateTimePickerFraDato.Value
        Dim tilDato As DateTime = DateTimePickerTilDato.Value

        ' The range runs from midnight of the start day to 23:59:59 of the end day; style 105 in
        ' CONVERT matches the dd-MM-yyyy text produced here.
        With sQuery
            .Append("ReturnCode = 0 AND ")
            .Append("(TransactionTimeStampDT BETWEEN  ")
            .Append("CONVERT(DATETIME, '" + fraDato.ToString("dd-MM-yyyy") + " 00:00:00', 105) AND ")
            .Append("CONVERT(DATETIME, '" + tilDato.ToString("dd-MM-yyyy") + " 23:59:59', 105)) AND ")
            .Append(" Amount100 > 0 ") 'afvis kun betalinger
        End With

        Dim aDev As New List(Of Long)
        aDev = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID()
        If aDev.Count <> 0 Then
            ' Builds an IN list from the selected IDs, so IDs 3 and 7 give " IN (3 , 7)"; with
            ' nothing selected astringDev stays empty and no device condition is added.
            For i As Integer = 0 To aDev.Count - 1

                If i = 0 Then
                    astringDev = " IN (" & aDev(i)
                Else
                    astringDev = astringDev & " , " & aDev(i)
                End If
            Next
            astringDev = astringDev + ")"
        End If

        If astringDev <> "" Then
            sQuery.Append(" AND (DEVICEID " + astringDev + ")")
        End If
        mALTransAction = TransActionTable.HentAlle(sQuery.ToString)

        ' Coin events use their own time and DEVICE_ID columns with the same day range and device
        ' list, and get no ReturnCode or amount condition.
        sQueryChk.Append("(CoinEvents.ClientTime BETWEEN  ")
        sQueryChk.Append("CONVERT(DATETIME, '" + fraDato.ToString("dd-MM-yyyy") + " 00:00:00', 105) AND ")
        sQueryChk.Append("CONVERT(DATETIME, '" + tilDato.ToString("dd-MM-yyyy") + " 23:59:59', 105)) ")

        If astringDev <> "" Then
            sQueryChk.Append(" AND (DEVICE_ID " + astringDev + ")")
        End If

        mALCoins = CoinEvents.HentAlle(sQueryChk.ToString)

        Dim showManCard As Boolean = NoneTransActionTable.HasData()
        If showManCard Then
            ' Reuses the transaction filter, so this table must have the ReturnCode,
            ' TransactionTimeStampDT, Amount100 and DEVICEID columns.
            mALNoneTransAction = NoneTransActionTable.HentAlle(sQuery.ToString)
        End If
        ' gebyrOnCard and showManCard decide whether the fee and Benzinkort cells exist in every
        ' row of every group.
        mAllGrp = New LineDataGrp(0, fraDato, tilDato, mainInt.gebyrOnCard, showManCard)
        ' With no device selected this list is empty; because the aggregate is shown only for more
        ' than one device, the table then gets no rows.
        mRefList = MakeRefList(aDev, fraDato, tilDato, mainInt.gebyrOnCard, showManCard)


        HentOgVisData(showManCard)


        ProgressBar1.Visible = False

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' A duplicate ID keeps only its first group, and the SortedList emits the device groups in
    ''' ascending ID order.
    ''' </summary>
    Private Function MakeRefList(ByVal au As List(Of Long), _
                                   ByVal start As DateTime, _
                                   ByVal slut As DateTime, _
                                   ByVal showgebyr As Boolean, _
                                   ByVal showManCard As Boolean) As SortedList(Of Long, LineDataGrp)
        MakeRefList = New SortedList(Of Long, LineDataGrp)
        Dim lz As LineDataGrp
        For Each v In au
            lz = New LineDataGrp(v, start, slut, showgebyr, showManCard)
            If MakeRefList.IndexOfKey(v) < 0 Then
                MakeRefList.Add(v, lz)
            End If
        Next
    End Function

    Private Sub HentOgVisData(ByVal showManCard As Boolean)
        Dim myRow As New System.Collections.ArrayList
        Dim myAL As New System.Collections.ArrayList

        Dim lz As LineDataGrp

        LabelCount.Text = "0"
        ' Lets the reset count label repaint before the grouping runs on the UI thread.
        System.Windows.Forms.Application.DoEvents()

        ' The column set and order must match the cells LineData.Show emits: the fee and
        ' Benzinkort columns appear under the same flags that make Show add those cells.
        Dim width As Integer = [global].GetColumnWidth(mUserControlName, "Automat")
        myAL.Add(New MyListView.ColumnStruct("Automat", width, HorizontalAlignment.Left))
        width = [global].GetColumnWidth(mUserControlName, "Dag")
        myAL.Add(New MyListView.ColumnStruct("Dag", width, HorizontalAlignment.Left))
        width = [global].GetColumnWidth(mUserControlName, "Transaktioner")
        myAL.Add(New MyListView.ColumnStruct("Transaktioner", width, HorizontalAlignment.Right))
        width = [global].GetColumnWidth(mUserControlName, "Mønt [kr]")
        myAL.Add(New MyListView.ColumnStruct("Mønt [kr]", width, HorizontalAlignment.Right))
        width = [global].GetColumnWidth(mUserControlName, "Kort [kr]")
        myAL.Add(New MyListView.ColumnStruct("Kort [kr]", width, HorizontalAlignment.Right))

        If mainInt.gebyrOnCard Then
            width = [global].GetColumnWidth(mUserControlName, "Gebyr [kr]")
            myAL.Add(New MyListView.ColumnStruct("Gebyr [kr]", width, HorizontalAlignment.Right))
        End If

        If showManCard Then
            width = [global].GetColumnWidth(mUserControlName, "Benzinkort [kr]")
            myAL.Add(New MyListView.ColumnStruct("Benzinkort [kr]", width, HorizontalAlignment.Right))
        End If
        width = [global].GetColumnWidth(mUserControlName, "Total [kr]")
        myAL.Add(New MyListView.ColumnStruct("Total [kr]", width, HorizontalAlignment.Right))

        ' Card transactions reach mAllGrp only when their device has a group, while coin events
        ' and NoneTransActionTable records below are added to mAllGrp regardless.
        For Each t As TransActionTable In mALTransAction
            lz = Nothing
            If mRefList.TryGetValue(t.DeviceID, lz) Then
                lz.Add(t)
                mAllGrp.Add(t)
            End If
        Next
        For Each c As CoinEvents In mALCoins
            lz = Nothing
            If mRefList.TryGetValue(c.Device_ID, lz) Then
                lz.Add(c)
            End If
            mAllGrp.Add(c)
        Next


        If showManCard And Not mALNoneTransAction Is Nothing Then
            For Each t As NoneTransActionTable In mALNoneTransAction
                lz = Nothing
                If mRefList.TryGetValue(t.DeviceID, lz) Then
                    lz.Add(t)
                End If
                mAllGrp.Add(t)

            Next
        End If

        mALRowsToListView.Clear()
        ' The aggregate block comes first and only when more than one device is selected; with a
        ' single device the queries are filtered to that device, so it would repeat that device's
        ' figures.
        If mRefList.Count > 1 Then
            mAllGrp.Show(mainInt.OreInAmount, mALRowsToListView)
        End If
        For Each t As LineDataGrp In mRefList.Values
            t.Show(mainInt.OreInAmount, mALRowsToListView)
        Next


        listContext.ListViewShow = New MyListView(ListViewTransAction, [global].StdHeader, myAL, mALRowsToListView, 0)
        listContext.ListViewShow.Display(listContext)

        ' SubItems(1) is the Dag column, where LineData.Show writes "Total" for a group's total
        ' row.
        For Each itm As ListViewItem In ListViewTransAction.Items
            If itm.SubItems(1).Text = "Total" Then
                itm.BackColor = mTotalColor
            Else
                itm.BackColor = mSubColor
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the date range and an HTML line break, then "Automater : " with the selected device
    ''' IDs separated by commas; nothing follows the break when no device is selected.
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader

        Dim sb As New StringBuilder
        sb.Append(DateTimePickerFraDato.Value.ToShortDateString & "  - " & DateTimePickerTilDato.Value.ToShortDateString & " <br>")

        Dim dav As New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)

        dav = UserControlCheckedListBoxAutomater1.GetSelectedAutomater()
        Dim i As Integer
        For i = 0 To dav.Count - 1
            If i = 0 Then sb.Append("Automater : ")
            If i > 0 Then sb.Append(", ")
            sb.Append(dav(i).Device_ID)
        Next i

        Return sb.ToString
    End Function

#Region "privat class"


    ''' <summary>
    ''' Accumulates one row of figures for one device, or for all devices when aRef is below 1, on
    ''' one day, or for a whole group when dateRef is MinValue. Amounts are kept in hundredths.
    ''' </summary>
    Private Class LineData

        Private sGebyr As Boolean
        Private sManCard As Boolean
        Private dateRef As DateTime
        Private aRef As Long
        Private count As Long
        Private coinAmount As Long
        Private cardAmount As Long
        Private gebyrAmount As Long
        Private manAmount As Long

        Public Sub New(ByVal showgebyr As Boolean, _
                       ByVal showManCard As Boolean, _
                       ByVal rDate As DateTime, _
                       ByVal automat As Long)
            sGebyr = showgebyr
            sManCard = showManCard
            ' MinValue, which has zero ticks, is kept as it is to mark a total row; any other date
            ' is cut to its day so it matches the keys returned by the Shared Key overloads.
            If rDate.Ticks < 1 Then
                dateRef = rDate
            Else
                dateRef = rDate.Date
            End If
            aRef = automat
            count = 0
            coinAmount = 0
            cardAmount = 0
            gebyrAmount = 0
            manAmount = 0
        End Sub

        Public Function Key() As DateTime
            Return dateRef
        End Function
        ''' <summary>
        ''' Each overload reduces a timestamp to its calendar day, the key under which LineDataGrp
        ''' finds the day row.
        ''' </summary>
        Public Shared Function Key(ByVal d As DateTime) As DateTime
            Return d.Date
        End Function
        Public Shared Function Key(ByVal c As CoinEvents) As DateTime
            Return c.ClientTime.Date
        End Function
        Public Shared Function Key(ByVal t As TransActionTable) As DateTime
            Return t.TransactionTimeStampDT.Date
        End Function
        Public Shared Function Key(ByVal t As NoneTransActionTable) As DateTime
            Return t.TransactionTimeStampDT.Date
        End Function

        ''' <summary>
        ''' Coin Amount is in whole units, so it is scaled to hundredths; each event also raises the
        ''' Transaktioner count alongside card and NoneTransActionTable records.
        ''' </summary>
        Public Sub Add(ByVal c As CoinEvents)
            count += 1
            coinAmount += (c.Amount * 100)
        End Sub
        Public Sub Add(ByVal t As TransActionTable)
            count += 1
            cardAmount += t.Amount100
            ' The fee is summed even when its column is hidden; it only enters the shown total
            ' when sGebyr is set.
            gebyrAmount += t.Gebyr100
        End Sub
        Public Sub Add(ByVal t As NoneTransActionTable)
            count += 1
            manAmount += t.Amount100
        End Sub
        ''' <summary>
        ''' Cells follow the column order built in HentOgVisData. With shOre, amounts print as units
        ''' plus two-digit hundredths, so 12345 gives "123,45"; without it integer division drops
        ''' the hundredths, giving 123.
        ''' </summary>
        Public Function Show(ByVal shOre As Boolean) As ArrayList
            Show = New ArrayList
            If aRef < 1 Then
                Show.Add("Alle")
            Else
                Show.Add(aRef)
            End If
            If dateRef.Ticks < 1 Then
                Show.Add("Total")
            Else
                Show.Add(dateRef)
            End If
            Show.Add(count)
            If shOre Then
                ' Coin amounts are whole units, so the hundredths are always zero.
                Show.Add((coinAmount \ 100).ToString + ",00")
            Else
                Show.Add(coinAmount \ 100)
            End If
            If shOre Then
                Show.Add((cardAmount \ 100).ToString + "," + (cardAmount Mod 100).ToString("D2"))
            Else
                Show.Add(cardAmount \ 100)
            End If
            If sGebyr Then
                If shOre Then
                    Show.Add((gebyrAmount \ 100).ToString + "," + (gebyrAmount Mod 100).ToString("D2"))
                Else
                    Show.Add(gebyrAmount \ 100)
                End If

            End If
            If sManCard Then
                If shOre Then
                    Show.Add((manAmount \ 100).ToString + "," + (manAmount Mod 100).ToString("D2"))
                Else
                    Show.Add(manAmount \ 100)
                End If
            End If
            ' Only amounts whose columns are shown are added, so coin 5000, card 12345 and a
            ' hidden fee of 300 give 17345, shown as "173,45".
            Dim tt As Long = (coinAmount + cardAmount)
            If sGebyr Then tt += gebyrAmount
            If sManCard Then tt += manAmount
            If shOre Then
                Show.Add((tt \ 100).ToString + "," + (tt Mod 100).ToString("D2"))
            Else
                Show.Add(tt \ 100)
            End If
        End Function
    End Class

    ''' <summary>
    ''' Holds one LineData per day of the range plus a total row, for one device, or for all devices
    ''' when built with an ID below 1.
    ''' </summary>
    Private Class LineDataGrp

        Public name As String

        ''' <summary>
        ''' Keyed by calendar day, so day rows come out in ascending date order.
        ''' </summary>
        Private list As SortedList(Of DateTime, LineData)
        ''' <summary>
        ''' Kept outside list with a MinValue date, so no day lookup can hit it and Show always
        ''' emits it last.
        ''' </summary>
        Private total As LineData

        Private _showManCard As Boolean
        Public Sub New(ByVal na As Long, _
                       ByVal start As DateTime, _
                       ByVal slut As DateTime, _
                       ByVal showgebyr As Boolean, _
                       ByVal showManCard As Boolean)
            If na < 1 Then
                name = "Alle"
            Else
                name = na.ToString
            End If
            list = MakeRefList(na, start, slut, showgebyr, showManCard)
            total = New LineData(showgebyr, showManCard, MinValue, na)
            _showManCard = showManCard
        End Sub

        ''' <summary>
        ''' Adds the end day first, then walks forward from start one day at a time until it meets a
        ''' day already present. For days 1 to 3 of a month, day 3 is added first, the loop adds
        ''' days 1 and 2 and stops at day 3; if start is after slut, only the end day is listed.
        ''' </summary>
        Private Function MakeRefList(ByVal na As Long, _
                                       ByVal start As DateTime, _
                                       ByVal slut As DateTime, _
                                       ByVal showgebyr As Boolean, _
                                       ByVal showManCard As Boolean) As SortedList(Of DateTime, LineData)
            MakeRefList = New SortedList(Of DateTime, LineData)
            Dim lz = New LineData(showgebyr, showManCard, slut, na)
            MakeRefList.Add(lz.Key, lz)


            Dim rt As Boolean = True
            Dim i = start
            While rt AndAlso i.Date <= slut.Date
                lz = New LineData(showgebyr, showManCard, i, na)
                If MakeRefList.IndexOfKey(lz.Key) < 0 Then
                    MakeRefList.Add(lz.Key, lz)
                Else
                    rt = False
                End If
                i = i.AddDays(1)
            End While
        End Function
        ''' <summary>
        ''' A record whose day has no row in list still counts in the total row.
        ''' </summary>
        Public Sub Add(ByVal c As DataLayer.CoinEvents)
            Dim ld As LineData = Nothing
            If list.TryGetValue(LineData.Key(c), ld) Then
                ld.Add(c)
            End If
            total.Add(c)
        End Sub
        Public Sub Add(ByVal t As DataLayer.TransActionTable)
            Dim ld As LineData = Nothing
            If list.TryGetValue(LineData.Key(t), ld) Then
                ld.Add(t)
            End If
            total.Add(t)
        End Sub
        ''' <summary>
        ''' Ignored entirely when the group was built without showManCard, so the count and total
        ''' leave out records whose column is not shown.
        ''' </summary>
        Public Sub Add(ByVal t As DataLayer.NoneTransActionTable)
            If _showManCard Then
                Dim ld As LineData = Nothing
                If list.TryGetValue(LineData.Key(t), ld) Then
                    ld.Add(t)
                End If
                total.Add(t)
            End If
        End Sub
        ''' <summary>
        ''' Appends one cell list per day, then the total row, to out.
        ''' </summary>
        Public Sub Show(ByVal shOre As Boolean, _
                        ByRef out As ArrayList)
            For Each lz As LineData In list.Values
                out.Add(lz.Show(shOre))
            Next
            out.Add(total.Show(shOre))
        End Sub
    End Class
#End Region

#Region "PrintAndSave"


    Public ReadOnly Property UserControlName As String Implements PrintAndSave.UserControlName
        Get
            UserControlName = mUserControlName
        End Get
    End Property

#End Region

#Region "MainUserinterface"
    ''' <summary>
    ''' These start values make the first ChangeMaster call reload unless it passes an empty master
    ''' and -1.
    ''' </summary>
    Private currentMaster As String = ""
    Private lastChange As Long = -1

    ''' <summary>
    ''' Clears the list and reloads the checklist only when master or changeAt differs from the
    ''' previous call, so repeating the same values keeps the table on screen.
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

#End Region
End Class
End Namespace
