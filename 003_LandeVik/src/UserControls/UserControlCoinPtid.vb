' Shows coin payment events for the checked machines over a chosen date and time range in a list
' view, with a column search, a print header and saved column widths. The host calls ChangeMaster,
' which runs Init to load the machine list and build comboText, the ordered list of column names
' that depends on the host's feature flags. HentOgVisData builds both the columns and each row's
' cells from that same list, so the search combo's index always matches a list view column.
' listContext holds the current MyListView that Find and Reset act on, and column widths are saved
' under mUserControlName whenever the control is hidden after having been shown.
Imports System.Text

Namespace UserControls
Public Class UserControlCoinPtid
    Inherits System.Windows.Forms.UserControl
    Implements PrintAndSave
    Implements MainUserinterface

    ''' <summary>
    ''' Its ListViewShow is replaced on every load; Find and Reset work on whatever it holds at the
    ''' time.
    ''' </summary>
    Private listContext As ListViewContextMenu
    Private mFraDato As DateTime
    Private mTilDato As DateTime
    ''' <summary>
    ''' Key under which column widths are read in HentOgVisData and written in OnVisibleChanged.
    ''' </summary>
    Private mUserControlName As String = "USERCONTROLCOINPTID"
    ''' <summary>
    ''' Stays False until the control has been visible once, so a hide before the first show saves
    ''' no widths.
    ''' </summary>
    Private mSaveColumnWidth As Boolean = False
    Private mainInt As MainFormInterface
    Private comboText As New List(Of String)
    Private mProgressBarValue As Int32
    ''' <summary>
    ''' currentMaster and lastChange hold the previous ChangeMaster arguments; the initial values
    ''' make a first call reinitialize unless it passes exactly an empty master and -1.
    ''' </summary>
    Private currentMaster As String = ""
    Private lastChange As Long = -1

    Public Sub New(ByVal mi As MainFormInterface)
        MyBase.New()
        mainInt = mi
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        listContext = New ListViewContextMenu(ListViewCoinPtid, GroupBoxCoinPtid.Tag.ToString, Me)
    End Sub


    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                SaveColumnWidth(mUserControlName, ListViewCoinPtid)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Reloads the machine list without checking any, shows their count, captures the pickers'
    ''' dates and rebuilds comboText and the search combo items.
    ''' </summary>
    Private Sub Init()

        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)

        LabelAutomater.Text = LabelAutomater.Tag.ToString & " " & UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count.ToString

        mFraDato = DateTimePickerFraDato.Value.Date
        mTilDato = DateTimePickerTilDato.Value.Date

        ComboBoxFelt.Items.Clear()
        comboText.Clear()
        ' The order added here is the column order; the cells added per event in HentOgVisData
        ' must follow the same flags in the same order.
        comboText.Add("Automat")

        If mainInt.RegNrWithInchk Then
            comboText.Add("Reg. nummer")
        End If
        If mainInt.multiTakst Then
            comboText.Add("Takst")
        End If


        comboText.AddRange({"Beløb", "Parkeringstid"})
        If mainInt.rabatkode Then
            comboText.AddRange({"Rabatkode", "Rabat"})
        End If
        comboText.AddRange({"Ankomst", "Betaling"})

        If Not comboText.Contains(ComboBoxFelt.SelectedText) Then
            ComboBoxFelt.Text = ""
            ComboBoxFelt.SelectedIndex = -1
        End If
        ComboBoxFelt.Items.AddRange(comboText.ToArray)

    End Sub


    Private Sub PictureBoxClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        HentOgVisData()
    End Sub

    ''' <summary>
    ''' Builds the column definitions from comboText with widths stored per column name, fetches
    ''' matching events, turns each into a row of cells and hands columns and rows to a new
    ''' MyListView for display.
    ''' </summary>
    Private Sub HentOgVisData()

        Dim dgItems As New ArrayList
        Dim oneItem As ArrayList
        Dim ColList As New ArrayList
        Dim ColWidth As Integer

        LabelCount.Text = "0"
        Application.DoEvents()

        Me.Cursor = Cursors.WaitCursor

        For Each st As String In comboText

            ColWidth = GetColumnWidth(mUserControlName, st)

            Select Case st
                Case "Automat"
                    ColList.Add(New MyListView.ColumnStruct(st, ColWidth, HorizontalAlignment.Left))

                Case "Reg. nummer", "Takst"
                    ColList.Add(New MyListView.ColumnStruct(st, ColWidth, HorizontalAlignment.Left))

                Case "Beløb", "Parkeringstid"
                    ColList.Add(New MyListView.ColumnStruct(st, ColWidth, HorizontalAlignment.Right))

                Case "Rabatkode", "Rabat"
                    ColList.Add(New MyListView.ColumnStruct(st, ColWidth, HorizontalAlignment.Right))

                Case "Ankomst", "Betaling"
                    ColList.Add(New MyListView.ColumnStruct(st, ColWidth, HorizontalAlignment.Center))

                Case Else
                    ColList.Add(New MyListView.ColumnStruct(st, ColWidth, HorizontalAlignment.Left))

            End Select
        Next

        Dim selectedAutomaterID As New List(Of Int64)

        selectedAutomaterID = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID
        ' An empty selection is treated as all machines: every entry is checked and the ids are
        ' read again.
        If selectedAutomaterID.Count = 0 Then
            UserControlCheckedListBoxAutomater1.SelectAll()
            selectedAutomaterID = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID
        End If

        ' Dates are truncated to midnight; the time-of-day limits go to the query as the two time
        ' combos' text.
        mFraDato = DateTimePickerFraDato.Value.Date
        mTilDato = DateTimePickerTilDato.Value.Date

        Dim CoinEventList As List(Of Sydalor.Util.DataLayer.CoinEvents)
        CoinEventList = Sydalor.Util.DataLayer.CoinEvents.HentByTransactionTimeStampIncheck(selectedAutomaterID, mFraDato, mTilDato, ComboBoxFraTid.Text, ComboBoxTilTid.Text)

        ' The bar's maximum is the event count, and each row added below advances it by one.
        InitProgressBar(CoinEventList.Count)

        Dim oneRegNumber As New Sydalor.Util.DataLayer.RegNumbers

        'FillListView
        For Each oneCoinEvent As Sydalor.Util.DataLayer.CoinEvents In CoinEventList

            ' Cells are added under the same flags and in the same order as comboText; a mismatch
            ' would shift values into the wrong columns.
            oneItem = New ArrayList
            oneItem.Add(oneCoinEvent.Device_ID)

            If mainInt.RegNrWithInchk Then
                oneItem.Add(oneCoinEvent.Regnumber)
            End If

            If mainInt.multiTakst Then
                oneItem.Add(mainInt.TakstTypeTxt(oneCoinEvent.takstType))
            End If

            oneItem.Add(oneCoinEvent.Amount)
            oneItem.Add(oneCoinEvent.Ptid)

            If mainInt.rabatkode Then
                oneItem.Add(oneCoinEvent.rabatKode)
                oneItem.Add(mainInt.RabatkodeTxt(oneCoinEvent.rabatType))
            End If

            ' Arrival and payment times are stored as formatted text, not as date values.
            oneItem.Add(oneCoinEvent.Starttid.ToString("dd-MM-yyyy HH:mm:ss"))

            oneItem.Add(oneCoinEvent.ClientTime.ToString("dd-MM-yyyy HH:mm:ss"))


            dgItems.Add(oneItem)
            oneCoinEvent = Nothing
            UpdateProgressBar()

        Next

        listContext.ListViewShow = New MyListView(ListViewCoinPtid, ColList, dgItems)
        listContext.ListViewShow.Display(listContext)

        LabelCount.Text = CoinEventList.Count.ToString

        ExitProgressBar()
        Me.Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Resets the counter boxes and bar; with 250 events the label reads "af 250" and the bar runs
    ''' from 0 to 250.
    ''' </summary>
    Private Sub InitProgressBar(ByVal pMaxCount As Int32)
        ProgressBarVisible(True)
        TextBoxCount.Text = "0"
        TextBoxAfMax.Text = "af " & pMaxCount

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
        TextBoxCount.Text = mProgressBarValue.ToString
        ' Math.Min keeps Value within Maximum, since ProgressBar throws
        ' ArgumentOutOfRangeException for a value above it.
        ProgressBar1.Value = Math.Min(mProgressBarValue, ProgressBar1.Maximum)
        ProgressBar1.Refresh()
        TextBoxCount.Refresh()
        ' Lets the window repaint while the long fill loop runs on the UI thread.
        Application.DoEvents()
    End Sub


    Private Sub ProgressBarVisible(ByVal pVisible As Boolean)
        ProgressBar1.Visible = pVisible
        TextBoxCount.Visible = pVisible
        TextBoxAfMax.Visible = pVisible
    End Sub


    Private Sub ButtonFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFind.Click
        Find()
    End Sub
    Private Sub Find()
        ' SelectedIndex is used as the column number because the combo items were added from
        ' comboText, the same list that defined the columns; nothing is searched until a field is
        ' chosen.
        If ComboBoxFelt.SelectedIndex <> -1 Then
            Try
                ' Any exception raised by the search is caught below and dropped without a
                ' message.
                If listContext.ListViewShow.SearchListViewColumn(TextBoxFind.Text, CByte(ComboBoxFelt.SelectedIndex), False) = False Then

                    MessageBox.Show(TextBoxFind.Text & " findes ikke i " & ComboBoxFelt.Text & ".", "Information", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub ButtonReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReset.Click
        TextBoxFind.Text = ""
        ComboBoxFelt.SelectedIndex = -1
        ComboBoxFelt.Text = ""
        ' Clears the search inputs and removes the selection from every row of the current list
        ' view.
        Me.listContext.ListViewShow.DeselectAllListViewItems()

    End Sub

    Private Sub TextBoxFind_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxFind.KeyDown
        If e.KeyCode = Keys.Enter Then
            Find()
        End If
    End Sub

#Region "PrintAndSave"


    ''' <summary>
    ''' Produces the selected range as the two dates in dd-MM-yyyy, each followed by its time combo
    ''' text, joined by " - ".
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim msg As New System.Text.StringBuilder
        msg.Append(mFraDato.ToString("dd-MM-yyyy") & " " & ComboBoxFraTid.Text & " - " &
                    mTilDato.ToString("dd-MM-yyyy") & " " & ComboBoxTilTid.Text)

        Return msg.ToString

    End Function

#End Region

#Region "MainUserinterface"

    Public ReadOnly Property UserControlName As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

    ''' <summary>
    ''' Clears the list and reruns Init only when master or changeAt differs from the previous call,
    ''' so repeated calls with the same values keep the current rows; it always returns this control
    ''' for the host to show.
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


End Class
End Namespace
