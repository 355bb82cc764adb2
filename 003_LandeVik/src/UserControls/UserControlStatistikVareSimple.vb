' Shows payment rows from three source tables (sortID 1, 2 and 3) for the machines and time span
' picked in the control, with one or more columns for each configured parameter, a subtotal per
' source and a grand total. ChangeMaster runs Init, which loads the parameter headers into
' paramHeadersSort and sets the udeValues and billetType flags. The OK button runs HentOgVisData:
' MakeHeader stores each header's column index, getVarer fills mALRowsToListView from three
' queries, and MakeView builds the detail and total lines from those indexes. MakeHeader must
' therefore run before MakeView, and Init must run before either.
Imports Sydalor.Util.Data
Imports System.Drawing.Printing
Imports LandeVik.SBS
Imports System.Data.SqlClient
Imports System.Diagnostics.CodeAnalysis

Namespace UserControls
Public Class UserControlStatistikVareSimple
    Inherits System.Windows.Forms.UserControl
    Implements PrintAndSave, MainUserinterfaceDynamic

    ''' <summary>
    ''' Rows from getVarer keyed by ParamData.Key (plus a suffix for duplicates). The key starts
    ''' with the sortID, so iteration yields all source-1 rows, then source 2, then source 3.
    ''' MakeView relies on that grouping to emit one subtotal per source.
    ''' </summary>
    Private mALRowsToListView As Collections.SortedList = Nothing

    ''' <summary>
    ''' Key used for the saved column widths in OnVisibleChanged and MakeHeader, and returned by
    ''' UserControlName.
    ''' </summary>
    Private mUserControlName As String = "USERCONTROLSTATISTIKVARESIMPLE"
    ''' <summary>
    ''' Becomes True the first time the control is shown and is never reset, so widths are saved on
    ''' every hide after the first show, never before.
    ''' </summary>
    Private mSaveColumnWidth As Boolean = False
    Private listContext As ListViewContextMenu

    Private mainInt As MainFormInterface

    ''' <summary>
    ''' ParamHeader objects keyed by the four-digit text of their Param ID. Iterating the values
    ''' therefore follows numeric ID order, which MakeHeader, MakeView and MakeSumLine all depend on
    ''' to agree on the column layout.
    ''' </summary>
    Private paramHeadersSort As New SortedList
    ''' <summary>
    ''' Index of the Dato column. MakeHeader sets it as the last column, and MakeView writes the
    ''' transaction time there.
    ''' </summary>
    Private datoColumn As Integer
    ''' <summary>
    ''' Set by Init when a Param ID appears again with a paramValue of 0 or more. It is passed to
    ''' AddBillet to choose counting by value.
    ''' </summary>
    Private udeValues As Boolean = False
    ''' <summary>
    ''' True when the Param -1 header's type is "BILLET" in any letter case. MakeView then totals
    ''' with AddBillet instead of Add.
    ''' </summary>
    Private billetType As Boolean = False

    ''' <summary>
    ''' Detail lines use mSubColor, per-source totals use mTotalColor, and the final all-sources
    ''' line uses mGrandTotalColor.
    ''' </summary>
    Private mSubColor As Color = Color.FromKnownColor(KnownColor.Window)
    Private mTotalColor As Color = Color.LightGray
    Private mGrandTotalColor As Color = Color.Blue

    ''' <summary>
    ''' ChangeMaster compares these with its arguments to decide whether to reload. Starting at ""
    ''' and -1, the first call reloads unless it passes exactly those values.
    ''' </summary>
    Private currentMaster As String = ""
    Private lastChange As Long = -1L

    ''' <summary>
    ''' mainInt is set first; listContext is built only after InitializeComponent, because it needs
    ''' the list view and group box created there. The group box Tag it receives is the designer
    ''' value, before Init overwrites it.
    ''' </summary>
    Public Sub New(ByVal mi As MainFormInterface)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        mainInt = mi
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        listContext = New ListViewContextMenu(ListViewVareSimple, GroupBoxVareSimple.Tag, Me)


    End Sub

    ''' <summary>
    ''' Hiding the control stores the current list view column widths under mUserControlName.
    ''' Showing it only arms that save.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        If Me.Visible Then
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                [Global].SaveColumnWidth(mUserControlName, ListViewVareSimple)
            End If
        End If
        MyBase.OnVisibleChanged(e)

    End Sub

    Private Sub PictureBoxClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub


    ''' <summary>
    ''' Returns "VareStatistik", extended with " - " and the header text when a Param -1 row is
    ''' found. With no reader, no row or a read error, the plain name is returned.
    ''' </summary>
    Public Function StatistikName() As String Implements MainUserinterfaceDynamic.StatistikName
        Dim dataBase As SolBase = SolBase.GetInstance
        Dim reader As SqlDataReader = dataBase.OpenDataReader(ParamHeader.SelectStrName(), Nothing)
        Dim sqlStr As String = "VareStatistik"
        If reader Is Nothing Then Return sqlStr

        Try
            If reader.Read Then
                ' ParamHeader.ID holds the Param column. The query returns only the Param -1
                ' row with the lowest table ID.
                Dim header As ParamHeader = ParamHeader.Parse(reader)
                sqlStr += " - " + header.text
            End If
        Catch ex As Exception

        Finally
            reader.Close()
        End Try
        Return sqlStr


    End Function

    ''' <summary>
    ''' Rebuilds the parameter headers from Pay_Param_Header. The Param -1 row supplies the group
    ''' box title and billetType; rows with Param 0 or below, including rows that failed to parse
    ''' (-999), are otherwise ignored. The first row for each Param ID of 1 or more becomes its
    ''' header. Later rows for the same ID with a paramValue are gathered into that header's
    ''' paramValueList. Example: rows (3,"A",,1) and (3,"B",,2) give header 0003 with a list
    ''' {"0001":A, "0002":B} and set udeValues.
    ''' </summary>
    Private Sub Init()

        ' Default title, kept when no Param -1 row is read.
        GroupBoxVareSimple.Tag = "VareStatistik"


        ' Cleared on every Init, so headers from an earlier load never survive into the new
        ' layout.
        paramHeadersSort.Clear()
        Dim dataBase As SolBase = SolBase.GetInstance
        Dim reader As SqlDataReader = dataBase.OpenDataReader(ParamHeader.SelectStr(), Nothing)

        udeValues = False
        billetType = False
        If Not reader Is Nothing Then
            Try

                Do While reader.Read
                    Dim header As ParamHeader = ParamHeader.Parse(reader)
                    If header.ID < 1 Then
                        If header.ID = -1 Then
                            GroupBoxVareSimple.Tag = header.text
                            billetType = (header.type.ToUpper = "BILLET")

                        End If
                    Else
                        Dim indx As Integer = paramHeadersSort.IndexOfKey(header.Key)
                        If indx < 0 Then
                            ' A paramValue of -1 (NULL in the table) marks a plain header;
                            ' anything else starts a per-value list with this row as its first
                            ' entry.
                            If header.paramValue > -1 Then
                                header.paramValueList = New Collections.SortedList
                                header.paramValueList.Add(header.KeyVal, header)
                            End If
                            paramHeadersSort.Add(header.Key, header)
                        Else
                            If header.paramValue > -1 Then
                                udeValues = True
                                Dim header2 As ParamHeader = paramHeadersSort.GetByIndex(indx)
                                ' A repeated paramValue for the same ID is ignored, so each value
                                ' gets one column.
                                If header2.paramValueList.IndexOfKey(header.KeyVal) < 0 Then
                                    header2.paramValueList.Add(header.KeyVal, header)
                                End If
                            End If
                        End If
                    End If
                Loop
            Catch ex As Exception

            Finally
                reader.Close()
            End Try
        End If

        ' With no usable header rows, sixteen generic headers "Parameter 1" to "Parameter 16" are
        ' made. They have no value lists and the default format, so each maps to P1..P16 in turn.
        If paramHeadersSort.Count < 1 Then
            For i As Integer = 1 To 16
                Dim header As New ParamHeader
                header.ID = i
                header.text = "Parameter " & i.ToString
                paramHeadersSort.Add(header.Key, header)
            Next
        End If
        GroupBoxVareSimple.Text = GroupBoxVareSimple.Tag

        ' Fills the machine list, then shows the label's Tag text followed by the number of
        ' machines listed.
        UserCntlChkLstBoxAutomatVareSimple.FillCheckedListBoxAutomater(False, Nothing)
        LabelAutomater.Text = LabelAutomater.Tag & " " & UserCntlChkLstBoxAutomatVareSimple.CheckedListBoxAutomater.Items.Count

    End Sub

    ''' <summary>
    ''' Keeps the date part of dateT and takes hours from characters 0-1 and minutes from characters
    ''' 3-4 of the time text, with seconds set to zero; "07:30" gives 07:30:00. Text shorter than
    ''' five characters, or with non-digits there, throws.
    ''' </summary>
    Private Function DateTimeConv(ByVal dateT As DateTime, ByVal timtS As String) As DateTime
        Return New DateTime(dateT.Year, dateT.Month, dateT.Day, Integer.Parse(timtS.Substring(0, 2)), Integer.Parse(timtS.Substring(3, 2)), 0)
    End Function

    ''' <summary>
    ''' Builds the column list and records indexes in the shared headers. Automat, Beløb and Type
    ''' are always columns 0, 1 and 2. Each header then adds one column, or one column per entry in
    ''' its value list, and Dato comes last. Example: header 1 plain and header 3 with two values
    ''' give header 1 column 3, the values columns 4 and 5, and Dato column 6. ArrayList.Add returns
    ''' the new index, which is stored in column.
    ''' </summary>
    Private Function MakeHeader() As ArrayList
        Dim ar As New ArrayList
        Dim columnWidth As Integer = GetColumnWidth(mUserControlName, "Automat")
        ar.Add(New MyListView.ColumnStruct("Automat", columnWidth, HorizontalAlignment.Center))
        columnWidth = GetColumnWidth(mUserControlName, "Beløb")
        ar.Add(New MyListView.ColumnStruct("Beløb", columnWidth, HorizontalAlignment.Right))
        columnWidth = GetColumnWidth(mUserControlName, "Type")
        ar.Add(New MyListView.ColumnStruct("Type", columnWidth, HorizontalAlignment.Right))


        For Each head As ParamHeader In paramHeadersSort.Values
            If Not (head Is Nothing) Then
                If head.ID > 0 Then
                    If Not (head.paramValueList Is Nothing) Then
                        For Each h As ParamHeader In head.paramValueList.Values
                            columnWidth = GetColumnWidth(mUserControlName, h.text)
                            h.column = ar.Add(New MyListView.ColumnStruct(h.text, columnWidth, HorizontalAlignment.Right))
                        Next
                    Else
                        columnWidth = GetColumnWidth(mUserControlName, head.text)
                        head.column = ar.Add(New MyListView.ColumnStruct(head.text, columnWidth, HorizontalAlignment.Right))
                    End If
                End If
            End If

        Next
        columnWidth = GetColumnWidth(mUserControlName, "Dato")
        datoColumn = ar.Add(New MyListView.ColumnStruct("Dato", columnWidth, HorizontalAlignment.Left))
        Return ar
    End Function

    ''' <summary>
    ''' Turns the sorted rows into list items. fsuds2, fsuds1 and coinSum total sources 1, 2 and 3,
    ''' fsuds3 totals everything, and inter, oct and coinCount count rows per source. fsuds3.sortID
    ''' also serves as "source of the previous detail line". It starts at 0, so no subtotal is
    ''' emitted before the first row. A subtotal line for a source is inserted just before the first
    ''' detail line of the next source, and the last source's subtotal after the loop.
    ''' </summary>
    Private Function MakeView() As ArrayList

        Dim ar As New ArrayList
        Dim fsuds3 As New ParamData
        Dim coinSum As New ParamData
        Dim fsuds2 As New ParamData
        Dim fsuds1 As New ParamData

        Dim inter As Integer = 0
        Dim oct As Integer = 0
        Dim coinCount As Integer = 0
        For Each d As Object In mALRowsToListView.Values
            ' ParamData is a Structure, so this unboxes a copy; the accumulators below are changed
            ' in place as local values.
            Dim data As ParamData = d
            Dim key As String = data.Key
            Select Case data.sortID
                Case 1
                    If billetType Then
                        fsuds2.AddBillet(data, udeValues)
                        fsuds3.AddBillet(data, udeValues)
                    Else
                        fsuds2.Add(data)
                        fsuds3.Add(data)
                    End If
                    inter += 1
                Case 2
                    If billetType Then
                        fsuds1.AddBillet(data, udeValues)
                        fsuds3.AddBillet(data, udeValues)
                    Else
                        fsuds1.Add(data)
                        fsuds3.Add(data)
                    End If
                    oct += 1
                Case 3
                    If billetType Then
                        coinSum.AddBillet(data, udeValues)
                        fsuds3.AddBillet(data, udeValues)
                    Else
                        coinSum.Add(data)
                        fsuds3.Add(data)
                    End If

                    coinCount += 1
            End Select
            ' Rows with a sortID above 3 still get a detail line but feed no total.
            If data.sortID > 0 Then
                Dim line As New ArrayList
                line.Add(data.DeviceID)
                line.Add(data.Amount)
                ' For source 2, any type other than "MEDLEMSKORT" (in any letter case) is shown as
                ' "Øvrige kort".
                If data.sortID = 2 Then
                    If data.Type.ToUpper = "MEDLEMSKORT" Then
                        line.Add(data.Type)
                    Else
                        line.Add("Øvrige kort")
                    End If

                Else
                    line.Add(data.Type)
                End If
                For Each head As ParamHeader In paramHeadersSort.Values
                    ' A plain header gets the formatted value of P<ID> in its column. A header
                    ' with a value list instead puts 1 in the column of the matching value.
                    ' Example: header 3 with values 1 and 2 in columns 4 and 5, and a row with P3
                    ' = 2, gives key "0002", so column 5 gets 1 and column 4 stays "". Padding
                    ' with "" first makes the indexed assignment possible, since ArrayList cannot
                    ' set past its count.
                    If head.paramValueList Is Nothing Then
                        While line.Count <= head.column
                            line.Add("")
                        End While
                        line(head.column) = head.DoFormat(data.Param(head.ID))
                    Else
                        Dim indx As Integer = head.paramValueList.IndexOfKey(ParamHeader.Key(data.Param(head.ID)))
                        If indx > -1 Then
                            Dim h As ParamHeader = head.paramValueList.GetByIndex(indx)
                            While line.Count <= h.column
                                line.Add("")
                            End While
                            If line.Count <= h.column Then
                                line.Add(1)

                            Else
                                line(h.column) = 1
                            End If
                        End If
                    End If
                Next
                ' Pads up to the Dato column so the time always lands under Dato, whatever columns
                ' the headers added.
                Do While line.Count <= datoColumn
                    line.Add("")
                Loop
                If line.Count <= datoColumn Then
                    line.Add(data.TransactionTime)
                Else
                    line(datoColumn) = data.TransactionTime
                End If

                ' The previous row's source differs from this row's, so the previous source is
                ' complete. Its subtotal is added here, ahead of this row's detail line. A
                ' subtotal is skipped when its amount is not positive.
                If (fsuds3.sortID <> data.sortID) Then
                    Select Case fsuds3.sortID
                        Case 1
                            If fsuds2.Amount > 0 Then
                                Dim pd As New ArrayList
                                pd.Add("Ialt")
                                pd.Add(fsuds2.Amount)
                                pd.Add("Kredit kort")
                                MakeSumLine(fsuds2, pd)
                                pd.Add("")
                                Dim lsis As New MylistView.ListViewItemStruct(pd, mTotalColor, fsuds2.Key)
                                lsis.TagObject = fsuds2
                                ar.Add(lsis)
                            End If
                        Case 2
                            If fsuds1.Amount > 0 Then
                                Dim pd As New ArrayList
                                pd.Add("Ialt")
                                pd.Add(fsuds1.Amount)
                                pd.Add("Øvrige kort")
                                MakeSumLine(fsuds1, pd)
                                pd.Add("")

                                Dim lsis As New MylistView.ListViewItemStruct(pd, mTotalColor, fsuds1.Key)
                                lsis.TagObject = fsuds1
                                ar.Add(lsis)
                            End If
                        Case 3
                            If coinSum.Amount > 0 Then
                                Dim pd As New ArrayList
                                pd.Add("Ialt")
                                pd.Add(coinSum.Amount)
                                pd.Add("Mønt")
                                MakeSumLine(coinSum, pd)
                                pd.Add("")
                                Dim lsis As New MylistView.ListViewItemStruct(pd, mTotalColor, coinSum.Key)
                                lsis.TagObject = coinSum
                                ar.Add(lsis)
                            End If
                    End Select

                End If

                Dim lss As New MylistView.ListViewItemStruct(line, mSubColor, data.Key)
                lss.TagObject = data
                ar.Add(lss)
                ' Records this row's source for the change test on the next row.
                fsuds3.sortID = data.sortID
            End If
        Next

        ' Emits the subtotal for the last source, which the loop never closes because no later row
        ' changes the source.
        Select Case fsuds3.sortID
            Case 1
                If fsuds2.Amount > 0 Then
                    Dim pd As New ArrayList
                    pd.Add("Ialt")
                    pd.Add(fsuds2.Amount)
                    pd.Add("Kredit kort")
                    MakeSumLine(fsuds2, pd)
                    pd.Add("")
                    Dim lsis As New MylistView.ListViewItemStruct(pd, mTotalColor, fsuds2.Key)
                    lsis.TagObject = fsuds2
                    ar.Add(lsis)
                End If
            Case 2
                If fsuds1.Amount > 0 Then
                    Dim pd As New ArrayList
                    pd.Add("Ialt")
                    pd.Add(fsuds1.Amount)
                    pd.Add("Øvrige kort")
                    MakeSumLine(fsuds1, pd)
                    pd.Add("")
                    Dim lsis As New MylistView.ListViewItemStruct(pd, mTotalColor, fsuds1.Key)
                    lsis.TagObject = fsuds1
                    ar.Add(lsis)
                End If
            Case 3
                If coinSum.Amount > 0 Then
                    Dim pd As New ArrayList
                    pd.Add("Ialt")
                    pd.Add(coinSum.Amount)
                    pd.Add("Mønt")
                    MakeSumLine(coinSum, pd)
                    pd.Add("")
                    Dim lsis As New MylistView.ListViewItemStruct(pd, mTotalColor, coinSum.Key)
                    lsis.TagObject = coinSum
                    ar.Add(lsis)
                End If
            Case Else
        End Select

        ' The grand total is always added, even with no rows, in which case it shows zeros.
        Dim pdg As New ArrayList
        pdg.Add("Ialt")
        pdg.Add(fsuds3.Amount)
        pdg.Add("Alle typer")

        MakeSumLine(fsuds3, pdg)
        pdg.Add("")
        Dim lsisg As New MylistView.ListViewItemStruct(pdg, mGrandTotalColor, fsuds3.Key)
        lsisg.TagObject = fsuds3
        ar.Add(lsisg)
        TextBoxAmountTotal.Text = fsuds3.Amount.ToString

        ' Only sources that had rows are named in the count label, in the order coins, other
        ' cards, cards.
        Dim sb As New System.Text.StringBuilder
        With sb
            If coinCount > 0 Then
                .Append("Møntbetalinger (" & coinCount.ToString & ") ")
            End If
            If oct > 0 Then
                .Append("Øvrige kort (" & oct.ToString & ") ")
            End If
            If inter > 0 Then
                .Append("Kort (" & inter.ToString & ") ")
            End If
        End With
        LabelCount.Text = sb.ToString
        Return ar

    End Function

    ''' <summary>
    ''' Appends one cell per parameter column in the same header order MakeHeader used, so the cells
    ''' line up from column 3 and the caller's trailing "" falls under Dato. A plain header shows
    ''' the total's P&lt;ID&gt;. A value column shows P&lt;paramValue&gt;, which AddBillet with
    ''' udeValues fills with the count of rows whose P1 equals that value. Example: rows with P1 =
    ''' 2, 2 and 5 leave P2 = 2 and P5 = 1, so the column for value 2 shows 2.
    ''' </summary>
    Private Sub MakeSumLine(ByVal data As ParamData, ByRef linie As ArrayList)
        For Each head As ParamHeader In paramHeadersSort.Values
            If head.paramValueList Is Nothing Then
                linie.Add(data.Param(head.ID))
            Else
                For Each h As ParamHeader In head.paramValueList.Values
                    linie.Add(data.Param(h.paramValue))
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' DoEvents lets pending paint messages run before the wait. With no machine selected, it
    ''' returns and leaves the current list unchanged.
    ''' </summary>
    Private Sub HentOgVisData()

        Application.DoEvents()

        Cursor = Cursors.WaitCursor
        LabelCount.Text = 0
        Dim automater As Generic.List(Of Long) = UserCntlChkLstBoxAutomatVareSimple.GetSelectedAutomaterID()
        If automater.Count = 0 Then
            Cursor = Cursors.Default
            Exit Sub
        End If


        ' MakeHeader must come before MakeView, which reads the column indexes and datoColumn that
        ' MakeHeader sets.
        Dim ar As ArrayList = MakeHeader()

        Dim fromTime As DateTime = DateTimeConv(DateTimePickerFraDato.Value, ComboBoxFraTid.Text)
        Dim toTime As DateTime = DateTimeConv(DateTimePickerTilDato.Value, ComboBoxTilTid.Text)

        mALRowsToListView = getVarer(fromTime, toTime, automater)

        Dim visar As ArrayList = MakeView()
        listContext.ListViewShow = New MyListView(ListViewVareSimple, [Global].StdHeader, ar, visar, 1)
        listContext.ListViewShow.Display(listContext)

        Cursor = Cursors.Default


    End Sub


    ''' <summary>
    ''' Builds a " IN(...)" list from the machine IDs, so [12, 7] becomes " IN(12,7)"; at least one
    ''' ID is required, since automater(0) is read unconditionally. It then runs the coin,
    ''' other-card and card queries into one SortedList. The final order comes from the keys, not
    ''' from the query order. Rows whose parse failed (sortID 0) are skipped.
    ''' </summary>
    Private Function getVarer(ByVal fromTime As DateTime, ByVal toTime As DateTime, _
             ByVal automater As Generic.List(Of Long)) As SortedList

        Dim alLines As New SortedList

        Dim automatselect As String
        Dim apostrophe As String
        Dim i As Integer
        apostrophe = " IN("
        automatselect = apostrophe + automater(0).ToString

        For i = 1 To automater.Count - 1
            automatselect = automatselect + "," + automater(i).ToString
        Next
        automatselect = automatselect + ")"

        Dim reader As SqlDataReader = SolBase.GetInstance.OpenDataReader(ParamData.SelStrCoin(automatselect, fromTime, toTime), Nothing)

        If Not (reader Is Nothing) Then
            Try

                Do While reader.Read
                    Dim data As ParamData = ParamData.Parse(reader)
                    If data.sortID > 0 Then
                        ' If a row's key is already present, AddLine stores it under a numbered
                        ' variant of the key, so every row is kept.
                        AddLine(alLines, data)
                    End If
                Loop
            Catch ex As Exception
            Finally
                reader.Close()
            End Try
        End If



        reader = SolBase.GetInstance.OpenDataReader(ParamData.SelStrNoneTransact(automatselect, fromTime, toTime), Nothing)

        If Not (reader Is Nothing) Then
            Try

                Do While reader.Read
                    Dim data As ParamData = ParamData.Parse(reader)
                    If data.sortID > 0 Then
                        AddLine(alLines, data)
                    End If

                Loop
            Catch ex As Exception
            Finally

                reader.Close()
            End Try
        End If

        reader = SolBase.GetInstance.OpenDataReader(ParamData.SelStrTransact(automatselect, fromTime, toTime), Nothing)

        If Not (reader Is Nothing) Then
            Try

                Do While reader.Read
                    Dim data As ParamData = ParamData.Parse(reader)
                    If data.sortID > 0 Then
                        AddLine(alLines, data)
                    End If
                Loop
            Catch ex As Exception
            Finally
                reader.Close()
            End Try
        End If

        Return alLines


    End Function

    ''' <summary>
    ''' When the key is taken, it tries the key with "-001", then "-002" and so on, until a free one
    ''' is found. Equal-length keys make these suffixed entries sort right after the original,
    ''' inside the same source group.
    ''' </summary>
    Private Shared Sub AddLine(ByVal alLines As SortedList, ByVal data As ParamData)
        Dim k As String = data.Key
        Dim n As Integer = 0
        Do While alLines.ContainsKey(k)
            n += 1
            k = data.Key & "-" & n.ToString("000")
        Loop
        alLines.Add(k, data)
    End Sub

    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Returns the from and to date and time followed by "&lt;br&gt;". When machines are selected,
    ''' "Automater : " and their names separated by commas follow; with none, only the date line is
    ''' returned.
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim sb As New System.Text.StringBuilder
        With sb
            .Append(DateTimePickerFraDato.Value.ToShortDateString & " " & ComboBoxFraTid.Text & " - " & DateTimePickerTilDato.Value.ToShortDateString & " " & ComboBoxTilTid.Text & "<br>")
            Dim selAutomater As Generic.List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID) = UserCntlChkLstBoxAutomatVareSimple.GetSelectedAutomater
            Dim i As Integer
            Dim sda As UserControlCheckedListBoxAutomater.SelectedDeviceID
            For i = 0 To selAutomater.Count - 1
                If i = 0 Then .Append("Automater : ")
                If i > 0 Then .Append(", ")
                sda = selAutomater.Item(i)
                .Append(sda.DeviceName)
            Next
        End With
        Return sb.ToString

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
    ''' Clears the list and reloads the headers only when the master or the change counter differs
    ''' from the previous call. Both are recorded every time, so a repeated identical call does
    ''' nothing else.
    ''' </summary>
    Public Function ChangeMaster(ByVal master As String, ByVal changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster

        If lastChange <> changeAt Or Not (currentMaster = master) Then
            listContext.ClearListView()
            Init()

        End If
        lastChange = changeAt
        currentMaster = master
        Return Me

    End Function

#Region "Overall Inner classes"

    ''' <summary>
    ''' One Pay_Param_Header row. ID is the Param column, text the heading, type both a type tag and
    ''' a date format, and paramValue the value a column is for (-1 if none). column is the index
    ''' set by MakeHeader, and paramValueList, on the first header of an ID, holds one header per
    ''' value keyed by KeyVal.
    ''' </summary>
    Private Class ParamHeader
        Public ID As Long
        Public text As String
        Public type As String
        Public paramValue As Long = -1
        Public column As Integer = -1
        Public format As FormatTypes
        Public paramValueList As Collections.SortedList = Nothing

        Enum FormatTypes
            nonFormat
            DatetimeFormat
            IntFormat
        End Enum
        ''' <summary>
        ''' For date formats, a value below 1 shows "-". Otherwise the value is read as DateTime
        ''' ticks and formatted with the type text as the format string. Other formats return the
        ''' number unchanged.
        ''' </summary>
        Function DoFormat(ByVal val As Long) As Object
            Select Case format
                Case FormatTypes.DatetimeFormat
                    If val < 1 Then
                        Return "-"
                    Else
                        Dim d As New DateTime(val)
                        Return d.ToString(type)
                    End If


                Case Else
                    Return val
            End Select
        End Function

        ''' <summary>
        ''' Rows arrive in table ID order, which decides which row for a Param becomes its main
        ''' header in Init.
        ''' </summary>
        Public Shared Function SelectStr() As String

            Return "select Param, Header, Type,paramValue FROM Pay_Param_Header ORDER BY ID"

        End Function
        Public Shared Function SelectStrName() As String

            Return "select TOP 1 Param, Header, Type,paramValue FROM Pay_Param_Header WHERE (Param = - 1) ORDER BY ID"

        End Function

        ''' <summary>
        ''' Four-digit zero padding keeps the text order equal to the numeric order for IDs 0 to
        ''' 9999; -1 gives "-0001".
        ''' </summary>
        Public Shared Function Key(ByVal _id As Long) As String
            Return _id.ToString("0000")
        End Function

        Public Function Key() As String
            Return Key(ID)
        End Function
        Public Function KeyVal() As String
            Return Key(paramValue)
        End Function

        ''' <summary>
        ''' Reads Param and paramValue as 64-bit integers and Header as text. A NULL Type becomes
        ''' "-", and the four date patterns, matched in any letter case, select the date format. Any
        ''' read failure, such as a NULL header, returns ID -999, which Init ignores.
        ''' </summary>
        Public Shared Function Parse(ByVal reader As SqlDataReader) As ParamHeader

            Dim header As New ParamHeader
            Try

                header.ID = reader.GetInt64(0)
                header.text = reader.GetString(1)
                If reader.IsDBNull(2) Then
                    header.type = "-"
                Else
                    header.type = reader.GetString(2)
                End If
                Select Case header.type.ToUpper
                    Case "INT"
                        header.format = FormatTypes.IntFormat
                    Case "DD-MM-YYYY HH:MM:SS"
                        header.format = FormatTypes.DatetimeFormat
                    Case "DD-MM-YYYY HH:MM"
                        header.format = FormatTypes.DatetimeFormat
                    Case "DD-MM-YYYY HH"
                        header.format = FormatTypes.DatetimeFormat
                    Case "DD-MM-YYYY"
                        header.format = FormatTypes.DatetimeFormat
                    Case Else
                        header.format = FormatTypes.nonFormat
                End Select
                If reader.IsDBNull(3) Then
                    header.paramValue = -1
                Else
                    header.paramValue = reader.GetInt64(3)
                End If
                header.paramValueList = Nothing
                header.column = -1
            Catch ex As Exception
                header.ID = -999
            End Try

            Return header
        End Function
    End Class
#End Region

#Region "Inner structur ParamData"
    ''' <summary>
    ''' One payment row with its sixteen parameter values. The same structure serves as a running
    ''' total in MakeView, where sortID tracks the previous source and Amount and P1..P16 hold sums
    ''' or counts.
    ''' </summary>
    Private Structure ParamData
        Dim sortID As Integer
        Dim FromTable As String
        Dim DeviceID As Long
        Dim Amount As Long
        Dim Type As String
        Dim P1 As Long
        Dim P2 As Long
        Dim P3 As Long
        Dim P4 As Long
        Dim P5 As Long
        Dim P6 As Long
        Dim P7 As Long
        Dim P8 As Long
        Dim P9 As Long
        Dim P10 As Long
        Dim P11 As Long
        Dim P12 As Long
        Dim P13 As Long
        Dim P14 As Long
        Dim P15 As Long
        Dim P16 As Long
        Dim TransactionTime As Date


        ''' <summary>
        ''' Produces a SQL Server convert with style 105 (dd-mm-yyyy) from the date to the minute;
        ''' seconds are dropped, so a time span always starts and ends on whole minutes.
        ''' </summary>
        Shared Function dateTimeStr(ByVal d As Date) As String
            Return "convert(datetime,N'" & d.ToString("dd-MM-yyyy HH:mm") & "',105)"
        End Function

        ''' <summary>
        ''' Source 1: TransActionTable rows joined to their Pay_Parm row through F_ID and FromTable,
        ''' with the timestamp converted with style 105. BETWEEN includes both ends, and autoList is
        ''' appended directly after DeviceID.
        ''' </summary>
        Public Shared Function SelStrTransact(ByVal autoList As String, ByVal fromDate As DateTime, ByVal toDate As DateTime) As String
            Return "SELECT 1 as sortID,Pay_Parm.FromTable, CAST(TransActionTable.DeviceID AS int) AS DeviceID , " _
                 & "CAST(TransActionTable.Amount AS int) AS Amount, TransActionTable.CardFirm AS Type, " _
                              & "Pay_Parm.P1, Pay_Parm.P2, Pay_Parm.P3, Pay_Parm.P4, Pay_Parm.P5, Pay_Parm.P6, Pay_Parm.P7, " _
                 & "Pay_Parm.P8, Pay_Parm.P9, Pay_Parm.P10, Pay_Parm.P11, Pay_Parm.P12, " _
                 & "Pay_Parm.P13, Pay_Parm.P14, Pay_Parm.P15, Pay_Parm.P16, " _
                         & "CONVERT(datetime, TransActionTable.TransactionTimeStamp, 105) AS TransactionTime " _
                & "FROM Pay_Parm INNER JOIN TransActionTable ON Pay_Parm.F_ID = TransActionTable.ID " _
                & "WHERE (Pay_Parm.FromTable = N'TransActionTable') AND  " _
                & "(CONVERT(datetime, TransActionTable.TransactionTimeStamp, 105) BETWEEN " & dateTimeStr(fromDate) & _
                                         "" & " AND " & dateTimeStr(toDate) & ")" _
                & "AND (TransActionTable.DeviceID " & autoList & ")"
        End Function
        ''' <summary>
        ''' Source 2: same shape as SelStrTransact, over NoneTransActionTable.
        ''' </summary>
        Public Shared Function SelStrNoneTransact(ByVal autoList As String, ByVal fromDate As DateTime, ByVal toDate As DateTime) As String
            Return "SELECT 2 as sortID,Pay_Parm.FromTable, CAST(NoneTransActionTable.DeviceID AS int) AS DeviceID , " _
                & "CAST(NoneTransActionTable.Amount AS int) AS Amount, NoneTransActionTable.CardFirm AS Type, " _
                & "Pay_Parm.P1, Pay_Parm.P2, Pay_Parm.P3, Pay_Parm.P4, Pay_Parm.P5, Pay_Parm.P6, Pay_Parm.P7, " _
                & "Pay_Parm.P8, Pay_Parm.P9, Pay_Parm.P10, Pay_Parm.P11, Pay_Parm.P12, " _
                & "Pay_Parm.P13, Pay_Parm.P14, Pay_Parm.P15, Pay_Parm.P16, " _
                & "CONVERT(datetime, NoneTransActionTable.TransactionTimeStamp, 105) AS TransactionTime " _
               & "FROM Pay_Parm INNER JOIN NoneTransActionTable ON Pay_Parm.F_ID = NoneTransActionTable.ID " _
                & "WHERE (Pay_Parm.FromTable = N'NoneTransActionTable') AND  " _
                & "(CONVERT(datetime, NoneTransActionTable.TransactionTimeStamp, 105) BETWEEN " & dateTimeStr(fromDate) & _
                                         "" & " AND " & dateTimeStr(toDate) & ") " _
                & "AND (NoneTransActionTable.DeviceID " & autoList & ")"

        End Function
        ''' <summary>
        ''' Source 3: coin events, with the type fixed to 'Mønt' and the filter on ClientTime
        ''' without conversion.
        ''' </summary>
        Public Shared Function SelStrCoin(ByVal autoList As String, ByVal fromDate As DateTime, ByVal toDate As DateTime) As String
            Return "SELECT 3 as sortID,Pay_Parm.FromTable, CAST(CoinEvents.Device_ID AS int) AS DeviceID, " _
                 & " CAST(CoinEvents.Amount AS int) AS Amount, N'Mønt' AS type, " _
                & "Pay_Parm.P1, Pay_Parm.P2, Pay_Parm.P3, Pay_Parm.P4, Pay_Parm.P5, Pay_Parm.P6, Pay_Parm.P7, " _
                & "Pay_Parm.P8, Pay_Parm.P9, Pay_Parm.P10, Pay_Parm.P11, Pay_Parm.P12, " _
                & "Pay_Parm.P13, Pay_Parm.P14, Pay_Parm.P15, Pay_Parm.P16, " _
                & "CoinEvents.ClientTime AS TransactionTime " _
                & "FROM Pay_Parm INNER JOIN CoinEvents ON " _
                & "Pay_Parm.F_ID = CoinEvents.ID WHERE " _
                & "(Pay_Parm.FromTable = N'CoinEvents') AND " _
                & "(CoinEvents.ClientTime BETWEEN " & dateTimeStr(fromDate) & " AND " & dateTimeStr(toDate) & ") " _
                & " AND (CoinEvents.Device_ID " & autoList & ")"

        End Function

        ''' <summary>
        ''' Combines the three source queries with UNION, which also drops identical rows, and
        ''' orders by transaction time.
        ''' </summary>
        Public Shared Function SelStr(ByVal autoList As String, ByVal fromDate As DateTime, ByVal toDate As DateTime) As String

            Return "SELECT sortid,FromTable, DeviceID, Amount, Type, " _
                   & "P1, P2, P3, P4, P5, P6, P7, P8, P9, " _
                   & "P10, P11, P12, P13, P14, P15, P16, TransactionTime FROM " _
                   & "(" _
                & SelStrTransact(autoList, fromDate, toDate) _
                   & " UNION " _
                   & SelStrNoneTransact(autoList, fromDate, toDate) _
                   & " UNION " _
                   & SelStrCoin(autoList, fromDate, toDate) _
                   & ") deTabel ORDER BY TransactionTime"

        End Function


        ''' <summary>
        ''' Column positions must match the SELECT lists above. sortID, DeviceID and Amount are read
        ''' as 32-bit integers, and P1..P16 as 64-bit, so a NULL parameter fails the read. On any
        ''' failure sortID is set to 0, which getVarer treats as a row to skip.
        ''' </summary>
        Public Shared Function Parse(ByVal reader As SqlDataReader) As ParamData

            Dim data As New ParamData
            Try
                data.sortID = reader.GetInt32(0)
                data.FromTable = reader.GetString(1)
                data.DeviceID = reader.GetInt32(2)
                data.Amount = reader.GetInt32(3)
                data.Type = reader.GetString(4)

                data.P1 = reader.GetInt64(5)
                data.P2 = reader.GetInt64(6)
                data.P3 = reader.GetInt64(7)
                data.P4 = reader.GetInt64(8)
                data.P5 = reader.GetInt64(9)
                data.P6 = reader.GetInt64(10)
                data.P7 = reader.GetInt64(11)
                data.P8 = reader.GetInt64(12)
                data.P9 = reader.GetInt64(13)
                data.P10 = reader.GetInt64(14)
                data.P11 = reader.GetInt64(15)
                data.P12 = reader.GetInt64(16)
                data.P13 = reader.GetInt64(17)
                data.P14 = reader.GetInt64(18)
                data.P15 = reader.GetInt64(19)
                data.P16 = reader.GetInt64(20)

                data.TransactionTime = reader.GetDateTime(21)
            Catch ex As Exception
                data.sortID = 0
                data.FromTable = ""
            End Try
            Return data
        End Function

        ''' <summary>
        ''' Source first (three digits), then time to the second, then the device as six digits, so
        ''' the sorted list groups by source, then time, then device. Two rows of one source, second
        ''' and device share a key, which AddLine separates.
        ''' </summary>
        Public Shared Function Key(ByVal p As ParamData) As String
            Return p.sortID.ToString("000") & "-" & p.TransactionTime.ToString("yyyy-MM-dd HH:mm:ss") & "-" & p.DeviceID.ToString("000000")
        End Function

        Function Key() As String
            Return Key(Me)
        End Function

        ''' <summary>
        ''' Maps 1..16 to P1..P16; any other index, including a header ID of 0 or -1, gives 0.
        ''' </summary>
        Function Param(ByVal i As Long) As Long
            If i < 1 Then Return 0
            If i > 16 Then Return 0
            Select Case i
                Case 1 : Return P1
                Case 2 : Return P2
                Case 3 : Return P3
                Case 4 : Return P4
                Case 5 : Return P5
                Case 6 : Return P6
                Case 7 : Return P7
                Case 8 : Return P8
                Case 9 : Return P9
                Case 10 : Return P10
                Case 11 : Return P11
                Case 12 : Return P12
                Case 13 : Return P13
                Case 14 : Return P14
                Case 15 : Return P15
                Case 16 : Return P16
            End Select
            Return 0
        End Function

        ''' <summary>
        ''' Adds Amount and each parameter field by field. sortID, time and device of the total stay
        ''' as they are.
        ''' </summary>
        Sub Add(ByVal p As ParamData)
            Amount += p.Amount
            P1 += p.P1
            P2 += p.P2
            P3 += p.P3
            P4 += p.P4
            P5 += p.P5
            P6 += p.P6
            P7 += p.P7
            P8 += p.P8
            P9 += p.P9
            P10 += p.P10
            P11 += p.P11
            P12 += p.P12
            P13 += p.P13
            P14 += p.P14
            P15 += p.P15
            P16 += p.P16
        End Sub

        ''' <summary>
        ''' Amount is always summed. With useVal, the field numbered by p.P1 gets one more count,
        ''' and a P1 outside 1..16 is not counted. Without it, each field counts the rows where that
        ''' parameter is positive.
        ''' </summary>
        Sub AddBillet(ByVal p As ParamData, ByVal useVal As Boolean)
            Amount += p.Amount
            If useVal Then
                Select Case p.P1
                    Case 1 : P1 += 1
                    Case 2 : P2 += 1
                    Case 3 : P3 += 1
                    Case 4 : P4 += 1
                    Case 5 : P5 += 1
                    Case 6 : P6 += 1
                    Case 7 : P7 += 1
                    Case 8 : P8 += 1
                    Case 9 : P9 += 1
                    Case 10 : P10 += 1
                    Case 11 : P11 += 1
                    Case 12 : P12 += 1
                    Case 13 : P13 += 1
                    Case 14 : P14 += 1
                    Case 15 : P15 += 1
                    Case 16 : P16 += 1

                End Select

            Else

                If p.P1 > 0 Then P1 += 1
                If p.P2 > 0 Then P2 += 1
                If p.P3 > 0 Then P3 += 1
                If p.P4 > 0 Then P4 += 1
                If p.P5 > 0 Then P5 += 1
                If p.P6 > 0 Then P6 += 1
                If p.P7 > 0 Then P7 += 1
                If p.P8 > 0 Then P8 += 1
                If p.P9 > 0 Then P9 += 1
                If p.P10 > 0 Then P10 += 1
                If p.P11 > 0 Then P11 += 1
                If p.P12 > 0 Then P12 += 1
                If p.P13 > 0 Then P13 += 1
                If p.P14 > 0 Then P14 += 1
                If p.P15 > 0 Then P15 += 1
                If p.P16 > 0 Then P16 += 1
            End If
        End Sub
    End Structure

#End Region

End Class
End Namespace
