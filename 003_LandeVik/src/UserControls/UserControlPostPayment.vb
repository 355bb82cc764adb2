' Shows parking post-payment records for the chosen devices and date range in a list view. The
' user can search the loaded list, re-query the database with an exact filter, compare tickets by
' card, edit waiting payments and print receipts. Init, reached through ChangeMaster, builds
' comboText first; that list is both the search-field list and the column order, and tidCol, udCol
' and krCol come from it. ButtonOK then calls HentOgVisData, which reads rows through
' PostPayment.SelSql and Parse into mALPostPayment. FillListPostpayment then attaches matching
' InCheckData to rows that have no check-out and fills the list view, keeping each PostPayment in
' its item Tag. MouseDown stores the right-clicked row in inCheckDataItem, and the context-menu
' handlers read it from there.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Sydalor.Util
Imports Sydalor.Util.Data
Imports Sydalor.Util.DataLayer
Imports Sydalor.Util.Printer
Imports LandeVik.forms

Namespace UserControls
Public Class UserControlPostPayment
    Inherits System.Windows.Forms.UserControl
    Implements PrintAndSave, MainUserinterface, PostmentUpdateData.UpdatePostPayIntData
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Stores the main-form interface before the designer call and then builds the list's context
    ''' menu: a separator, compare, edit of waiting payments, a separator, the HH:mm toggle and
    ''' receipt printing. The edit entry starts disabled until a right-click lands on a waiting row.
    ''' The receipt entry stays hidden until Init applies glb_useKvittering. GroupBoxPostPayment.Tag
    ''' must be set in the designer, because its ToString is used as the menu title here and again
    ''' in setValues.
    ''' </summary>
    Public Sub New(mi As MainFormInterface)
        mainInt = mi
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        listContext = New ListViewContextMenu(lwPostPayment, GroupBoxPostPayment.Tag.ToString, Me)
        listContext.AddMenu("-", Nothing, False)
        listContext.AddMenu("Sammenlign", AddressOf MenuItemCompare_Click, True)
        ' Kept in a field so ListViewPostPayment_MouseDown can enable or disable it for the row
        ' under the cursor.
        mChangeWaitMenu = listContext.AddMenu("Ændre data for ventende betaling", AddressOf MenuItemChangeWait_Click, False)
        listContext.AddMenu("-", Nothing, False)
        mShowHHmmMenu = listContext.AddMenu("Vis tid som [HH:mm]", AddressOf MenuItemShowHHmmMenu_Click, False)
        mPrintKvit = listContext.AddMenu("Udskriv kvittering", AddressOf mPrintKvit_Click, True)
        mPrintKvit.Visible = False

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "MenuItems"
    'MenuItems
    Friend WithEvents mChangeWaitMenu As MenuItem = Nothing
    Friend WithEvents mShowHHmmMenu As MenuItem = Nothing
    Friend WithEvents mPrintKvit As MenuItem = Nothing
#End Region

    ''' <summary>
    ''' Sets the caption to the group box Tag text, then " opdateret ", then the value
    ''' HentLastUpdate returns. ButtonOK_Click calls this after each load, so the caption shows how
    ''' current the data was when it was read.
    ''' </summary>
    Public Sub setValues()
        GroupBoxPostPayment.Text = GroupBoxPostPayment.Tag.ToString + " opdateret " + DataLayer.PostPayment.HentLastUpdate.ToString
    End Sub
    ''' <summary>
    ''' Saves column widths only after the control has been shown at least once. The flag is set on
    ''' becoming visible and is never cleared, so every later hide writes the widths under
    ''' mUserControlName. FillListPostpayment reads them back through GetColumnWidth.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        If Me.Visible = True Then
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then SaveColumnWidth(mUserControlName, lwPostPayment)
        End If
        MyBase.OnVisibleChanged(e)
    End Sub
    Private Sub PictureClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub
    ''' <summary>
    ''' Rebuilds the search-field list, which is also the list view's column order. Example: with
    ''' RegNrWithInchk on, "Reg. nummer" sits at index 2. Then Indcheckningstid is 3,
    ''' Udcheckningstid 4, Kr. 8 and Tid 9. With it off, every later index drops by one, so Kr. is 7
    ''' and Tid is 8. FillListPostpayment must add cell values in exactly this order.
    ''' </summary>
    Private Sub Init()
        ' Only ever switches the flag on. Any value other than "TRUE" leaves showHHmm as it was,
        ' which is False on first use.
        If glbNewIniFile.GetValueBySectionAndKey("GENEREL", "SHOW_POSTPAY_HHMM").ToUpper = "TRUE" Then showHHmm = True
        mShowHHmmMenu.Checked = showHHmm

        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)
        LabelAutomater.Text = LabelAutomater.Tag.ToString + " " + UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count.ToString
        mPrintKvit.Visible = glb_useKvittering

        ComboBoxFelt.Items.Clear()
        comboText.Clear()
        comboText.AddRange({"Automat", "Billet"})
        If mainInt.RegNrWithInchk Then comboText.Add("Reg. nummer")
        comboText.AddRange({"Indcheckningstid", "Udcheckningstid", "Status", "Kortnavn", "Kortnr", "Kr.", "Tid"})
        If mainInt.multiTakst Then
            comboText.Add("Takst")
        End If
        If mainInt.rabatkode Then
            comboText.AddRange({"Rabatkode", "Rabat"})
        End If

        ' Keeps the field the user had typed only if it still exists under the current master's
        ' options. Otherwise the selection is cleared, so Find does not search a column that is no
        ' longer there.
        If comboText.Contains(ComboBoxFelt.Text) = False Then
            ComboBoxFelt.Text = ""
            ComboBoxFelt.SelectedIndex = -1
        End If

        ComboBoxFelt.Items.AddRange(comboText.ToArray)
        ' "Tid", "Udcheckningstid" and "Kr." are added on every path above, so these indices are
        ' never -1 after Init. They do shift with the optional columns.
        tidCol = comboText.IndexOf("Tid")
        udCol = comboText.IndexOf("Udcheckningstid")
        krCol = comboText.IndexOf("Kr.")
    End Sub
    ''' <summary>
    ''' The update form receives this control as its UpdatePostPayIntData source, which supplies the
    ''' user and client values at the end of the class.
    ''' </summary>
    Private Sub ButtonUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click
        Dim UpdateForm As New FormUpdatePostPayment(Me)
        UpdateForm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Loads rows for the checked devices. If none are checked, it checks all of them, so an empty
    ''' choice means every device rather than no rows.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        LabelCount.Text = "0"
        Cursor = Cursors.WaitCursor
        mALDeviceID.Clear()
        mALDeviceID = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID
        If mALDeviceID.Count = 0 Then
            UserControlCheckedListBoxAutomater1.SelectAll()
            mALDeviceID = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID
        End If
        ' Reads the exact-search flag, so an OK click while "Søg eksakt" is checked also applies
        ' the GetWhr filter.
        HentOgVisData()
        setValues()
        LabelCount.Text = lwPostPayment.Items.Count.ToString
        Cursor = Cursors.Default
    End Sub

    Private Sub ButtonFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonFind.Click
        Find()
    End Sub
    ''' <summary>
    ''' Matches a typed field name case-insensitively by capitalising the first letter and lowering
    ''' the rest. Example: "TID" becomes "Tid" and "reg. nummer" becomes "Reg. nummer", and both
    ''' then get selected. A name with no match leaves SelectedIndex at -1, so the search further
    ''' down does nothing.
    ''' </summary>
    Private Sub Find()
        If ComboBoxFelt.SelectedIndex = -1 And ComboBoxFelt.Text <> "" Then
            If ComboBoxFelt.Text.Length > 0 Then
                Dim f As String = ComboBoxFelt.Text.Substring(0, 1).ToUpper
                If ComboBoxFelt.Text.Length > 1 Then f += ComboBoxFelt.Text.Substring(1).ToLower

                ComboBoxFelt.SelectedIndex = ComboBoxFelt.Items.IndexOf(f)
            End If
        End If

        ' Int32.MinValue means "not entered". If only one bound is given, the other copies it.
        ' Example: min "30" with max empty gives 30..30, and the boxes are rewritten to show 30
        ' and 30.
        Dim minTid As Int32 = Int32.MinValue
        Dim maxTid As Int32 = Int32.MinValue
        If ComboBoxFelt.Text = "Tid" Then
            minTid = ParseInt32(TextBoxTidMin.Text, Int32.MinValue)
            maxTid = ParseInt32(TextBoxTidMax.Text, Int32.MinValue)
            If minTid = Int32.MinValue And maxTid = Int32.MinValue Then
                MessageBox.Show(Me, "Ugyldig minimum tid: '" & TextBoxTidMin.Text & "'" & vbCrLf & "Ugyldig maksimum tid: '" & TextBoxTidMax.Text & "'", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If minTid = Int32.MinValue Then minTid = maxTid
            If maxTid = Int32.MinValue Then maxTid = minTid
            TextBoxTidMin.Text = minTid.ToString
            TextBoxTidMin.Refresh()
            TextBoxTidMax.Text = maxTid.ToString
            TextBoxTidMax.Refresh()

            ' A reversed range is refused before any rows are touched.
            If minTid > maxTid Then
                MessageBox.Show(Me, "Minimum tid: '" & TextBoxTidMin.Text & "'skal være mindre end eller lig maksimum tid: '" & TextBoxTidMax.Text & "'", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        End If


        ' When exact search is off, the already-loaded list is searched. When it is on, the data
        ' is re-queried with a database filter instead.
        If ComboBoxFelt.SelectedIndex <> -1 Then
            If Not MenuItemSøgEksakt.Checked Then 'Søg - Spring så vidt muligt
                If ComboBoxFelt.Text = "Tid" Then
                    lwPostPayment.BeginUpdate()
                    ' Deselecting an item removes it from SelectedItems, so index 0 always points
                    ' at the next selected item until the collection is empty.
                    While lwPostPayment.SelectedItems.Count > 0
                        lwPostPayment.SelectedItems(0).Selected = False
                    End While
                    lwPostPayment.EndUpdate()

                    lwPostPayment.BeginUpdate()
                    ' Both are switched on so that every row in the range can be highlighted at
                    ' once, not just the first match.
                    lwPostPayment.FullRowSelect = True
                    lwPostPayment.MultiSelect = True
                    For Each item As ListViewItem In lwPostPayment.Items
                        Dim time As String = item.SubItems(tidCol).Text
                        If time <> "-" Then
                            Dim tid As Int32 = ParseInt32(time, Int32.MinValue)
                            ' In HH:mm mode the cell holds text such as "1:35", so the minute
                            ' count is recomputed from the row's PostPayment through Tid(False)
                            ' before the range check.
                            If showHHmm Then
                                Dim pp As PostPayment = TryCast(item.Tag, PostPayment)
                                If pp IsNot Nothing Then tid = ParseInt32(pp.Tid(False), Int32.MinValue)
                            End If
                            ' The bounds are inclusive. Example: a range of 10..20 selects rows
                            ' with 10, 15 or 20 minutes.
                            item.Selected = ((tid >= minTid) And (tid <= maxTid))
                        End If
                    Next
                    ' Focus is moved to the list so the new selection is shown highlighted to the
                    ' user.
                    lwPostPayment.Focus()
                    lwPostPayment.EndUpdate()

                    If lwPostPayment.SelectedItems.Count > 0 Then
                        MessageBox.Show(Me, lwPostPayment.SelectedItems.Count & " poster fundet", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Else
                        If minTid = maxTid Then
                            MessageBox.Show(Me, "Tiden " & minTid.ToString & " findes ikke.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Else
                            MessageBox.Show(Me, "Tider mellem " & minTid.ToString & " og " & maxTid.ToString & " findes ikke.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                    End If
                Else
                    Try
                        Dim s As String = TextBoxFind.Text
                        ' Brings the typed amount to the two-decimal form that Beloeb writes into
                        ' the Kr. column, so a text match is possible. Examples: "12" becomes
                        ' "12,00", "12,5" becomes "12,50", and "12,345" becomes "12,34".
                        If ComboBoxFelt.Text = "Kr." And mainInt.OreInAmount Then
                            Dim temp As String() = s.Split(","c)
                            s = temp(0) : s += ","
                            If temp.Length < 2 Then
                                s += "00"
                            ElseIf temp(1).Length < 2 Then
                                s += temp(1).PadRight(2, "0"c)
                            Else
                                s += temp(1).Substring(0, 2)
                            End If
                        End If

                        ' The selected combo index is used as the column index. This works only
                        ' because the combo items and the columns are built from the same
                        ' comboText in the same order.
                        If listContext.ListViewShow.SearchListViewColumn(s, CType(ComboBoxFelt.SelectedIndex, Byte), False) = False Then MessageBox.Show(Me, TextBoxFind.Text & " findes ikke i " & ComboBoxFelt.Text & ".", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Catch ex As Exception
                    End Try
                End If
            Else
                ' Exact search reloads from the database. HentOgVisData calls GetWhr and clears
                ' the flag again.
                HentOgVisData()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds one extra SQL condition for the selected field from TextBoxFind, or from the two Tid
    ''' boxes. An empty string means no extra filter. Column names come from the names of the
    ''' DataLayer.PostPayment.Variable members. "Kortnavn" has no condition because the card name is
    ''' worked out per row in FillListPostpayment rather than read from a column.
    ''' </summary>
    Private Function GetWhr() As String
        Select Case ComboBoxFelt.Text
            Case "Automat"
                Return DataLayer.PostPayment.Variable.DeviceID.ToString & " = " & SqlNumber(TextBoxFind.Text)
            Case "Billet"
                Return DataLayer.PostPayment.Variable.RunningNbr.ToString & " = '" & SqlText(TextBoxFind.Text) & "'"
            Case "Regnr.", "Reg. nummer"
                Return DataLayer.PostPayment.Variable.regNumber.ToString & " = '" & SqlText(TextBoxFind.Text) & "'"
            Case "Indcheckningstid"
                Return DataLayer.PostPayment.Variable.TransactionTimeStampIncheck.ToString & " = '" & SqlText(TextBoxFind.Text) & "'"
            Case "Udcheckningstid"
                Return DataLayer.PostPayment.Variable.TransactionTimeStampOutcheck.ToString & " = '" & SqlText(TextBoxFind.Text) & "'"
            Case "Status"
                Return DataLayer.PostPayment.Variable.Status.ToString & " = '" & SqlText(TextBoxFind.Text) & "'"
            Case "Kortnavn"
                Return ""
            Case "Kortnr"
                Return DataLayer.PostPayment.Variable.CardNbr.ToString & " = '" & SqlText(TextBoxFind.Text) & "'"
            Case "Kr."
                ' Joins the kroner and exactly two øre digits and compares the result with the
                ' integer Amount100 column. Example: "12,5" gives "Amount100 = 1250". Input that
                ' does not parse as a whole number becomes "= NULL", which matches no rows in
                ' standard SQL.
                If mainInt.OreInAmount Then
                    Dim temp As String() = TextBoxFind.Text.Split(","c)
                    Dim str As String = temp(0)
                    If temp.Length > 1 Then
                        If temp(1).Length < 2 Then
                            str += temp(1).PadRight(2, "0"c)
                        Else
                            str += temp(1).Substring(0, 2)
                        End If
                    Else
                        str += "00"
                    End If
                    Return "Amount100 = " & SqlNumber(str)
                Else
                    Return DataLayer.PostPayment.Variable.Amount.ToString & " = '" & SqlText(TextBoxFind.Text) & "'"
                End If
            Case "Tid"
                Dim minTid As Int32 = ParseInt32(TextBoxTidMin.Text, Int32.MinValue)
                Dim maxTid As Int32 = ParseInt32(TextBoxTidMax.Text, Int32.MinValue)
                If minTid = Int32.MinValue And maxTid = Int32.MinValue Then
                    Return ""
                Else
                    ' Rows with status INDE are left out. The minutes between check-in and
                    ' check-out are then compared with the range. TimeStr supplies the comparison
                    ' and the closing parenthesis. Example: bounds 10 and 20 produce
                    ' "(DATEDIFF(minute, ...)  between 10 AND 20 )".
                    Return "(Status <> N'INDE') AND (DATEDIFF(minute, TransactionTimeStampIncheck, TransactionTimeStampOutcheck)  " & TimeStr(minTid, maxTid)
                End If
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal. Example: O'Hara
    ''' becomes O''Hara.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return value.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Emits the number re-formatted from Int64, or the literal NULL when parsing fails. Only
    ''' digits and an optional sign ever reach the SQL.
    ''' </summary>
    Private Shared Function SqlNumber(ByVal value As String) As String
        Dim n As Int64
        If Int64.TryParse(value, n) Then Return n.ToString
        Return "NULL"
    End Function
    ''' <summary>
    ''' Returns the comparison that closes the DATEDIFF parenthesis. A missing bound or two equal
    ''' bounds give "= n". Two different bounds give a BETWEEN.
    ''' </summary>
    Private Function TimeStr(ByVal minTid As Integer, ByVal maxTid As Integer) As String
        If minTid = Int32.MinValue Then
            Return " = " + maxTid.ToString + ") "
        ElseIf maxTid = Int32.MinValue Then
            Return " = " + minTid.ToString + ") "
        ElseIf minTid = maxTid Then
            Return " = " + minTid.ToString + ") "
        Else
            Return " between " + minTid.ToString + " AND " + maxTid.ToString + " ) "
        End If
    End Function

    ''' <summary>
    ''' DoEvents lets the UI repaint before the blocking query. The picker values are reduced to
    ''' dates and stored for the print header. The query always covers whole days, from 00:00 on the
    ''' start date to 23:59 on the end date.
    ''' </summary>
    Private Sub HentOgVisData()
        Application.DoEvents()
        Cursor = Cursors.WaitCursor

        mFraDato = DateTimePickerFraDato.Value.Date
        mTilDato = DateTimePickerTilDato.Value.Date

        mALPostPayment = New List(Of PostPayment)
        Dim where As String = ""
        If MenuItemSøgEksakt.Checked Then
            where = GetWhr()
            ' The exact-search flag lasts for one load only, so the next OK or search without
            ' re-checking it is unfiltered.
            MenuItemSøgEksakt.Checked = False
        End If

        Dim solB As SolBase = SolBase.GetInstance
        Dim sql As String = PostPayment.SelSql(mALDeviceID, where, mFraDato, mTilDato, "00:00", "23:59")
        Dim re As SqlDataReader = solB.OpenDataReader(sql, Nothing)
        Do While re.Read
            mALPostPayment.Add(PostPayment.Parse(re))

        Loop
        ' All rows are read and the reader is closed before the list is built. FillListPostpayment
        ' then runs its own InCheckData query on the same SolBase.
        re.Close()

        FillListPostpayment()

        ExitProgressBar()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The tooltip is recalculated only when the mouse moves onto a different item or off all
    ''' items, not on every pixel. Only rows painted in one of the two edited background colours
    ''' show their Tag text.
    ''' </summary>
    Private Sub ListViewPostPayment_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lwPostPayment.MouseMove
        Dim mHoveredItem As ListViewItem = lwPostPayment.GetItemAt(e.X, e.Y)
        If mHoveredItem IsNot m_HoveredItem Then 'Nyt item
            m_HoveredItem = mHoveredItem
            If mHoveredItem Is Nothing Then
                Me.ToolTip1.SetToolTip(Me.lwPostPayment, "")
            Else
                Dim itemColor As Color = m_HoveredItem.BackColor
                If itemColor.Equals(LISTVIEWITEMBACKGROUNDCOLORREDIGERETNONETRANSACTIONTABLE) = True Or itemColor.Equals(LISTVIEWITEMBACKGROUNDCOLORREDIGERETTRANSACTIONTABLE) = True Then
                    Me.ToolTip1.SetToolTip(Me.lwPostPayment, mHoveredItem.Tag.ToString)
                Else
                    Me.ToolTip1.SetToolTip(Me.lwPostPayment, "")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears both search inputs and the selection. The loaded rows stay in the list.
    ''' </summary>
    Private Sub ButtonReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReset.Click
        TextBoxFind.Text = ""
        ComboBoxFelt.SelectedIndex = -1
        ComboBoxFelt.Text = ""
        listContext.ListViewShow.DeselectAllListViewItems()
    End Sub

    Private Sub TextBoxFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxFind.KeyDown
        If e.KeyCode = Keys.Enter Then Find()
    End Sub

    ''' <summary>
    ''' The bar runs from 0 to the row count. UpdateProgressBar advances it by one per row, so a
    ''' fill of 250 rows shows "0 af 250" up to "250 af 250".
    ''' </summary>
    Private Sub InitProgressBar(ByVal pMaxCount As Integer)
        ProgressBarVisible(True)
        TextBoxAfMax.Text = "0 af " & pMaxCount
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
        TextBoxAfMax.Text = mProgressBarValue & " af " & ProgressBar1.Maximum
        ProgressBar1.Value = mProgressBarValue
        ProgressBar1.Refresh()
        ' Processes pending UI messages once per row. This keeps the window responsive, but it
        ' also lets other events run in the middle of a fill.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub ProgressBarVisible(ByVal pVisible As Boolean)
        ProgressBar1.Visible = pVisible
        TextBoxAfMax.Visible = pVisible
    End Sub
    ''' <summary>
    ''' Uses the dates from the last load, not the pickers' current values, so the printout matches
    ''' the rows shown.
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim s As New System.Text.StringBuilder
        s.Append(CStr(mFraDato) & " - " & CStr(mTilDato))
        Return s.ToString
    End Function

    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property
    Private Sub DateTimePickerFraDato_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePickerFraDato.ValueChanged

        ' Changing the start date also moves the end date, so a single day is selected by default.
        ' A longer range needs the end date set after the start date.
        DateTimePickerTilDato.Value = DateTimePickerFraDato.Value

    End Sub
    ''' <summary>
    ''' Opens the print settings dialog for this control, using the group box Tag as its key.
    ''' </summary>
    Private Sub MenuItemIndstillingerUdskrift_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim indstillingerPrint As New FormIndstillingerPrint(GroupBoxPostPayment.Tag.ToString)
        indstillingerPrint.ShowDialog()
    End Sub
    ''' <summary>
    ''' Toggles the one-shot exact-search flag that HentOgVisData consumes.
    ''' </summary>
    Private Sub MenuItemSøgEksakt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemSøgEksakt.Click
        If MenuItemSøgEksakt.Checked = False Then
            MenuItemSøgEksakt.Checked = True
        Else
            MenuItemSøgEksakt.Checked = False
        End If

    End Sub
    ''' <summary>
    ''' Builds the columns from comboText with their saved widths, right-aligning Kr. and Tid. It
    ''' then turns each loaded row into cells in the same order. The rows are handed to a new
    ''' MyListView that replaces the previous one in listContext.
    ''' </summary>
    Private Sub FillListPostpayment()
        Dim alItems As New ArrayList
        Dim cWidth As Integer
        Dim alColumnStr As ArrayList
        Dim item_ As MyListView.ListViewItemStruct
        Dim alColumnStruct As New ArrayList
        Dim itemColor As Color
        lwPostPayment.BeginUpdate()
        For Each columnText In comboText
            cWidth = GetColumnWidth(mUserControlName, columnText)
            If columnText = "Kr." OrElse columnText = "Tid" Then
                alColumnStruct.Add(New MyListView.ColumnStruct(columnText, cWidth, HorizontalAlignment.Right))
            Else
                alColumnStruct.Add(New MyListView.ColumnStruct(columnText, cWidth, HorizontalAlignment.Left))
            End If
        Next

        LabelCount.Text = mALPostPayment.Count.ToString

        InitProgressBar(mALPostPayment.Count)


        ' Loaded once per fill and looked up per row by key, rather than queried row by row.
        Dim inCheckData As SortedList(Of String, LandeVik.classes.InCheckData) = GetInCheckData()

        For Each postP In mALPostPayment
            Dim post As PostPayment = postP
            alColumnStr = New ArrayList
            ' Parse stores New DateTime(0) for a NULL check-out, so this test picks out rows that
            ' have no check-out yet.
            If post.Udcheckningstid.Ticks < 10 Then
                Dim l As Int64 = -1
                If Int64.TryParse(postP.Billet, l) Then
                    ' Only rows with a numeric ticket are looked up. Passing the property ByRef
                    ' copies the result back, so a match attaches the InCheckData and a miss
                    ' leaves Nothing. An attached record then changes the status, check-out,
                    ' duration and amount shown.
                    inCheckData.TryGetValue(LandeVik.classes.InCheckData.Key(post.Automat, l, post.kortNr, post.Indcheckningstid), post.incheckData)
                End If
            End If
            ' The cells must follow the comboText order exactly, including the optional
            ' registration, Takst and Rabat columns. Otherwise the tidCol, udCol and krCol indices
            ' and the column search point at the wrong data.
            alColumnStr.Add(post.Automat)
            alColumnStr.Add(post.Billet)
            If mainInt.RegNrWithInchk Then alColumnStr.Add(post.regNr)
            alColumnStr.Add(post.IndcheckningstidStr)
            alColumnStr.Add(post.UdcheckningstidStr)
            alColumnStr.Add(post.Status)
            alColumnStr.Add(GetCreditCardTypes(post.kortNr).ToString)
            alColumnStr.Add(CardNbrxxxx(post.kortNr))
            alColumnStr.Add(post.Beloeb(mainInt.OreInAmount))
            alColumnStr.Add(post.Tid(showHHmm))
            If mainInt.multiTakst Then
                alColumnStr.Add(mainInt.TakstTypeTxt(post.takstType))
            End If
            If mainInt.rabatkode Then
                alColumnStr.Add(post.rabatKode)
                alColumnStr.Add(mainInt.RabatkodeTxt(post.rabatType))
            End If

            item_ = New MyListView.ListViewItemStruct(alColumnStr, itemColor, "")
            ' The PostPayment is kept on the item so that search, compare, edit, time toggle and
            ' print can get back to the row's data.
            item_.TagObject = post
            alItems.Add(item_)
            UpdateProgressBar()
        Next
        listContext.ListViewShow = New MyListView(lwPostPayment, stdHeader, alColumnStruct, alItems, 1)
        listContext.ListViewShow.Display(listContext)
        lwPostPayment.EndUpdate()
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Groups the selected rows by card number and lists each card's tickets. Example: tickets 101
    ''' and 102 on one card give "Billetterne: 101, 102 ... samme kort". Ticket 205 alone on another
    ''' card gives "Billetten: 205 ... ét kort". Cards appear in SortedList key order.
    ''' </summary>
    Private Sub MenuItemCompare_Click(sender As Object, e As EventArgs)
        If lwPostPayment.SelectedItems.Count >= 1 Then
            Dim cc As New ComparedCards
            Dim pp As PostPayment
            For Each item As ListViewItem In lwPostPayment.SelectedItems
                pp = TryCast(item.Tag, PostPayment)
                If pp IsNot Nothing Then cc.Add(pp)
            Next
            MessageBox.Show(Me, cc.ToString, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub
    ''' <summary>
    ''' Any casing of "tid" swaps the free-text box for the min/max panel that Find and GetWhr read.
    ''' </summary>
    Private Sub ComboBoxFelt_TextChanged(sender As Object, e As EventArgs) Handles ComboBoxFelt.TextChanged
        Dim eC As String = ComboBoxFelt.Text.ToLower
        If eC = "tid" Then
            TextBoxFind.Hide()
            PanelTid.Visible = True
        Else
            TextBoxFind.Show()
            PanelTid.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Returns InCheckData for the picker range keyed by InCheckData.Key. If two rows share a key,
    ''' the first one read is kept. A null reader gives an empty table, so no row is shown as
    ''' waiting.
    ''' </summary>
    Private Function GetInCheckData() As SortedList(Of String, LandeVik.classes.InCheckData)
        Dim table As New SortedList(Of String, LandeVik.classes.InCheckData)

        Dim solB As SolBase = SolBase.GetInstance
        Dim sql As String = LandeVik.classes.InCheckData.SqlSelect(DateTimePickerFraDato.Value, DateTimePickerTilDato.Value)
        Dim re As SqlDataReader = solB.OpenDataReader(sql, Nothing)
        If re Is Nothing Then Return table
        Dim d As LandeVik.classes.InCheckData
        Try
            Do While re.Read
                d = LandeVik.classes.InCheckData.Parse(re)
                If table.IndexOfKey(d.Key) < 0 Then table.Add(d.Key, d)
            Loop

        Finally

            ' Closed in Finally, so a parse failure still releases the reader.
            re.Close()
        End Try

        Return table
    End Function

    ''' <summary>
    ''' Clears and rebuilds only when the master or the change stamp differs from the last call. The
    ''' initial -1 and "" values make the first call rebuild. A repeat call with the same pair keeps
    ''' the loaded rows.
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

    ''' <summary>
    ''' Works on the row that the last right-click stored. After the dialog returns OK, it writes
    ''' the new amount and out-time into the attached InCheckData. It then refreshes the check-out
    ''' and amount cells through udCol and krCol.
    ''' </summary>
    Private Sub MenuItemChangeWait_Click(sender As Object, e As EventArgs)
        If inCheckDataItem IsNot Nothing Then
            Dim pP As PostPayment = TryCast(inCheckDataItem.Tag, PostPayment)
            If pP IsNot Nothing AndAlso pP.incheckData IsNot Nothing Then
                Dim f As New FormRedigereUdcheckData(pP.incheckData)
                If f.ShowDialog = DialogResult.OK Then
                    pP.incheckData.amount100 = f.amount100
                    pP.incheckData.outTime = f.outtime
                    inCheckDataItem.SubItems(udCol).Text = pP.UdcheckningstidStr
                    inCheckDataItem.SubItems(krCol).Text = pP.Beloeb(mainInt.OreInAmount)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each right-click on a row decides which menu entries apply. Printing needs a non-NULL
    ''' amount. Editing needs attached InCheckData, and that row is remembered for
    ''' MenuItemChangeWait_Click. A click on empty space leaves the previous states and remembered
    ''' row unchanged.
    ''' </summary>
    Private Sub ListViewPostPayment_MouseDown(sender As Object, e As MouseEventArgs) Handles lwPostPayment.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim itm As ListViewItem = lwPostPayment.GetItemAt(e.X, e.Y)
            If itm IsNot Nothing Then
                Dim pp As PostPayment = TryCast(itm.Tag, PostPayment)
                If pp IsNot Nothing Then
                    mPrintKvit.Enabled = pp.hasKr
                    If pp.incheckData Is Nothing Then
                        mChangeWaitMenu.Enabled = False
                        inCheckDataItem = Nothing
                    Else
                        mChangeWaitMenu.Enabled = True
                        inCheckDataItem = itm
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Flips the setting, saves it to the ini file so Init restores it next time, and rewrites
    ''' every Tid cell in place without reloading. Example: 95 minutes shows as "1:35" or as "95".
    ''' </summary>
    Private Sub MenuItemShowHHmmMenu_Click(sender As Object, e As EventArgs)
        If mShowHHmmMenu IsNot Nothing Then
            mShowHHmmMenu.Checked = Not mShowHHmmMenu.Checked
            showHHmm = mShowHHmmMenu.Checked
            If showHHmm Then
                glbNewIniFile.AddKey("SHOW_POSTPAY_HHMM", "TRUE", "GENEREL", False, Nothing)
            Else
                glbNewIniFile.AddKey("SHOW_POSTPAY_HHMM", "FALSE", "GENEREL", False, Nothing)
            End If
            glbNewIniFile.Save()

            lwPostPayment.BeginUpdate()
            For Each itm As ListViewItem In lwPostPayment.Items
                Dim pp As PostPayment = TryCast(itm.Tag, PostPayment)
                itm.SubItems(tidCol).Text = pp.Tid(showHHmm)
            Next
            lwPostPayment.EndUpdate()

        End If


    End Sub

    ''' <summary>
    ''' Prints a receipt for the first selected row, and only if it has a check-out time. The layout
    ''' comes from the "kvittering" settings, and the name falls back to currentMaster when blank.
    ''' The ticket must parse as Int32. The fee is set over the shared connection, which is opened
    ''' first if needed.
    ''' </summary>
    Private Sub mPrintKvit_Click(sender As Object, e As EventArgs)
        If lwPostPayment.SelectedItems.Count > 0 Then
            Dim pp As PostPayment = TryCast(lwPostPayment.SelectedItems(0).Tag, PostPayment)
            If pp IsNot Nothing AndAlso pp.Udcheckningstid.Ticks >= 10 Then
                Dim pd As PrintKvitteringData = PrintKvitteringData.LoadData("kvittering")
                If pd.name.text.Length < 1 Then pd.name.text = currentMaster
                Dim runNr As Int32
                If Not Int32.TryParse(pp.Billet, runNr) Then
                    MessageBox.Show(Me, "Ugyldigt billetnummer: '" & pp.Billet & "'", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                Dim k As New PrintKvittering(pd) With {.runNr = runNr, .regNr = pp.regNr, .amount100 = CType(pp.Kr100, Integer), .payTime = pp.Udcheckningstid, .startTime = pp.Indcheckningstid, .card = pp.kortNr}
                ' The receipt's end time is set to the payment time.
                k.endTime = k.payTime
                Dim solB As SolBase = SolBase.GetInstance
                Dim cmd As New SqlCommand
                cmd.Connection = solB.DBConnection
                If solB.IsOpen = False Then cmd.Connection.Open()
                k.SetFee(cmd)
                k.Print()
            End If
        End If
    End Sub

#End Region
    ''' <summary>
    ''' One PostPayment row. When InCheckData is attached, Status, UdcheckningstidStr, Tid and
    ''' Beloeb take their values from it instead of the row's own fields.
    ''' </summary>
    Private Class PostPayment
        Public ID As Int64
        Public Automat As Int64
        Public Billet As String
        Public regNr As String
        Public Indcheckningstid As DateTime
        Public Udcheckningstid As DateTime
        Private Status_ As String
        ''' <summary>
        ''' A waiting row shows "Venter " followed by the InCheckData transaction ID instead of the
        ''' stored status.
        ''' </summary>
        Public ReadOnly Property Status As String
            Get
                If _incheckData Is Nothing Then
                    Return Status_
                Else
                    Return "Venter " & _incheckData.transactionID
                End If
            End Get
        End Property
        Public kortNr As String
        Public Kr100 As Int64
        Private _rabatKode As String
        Public Property rabatKode As String
            Get
                Return _rabatKode
            End Get
            Set(value As String)
                _rabatKode = value
            End Set
        End Property
        Private _rabatType As String
        Public Property rabatType As String
            Get
                Return _rabatType
            End Get
            Set(value As String)
                _rabatType = value
            End Set
        End Property
        Private _takstType As String
        Public Property takstType As String
            Get
                Return _takstType
            End Get
            Set(value As String)
                _takstType = value
            End Set
        End Property

        Public ReadOnly Property IndcheckningstidStr As String
            Get
                Return Indcheckningstid.ToString("dd-MM-yyyy HH:mm:ss")
            End Get
        End Property
        ''' <summary>
        ''' Empty when there is no check-out: the row has Ticks below 10, or the attached
        ''' InCheckData has no out-time.
        ''' </summary>
        Public ReadOnly Property UdcheckningstidStr As String
            Get
                If _incheckData Is Nothing Then
                    If Udcheckningstid.Ticks < 10 Then
                        Return ""
                    Else
                        Return Udcheckningstid.ToString("dd-MM-yyyy HH:mm:ss")
                    End If
                Else
                    If _incheckData.outTime.HasValue Then
                        Return _incheckData.outTime.Value.ToString("dd-MM-yyyy HH:mm:ss")
                    Else
                        Return ""
                    End If
                End If
            End Get
        End Property
        ''' <summary>
        ''' Rounds seconds to whole minutes, with 30 seconds or more rounding up. Example: in at
        ''' 10:00:00 and out at 10:12:30 is 750 s, which is 12 min with 30 s left over, so 13. HH:mm
        ''' mode splits the minutes, for example 75 becomes "1:15".
        ''' </summary>
        Friend Function Tid(showHHmm As Boolean) As String
            Dim dt As DateTime
            If _incheckData Is Nothing Then
                dt = Udcheckningstid
            ElseIf _incheckData.outTime.HasValue Then
                dt = _incheckData.outTime.Value
            Else
                Return ""
            End If
            If dt.Ticks < 10 Then
                Return ""
            Else
                Dim sek As Int64 = CLng((dt - Indcheckningstid).TotalSeconds)
                Dim min As Int64 = sek \ 60
                If sek Mod 60 >= 30 Then min += 1
                If showHHmm Then
                    Return (min \ 60).ToString & ":" & (min Mod 60).ToString.PadLeft(2, "0"c)
                Else
                    Return min.ToString
                End If
            End If
        End Function
        Private _incheckData As classes.InCheckData
        Public Property incheckData As classes.InCheckData
            Get
                Return _incheckData
            End Get
            Set(value As classes.InCheckData)
                _incheckData = value

            End Set
        End Property

        ''' <summary>
        ''' Parse stores -1 for a NULL amount, so any value from 0 up counts as having an amount,
        ''' including 0.
        ''' </summary>
        Public ReadOnly Property hasKr As Boolean
            Get
                Return Kr100 >= 0
            End Get
        End Property

        ''' <summary>
        ''' Works in øre. Example: 12345 gives "123,45" with øre and "123" without, and 5 gives
        ''' "0,05". A negative amount, the NULL marker, gives an empty cell.
        ''' </summary>
        Public Function Beloeb(shOre As Boolean) As String
            Dim a As Int64
            If _incheckData Is Nothing Then
                a = Kr100
            Else
                a = _incheckData.amount100
            End If
            If a < 0 Then
                Return ""
            ElseIf shOre Then
                Return (a \ 100).ToString & "," & (a Mod 100).ToString.PadLeft(2, "0"c)
            Else
                Return (a \ 100).ToString
            End If
        End Function

        ''' <summary>
        ''' Dates are written as dd-MM-yyyy and converted with style 105 (dd-mm-yyyy), so the server
        ''' reads the day before the month. The defaults cover 00:00:00 to 23:59:59. Rows with an
        ''' empty card number are excluded. Example: device IDs 3 and 7 add "AND (DeviceID = 3 OR
        ''' DeviceID = 7) ". An empty list adds no device filter.
        ''' </summary>
        Public Shared Function SelSql(pALDeviceID As List(Of Int64), pWhere As String, pFromDate As Date, pToDate As Date, Optional pFromTime As String = "00:00", Optional pToTime As String = "23:59") As String
            Dim str As String = _
                             "select ID, DeviceID, RunningNbr, TransactionTimeStampIncheckDT, TransactionTimeStampOutcheckDT, Status, CardNbr, Amount100,regNumber,[rabatKode],[rabatType],[takstType]  FROM PostPayment" _
                           & " where TransactionTimeStampIncheckDT BETWEEN CONVERT(DATETIME, '" & pFromDate.ToString("dd-MM-yyyy") & " " & pFromTime & ":00', 105) AND  " _
                           & "CONVERT(DATETIME, '" & pToDate.ToString("dd-MM-yyyy") & " " & pToTime & ":59', 105) AND CardNbr != '' "
            'Skriv DeviceID
            If pALDeviceID.Count > 0 Then
                str += "AND "
                For i As Integer = 0 To pALDeviceID.Count - 1
                    If i = 0 Then
                        str += "(" & "DeviceID = " & CStr(pALDeviceID(i))
                    Else
                        str += " OR " & "DeviceID = " & CStr(pALDeviceID(i))
                    End If
                Next
                str += ") "
            End If

            'Skriv øvrige søgevilkår
            If pWhere.Length > 0 Then str += " and " & pWhere

            ' DESC applies only to the check-in column. Check-out sorts ascending.
            Dim sort As String = " ORDER BY TransactionTimeStampOutcheckDT,TransactionTimeStampIncheckdt DESC"

            'Skriv sorteringen
            str += sort

            Return str
        End Function

        ''' <summary>
        ''' Column ordinals follow the select list in SelSql, so both must change together. A NULL
        ''' check-out becomes DateTime(0) and a NULL amount becomes -1. The optional text columns
        ''' become empty strings.
        ''' </summary>
        Public Shared Function Parse(ByVal re As SqlDataReader) As PostPayment
            Dim p As New PostPayment
            p.ID = re.GetInt64(0)
            p.Automat = re.GetInt64(1)
            p.Billet = re.GetString(2)
            p.Indcheckningstid = re.GetDateTime(3)
            If re.IsDBNull(4) Then
                p.Udcheckningstid = New DateTime(0)
            Else
                p.Udcheckningstid = re.GetDateTime(4)
            End If

            p.Status_ = re.GetString(5)
            p.kortNr = re.GetString(6)
            If re.IsDBNull(7) Then
                p.Kr100 = -1
            Else
                p.Kr100 = re.GetInt64(7)
            End If
            If re.IsDBNull(8) Then
                p.regNr = ""
            Else
                p.regNr = re.GetString(8)
            End If

            If re.IsDBNull(9) Then
                p.rabatKode = ""
            Else
                p.rabatKode = re.GetString(9)
            End If

            If re.IsDBNull(10) Then
                p.rabatType = ""
            Else
                p.rabatType = re.GetString(10)
            End If

            If re.IsDBNull(11) Then
                p.takstType = ""
            Else
                p.takstType = re.GetString(11)
            End If

            Return p

        End Function
    End Class
    ''' <summary>
    ''' Maps card number to that card's tickets in a SortedList, so the report lists the cards in
    ''' key order.
    ''' </summary>
    Private Class ComparedCards
        Private mALCardNbrRunnings As SortedList(Of String, CardNbrRunnings)
        Public Sub New()
            mALCardNbrRunnings = New SortedList(Of String, CardNbrRunnings)
        End Sub
        Public Sub Add(ByVal pPostPayment As PostPayment)
            Dim cardNbrRunnings As CardNbrRunnings = Nothing
            If mALCardNbrRunnings.TryGetValue(pPostPayment.kortNr, cardNbrRunnings) Then
                cardNbrRunnings.AddRunningNbr(pPostPayment.Billet)
            Else
                cardNbrRunnings = New CardNbrRunnings(pPostPayment.kortNr, pPostPayment.Billet)
                mALCardNbrRunnings.Add(cardNbrRunnings.CardNbr, cardNbrRunnings)
            End If
        End Sub
        Public Overrides Function ToString() As String
            Dim s As New System.Text.StringBuilder
            Dim alRunningNbr As String

            For Each cardNbrRunnings As CardNbrRunnings In mALCardNbrRunnings.Values
                If cardNbrRunnings.ALRunningNbrs.Count = 1 Then
                    s.Append("Billetten: " & Chr(13) & Chr(10))

                ElseIf cardNbrRunnings.ALRunningNbrs.Count > 1 Then
                    s.Append("Billetterne: " & Chr(13) & Chr(10))
                End If

                For i As Integer = 0 To cardNbrRunnings.ALRunningNbrs.Count - 1
                    alRunningNbr = cardNbrRunnings.ALRunningNbrs(i)
                    If i > 0 Then s.Append(", ")
                    s.Append(alRunningNbr)
                Next

                If cardNbrRunnings.ALRunningNbrs.Count = 1 Then
                    s.Append(Chr(13) & Chr(10) & "er købt på ét kort." & Chr(13) & Chr(10))
                ElseIf cardNbrRunnings.ALRunningNbrs.Count > 1 Then
                    s.Append(Chr(13) & Chr(10) & "er købt på samme kort." & Chr(13) & Chr(10))

                End If
            Next
            Return s.ToString
        End Function

    End Class
    ''' <summary>
    ''' Holds one card number and its tickets in the order they were added. The constructor always
    ''' stores the first ticket, so the list is never empty.
    ''' </summary>
    Private Class CardNbrRunnings
        Private mALRunningNbrs As List(Of String)
        Private _CardNbr As String
        Public ReadOnly Property CardNbr As String
            Get
                Return _CardNbr
            End Get
        End Property
        Public ReadOnly Property ALRunningNbrs() As List(Of String)
            Get
                Return mALRunningNbrs
            End Get
        End Property
        Public Sub AddRunningNbr(ByVal pRunningNbr As String)
            mALRunningNbrs.Add(pRunningNbr)
        End Sub
        Public Sub New(ByVal pCardNbr As String, ByVal pRunningNbr As String)
            mALRunningNbrs = New List(Of String)
            _CardNbr = pCardNbr
            mALRunningNbrs.Add(pRunningNbr)
        End Sub
    End Class

    Private listContext As ListViewContextMenu
    Private mFraDato As DateTime
    Private mTilDato As DateTime
    ''' <summary>
    ''' The rows from the last load. FillListPostpayment reads them, and the items' Tags point at
    ''' the same objects.
    ''' </summary>
    Private mALPostPayment As List(Of PostPayment)
    Private mALDeviceID As New List(Of Int64)
    Private LISTVIEWITEMBACKGROUNDCOLORREDIGERETNONETRANSACTIONTABLE As Color = Color.LightSteelBlue
    Private LISTVIEWITEMBACKGROUNDCOLORREDIGERETTRANSACTIONTABLE As Color = Color.LightSeaGreen
    Private mUserControlName As String = "USERCONTROLPOSTPAYMENT"
    Private mSaveColumnWidth As Boolean = False
    Private showHHmm As Boolean = False
    Private mainInt As MainFormInterface
    Private comboText As New List(Of String)
    Private m_HoveredItem As ListViewItem 'Used to show the tool tip on item mouse over
    Private mProgressBarValue As Integer
    Private tidCol As Integer = -1
    Private udCol As Integer = -1
    Private krCol As Integer = -1

    ''' <summary>
    ''' Set by right-click and read by MenuItemChangeWait_Click.
    ''' </summary>
    Private inCheckDataItem As ListViewItem = Nothing
    Private currentMaster As String = ""
    ''' <summary>
    ''' Together with currentMaster, this lets ChangeMaster skip rebuilding when nothing has
    ''' changed.
    ''' </summary>
    Private lastChange As Int64 = -1

#Region "UpdatePostPayIntData"
    ''' <summary>
    ''' Supplies the logged-on user name to FormUpdatePostPayment through the UpdatePostPayIntData
    ''' interface.
    ''' </summary>
    Public ReadOnly Property bruger As String Implements PostmentUpdateData.UpdatePostPayIntData.bruger
        Get
            Return global2.glbUserLogedOn.Brugernavn
        End Get
    End Property

    Public ReadOnly Property klientHash As String Implements PostmentUpdateData.UpdatePostPayIntData.klientHash
        Get
            Return global2.glbSBS_KLIENT_HASHCODE
        End Get
    End Property

    ''' <summary>
    ''' Returns the same global as klientHash.
    ''' </summary>
    Public ReadOnly Property place As String Implements PostmentUpdateData.UpdatePostPayIntData.place
        Get
            Return global2.glbSBS_KLIENT_HASHCODE
        End Get
    End Property
#End Region
End Class
End Namespace
