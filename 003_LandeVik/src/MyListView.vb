' Wraps a WinForms ListView so that its contents are built from, and kept in step with, an
' ArrayList of rows and an ArrayList of ColumnStruct column definitions. Display clears the
' control and rebuilds its columns and rows from these lists. The add, insert, update and delete
' methods change the backing list and the visible items at the same index, so that row n of the
' list stays row n of the view. Each row is either a plain ArrayList of cell strings or, when the
' type given to the constructor is 1, a ListViewItemStruct that also carries colours, a tag and a
' group. Searching, clipboard copy and the print and HTML-save path all work on what the control
' currently shows, and the print layout is read from an ini section named after the calling
' control.
Imports System.Text
Imports Sydalor.Util.Printing

Public Class MyListView

    ''' <summary>
    ''' The control this wrapper fills. Every display, search and edit method acts on it directly.
    ''' </summary>
    Private WithEvents mListView As ListView
    ''' <summary>
    ''' Backing rows in display order: element n produces view item n, so each add, insert, update
    ''' and delete changes both lists at the same index. The constructors keep the caller's list
    ''' rather than a copy, so the caller sees these changes.
    ''' </summary>
    Private mALListViewItems As New ArrayList
    ''' <summary>
    ''' ColumnStruct entries, one per column. A negative Width asks for auto sizing after Display.
    ''' </summary>
    Private mALListViewItemsColumns As New ArrayList
    ''' <summary>
    ''' 1 means the rows are ListViewItemStruct values; any other value means plain cell lists. The
    ''' three-argument constructor leaves it at 0.
    ''' </summary>
    Private mType As Integer
    ''' <summary>
    ''' Created on the same control, and reset at the start of each Display.
    ''' </summary>
    Private lvs As MyListViewSorter
    ''' <summary>
    ''' Passed on to the print parser's PrintColumHeader in PrintGemListView; by default the header
    ''' row is printed.
    ''' </summary>
    Private mPrintColumHeader As Boolean = True

    Public ReadOnly Property ListView As ListView
        Get
            Return mListView
        End Get
    End Property
    Public Property PrintColumHeader As Boolean
        Get
            Return mPrintColumHeader
        End Get
        Set(value As Boolean)
            mPrintColumHeader = value
        End Set
    End Property

    ''' <summary>
    ''' PrintGemListView uses this when the ini section has no Header value. It is empty unless the
    ''' five-argument constructor sets it.
    ''' </summary>
    Dim mStdHeader As String = ""

    ' 0 : oprindelig kode (mALListViewItems som ArrayList)
    ' 1 : mALListViewItems som ArrayList med tags


    Public Structure ListViewItemStruct

        ''' <summary>
        ''' Row record used when mType is 1. Because it is a structure, a copy taken out of the
        ''' ArrayList does not write back to the list when its properties are set.
        ''' </summary>
        Private mALListViewItem As ArrayList
        Private mSubColor() As Color
        Private mBackGroundColor As Color
        Private mForeGroundColor As Color
        Private mTag As String
        Public oTag As Object
        Public Property Group As ListViewGroup

        ''' <summary>
        ''' Per-cell colour constructor. The array is copied, so later changes to the caller's array
        ''' have no effect here, and its first entry also becomes the row background. An empty array
        ''' fails on index 0. The foreground starts as black.
        ''' </summary>
        Sub New(ByVal pALListViewItem As ArrayList, ByVal pSubColor() As Color, ByVal pTag As String)
            ReDim mSubColor(pSubColor.Length - 1)
            pSubColor.CopyTo(mSubColor, 0)
            mALListViewItem = pALListViewItem
            mBackGroundColor = pSubColor(0)
            mForeGroundColor = Color.Black
            mTag = pTag
            oTag = Nothing
        End Sub

        ''' <summary>
        ''' Whole-row background only. mSubColor stays Nothing, so SetItemColor colours only the
        ''' item itself.
        ''' </summary>
        Sub New(ByVal pALListViewItem As ArrayList, ByVal pBackGroundColor As Color, ByVal pTag As String)
            mSubColor = Nothing
            mALListViewItem = pALListViewItem
            mBackGroundColor = pBackGroundColor
            mForeGroundColor = Color.Black
            mTag = pTag
            oTag = Nothing
        End Sub

        ''' <summary>
        ''' Sets an explicit foreground and background, with no per-cell colours.
        ''' </summary>
        Sub New(ByVal pALListViewItem As ArrayList, ByVal pForeGroundColor As Color, ByVal pBackGroundColor As Color, ByVal pTag As String)
            mSubColor = Nothing
            mALListViewItem = pALListViewItem
            mBackGroundColor = pBackGroundColor
            mForeGroundColor = pForeGroundColor
            mTag = pTag
            oTag = Nothing
        End Sub

        Public Property ALListViewItem As ArrayList
            Set(value As ArrayList)
                mALListViewItem = value
            End Set
            Get
                Return mALListViewItem
            End Get
        End Property
        Public Property Tag As String
            Set(value As String)
                mTag = value
            End Set
            Get
                Return mTag
            End Get
        End Property
        Public Property TagObject As Object
            Set(value As Object)
                oTag = value
            End Set
            Get
                Return oTag
            End Get
        End Property
        Public Property BackGroundColor As Color
            Set(value As Color)
                mBackGroundColor = value
            End Set
            Get
                Return mBackGroundColor
            End Get
        End Property
        Public Property ForeGroundColor As Color
            Set(value As Color)
                mForeGroundColor = value
            End Set
            Get
                Return mForeGroundColor
            End Get
        End Property
        ''' <summary>
        ''' Applies the row colours first. Per-cell backgrounds follow only when the array length
        ''' equals SubItems.Count exactly, for example 3 colours for a row made of the item text
        ''' plus two sub-items. Turning off UseItemStyleForSubItems is what lets each sub-item keep
        ''' its own BackColor. On any length mismatch the row keeps its single background.
        ''' </summary>
        Public Sub SetItemColor(item As ListViewItem)
            item.BackColor = mBackGroundColor
            item.ForeColor = mForeGroundColor

            If mSubColor IsNot Nothing Then
                If mSubColor.Length = item.SubItems.Count Then
                    item.UseItemStyleForSubItems = False
                    For j As Integer = 0 To mSubColor.Length - 1
                        item.SubItems(j).BackColor = mSubColor(j)
                        item.SubItems(j).ForeColor = mForeGroundColor
                    Next
                End If
            End If
        End Sub


    End Structure

    ''' <summary>
    ''' Column definition read by CreateColumnHeaders1. Width defaults to -1, which that method
    ''' treats as a request for auto sizing.
    ''' </summary>
    Structure ColumnStruct

        Private mLabel As String
        Private mWidth As Integer
        Private mAlignment As HorizontalAlignment

        Public Sub New(ByVal pLabel As String, Optional ByVal pWidth As Integer = -1, Optional ByVal pAlignment As HorizontalAlignment = HorizontalAlignment.Left)
            mLabel = pLabel
            mWidth = pWidth
            mAlignment = pAlignment
        End Sub
        Public Property Label As String
            Set(value As String)
                mLabel = value
            End Set
            Get
                Return mLabel
            End Get
        End Property
        Public Property Width As Integer
            Set(value As Integer)
                mWidth = value
            End Set
            Get
                Return mWidth
            End Get
        End Property
        Public Property Alignment As HorizontalAlignment
            Set(value As HorizontalAlignment)
                mAlignment = value
            End Set
            Get
                Return mAlignment
            End Get
        End Property

    End Structure


    ''' <summary>
    ''' Stores references to the caller's control and lists; nothing is drawn until Display is
    ''' called. pType selects the row format that GetItemToListView1 reads.
    ''' </summary>
    Public Sub New(ByRef pListView As ListView, ByVal pHeader As String, ByVal pALListViewItemsColumns As ArrayList, ByVal pALListViewItems As ArrayList, ByVal pType As Integer)
        mListView = pListView
        mStdHeader = pHeader
        mALListViewItemsColumns = pALListViewItemsColumns
        mALListViewItems = pALListViewItems
        mType = pType
        lvs = New MyListViewSorter(pListView)
    End Sub
    ''' <summary>
    ''' Same as the constructor above, but mType stays 0 (plain cell lists) and the standard print
    ''' header stays empty.
    ''' </summary>
    Public Sub New(ByRef pListView As ListView, ByVal pALListViewItemsColumns As ArrayList, ByVal pALListViewItems As ArrayList)
        mListView = pListView
        mALListViewItemsColumns = pALListViewItemsColumns
        mALListViewItems = pALListViewItems
        lvs = New MyListViewSorter(pListView)
    End Sub
    Public Sub Refresh()
        mListView.Refresh()
    End Sub
    ''' <summary>
    ''' Rebuilds the control from scratch. It resets the sorter, clears the columns and items,
    ''' forces Details view with grid lines and full-row selection, and then fills the control.
    ''' BeginUpdate and EndUpdate wrap the whole rebuild so the control repaints once. The result is
    ''' True only when rows exist and at least one column asked for auto width. Only then does the
    ''' sizer run, and a Nothing sizer is skipped.
    ''' </summary>
    Public Function Display(ByVal sizer As AutoColumnSize) As Boolean
        Display = False

        lvs.ReInitSorter()
        With mListView
            .BeginUpdate()
            .Clear()
            .View = View.Details
            .LabelEdit = False
            .AllowColumnReorder = False
            .CheckBoxes = False
            .FullRowSelect = True
            .GridLines = True
            Display = fillListView
            ' Example: columns with widths 80, -1 and 120 plus two rows give True. AutoWidth then
            ' resizes the columns after the temporary 200-pixel width has been applied.
            If Display And (sizer IsNot Nothing) Then sizer.AutoWidth(mListView)
            .EndUpdate()
        End With

    End Function
    ''' <summary>
    ''' With rows present, builds the columns and then one item per stored row, in list order. With
    ''' no rows, it shows a single Information column (width -2, sized to its header text) and one
    ''' placeholder item, and returns False. The add and insert methods depend on this placeholder
    ''' state: they call Display again when the first row arrives.
    ''' </summary>
    Private Function fillListView() As Boolean
        Dim i As Integer
        Dim g As Graphics
        Dim f As Font

        fillListView = False

        If mALListViewItems.Count > 0 Then
            fillListView = CreateColumnHeaders1()
            g = ListView.CreateGraphics()
            f = ListView.Font
            ' Row i of the store becomes view item i. The edit methods rely on this alignment.
            For i = 0 To mALListViewItems.Count - 1
                mListView.Items.Add(GetItemToListView1(i))
            Next
            g.Dispose()
        Else
            mListView.Columns.Add("Information", -2, HorizontalAlignment.Left)
            mListView.Items.Add("Ingen data")
        End If
    End Function
    ''' <summary>
    ''' Adds every configured column and records its width in cA. Both arrays must hold at least as
    ''' many entries as there are columns, or the assignment throws.
    ''' </summary>
    Private Sub CreateColumnHeaders(ByRef iA() As Integer, ByRef cA() As Integer)
        ' iA = Array med elementværdi 1 hvis kolonnen skal auto-sættes
        ' cA = Array med kolonnebredde

        Dim i As Integer
        Dim cs As ColumnStruct

        For i = 0 To mALListViewItemsColumns.Count - 1
            cs = mALListViewItemsColumns(i)
            With mListView
                .Columns.Add(cs.Label, cs.Width, cs.Alignment)
                If .Width = 200 Then iA(i) = 1 Else iA(i) = Integer.MaxValue
                cA(i) = cs.Width
            End With
        Next i
    End Sub
    ''' <summary>
    ''' Adds each configured column, giving any negative width a temporary 200 pixels, and returns
    ''' True when at least one column did so. cs is an unboxed copy of the stored structure, so
    ''' changing its Width leaves the stored definition negative, and the next Display detects it
    ''' again.
    ''' </summary>
    Private Function CreateColumnHeaders1() As Boolean
        ' Kolonnebredder < 0 tilladt
        Dim i As Integer
        Dim cs As ColumnStruct

        CreateColumnHeaders1 = False

        For i = 0 To mALListViewItemsColumns.Count - 1
            cs = mALListViewItemsColumns(i)
            With mListView
                If cs.Width < 0 Then
                    CreateColumnHeaders1 = True
                    cs.Width = 200
                End If
                .Columns.Add(cs.Label, cs.Width, cs.Alignment)
            End With
        Next i
    End Function
    ''' <summary>
    ''' Turns stored row pIndex into a new ListViewItem. Cell 0 becomes the item text with image
    ''' index 0, and the later cells become sub-items, each converted to String. For mType 1 the
    ''' object tag takes precedence over the string tag, colours are applied through SetItemColor,
    ''' and the group is copied.
    ''' </summary>
    Private Function GetItemToListView1(ByVal pIndex As Integer) As ListViewItem
        Dim s As String
        Dim lALListViewItems As New ArrayList
        Dim lListViewItemStruct As New ListViewItemStruct
        Dim lLVI As ListViewItem = Nothing

        If mType = 1 Then
            ' CType unboxes a copy of the structure. Reading it is enough here, because nothing is
            ' written back.
            lListViewItemStruct = CType(mALListViewItems(pIndex), ListViewItemStruct)
            lALListViewItems = lListViewItemStruct.ALListViewItem
        Else
            lALListViewItems = mALListViewItems(pIndex)
        End If

        For i As Integer = 0 To lALListViewItems.Count - 1
            s = lALListViewItems(i)
            If i = 0 Then
                lLVI = New ListViewItem(s, 0)
            Else
                lLVI.SubItems.Add(s)
            End If
        Next i

        If mType = 1 Then
            If lListViewItemStruct.TagObject Is Nothing Then
                lLVI.Tag = lListViewItemStruct.Tag
            Else
                lLVI.Tag = lListViewItemStruct.TagObject
            End If
            lListViewItemStruct.SetItemColor(lLVI)
            lLVI.Group = lListViewItemStruct.Group
        End If

        Return lLVI

    End Function
    ''' <summary>
    ''' The string tag is empty, so GetItemToListView1 later sets the item's Tag to that empty
    ''' string.
    ''' </summary>
    Private Function ToStoredRow(ByVal pListViewItem As ArrayList) As Object
        ' With mType 1 the cells are wrapped in a ListViewItemStruct with default colours.
        If mType <> 1 Then Return pListViewItem
        Return New ListViewItemStruct(pListViewItem, Color.FromKnownColor(KnownColor.Window), "")
    End Function
    ''' <summary>
    ''' Returns the header text up to its first space, so "Navn (12)" gives "Navn". When there is no
    ''' space, or the space is at position 0, the full text is returned.
    ''' </summary>
    Private Function GetColumnName(ByVal pColumnIndex As Integer) As String
        Dim lTabIndex As Integer

        lTabIndex = mListView.Columns(pColumnIndex).Text.IndexOf(" ")
        If lTabIndex > 0 Then
            GetColumnName = mListView.Columns(pColumnIndex).Text.Substring(0, lTabIndex)
        Else
            GetColumnName = mListView.Columns(pColumnIndex).Text
        End If
    End Function
    ''' <summary>
    ''' Cuts each header back to its first word. The loop runs over the configured column count, so
    ''' the view must already have at least that many columns.
    ''' </summary>
    Private Sub resetColumnNames()
        Dim i As Integer
        For i = 0 To mALListViewItemsColumns.Count - 1
            mListView.Columns(i).Text = GetColumnName(i)
        Next i
    End Sub
    ''' <summary>
    ''' Returns the index of the first row whose chosen column matches sSearchText with the VB Like
    ''' operator, after both sides are lowered; wildcard characters in the search text therefore act
    ''' as patterns. Column 0 also requires equal length. Other columns index SubItems directly, and
    ''' SubItems(0) is the item text, so Column n means view column n.
    ''' </summary>
    Public Function FindInListViewColumn(ByVal sSearchText As String, ByVal Column As Byte) As Integer
        ' returnerer index for søgt element

        Dim lListView As ListView
        Dim bFound As Boolean
        Dim i As Integer
        Dim nColumns As Byte

        ' Any runtime error, such as a Column beyond the row's sub-items, jumps to the end and
        ' returns -1.
        On Error GoTo Err_Find_Click
        bFound = False
        i = 0
        nColumns = mListView.Columns.Count - 1  ' Number of Columns
        FindInListViewColumn = i
        ' Empty search text returns 0. -1 is returned when the loop runs and finds no
        ' match.
        If Len(sSearchText) = 0 Then
            Exit Function
        Else
            lListView = mListView
            With lListView
                ' Loop thru the Listview
                For i = 0 To .Items.Count - 1
                    ' Example: searching "ab?" in column 0 matches "ABC", because Like matches and
                    ' both lengths are 3, so that row's index is returned.
                    If Column = 0 Then
                        ' Search in the first column of each row
                        If .Items(i).Text.ToLower Like sSearchText.ToLower And Len(.Items(i).Text) = Len(sSearchText) Then
                            ' Gotcha
                            'break out of the loop
                            bFound = True
                            Exit For
                        End If
                    ElseIf Column > 0 Then
                        ' Search the rest of the columns
                        If .Items(i).SubItems(Column).Text.ToLower Like sSearchText.ToLower Then
                            ' Gotcha
                            'break out of the loop
                            bFound = True
                            Exit For
                        End If
                    End If
                Next
            End With
            If Not bFound Then
                i = -1
            End If
        End If
        FindInListViewColumn = i
        Exit Function
Err_Find_Click:
        ' Reached from any runtime error after the On Error line, including an out-of-range
        ' SubItems index.
        FindInListViewColumn = -1

    End Function
    ''' <summary>
    ''' Selects every row whose chosen column matches, scrolls each match into view, shows a count,
    ''' and returns True when anything matched. Existing selections are cleared first, and
    ''' MultiSelect is turned on so that several rows can stay selected. An empty search text
    ''' returns False and changes nothing.
    ''' </summary>
    Public Function SearchListViewColumn(ByVal sSearchText As String, ByVal Column As Byte, Optional ByVal bMatchCase As Boolean = False) As Boolean
        ' Søger en hvileten streng i en kolonne

        Dim lListView As ListView
        Dim bFound As Boolean
        Dim i As Integer
        Dim nColumns As Byte

        On Error GoTo Err_Find_Click
        bFound = False
        i = 0
        nColumns = mListView.Columns.Count - 1  ' Number of Columns
        If Len(sSearchText) = 0 Then
            Exit Function
        Else
            lListView = mListView
            With lListView
                .BeginUpdate()
                ' From here on, an error jumps to Err_EndUpdate, so the BeginUpdate above is
                ' balanced before the function ends. That handler then falls through and returns
                ' False.
                On Error GoTo Err_EndUpdate
                .FullRowSelect = True
                .MultiSelect = True
                For Each lItem As ListViewItem In .SelectedItems
                    lItem.Selected = False
                Next
                ' Loop thru the Listview
                For i = 0 To .Items.Count - 1
                    ' With bMatchCase the texts are compared without lowering, and both column
                    ' cases require equal lengths. Without it, only column 0 checks the length.
                    If bMatchCase Then
                        If Column = 0 Then
                            ' Search in the first column of each row
                            If .Items.Item(i).Text Like sSearchText And Len(.Items.Item(i).Text) = Len(sSearchText) Then
                                ' Gotcha
                                .Items(i).Selected = True
                                .Items(i).EnsureVisible()
                                bFound = True
                            End If
                        ElseIf Column > 0 Then
                            ' Search the rest of the columns
                            If .Items.Item(i).SubItems(Column).Text Like sSearchText And Len(.Items.Item(i).SubItems(Column).Text) = Len(sSearchText) Then
                                ' Gotcha
                                .Items(i).Selected = True
                                .Items(i).EnsureVisible()
                                bFound = True
                            End If
                        End If
                    ElseIf Not bMatchCase Then
                        If Column = 0 Then
                            ' Search in the first column of each row
                            If .Items.Item(i).Text.ToLower Like sSearchText.ToLower And Len(.Items.Item(i).Text) = Len(sSearchText) Then
                                ' Gotcha
                                .Items(i).Selected = True
                                .Items(i).EnsureVisible()
                                bFound = True
                            End If
                        ElseIf Column > 0 Then
                            ' Search the rest of the columns
                            If .Items.Item(i).SubItems(Column).Text.ToLower Like sSearchText.ToLower Then
                                ' Gotcha
                                .Items(i).Selected = True
                                .Items(i).EnsureVisible()
                                bFound = True
                            End If
                        End If
                    End If
                Next
                .Focus()
                .EndUpdate()
                ' Restores the outer handler once EndUpdate has run, so that a later error does
                ' not call EndUpdate a second time.
                On Error GoTo Err_Find_Click
            End With
            ' Because the selection was cleared first, the selected count equals the number of
            ' matched rows.
            If mListView.SelectedItems.Count > 0 Then MessageBox.Show(CStr(mListView.SelectedItems.Count) & " poster fundet", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return bFound
        End If

' Reached only on error. It balances BeginUpdate, then falls into Err_Find_Click and leaves with
' the default False.
Err_EndUpdate:
        mListView.EndUpdate()
Err_Find_Click:
    End Function
    ''' <summary>
    ''' Clears the selection on every item inside one update block, so the control redraws once.
    ''' </summary>
    Public Sub DeselectAllListViewItems()
        With mListView
            .BeginUpdate()
            For Each lListViewItem As ListViewItem In .Items
                lListViewItem.Selected = False
            Next lListViewItem
            .EndUpdate()
        End With
    End Sub
    ''' <summary>
    ''' Asks for confirmation, with singular or plural wording depending on the selected count. On
    ''' Yes it removes each selected row from both the control and mALListViewItems. The view index
    ''' is used directly as the index into mALListViewItems, which relies on both lists being in the
    ''' same order.
    ''' </summary>
    Public Sub DeleteSelectedListViewItems()
        Dim s As String

        If Not mListView.SelectedItems.Count = 0 Then
            If mListView.SelectedItems.Count > 1 Then
                s = "Slet rækker?"
            Else
                s = "Slet række?"
            End If
            If MessageBox.Show(s, "Spørgsmål", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ' Walks SelectedItems from the end, because each Remove drops that item from
                ' SelectedItems and shifts the later indexes. Each row also leaves
                ' mALListViewItems at the same index, so the view count and
                ' mALListViewItems.Count stay equal.
                For i As Integer = mListView.SelectedItems.Count - 1 To 0 Step -1
                    Dim lListViewItem As ListViewItem = mListView.SelectedItems(i)
                    ' The bound check skips the stored removal when the view has more rows than
                    ' mALListViewItems; the view item is still removed.
                    If lListViewItem.Index < mALListViewItems.Count Then mALListViewItems.RemoveAt(lListViewItem.Index)
                    mListView.Items.Remove(lListViewItem)
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds text from the selected rows of any ListView; being Shared, it needs no wrapper. Cells
    ''' are joined by sSeparator and rows by CRLF, with an optional header row of column titles that
    ''' is added only when something is selected. Example with three columns and a tab separator:
    ''' "A&lt;tab&gt;B&lt;tab&gt;C" for each row. Any exception, such as a row with fewer sub-items
    ''' than columns, is caught and shown as a message, and nothing is copied.
    ''' </summary>
    Public Shared Sub CopySelectedRowItemsInListView(ByRef lvwView As ListView, ByVal sSeparator As String, Optional withHeader As Boolean = False)
        ' Purpose: Copy selected rows to clipboard,
        ' tab separated and formatted to snap to nice columns.

        Dim objItem As ListViewItem                ' ListView item object.
        Dim intColumn As Integer                ' ListView column index.
        Dim sData1 As String = ""
        Dim sData As String = ""
        Dim i As Integer

        '*****************************************************************
        ' Get the last column index.
        intColumn = lvwView.Columns.Count - 1
        ' A view with no columns still yields each item's text on its own.
        If intColumn < 0 Then intColumn = 0

        Try
            With lvwView    ' Cancels on errors

                ' Collect the data to copy.

                If withHeader AndAlso .SelectedItems.Count > 0 Then
                    ' Header titles come from the control's columns and are joined like the data
                    ' rows, with no trailing separator.
                    For i = 0 To intColumn
                        If i < intColumn Then
                            sData1 = sData1 & lvwView.Columns(i).Text & sSeparator
                        Else
                            sData1 = sData1 & lvwView.Columns(i).Text
                        End If
                    Next
                    sData = sData & sData1 & vbCrLf
                    sData1 = ""
                End If

                '*****************************************************************
                ' Collect the data to copy.
                For Each objItem In .SelectedItems
                    With objItem            ' Row object

                        ' Collect column zero item.
                        sData1 = .Text & If(intColumn > 0, sSeparator, "")

                        ' Collect rows column 1 thru x items.
                        For i = 1 To intColumn
                            If i < intColumn Then
                                sData1 = sData1 & .SubItems(i).Text & sSeparator
                            Else
                                sData1 = sData1 & .SubItems(i).Text
                            End If
                        Next i

                        ' Collect row and go to next row.
                        sData = sData & sData1 & vbCrLf
                        sData1 = ""
                    End With
                Next objItem

            End With


            ' When nothing is selected, the text is empty and the clipboard is left alone. Passing
            ' True to SetDataObject keeps the text on the clipboard after the application exits.
            If sData.Length > 0 Then
                ' Truncate the last vbcrlf the loop added.
                sData = sData.Substring(0, Len(sData) - 2)
                '*****************************************************************
                ' Copy the data to the clipboard.
                Clipboard.SetDataObject(sData, True)
            End If
        Catch ex As Exception
            MessageBox.Show("Error while coping items", "Copy Error", MessageBoxButtons.OK)
        End Try

    End Sub
    ''' <summary>
    ''' Appends the row to the store first, then to the control. When this is the first stored row,
    ''' Display rebuilds the whole control, which replaces the placeholder and creates the real
    ''' columns; the colour and scroll options are not applied in that case. Otherwise the new item
    ''' goes to the end, and any colour other than Window overrides its background, Window being the
    ''' default that means no override.
    ''' </summary>
    Public Sub AddRowToListView(ByVal pListViewItem As ArrayList, Optional ByVal pEnsureVisible As Boolean = False, Optional ByVal pKnownColor As System.Drawing.KnownColor = KnownColor.Window)
        ' tilføjer en række til listview
        ' pListViewItem: den nye post i listviewet
        ' pEnsureVisible: indikerer om nye passer på skallen ift visible/ikke visible på listview

        mALListViewItems.Add(ToStoredRow(pListViewItem))
        If mALListViewItems.Count = 1 Then
            Display(Nothing)
        Else
            mListView.Items.Add(GetItemToListView1(mALListViewItems.Count - 1))
            ' Uses the stored count as the view index. This is correct only while the view and the
            ' store hold the same number of rows.
            If pKnownColor <> KnownColor.Window Then mListView.Items(mALListViewItems.Count - 1).BackColor = Color.FromKnownColor(pKnownColor)
            If pEnsureVisible Then mListView.Items(mALListViewItems.Count - 1).EnsureVisible()
        End If
    End Sub
    ''' <summary>
    ''' Same append path as the overload above, but with one KnownColor per cell instead of one
    ''' colour for the whole row.
    ''' </summary>
    Public Sub AddRowToListView(ByVal pListViewItem As ArrayList, ByVal pEnsureVisible As Boolean, ByVal pKnownColor() As System.Drawing.KnownColor)
        ' tilføjer en række til listview
        ' pListViewItem: den nye post i listviewet
        ' pEnsureVisible: indikerer om nye passer på skallen ift visible/ikke visible på listview

        mALListViewItems.Add(ToStoredRow(pListViewItem))
        If mALListViewItems.Count = 1 Then
            Display(Nothing)
        Else
            mListView.Items.Add(GetItemToListView1(mALListViewItems.Count - 1))

            ' Per-cell colours are applied only when the array is as long as the sub-items. As in
            ' UpdateRowInListView, colour 0 goes to the item and the first sub-item after it, and
            ' each later sub-item takes the colour before its own index.
            If pKnownColor IsNot Nothing AndAlso pKnownColor.Length >= mListView.Items(mALListViewItems.Count - 1).SubItems.Count Then
                mListView.Items(mALListViewItems.Count - 1).UseItemStyleForSubItems = False
                mListView.Items(mALListViewItems.Count - 1).BackColor = Color.FromKnownColor(pKnownColor(0))
                ' Example: item text plus two sub-items, with colours Red, Green and Blue. The
                ' item and sub-item 1 get Red, sub-item 2 gets Green, and Blue is not used.
                For i As Integer = 1 To mListView.Items(mALListViewItems.Count - 1).SubItems.Count - 1
                    mListView.Items(mALListViewItems.Count - 1).SubItems(i).BackColor = Color.FromKnownColor(pKnownColor(i - 1))
                Next
            End If
            If pEnsureVisible Then mListView.Items(mALListViewItems.Count - 1).EnsureVisible()
        End If
    End Sub
    ''' <summary>
    ''' Inserts at pIndex, clamped to the range 0 to the row count; for example, with 5 stored rows
    ''' an index of 9 becomes 5 and the row is appended. An empty control hands over to
    ''' AddRowToListView, which ignores pIndex, the colour and the scroll flag.
    ''' </summary>
    Public Sub InsertRowToListView(ByVal pIndex As Integer, ByVal pListViewItem As ArrayList, Optional ByVal pEnsureVisible As Boolean = False, Optional ByVal pKnownColor As System.Drawing.KnownColor = KnownColor.Window)
        ' tilføjer en række til listview
        ' pListViewItem: den nye post i listviewet
        ' pEnsureVisible: indikerer om nye passer på skallen ift visible/ikke visible på listview

        If mListView.Items.Count = 0 Then
            AddRowToListView(pListViewItem, False, KnownColor.Window)
        Else
            If pIndex < 0 Then
                pIndex = 0
            ElseIf pIndex > mALListViewItems.Count Then
                pIndex = mALListViewItems.Count
            End If

            mALListViewItems.Insert(pIndex, ToStoredRow(pListViewItem))
            ' True only when the control was showing the placeholder row while the store was
            ' empty. Display then rebuilds the control instead of inserting the row beside the
            ' placeholder.
            If mALListViewItems.Count = 1 Then
                Display(Nothing)
            Else
                mListView.Items.Insert(pIndex, GetItemToListView1(pIndex))
                If pKnownColor <> KnownColor.Window Then mListView.Items(pIndex).BackColor = Color.FromKnownColor(pKnownColor)
                If pEnsureVisible Then mListView.Items(pIndex).EnsureVisible()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Replaces stored row pIndex and its view item with a freshly built item. The new item carries
    ''' only what GetItemToListView1 and the colour argument give it. pIndex is clamped to the range
    ''' 0 to count-1, so 7 with 5 rows updates row 4. An empty control appends instead.
    ''' </summary>
    Public Sub UpdateRowInListView(ByVal pIndex As Integer, ByVal pListViewItem As ArrayList, Optional ByVal pEnsureVisible As Boolean = False, Optional ByVal pKnownColor As System.Drawing.KnownColor = KnownColor.Window)
        ' opdaterer en række til listview
        ' pListViewItem: den nye post i listviewet
        ' pEnsureVisible: indikerer om nye passer på skallen ift visible/ikke visible på listview

        If mListView.Items.Count = 0 Then
            AddRowToListView(pListViewItem, False, KnownColor.Window)
        Else
            If pIndex < 0 Then
                pIndex = 0
            ElseIf pIndex >= mALListViewItems.Count Then
                pIndex = mALListViewItems.Count - 1
            End If

            mALListViewItems(pIndex) = ToStoredRow(pListViewItem)
            mListView.Items(pIndex) = GetItemToListView1(pIndex)
            If pKnownColor <> KnownColor.Window Then mListView.Items(pIndex).BackColor = Color.FromKnownColor(pKnownColor)
            If pEnsureVisible Then mListView.Items(pIndex).EnsureVisible()
        End If
    End Sub
    ''' <summary>
    ''' Per-cell variant. The colours are applied to the new item before it replaces the row, so the
    ''' control sees a single swap. The length check uses the sub-item count of the row currently
    ''' shown at pIndex, and the colour mapping is the same as in the per-cell AddRowToListView.
    ''' </summary>
    Public Sub UpdateRowInListView(ByVal pIndex As Integer, ByVal pListViewItem As ArrayList, ByVal pEnsureVisible As Boolean, ByVal pKnownColor() As System.Drawing.KnownColor)
        ' opdaterer en række i listview
        ' pListViewItem: den nye post i listviewet
        ' pEnsureVisible: indikerer om nye passer på skallen ift visible/ikke visible på listview

        If mListView.Items.Count = 0 Then
            AddRowToListView(pListViewItem, False, KnownColor.Window)
        Else
            If pIndex < 0 Then
                pIndex = 0
            ElseIf pIndex >= mALListViewItems.Count Then
                pIndex = mALListViewItems.Count - 1
            End If

            mALListViewItems(pIndex) = ToStoredRow(pListViewItem)
            Dim li As ListViewItem = GetItemToListView1(pIndex)
            If pKnownColor IsNot Nothing Then
                If pKnownColor.Length >= mListView.Items(pIndex).SubItems.Count Then
                    li.UseItemStyleForSubItems = False
                    li.BackColor = Color.FromKnownColor(pKnownColor(0))
                    For i As Integer = 1 To li.SubItems.Count - 1
                        Dim lvsi As ListViewItem.ListViewSubItem = li.SubItems(i)
                        li.SubItems(i).BackColor = Color.FromKnownColor(pKnownColor(i - 1))
                    Next
                End If
            End If
            mListView.Items(pIndex) = li
            If pEnsureVisible Then mListView.Items(pIndex).EnsureVisible()
        End If
    End Sub

    ''' <summary>
    ''' Shared set-up for printing and HTML saving. It fills the parser from the ini section PRINT_
    ''' followed by the control name, chooses the source list, and sets the document title and the
    ''' column-header flag. It neither prints nor saves; the caller does that after this returns.
    ''' Unrecognised alignment, underline or logo-alignment values leave the parser's own setting
    ''' unchanged, while an unrecognised size falls back to h2.
    ''' </summary>
    Public Sub PrintGemListView(ByVal MyLVPrint As ListviewParser, _
                                ByVal pUserControlName As String, _
                                Optional ByVal pHeaderText As String = "", _
                                Optional ByVal pTextBetweenUserControlNameAndHeaderText As String = "", _
                                Optional ByVal pOnlySelected As Boolean = False)
        Dim lIniFileSection As String
        Dim lStringBuilder As StringBuilder = New StringBuilder

        lIniFileSection = "PRINT_" & pUserControlName
        With MyLVPrint
            .SetProgramTitle = Application.ProductName
            Dim s As String = glbNewIniFile.GetValueBySectionAndKey(lIniFileSection, "Header")
            If s = "" Then
                ' If there is no print ini section for the calling usercontrol, take the standard header
                s = mStdHeader
            End If
            .SetHeader = s

            ' Lowering the value first makes the keywords case-insensitive, so "Centreret" also
            ' matches.
            Select Case glbNewIniFile.GetValueBySectionAndKey(lIniFileSection, "HeaderAlignment").ToLower
                Case "venstre"
                    .SetHeaderAlignment = HorizontalAlignment.Left
                Case "centreret"
                    .SetHeaderAlignment = HorizontalAlignment.Center
                Case "højre"
                    .SetHeaderAlignment = HorizontalAlignment.Right
            End Select

            Select Case glbNewIniFile.GetValueBySectionAndKey(lIniFileSection, "HeaderSize").ToLower
                Case "stor"
                    .SetHeaderSize = ListviewParser.Heading.h1                                                  ' M.h.t size er det formattet <H1>
                Case "mellem"
                    .SetHeaderSize = ListviewParser.Heading.h2                                                  ' M.h.t size er det formattet <H2>
                Case "lille"
                    .SetHeaderSize = ListviewParser.Heading.h3                                                  ' M.h.t size er det formattet <H3>
                Case Else
                    .SetHeaderSize = ListviewParser.Heading.h2                                                  ' M.h.t size er det formattet <H2>
            End Select

            Select Case glbNewIniFile.GetValueBySectionAndKey(lIniFileSection, "HeaderUnderline").ToLower
                Case "true"
                    .SetHeaderUnderline = True
                Case "false"
                    .SetHeaderUnderline = False
            End Select

            .SetLogo = glbNewIniFile.GetValueBySectionAndKey(lIniFileSection, "Logo")
            Select Case glbNewIniFile.GetValueBySectionAndKey(lIniFileSection, "LogoAlignment").ToLower
                Case "venstre"
                    .SetLogoAlignment = HorizontalAlignment.Left
                Case "højre"
                    .SetLogoAlignment = HorizontalAlignment.Right
            End Select

            ' With pOnlySelected, a detached ListView is built from clones, because a ColumnHeader
            ' or ListViewItem that already belongs to one ListView cannot be added to another.
            ' Every column is copied, but only the selected rows.
            If Not pOnlySelected Then
                .SetListview(mListView)
            Else
                ' Print only selected items and columns
                Dim lLV As New ListView
                Dim lLVI As ListViewItem

                For Each lColumnHeader1 As ColumnHeader In mListView.Columns
                    Dim lColumnHeader2 As New ColumnHeader
                    lColumnHeader2 = lColumnHeader1.Clone()
                    lLV.Columns.Add(lColumnHeader2)
                Next
                For Each lListViewItem1 As ListViewItem In mListView.SelectedItems
                    lLVI = New ListViewItem
                    lLVI = lListViewItem1.Clone()
                    lLV.Items.Add(lLVI)
                Next

                .SetListview(lLV)
            End If

            ' The title is the control name, then the joining text, an HTML line break, and
            ' pHeaderText. The <br> is passed to the parser unchanged.
            lStringBuilder.Append(pUserControlName & pTextBetweenUserControlNameAndHeaderText & "<br>" & pHeaderText)
            .SetDocTitle(lStringBuilder.ToString)
            .PrintColumHeader = mPrintColumHeader
        End With
    End Sub
    ''' <summary>
    ''' Sets up a new parser through PrintGemListView, then writes it as HTML to pFileName.
    ''' </summary>
    Public Sub SaveListView(ByVal pFileName As String, ByVal pUserControlName As String, Optional ByVal pHeaderText As String = "", Optional ByVal pTextBetweenUserControlNameAndHeaderText As String = "", Optional ByVal pOnlySelected As Boolean = False)
        Dim MyLVPrint As New ListviewParser
        PrintGemListView(MyLVPrint, pUserControlName, pHeaderText, pTextBetweenUserControlNameAndHeaderText, pOnlySelected)
        MyLVPrint.SaveHTML(pFileName)
    End Sub
    ''' <summary>
    ''' Same set-up as SaveListView, but sends the result to the printer.
    ''' </summary>
    Public Sub PrintListView(ByVal pUserControlName As String, Optional ByVal pHeaderText As String = "", Optional ByVal pTextBetweenUserControlNameAndHeaderText As String = "", Optional ByVal pOnlySelected As Boolean = False)
        Dim MyLVPrint As New ListviewParser
        PrintGemListView(MyLVPrint, pUserControlName, pHeaderText, pTextBetweenUserControlNameAndHeaderText, pOnlySelected)
        MyLVPrint.StartPrinting()
    End Sub
    ''' <summary>
    ''' Shared version for any ListView that reads the same ini keys. Unlike PrintGemListView, it
    ''' has no standard-header fallback, no h2 default for an unknown size and no column-header
    ''' flag, so those stay at the parser's own values. It always prints the whole list.
    ''' </summary>
    Public Shared Sub PrintAListView(ByVal pUserControlName As String, ByVal pListView As ListView, Optional ByVal pHeaderText As String = "", Optional ByVal pTextBetweenUserControlNameAndHeaderText As String = "")
        Dim sb As New System.Text.StringBuilder
        Dim MyLVPrint As New ListviewParser
        Dim lIniFileSection As String = "PRINT_" & pUserControlName

        With MyLVPrint
            .SetProgramTitle = Application.ProductName
            .SetHeader = glbNewIniFile.GetValueBySectionAndKey(lIniFileSection, "Header")

            Select Case glbNewIniFile.GetValueBySectionAndKey(lIniFileSection, "HeaderAlignment").ToLower
                Case "venstre"
                    .SetHeaderAlignment = HorizontalAlignment.Left
                Case "centreret"
                    .SetHeaderAlignment = HorizontalAlignment.Center
                Case "højre"
                    .SetHeaderAlignment = HorizontalAlignment.Right
            End Select

            Select Case glbNewIniFile.GetValueBySectionAndKey(lIniFileSection, "HeaderSize").ToLower
                Case "stor"
                    .SetHeaderSize = ListviewParser.Heading.h1  ' M.h.t size er det formattet <H1>
                Case "mellem"
                    .SetHeaderSize = ListviewParser.Heading.h2  ' M.h.t size er det formattet <H2>
                Case "lille"
                    .SetHeaderSize = ListviewParser.Heading.h3  ' M.h.t size er det formattet <H3>
            End Select

            Select Case glbNewIniFile.GetValueBySectionAndKey(lIniFileSection, "HeaderUnderline").ToLower
                Case "true"
                    .SetHeaderUnderline = True
                Case "false"
                    .SetHeaderUnderline = False
            End Select

            .SetLogo = glbNewIniFile.GetValueBySectionAndKey(lIniFileSection, "Logo")
            Select Case glbNewIniFile.GetValueBySectionAndKey(lIniFileSection, "LogoAlignment").ToLower
                Case "venstre"
                    .SetLogoAlignment = HorizontalAlignment.Left
                Case "højre"
                    .SetLogoAlignment = HorizontalAlignment.Right
            End Select

            .SetListview(pListView)
            sb.Append(pUserControlName & pTextBetweenUserControlNameAndHeaderText & "<br>" & pHeaderText)
            .SetDocTitle(sb.ToString)
            .StartPrinting()
        End With
    End Sub
End Class
