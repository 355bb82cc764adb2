' Shows per-day transaction statistics for each card firm, as either amounts or counts, for a
' chosen date and time range, in a list view with a totals row. Clicking update runs
' HentOgVisData, which loads the card firm list and numbers each firm by its position in that
' list. HentData then fetches the rows and folds them into one DataLinie per date, with each firm
' in its numbered slot. The same numbering sets the column order, so each firm's column lines up
' with its slot, plus a Dankort subtotal column and a grand total column.
' InsertIntoALRowsToListView turns the lines into rows and sums them into a final row.
Imports Sydalor.Util.DataLayer
Imports Sydalor.Util.DataLayer.TransActionTable
Imports System.Text
Namespace UserControls
Public Class UserControlStatistikKortType
    Implements MainUserinterface
    Implements PrintAndSave

    Private listContext As ListViewContextMenu
    Private mALRowsToListView As New ArrayList
    ''' <summary>
    ''' One DataLinie per date, filled by HentData and read when rows are built; the totals line is
    ''' not stored here.
    ''' </summary>
    Private mALData As List(Of DataLinie)
    Private mSubColor As Color = Color.FromKnownColor(KnownColor.Window)
    Private mTotalColor As Color = Color.LightGray
    Private mUserControlName As String = "USERCONTROLSTATISTIKKORTTYPE"
    Private mSaveColumnWidth As Boolean = False
    Private mainInt As MainFormInterface
    ''' <summary>
    ''' Card firm info keyed by upper-cased firm name; each entry's sort value is its slot index in
    ''' DataLinie.data. Rebuilt on every refresh.
    ''' </summary>
    Private cardFirms As System.Collections.Generic.SortedList(Of String, TransActionTable.CardFirmInfo)
    ''' <summary>
    ''' List column index of the Dankort subtotal, or -1 when there is no such column; viewArr and
    ''' viewColor insert the subtotal cell when their running cell count reaches this value.
    ''' </summary>
    Private dankortIaltCol As Integer = -1

    Public Sub New(ByVal mi As MainFormInterface)
        mainInt = mi
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        listContext = New ListViewContextMenu(ListViewStatistikKortType, GroupBoxStatistikKortType.Tag.ToString(), Me)
    End Sub

    ''' <summary>
    ''' Column widths are saved only when the control is hidden after it has been shown at least
    ''' once; the flag is never reset afterwards.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Visible Then
            mSaveColumnWidth = True
        Else
            If (mSaveColumnWidth) Then SaveColumnWidth(mUserControlName, ListViewStatistikKortType)
        End If
    End Sub

    Private Sub PictureClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    Private Sub Init()

    End Sub

    Private Sub ButtonUpdate_Click(sender As Object, e As EventArgs) Handles ButtonUpdate.Click

        ' Index 0 means amounts and any other index means counts, the same rule HentOgVisData and
        ' MakePrintHeader use; with nothing selected no query is run.
        If ComboBoxAmountCount.SelectedIndex = -1 Then
            MessageBox.Show(Me, "Vælg beløb eller antal", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return
        End If
        Cursor = Cursors.WaitCursor

        LabelCount.Text = "0"
        TextBoxAmountCountTotal.Text = ""
        ProgressBar1.Visible = True

        HentOgVisData()
        ProgressBar1.Visible = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Normalises a time typed as H:mm, so "7:05" becomes "07:05"; text that doesn't parse, such as
    ''' "25:00" or "7.05", yields the fallback, so only an HH:mm string is placed in the SQL text.
    ''' </summary>
    Private Function SafeTime(ByVal text As String, ByVal fallback As String) As String
        Dim t As DateTime
        If DateTime.TryParseExact(text, "H:mm", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, t) Then
            Return t.ToString("HH:mm", Globalization.CultureInfo.InvariantCulture)
        End If
        Return fallback
    End Function

    Private Function GetDateWhr() As String
        Dim s As New StringBuilder
        With s
            .Append("(TransactionTimeStampDT >= ")
            ' Style 105 reads dd-mm-yyyy, matching the format string. The end bound covers the whole chosen minute.
            .Append("CONVERT(DATETIME, '" & DateTimePickerFraDato.Value.ToString("dd-MM-yyyy") & " " & SafeTime(ComboBoxFraTid.Text, "00:00") & "', 105) ")
            ' The upper bound is exclusive: a To time of 23:59 gives a bound of 00:00 on the
            ' following day.
            .Append("AND TransactionTimeStampDT < ")
            .Append("DATEADD(MINUTE, 1, CONVERT(DATETIME, '" & DateTimePickerTilDato.Value.ToString("dd-MM-yyyy") & " " & SafeTime(ComboBoxTilTid.Text, "23:59") & "', 105))) ")
        End With
        Return s.ToString
    End Function

    ''' <summary>
    ''' Rows are grouped by date, and a new line starts whenever dato differs from the previous
    ''' row's. Rows for one date must therefore arrive together, or that date yields several lines.
    ''' Each row goes into the slot given by its firm's sort number, so a later row for the same
    ''' firm and date overwrites an earlier one. Calc runs on each line as it is closed off.
    ''' </summary>
    Private Function HentData(pCountType As TransActionTable.CountType) As List(Of DataLinie)
        Dim al As ArrayList = HentCardFirmData(pCountType, GetDateWhr)
        Dim retA As New List(Of DataLinie)
        Dim lastDataLn As DataLinie = Nothing
        For Each cfd As CardFirmData In al
            If lastDataLn Is Nothing Then lastDataLn = New DataLinie(cfd, cardFirms.Count)
            If cfd.dato <> lastDataLn.dato Then
                lastDataLn.Calc()
                retA.Add(lastDataLn)
                lastDataLn = New DataLinie(cfd, cardFirms.Count)
            End If
            Dim cfi As CardFirmInfo = cardFirms.Item(cfd.CardFirm.ToUpper())
            If cfi IsNot Nothing Then
                lastDataLn.data(cfi.sort) = cfd
            End If
        Next
        ' With no rows, return the empty list rather than closing a line that was never started.
        If lastDataLn Is Nothing Then Return retA
        lastDataLn.Calc()
        retA.Add(lastDataLn)
        Return retA

    End Function

    Private Sub HentOgVisData()
        Dim al As New ArrayList
        Dim alF As New ArrayList
        ' Lets the form repaint the wait cursor and progress bar before the blocking queries run.
        Application.DoEvents()
        Dim o As TransActionTable.CountType
        If ComboBoxAmountCount.SelectedIndex = 0 Then
            o = TransActionTable.CountType.Amount
        Else
            o = TransActionTable.CountType.Count
        End If

        cardFirms = New System.Collections.Generic.SortedList(Of String, CardFirmInfo)
        Dim l As System.Collections.Generic.SortedSet(Of TransActionTable.CardFirmInfo)
        Console.WriteLine("UserControlStatistikKortType HentCardFirmInfo " & DateTime.Now.ToString("dd-MM-yyyy HH:mm:ss"))
        l = TransActionTable.HentCardFirmInfo("")
        Console.WriteLine("UserControlStatistikKortType HentCardFirmInfo " & DateTime.Now.ToString("dd-MM-yyyy HH:mm:ss"))
        Dim sort As Integer = 0
        ' Sort numbers follow the set's enumeration order. The column loop below walks the same
        ' set in the same order, which keeps columns aligned with data slots.
        For Each ci As TransActionTable.CardFirmInfo In l
            ci.sort = sort
            cardFirms.Add(ci.CardFirm.ToUpper(), ci)
            sort += 1
        Next
        Console.WriteLine("UserControlStatistikKortType HentData " & DateTime.Now.ToString("dd-MM-yyyy HH:mm:ss"))
        mALData = HentData(o)

        Console.WriteLine("UserControlStatistikKortType HentData mALData =" & mALData.Count.ToString() & " " & DateTime.Now.ToString("dd-MM-yyyy HH:mm:ss"))
        dankortIaltCol = -1
        ' With no data, a single Information column is built to hold the "Ingen data" row.
        If mALData.Count = 0 Then
            alF.Add(New MyListView.ColumnStruct("Information", -2, HorizontalAlignment.Left))
        Else
            Dim w As Integer
            w = GetColumnWidth(mUserControlName, "Dato")
            alF.Add(New MyListView.ColumnStruct("Dato", w, HorizontalAlignment.Center))

            sort = 0
            For Each ci As TransActionTable.CardFirmInfo In l

                If ci.CardFirm.ToUpper().IndexOf("DANKORT") < 0 And dankortIaltCol < 1 Then
                    w = GetColumnWidth(mUserControlName, "Dankort i alt")
                    alF.Add(New MyListView.ColumnStruct("Dankort i alt", w, HorizontalAlignment.Right))
                    dankortIaltCol = alF.Count - 1
                End If
                w = GetColumnWidth(mUserControlName, ci.CardFirm)
                alF.Add(New MyListView.ColumnStruct(ci.Tekst, w, HorizontalAlignment.Right))
            Next

            w = GetColumnWidth(mUserControlName, "I alt")
            alF.Add(New MyListView.ColumnStruct("I alt", w, HorizontalAlignment.Right))
        End If

        ' Cleared so that rows from a previous refresh are not kept.
        mALRowsToListView.Clear()
        InsertIntoALRowsToListView(o)

        listContext.ListViewShow = New MyListView(ListViewStatistikKortType, StdHeader, alF, mALRowsToListView, WhatToSearchAfter.Prefix)
        listContext.ListViewShow.Display(listContext)

        LabelCount.Text = mALData.Count.ToString

    End Sub

    Private Sub InsertIntoALRowsToListView(pCountType As TransActionTable.CountType)
        Dim alv As MyListView.ListViewItemStruct

        If mALData.Count = 0 Then
            Dim al As New ArrayList : al.Add("Ingen data")
            alv = New MyListView.ListViewItemStruct(al, mSubColor, "")
        Else
            Dim dl As DataLinie = New DataLinie(cardFirms.Count)
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = mALData.Count

            Dim cl As Color() = dl.viewColor(dankortIaltCol, mSubColor, mTotalColor)
            Dim c As Integer


            For Each alex As DataLinie In mALData
                Dim al As ArrayList = alex.viewArr(dankortIaltCol, pCountType, mainInt.OreInAmount)
                alv = New MyListView.ListViewItemStruct(al, cl, "")
                mALRowsToListView.Add(alv)
                ' Add sums each line's sum and sumDK directly, so it relies on HentData having run
                ' Calc on every line.
                dl.Add(alex)

                c += 1
                ProgressBar1.Value = c
            Next

            Dim al2 As ArrayList = dl.viewArr(dankortIaltCol, pCountType, mainInt.OreInAmount)
            alv = New MyListView.ListViewItemStruct(al2, mTotalColor, "")
            TextBoxAmountCountTotal.Text = dl.SumText(pCountType, mainInt.OreInAmount)

        End If
        mALRowsToListView.Add(alv)
    End Sub

    ''' <summary>
    ''' Starts with Beløb or Antal by the same combo index rule, then the first ten characters of
    ''' each date picker's culture-formatted value.
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim s As New StringBuilder
        If ComboBoxAmountCount.SelectedIndex = 0 Then
            s.Append("Beløb : ")
        Else
            s.Append("Antal : ")
        End If
        s.Append(DateTimePickerFraDato.Value.ToString.Substring(0, 10) & " - " & DateTimePickerTilDato.Value.ToString.Substring(0, 10))

        Return s.ToString
    End Function

    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

    Private currentMaster As String = ""
    Private lastChange As Int64 = -1

    ''' <summary>
    ''' Clears the list and calls Init only when the master or the change stamp differs from the
    ''' last call; both are stored either way, and the control itself is returned.
    ''' </summary>
    Public Function ChangeMaster(ByVal master As String, ByVal changeAt As System.Int64) As System.Windows.Forms.UserControl Implements MainUserinterface.ChangeMaster
        If lastChange <> changeAt Or currentMaster <> master Then
            listContext.ClearListView()
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function

    ''' <summary>
    ''' Holds one date's values: one CardFirmData per firm slot, null for a firm that had no row,
    ''' plus the total and the total of firms whose names contain DANKORT.
    ''' </summary>
    Private Class DataLinie
        Public dato As Date
        Public data() As CardFirmData
        Public sum As Int64 = 0
        Public sumDK As Int64 = 0
        Public Sub New(d As CardFirmData, size As Integer)
            dato = d.dato
            ReDim data(size - 1)
        End Sub
        Public Sub New(ByVal size As Integer)
            ReDim data(size - 1)
        End Sub
        Public Function SumText(ty As TransActionTable.CountType, shAmPart As Boolean) As String
            Return viewData(sum, ty, shAmPart)
        End Function
        ''' <summary>
        ''' Recomputes both sums from the slots; sumDK counts firms with DANKORT anywhere in the
        ''' upper-cased name.
        ''' </summary>
        Public Sub Calc()
            sum = 0 : sumDK = 0
            For Each c As CardFirmData In data
                If c IsNot Nothing Then

                    sum += c.data
                    If c.CardFirm.ToUpper().IndexOf("DANKORT") > -1 Then sumDK += c.data

                End If
            Next
        End Sub
        ''' <summary>
        ''' Counts print as they are. Amounts are in hundredths: with shAmPart, -12345 gives
        ''' "-123,45" and 5 gives "0,05"; without it, integer division truncates, so -150 gives
        ''' "-1".
        ''' </summary>
        Private Function viewData(d As Int64, ty As TransActionTable.CountType, shAmPart As Boolean) As String
            Dim s As String
            If ty = TransActionTable.CountType.Count Then
                s = d.ToString
            Else
                If shAmPart Then
                    s = If(d < 0, "-", "") & (Math.Abs(d) \ 100).ToString & "," & (Math.Abs(d) Mod 100).ToString("0#")
                Else
                    s = (d \ 100).ToString
                End If
            End If
            Return s
        End Function
        Public Function viewArr(dankortIaltCol As Integer, ty As TransActionTable.CountType, shAmPart As Boolean) As ArrayList
            Dim al As New ArrayList
            If dato.Ticks = 0 Then
                al.Add("I alt")
            Else
                al.Add(dato)
            End If
            For Each d As CardFirmData In data
                If al.Count = dankortIaltCol Then
                    al.Add(viewData(Me.sumDK, ty, shAmPart))
                End If
                If d Is Nothing Then
                    al.Add(viewData(0, ty, shAmPart))
                Else
                    al.Add(viewData(d.data, ty, shAmPart))
                End If
            Next
            al.Add(Me.viewData(Me.sum, ty, shAmPart))
            Return al
        End Function

        ''' <summary>
        ''' Mirrors the cell positions of viewArr so that each colour lands on the matching cell.
        ''' </summary>
        Public Function viewColor(dankortIaltCol As Integer, pSubColor As Color, pTotalColor As Color) As Color()
            Dim al As New ArrayList

            al.Add(pSubColor)
            For Each d As CardFirmData In data
                If al.Count = dankortIaltCol Then
                    al.Add(pTotalColor)
                End If
                If d Is Nothing Then
                    al.Add(pSubColor)
                Else
                    al.Add(pSubColor)
                End If
            Next
            al.Add(pTotalColor)

            Dim sl(al.Count - 1) As Color
            al.CopyTo(sl, 0)
            Return sl
        End Function

        ''' <summary>
        ''' Adds another line into this one slot by slot, creating empty entries so that no slot in
        ''' the totals line stays null. Slot indexes match because every line is sized by
        ''' cardFirms.Count.
        ''' </summary>
        Public Sub Add(d As DataLinie)
            Me.sum += d.sum
            Me.sumDK += d.sumDK
            For i = 0 To Me.data.Length - 1
                If Me.data(i) Is Nothing Then
                    Me.data(i) = New CardFirmData
                End If
                If d.data(i) IsNot Nothing Then
                    Me.data(i).CardFirm = d.data(i).CardFirm
                    Me.data(i).data += d.data(i).data
                End If
            Next
        End Sub

    End Class
End Class
End Namespace
