' Shows per-zone statistics, either amounts or counts, for a chosen date range, split into one
' column per week, with a total row at the bottom. The update button checks the selection and then
' calls HentOgVisData. HentOgVisData builds the week list with GetMandage and maps each device to
' its zone aggregate. It then loads the rows for the range built by GetDateWhr, adds each row to
' its zone and to the total, and shows the result through the context menu's MyListView. Column
' widths are saved when the control is hidden, and ChangeMaster clears the list when the master or
' its change stamp differs.
Imports Sydalor.Util

Namespace UserControls
Public Class UserControlPeriodeStatistik
    Inherits UserControl
    Implements PrintAndSave
    Implements MainUserinterface
    ''' <summary>
    ''' Rows handed to MyListView, rebuilt from scratch on every refresh.
    ''' </summary>
    Dim mALRowsToListView As New ArrayList
    Dim listContext As ListViewContextMenu
    Dim mALAmountCount As List(Of DataLayer.VIEWStatistikAmountCount.AmountCount) = New List(Of DataLayer.VIEWStatistikAmountCount.AmountCount)
    ''' <summary>
    ''' Device id to zone aggregate; several devices can point at the same NavnZoneAL object, so
    ''' their data is added into one zone row.
    ''' </summary>
    Dim deviceList As SortedList(Of Long, NavnZoneAL) = New SortedList(Of Long, NavnZoneAL)
    ''' <summary>
    ''' Zone name to aggregate; SortedList keeps the keys ordered, so zone rows are shown in
    ''' ascending name order.
    ''' </summary>
    Dim zoneList As SortedList(Of String, NavnZoneAL) = New SortedList(Of String, NavnZoneAL)
    Dim total As NavnZoneAL
    Dim mALTotal As List(Of String)
    Dim mSubColor As Drawing.Color = Drawing.Color.FromKnownColor(KnownColor.Window)
    Dim mTotalColor As Drawing.Color = Drawing.Color.LightGray
    Dim mUserControlName As String = "USERCONTROLPERIODESTATISTIK"
    Dim mSaveColumnWidth As Boolean = False
    Private mainInt As MainFormInterface
    Dim currentMaster As String = ""
    ''' <summary>
    ''' Starts at -1 and empty master, so the first ChangeMaster call clears the list unless it
    ''' passes exactly those values.
    ''' </summary>
    Dim lastChange As Long = -1
    Sub New(ByVal mi As MainFormInterface)


        ' Dette kald er nødvendigt til Windows Form-designeren.
        mainInt = mi
        InitializeComponent()
        ' Binds the context menu to the list view and adds a separator plus two entries that open
        ' the group dialogs.
        listContext = New ListViewContextMenu(ListViewPeriodeStatistik, GroupBoxPeriodeStatistik.Tag.ToString, Me)
        listContext.AddMenu("-", Nothing, False)
        listContext.AddMenu("Gruppe", AddressOf MenuItemGruppe_Click, False)
        listContext.AddMenu("Gruppe medlemmer", AddressOf MenuItemGruppeMedlemmer_Click, False)

        ' Tilføj initialiserende kode under kaldet til InitializeComponent().
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            ' Widths are saved only after the control has been shown at least once, so a
            ' never-shown control does not overwrite the stored widths read back by
            ' GetColumnWidth.
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then SaveColumnWidth(mUserControlName, Me.ListViewPeriodeStatistik)
        End If
    End Sub
    Private Sub PictureClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub
    Private Sub Init()

    End Sub
    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click
        ' Index -1 means nothing is chosen; later code treats index 0 as amount and any other
        ' index as count.
        If ComboBoxAmountCount.SelectedIndex = -1 Then
            MessageBox.Show(Me, "Vælg beløb eller antal", "Information", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information,
                System.Windows.Forms.MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' HentOgVisData runs synchronously on the UI thread, hence the wait cursor and progress
        ' bar around it.
        Me.Cursor = Cursors.WaitCursor
        LabelCount.Text = "0"
        TextBoxAmountCountTotal.Text = ""
        ProgressBar1.Visible = True

        HentOgVisData()

        ProgressBar1.Visible = False
        Me.Cursor = Cursors.Default
    End Sub
    Private Function GetDateWhr() As String
        ' Builds the two bounds of a SQL range for GetAmountCount: the start day from 00:00:00 to
        ' the end day at 23:59:59. Style 105 matches the dd-MM-yyyy text produced here.
        Return "CONVERT(DATETIME, '" & DateTimePickerFraDato.Value.ToString("dd-MM-yyyy") & " 00:00:00', 105) " &
        "AND " &
        "CONVERT(DATETIME, '" & DateTimePickerTilDato.Value.ToString("dd-MM-yyyy") & " 23:59:59', 105) "
    End Function

    Protected Function GetMandage() As List(Of NavnZoneAL.WeekData)
        Dim mALWeeks As New List(Of NavnZoneAL.WeekData)
        Dim mandag As Date
        mandag = DateTimePickerFraDato.Value
        ' Moves the start back to its Monday: Sunday goes back 6 days, other days go back
        ' DayOfWeek-1, e.g. Wednesday (3) goes back 2 days.
        Select Case mandag.DayOfWeek
            Case DayOfWeek.Sunday
                mandag = mandag.AddDays(-6).Date
            Case DayOfWeek.Monday
                mandag = mandag.Date
            Case Else
                mandag = mandag.AddDays(-1 * (CInt(mandag.DayOfWeek) - 1)).Date
        End Select
        Dim dtfi As System.Globalization.DateTimeFormatInfo = System.Globalization.DateTimeFormatInfo.CurrentInfo
        Dim wkNo As Integer
        Dim weekdata As NavnZoneAL.WeekData
        ' One WeekData per Monday strictly before the end picker value; if the end lies before
        ' that first Monday, the list is empty.
        While mandag < DateTimePickerTilDato.Value
            weekdata = New NavnZoneAL.WeekData
            weekdata.mandag = mandag
            weekdata.year = mandag.Year


            ' Week numbers follow the current culture's week rule and first day of week.
            wkNo = dtfi.Calendar.GetWeekOfYear(mandag, dtfi.CalendarWeekRule, dtfi.FirstDayOfWeek)
            weekdata.week = wkNo
            ' When a week numbered 2 follows one not numbered 1, the previous entry is relabelled
            ' as week 1 of the next year. For example, weeks 52, 53, 2 become 52, 1, 2, and the
            ' year of the middle week is increased by one.
            If weekdata.week = 2 AndAlso mALWeeks.Count > 0 AndAlso mALWeeks(mALWeeks.Count - 1).week <> 1 Then
                mALWeeks(mALWeeks.Count - 1).week = 1
                mALWeeks(mALWeeks.Count - 1).year += 1
            End If
            mALWeeks.Add(weekdata)
            mandag = mandag.AddDays(7)
        End While
        Return mALWeeks
    End Function
    Private Sub HentOgVisData()
        Dim l_width As Integer
        Dim output As String
        Dim i As Integer
        Dim tempAL As ArrayList = New ArrayList
        Dim htAlColumnHeader As ArrayList = New ArrayList
        Dim mALWeeks As List(Of NavnZoneAL.WeekData) = GetMandage()
        ' Lets the form repaint, so the progress bar shows before the blocking data calls.
        Application.DoEvents()

        Dim mALZoneDevice As List(Of DataLayer.VIEWStatistikAmountCount.StatisticZoneDevice) = DataLayer.VIEWStatistikAmountCount.StatisticZoneDevice.List()
        zoneList.Clear()
        deviceList.Clear()
        For Each item As DataLayer.VIEWStatistikAmountCount.StatisticZoneDevice In mALZoneDevice
            Dim zl As NavnZoneAL = Nothing
            ' One aggregate per distinct zone name, created from the first row with that name;
            ' later rows with the same name reuse it.
            If Not zoneList.TryGetValue(item.navn, zl) Then
                zl = New NavnZoneAL(item, mALWeeks)
                zoneList(zl.navn) = zl
            End If
            Dim d As NavnZoneAL = Nothing
            ' Only the first zone seen for a device is kept; later duplicate device rows are
            ' ignored.
            If Not deviceList.TryGetValue(item.device, d) Then
                deviceList(item.device) = zl
            End If
        Next
        total = New NavnZoneAL("Total", mALWeeks)
        Dim whr As String = GetDateWhr()
        mALAmountCount = DataLayer.VIEWStatistikAmountCount.GetAmountCount(whr)
        Dim data As NavnZoneAL
        For Each item As DataLayer.VIEWStatistikAmountCount.AmountCount In mALAmountCount
            data = Nothing
            ' Rows whose device has no zone mapping are dropped from both the zone and the total,
            ' so the total only sums mapped devices.
            If deviceList.TryGetValue(item.devive, data) Then
                data.AddData(item)
                total.AddData(item)
            End If
        Next
        Dim type As NavnZoneAL.AmountCountType
        If ComboBoxAmountCount.SelectedIndex = 0 Then
            type = NavnZoneAL.AmountCountType.Amount
        Else

            type = NavnZoneAL.AmountCountType.Count
        End If
        If mALAmountCount.Count = 0 Then
            htAlColumnHeader.Add(New MyListView.ColumnStruct("Information", -2, HorizontalAlignment.Left))
        Else
            ' Widths come from those stored by SaveColumnWidth under this control's name.
            l_width = GetColumnWidth(mUserControlName, "Navn")
            htAlColumnHeader.Add(New MyListView.ColumnStruct("Navn", l_width, HorizontalAlignment.Left))
            l_width = GetColumnWidth(mUserControlName, "PZone")
            htAlColumnHeader.Add(New MyListView.ColumnStruct("PZone", l_width, HorizontalAlignment.Right))
            l_width = GetColumnWidth(mUserControlName, "Ialt")
            htAlColumnHeader.Add(New MyListView.ColumnStruct("Ialt", l_width, HorizontalAlignment.Right))

            ' One column per week after Navn, PZone and Ialt. The first week is labelled from the
            ' start picker rather than its Monday, and the last runs to the end picker. A single
            ' week shows both bounds; Substring(0, 10) keeps the date part of the culture's date
            ' text.
            For i = 0 To mALWeeks.Count - 1
                If i = 0 Then
                    If mALWeeks.Count = 1 Then
                        output = "Fra " & DateTimePickerFraDato.Value.ToString.Substring(0, 10) & " til " & DateTimePickerTilDato.Value.ToString.Substring(0, 10)
                    Else
                        output = "Fra " & DateTimePickerFraDato.Value.ToString.Substring(0, 10) & " til "
                    End If
                ElseIf i = mALWeeks.Count - 1 Then
                    output = "Fra " & mALWeeks(i).mandag.ToString("dd-MM-yyyy") & " til " & DateTimePickerTilDato.Value.ToString.Substring(0, 10)
                Else
                    output = "Fra " & mALWeeks(i).mandag.ToString("dd-MM-yyyy") & " til"
                End If

                htAlColumnHeader.Add(New MyListView.ColumnStruct(output, -2, HorizontalAlignment.Right))

            Next
        End If
        mALRowsToListView.Clear()
        ' Zone rows in name order, then the total row last.
        For Each item As NavnZoneAL In zoneList.Values
            mALRowsToListView.Add(item.DataShow(type))
        Next
        mALRowsToListView.Add(total.DataShow(type))


        ' A new MyListView is built each refresh and stored on listContext, so the menu acts on
        ' the current view.
        listContext.ListViewShow = New MyListView(ListViewPeriodeStatistik, StdHeader, htAlColumnHeader, mALRowsToListView, 0)
        listContext.ListViewShow.Display(listContext)
        ' The count shown includes the total row.
        LabelCount.Text = ListViewPeriodeStatistik.Items.Count.ToString

    End Sub
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim sb As New Text.StringBuilder
        ' Same index rule as the data type choice in HentOgVisData, so the print title matches the
        ' displayed figures.
        If ComboBoxAmountCount.SelectedIndex = 0 Then
            sb.Append("Beløb : ")
        Else

            sb.Append("Antal : ")
        End If
        sb.Append(DateTimePickerFraDato.Value.ToString.Substring(0, 10) & " - " & DateTimePickerTilDato.Value.ToString.Substring(0, 10))
        Return sb.ToString
    End Function
    Public ReadOnly Property UserControlName As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

    Private Sub MenuItemGruppe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemGruppe.Click
        Using dialog As New FormStatistikGrupper
            dialog.ShowDialog()
        End Using
    End Sub

    Private Sub MenuItemGruppeMedlemmer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemGruppeMedlemmer.Click
        Using dialog As New FormStatistikGruppeMedlemmer
            dialog.ShowDialog()
        End Using
    End Sub

    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster

        ' Clears the list and calls Init only when the master or the change stamp differs from the
        ' last call. The same instance is always returned for the caller to host.
        If lastChange <> changeAt Or currentMaster <> master Then
            listContext.ClearListView()
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function
End Class
End Namespace
