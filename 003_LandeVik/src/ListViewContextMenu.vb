' Builds a context menu for a WinForms ListView and attaches it, offering save, print, copy, CSV
' export for Excel, select and deselect all, print settings, row spacing and automatic column
' widths. The constructor wires the menu and a one-pixel-wide ImageList onto the list view, then
' disables the items that depend on data. Assigning ListViewShow supplies the MyListView that
' save, print and export use, applies the stored row height and enables those items; ClearListView
' reverses this. Row height is set through the ImageList's image height. AddMenu and InsertMenu
' let callers extend the menu and can tie new items to the same enable state.
Option Strict On

Imports Sydalor.Util.Util

Public Class ListViewContextMenu
    Implements AutoColumnSize

    ''' <summary>
    ''' The plain list view the menu is attached to; copy, select all, deselect all and auto width
    ''' act on it directly.
    ''' </summary>
    Private listV As ListView
    ''' <summary>
    ''' Wrapper used by save, print and export; it is Nothing until ListViewShow is set, and the
    ''' items that use it stay disabled while it is.
    ''' </summary>
    Private myLV As MyListView = Nothing
    ''' <summary>
    ''' Key passed on to the save dialog, the print-settings dialog and the save and print calls.
    ''' </summary>
    Private mTag As String
    ''' <summary>
    ''' Supplies the print header and the UserControlName under which the row height is read and
    ''' saved.
    ''' </summary>
    Private interFaceRef As PrintAndSave

    Friend WithEvents ContextMenuListView As ContextMenu
    Friend WithEvents MenuItemGemListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemUdskrivListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemKopierListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemKopierOverListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemVaelgAlleListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemFraVaelgAlleListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1a As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1b As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemIndstillingerUdskrift As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemIndstillingerLinie As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemAutoWidth As System.Windows.Forms.MenuItem
    Friend WithEvents ImageList As ImageList
    Friend WithEvents MenuItemExportSelectListView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemExportAllListView As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Items whose Enabled state follows whether a MyListView is shown. The separators are not in
    ''' it, so they never change.
    ''' </summary>
    Private doEnableList As New ArrayList

    Public Sub New(ByRef lw As ListView, _tag As String, interF As PrintAndSave)
        MyBase.New()
        listV = lw
        mTag = _tag
        interFaceRef = interF

        'Konstruer menu items...
        Me.ContextMenuListView = New System.Windows.Forms.ContextMenu()
        Me.MenuItemGemListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemKopierListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemKopierOverListView = New System.Windows.Forms.MenuItem()
        Me.MenuItem1a = New System.Windows.Forms.MenuItem()
        Me.MenuItem1b = New System.Windows.Forms.MenuItem()
        Me.MenuItemUdskrivListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemIndstillingerUdskrift = New System.Windows.Forms.MenuItem()
        Me.MenuItemVaelgAlleListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemFraVaelgAlleListView = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItemIndstillingerLinie = New System.Windows.Forms.MenuItem()
        Me.MenuItemAutoWidth = New System.Windows.Forms.MenuItem()
        Me.MenuItemExportSelectListView = New System.Windows.Forms.MenuItem()
        Me.MenuItemExportAllListView = New System.Windows.Forms.MenuItem()
        '
        'MenuItemGemListView
        '
        Me.MenuItemGemListView.Index = 0
        Me.MenuItemGemListView.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.MenuItemGemListView.Text = "Gem"
        '
        'MenuItemKopierListView
        '
        Me.MenuItemKopierListView.Index = 1
        Me.MenuItemKopierListView.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.MenuItemKopierListView.Text = "Kopier"
        '
        'MenuItemKopierOverListView
        '
        Me.MenuItemKopierOverListView.Index = 2
        Me.MenuItemKopierOverListView.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftC
        Me.MenuItemKopierOverListView.Text = "Kopier med overskrift"
        '
        'MenuItem1a
        '
        Me.MenuItem1a.Index = 3
        Me.MenuItem1a.Text = "-"
        '
        'MenuItemExportSelectListView
        '
        Me.MenuItemExportSelectListView.Index = 1
        Me.MenuItemExportSelectListView.Shortcut = System.Windows.Forms.Shortcut.CtrlE
        Me.MenuItemExportSelectListView.Text = "Eksporter valgte"

        '
        'MenuItemExportAllListView
        '
        Me.MenuItemExportAllListView.Index = 2
        Me.MenuItemExportAllListView.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftE
        Me.MenuItemExportAllListView.Text = "Eksporter alle"
        '
        'MenuItem1b
        '
        Me.MenuItem1b.Index = 3
        Me.MenuItem1b.Text = "-"
        '
        'MenuItemVaelgAlleListView
        '
        Me.MenuItemVaelgAlleListView.Index = 4
        Me.MenuItemVaelgAlleListView.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.MenuItemVaelgAlleListView.Text = "Vælg alle"
        '
        'MenuItemFraVaelgAlleListView
        '
        Me.MenuItemFraVaelgAlleListView.Index = 5
        Me.MenuItemFraVaelgAlleListView.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftA
        Me.MenuItemFraVaelgAlleListView.Text = "Fravælg alle"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 6
        Me.MenuItem2.Text = "-"
        '
        'MenuItemUdskrivListView
        '
        Me.MenuItemUdskrivListView.Index = 4
        Me.MenuItemUdskrivListView.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.MenuItemUdskrivListView.Text = "Udskriv"
        '
        'MenuItemIndstillingerUdskrift
        '
        Me.MenuItemIndstillingerUdskrift.Index = 5
        Me.MenuItemIndstillingerUdskrift.Text = "Indstillinger udskrift"
        '
        'MenuItemIndstillingerLinie
        '
        Me.MenuItemIndstillingerLinie.Index = 6
        Me.MenuItemIndstillingerLinie.Text = "Linie afstand"

        '
        'MenuItemAutoWidth
        '
        Me.MenuItemAutoWidth.Index = 7
        Me.MenuItemAutoWidth.Text = "Auto sæt bredde"

        ' A ListView's row height follows the height of its small images, so this one-pixel-wide
        ' list acts only as a row-height control, starting at 16.
        ImageList = New ImageList
        ImageList.ImageSize = New Size(1, 16)

        '
        'ContextMenuListView
        '
        Me.ContextMenuListView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemGemListView, Me.MenuItemKopierListView, Me.MenuItemKopierOverListView, Me.MenuItem1a, Me.MenuItemExportAllListView, Me.MenuItemExportSelectListView, Me.MenuItem1b, Me.MenuItemVaelgAlleListView, Me.MenuItemFraVaelgAlleListView, Me.MenuItem2, Me.MenuItemUdskrivListView, Me.MenuItemIndstillingerUdskrift, Me.MenuItemIndstillingerLinie, MenuItemAutoWidth})
        ' The menu and image list are installed on the list view here, so the caller only needs to
        ' construct this object.
        listV.ContextMenu = Me.ContextMenuListView
        listV.SmallImageList = ImageList


        doEnableList.Add(MenuItemGemListView)
        doEnableList.Add(MenuItemUdskrivListView)
        doEnableList.Add(MenuItemKopierListView)
        doEnableList.Add(MenuItemKopierOverListView)
        doEnableList.Add(MenuItemExportAllListView)
        doEnableList.Add(MenuItemExportSelectListView)
        doEnableList.Add(MenuItemIndstillingerUdskrift)
        doEnableList.Add(MenuItemVaelgAlleListView)
        doEnableList.Add(MenuItemFraVaelgAlleListView)
        doEnableList.Add(MenuItemIndstillingerLinie)
        doEnableList.Add(MenuItemAutoWidth)

        ' Everything in doEnableList starts disabled until a MyListView is assigned through
        ' ListViewShow.
        EnableMenuItems(False)

    End Sub

    Public Property ListViewShow() As MyListView
        Get
            Return myLV
        End Get
        Set(value As MyListView)
            myLV = value

            ' Applies the height that GetRowHeight returns for this UserControlName, the same key
            ' SaveRowHeight writes in the line-spacing handler. This runs even when the value is
            ' Nothing.
            SetRowHeight(GetRowHeight(interFaceRef.UserControlName))

            ' Assigning Nothing disables the dependent items again.
            EnableMenuItems(Not myLV Is Nothing)
        End Set
    End Property

    Public Property Tag() As String
        Get
            Return mTag
        End Get
        Set(ByVal value As String)
            mTag = value
        End Set
    End Property

    Public Sub ClearListView()
        ' Dropping the wrapper together with the items keeps save, print and export from acting on
        ' a list that has been cleared.
        myLV = Nothing
        listV.Items.Clear()
        EnableMenuItems(False)
    End Sub

    Private Sub EnableMenuItems(ByVal enable As Boolean)
        For Each item As MenuItem In doEnableList
            item.Enabled = enable
        Next
    End Sub

    Private Sub MenuItemGemListView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemGemListView.Click
        Dim menuH As String = GetPrintHeaderToSave(mTag)
        ' Appending "X" makes an empty string and Nothing compare the same, so the "<br>"
        ' separator is added only when a stored header exists.
        If (menuH & "X") <> "X" Then
            menuH = menuH + "<br>"
        End If
        ' The combined header is shown only in the save dialog. SaveListView below receives
        ' MakePrintHeader alone.
        menuH = menuH + interFaceRef.MakePrintHeader()
        Dim ff As New FormGemListView(mTag, listV, menuH)
        ff.SaveMyListView = True
        If ff.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            If ff.SaveMyListView Then
                ' Saves only if the dialog still leaves SaveMyListView True after OK. The flag is
                ' preset to True before the dialog opens.
                myLV.SaveListView(ff.SaveFilename, mTag, interFaceRef.MakePrintHeader(), "", False)
            End If
        End If
    End Sub

    Private Sub MenuItemUdskrivListView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemUdskrivListView.Click
        myLV.PrintListView(mTag, interFaceRef.MakePrintHeader(), "", False)
    End Sub

    Private Sub MenuItemKopierListView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemKopierListView.Click
        ' Copies the selected rows tab-separated. The False argument leaves out the column
        ' headers, which the "with headers" item below includes.
        MyListView.CopySelectedRowItemsInListView(listV, vbTab, False)
    End Sub

    Private Sub MenuItemIndstillingerUdskrift_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemIndstillingerUdskrift.Click
        Dim ff As New FormIndstillingerPrint(mTag)
        ff.ShowDialog()
    End Sub

    Private Sub MenuItemKopierOverListView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemKopierOverListView.Click
        MyListView.CopySelectedRowItemsInListView(listV, vbTab, True)
    End Sub


    Private Sub MenuItemExportSelectListView_Click(sender As System.Object, e As System.EventArgs) Handles MenuItemExportSelectListView.Click
        Export2Excel(True)
    End Sub

    Private Sub MenuItemExportAllListView_Click(sender As System.Object, e As System.EventArgs) Handles MenuItemExportAllListView.Click
        Export2Excel(False)
    End Sub

    Private Sub MenuItemVaelgAlleListView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemVaelgAlleListView.Click
        ' BeginUpdate and EndUpdate suppress a redraw for every item while the selection is
        ' changed.
        listV.BeginUpdate()
        For Each itm As ListViewItem In listV.Items
            itm.Selected = True
        Next
        listV.EndUpdate()
    End Sub

    Private Sub MenuItemFraVaelgAlleListView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemFraVaelgAlleListView.Click
        listV.BeginUpdate()
        For Each itm As ListViewItem In listV.Items
            itm.Selected = False
        Next
        listV.EndUpdate()
    End Sub


    Private Sub MenuItemIndstillingerLinie_Click(sender As Object, e As EventArgs) Handles MenuItemIndstillingerLinie.Click
        Dim ff As New FormLinieAfstand
        ' The dialog opens at the current row height, read back from the image list.
        ff.value = ImageList.ImageSize.Height

        If ff.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The chosen height is applied at once and stored under the UserControlName, so
            ' ListViewShow restores it next time.
            SetRowHeight(ff.TrackBar1.Value)
            SaveRowHeight(interFaceRef.UserControlName, ff.TrackBar1.Value)
        End If
    End Sub



    Public Sub AutoWidth(ByVal lv As System.Windows.Forms.ListView) Implements AutoColumnSize.AutoWidth
        ' Lists with fewer than two columns are left untouched.
        If lv.Columns.Count >= 2 Then

            Dim asColm As Integer = lv.Columns.Count - 1

            ' Width holds the widest measured cell per column and ColmWidth the measured header
            ' width, both indexed by column.
            Dim Width(asColm) As Integer
            Dim ColmWidth(asColm) As Integer
            Dim g As Graphics
            Dim itemW As Integer
            Dim i As Integer
            Dim ff As Font
            Dim si As System.Drawing.SizeF

            g = lv.CreateGraphics
            ff = lv.Font

            'Finder header bredder
            If (lv.Columns(0).Width = 0) And (lv.Columns(0).Text.ToUpper = "ID") Then
                ' A zero-width column 0 headed "ID", in any case, counts as hidden: -1 keeps it
                ' out of both the content measuring and the resize loop, so it stays hidden.
                ColmWidth(0) = -1
            Else
                si = g.MeasureString(lv.Columns(0).Text, ff)
                ColmWidth(0) = CInt(si.Width)
            End If
            For i = 1 To asColm
                si = g.MeasureString(lv.Columns(i).Text, ff)
                ColmWidth(i) = CInt(si.Width)
            Next

            Dim IT As ListViewItem

            ' Every item needs a subitem for each column, or SubItems(i) throws.
            For Each IT In lv.Items
                If ColmWidth(0) > 0 Then
                    si = g.MeasureString(IT.Text, ff)
                    itemW = CInt(si.Width)
                    If itemW > Width(0) Then
                        Width(0) = itemW
                    End If
                End If
                For i = 1 To asColm
                    si = g.MeasureString(IT.SubItems(i).Text, ff)
                    itemW = CInt(si.Width)
                    If itemW > Width(i) Then
                        Width(i) = itemW
                    End If
                Next
            Next
            ' A column is resized to whichever is wider, header or content. For example, a header
            ' measuring 35 with a widest cell of 80 resizes to content, while a header of 90 over
            ' the same cells resizes to the header. A column whose header measured 0 or less keeps
            ' its current width.
            For i = 0 To asColm
                If (ColmWidth(i) > 0) Then
                    If ColmWidth(i) >= Width(i) Then
                        lv.AutoResizeColumn(i, ColumnHeaderAutoResizeStyle.HeaderSize)
                    Else
                        lv.AutoResizeColumn(i, ColumnHeaderAutoResizeStyle.ColumnContent)
                    End If
                End If
            Next
            ' The Graphics object from CreateGraphics is released once all the measuring is done.
            g.Dispose()
        End If
    End Sub


    Private Sub MenuItemAutoWidth_Click(sender As Object, e As EventArgs) Handles MenuItemAutoWidth.Click
        ' Wrapped in BeginUpdate and EndUpdate so the list repaints once after all columns are
        ' resized.
        listV.BeginUpdate()
        AutoWidth(listV)
        listV.EndUpdate()
    End Sub

    Public Sub SetRowHeight(h As Integer)
        ' The image list is assigned again after its size changes, so the list view picks up the
        ' new row height.
        ImageList.ImageSize = New Size(1, h)
        listV.SmallImageList = ImageList
    End Sub

    Public Function AddMenu(ByVal caption As String, ByRef onClick As EventHandler, Optional ByVal doEnable As Boolean = False) As MenuItem
        ' The item is added at the end of the menu. With doEnable it starts disabled, even if a
        ' list is already shown, and follows the next ListViewShow or ClearListView.
        Dim retVal As MenuItem = Me.ContextMenuListView.MenuItems.Add(caption, onClick)
        If doEnable Then
            retVal.Enabled = False
            Me.doEnableList.Add(retVal)
        End If
        Return retVal
    End Function

    Public Function InsertMenu(ByVal caption As String, ByRef onClick As EventHandler, Optional ByVal doEnable As Boolean = False) As MenuItem
        Dim retVal As MenuItem = Nothing
        ' The current items are copied out, the menu is cleared, the new item is added and the
        ' copies are added back, which puts the new item at the top. On an empty menu the array
        ' has zero length.
        Dim addMi(Me.ContextMenuListView.MenuItems.Count - 1) As MenuItem
        Me.ContextMenuListView.MenuItems.CopyTo(addMi, 0)
        Me.ContextMenuListView.MenuItems.Clear()

        retVal = Me.ContextMenuListView.MenuItems.Add(caption, onClick)
        Me.ContextMenuListView.MenuItems.AddRange(addMi)
        If doEnable Then
            retVal.Enabled = False
            Me.doEnableList.Add(retVal)
        End If
        Return retVal
    End Function

    Private Sub Export2Excel(ByVal onlySelected As Boolean)

        Dim dia As New SaveFileDialog
        dia.AddExtension = True
        dia.Filter = "Excel filer | *.csv"
        dia.DefaultExt = "csv"
        dia.CheckFileExists = False
        ' Nothing happens if the save dialog is cancelled.
        If dia.ShowDialog() = DialogResult.OK Then

            'CheckFil
            Dim checkOK As Boolean = False
            Dim sr As IO.StreamReader = Nothing
            Try
                ' Opening the file for reading tests whether it can be written. A missing file is
                ' fine because it will be created; any other failure, such as the file being open
                ' elsewhere, shows a message and stops the export.
                sr = New IO.StreamReader(dia.FileName)
                sr.Close()
                checkOK = True
            Catch fileEx As IO.FileNotFoundException
                checkOK = True
            Catch ex As Exception
                MsgBox("Luk " & dia.FileName & vbLf & "Der kan ikke eksporteres til en åben fil", MsgBoxStyle.Information, "DALTETEC Base Excel eksport")
                checkOK = False
            Finally
                If Not sr Is Nothing Then
                    sr.Close()
                End If
            End Try

            If checkOK Then


                'Lav en CSV fil i korrekt format
                Dim mySave As New SaveListViewToFile
                ' Writes either the selected rows or all rows of the wrapped list as CSV.
                mySave.SaveCSV(dia.FileName, myLV.ListView, onlySelected)
                Dim p As New ProcessStartInfo

                Dim appName As String = AppDomain.CurrentDomain.BaseDirectory

                ' Start it
                Try
                    ' The file name is quoted so paths with spaces reach Excel as one argument.
                    Process.Start("Excel", """" & dia.FileName & """")
                Catch ex As Exception
                    Try
                        ' If Excel cannot be started directly, Appstart.exe from the application's
                        ' base directory is launched hidden with the same quoted file. If that
                        ' fails too, only the error message is shown.
                        p.Arguments = """" & dia.FileName & """"
                        p.FileName = IO.Path.Combine(appName, "Appstart.exe")
                        p.CreateNoWindow = True
                        p.WindowStyle = ProcessWindowStyle.Hidden
                        p.UseShellExecute = False
                        Process.Start(p)
                    Catch exx As Exception
                        MsgBox(exx.Message, MsgBoxStyle.Critical)
                    End Try
                End Try

            End If
        End If
    End Sub

End Class
