' Shows traffic counts for the chosen devices over a date and time range in a list view, with one
' time column and one column per device. ButtonUpdate_Click gathers the checked devices and
' selects all of them when none are checked. It then builds a filter on PARK_LEVEL rows and passes
' the result through PARK_LEVEL_Wrap, which supplies the device order and the grouped rows.
' HentOgVisData builds the columns and rows from those two lists and displays them. ChangeMaster
' reloads the device list only when its arguments differ from the previous call.
Imports LandeVik.UserControls
Imports Sydalor.Util
Imports Sydalor.Util.Functions

Namespace UserControls

Public Class UserControlTrafikInformationStatistik
	Inherits System.Windows.Forms.UserControl
	Implements PrintAndSave
	Implements MainUserinterface

	Private listContext As ListViewContextMenu
	Private mALRowsToListView As New ArrayList

	Private mALPARK_LEVEL As ArrayList

	Private mUserControlName As String = "USERCONTROLTRAFIKINFORMATIONSTATISTIK"
	''' <summary>
	''' Stays False until the control is first shown, so hiding it before it has ever been visible
	''' saves no column widths.
	''' </summary>
	Private mSaveColumnWidth As Boolean = False

	Private mALDevice_id As ArrayList
	Private mALPARK_LEVEL_Wrap As ArrayList

	Private mainInt As MainFormInterface

	Private currentMaster As String = ""
	''' <summary>
	''' With these start values, any first call to ChangeMaster reloads unless it passes an empty
	''' master together with -1.
	''' </summary>
	Private lastChange As Long = -1

	Public Sub New(ByVal mi As MainFormInterface)
		mainInt = mi
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		' Created after InitializeComponent because it needs the list view and group box to exist.
		listContext = New ListViewContextMenu(ListViewCountTraffic, CStr(GroupBoxCountTraffic.Tag), Me)
	End Sub

	Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
		If Me.Visible = True Then
			mSaveColumnWidth = True
		Else
			If mSaveColumnWidth Then
				Call SaveColumnWidth(mUserControlName, ListViewCountTraffic)
			End If
		End If
		MyBase.OnVisibleChanged(e)
	End Sub

	Private Sub PictureBoxClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
		mainInt.ShowNavigationInRightPanel()
	End Sub

	Private Sub Init()
		Dim deviceIDs As List(Of Long) = Sydalor.Util.DataLayer.Devices_Skilte.GetUniqueValues(Sydalor.Util.DataLayer.Devices_Skilte.Variable.Device_ID, "1 = 1")
		UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(True, deviceIDs)
		' The label shows its Tag text followed by the number of devices listed.
		LabelAutomater.Text = LabelAutomater.Tag & " " & UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count
	End Sub

	Private Sub HentOgVisData()
		Dim alRows As New ArrayList
		Dim alColumns As New ArrayList
		Dim columnWidth As Integer

		' Lets pending messages such as the reset LabelCount paint before the query work blocks
		' the UI.
		Application.DoEvents()
		Cursor = System.Windows.Forms.Cursors.WaitCursor

		columnWidth = GetColumnWidth(mUserControlName, "Tid")
		alColumns.Add(New MyListView.ColumnStruct("Tid", columnWidth, HorizontalAlignment.Right))

		Dim device_id As Long
		Dim automatName As String = ""
		' Columns follow the order of mALDevice_id, and each row's counts are placed by position
		' under these columns.
		For Each device_id In mALDevice_id
			automatName = UserControlCheckedListBoxAutomater1.GetAutomatNameByID(device_id)
			columnWidth = GetColumnWidth(mUserControlName, automatName)
			alColumns.Add(New MyListView.ColumnStruct(automatName, columnWidth, HorizontalAlignment.Right))
		Next

		Call insertIntoALRowsToListView()

		listContext.ListViewShow = New MyListView(ListViewCountTraffic, alColumns, mALRowsToListView)
		listContext.ListViewShow.Display(listContext)
		LabelCount.Text = ListViewCountTraffic.Items.Count
		Cursor = System.Windows.Forms.Cursors.Default
	End Sub

	Private Sub insertIntoALRowsToListView()
		Dim alRow As ArrayList
		mALRowsToListView.Clear()

		Dim addTime As Boolean = True
		' Each element is one array of entries. The first entry supplies the time cell and every
		' entry adds a count, so an array of three entries gives a row of four cells.
		For Each v As PARK_LEVEL_Wrap.Device_ID_DateTime_Count() In mALPARK_LEVEL_Wrap
			alRow = New ArrayList
			addTime = True
			For Each ddc As PARK_LEVEL_Wrap.Device_ID_DateTime_Count In v
				If addTime = True Then
					alRow.Add(ddc.DateTime.ToString)
					addTime = False
				End If
				alRow.Add(ddc.Count.ToString)
				ddc = Nothing
			Next
			mALRowsToListView.Add(alRow)
		Next
	End Sub

	Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click
		Dim sad As UserControlCheckedListBoxAutomater.SelectedDeviceID
		Dim ids As New List(Of Long)

		LabelCount.Text = 0

		Cursor = System.Windows.Forms.Cursors.WaitCursor

		Dim sads As List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)
		sads = UserControlCheckedListBoxAutomater1.GetSelectedAutomater

		For Each sad In sads
			ids.Add(sad.Device_ID)
		Next

		' An empty selection is treated as all devices, which avoids an empty "Device_ID in ()"
		' list when any devices exist.
		If ids.Count = 0 Then

			UserControlCheckedListBoxAutomater1.SelectAll()
			sads = UserControlCheckedListBoxAutomater1.GetSelectedAutomater

			For Each sad In sads
				ids.Add(sad.Device_ID)
			Next

		End If

		Dim sql As New Text.StringBuilder

		' Single quotes are doubled because the text is placed inside a quoted SQL literal. ':00'
		' is appended below to add seconds before CONVERT with style 102.
		Dim fraDato As String = (DateFunctions.FormatDate2YYYY_MM_DD(DateTimePickerFraDato.Value) & " " & ComboBoxFraTid.Text).Replace("'", "''")
		Dim tilDato As String = (DateFunctions.FormatDate2YYYY_MM_DD(DateTimePickerTilDato.Value) & " " & ComboBoxTilTid.Text).Replace("'", "''")

		With sql
			.Append("Device_ID in (")
			For i = 0 To ids.Count - 1
				Dim id As Long = ids(i)
				If i > 0 Then
					.Append(",")
				End If
				.Append(id)
			Next
			.Append(") AND ")
			' BETWEEN includes both the from and the to time.
			.Append("Datetime BETWEEN ")
			.Append("CONVERT(DATETIME,'" & fraDato & ":00', 102) AND ")
			.Append("CONVERT(DATETIME,'" & tilDato & ":00', 102) ")
			.Append("ORDER BY Device_ID, Datetime")
		End With

		mALPARK_LEVEL = Sydalor.Util.DataLayer.PARK_LEVEL.HentAlle(sql.ToString, 0)

		FormatPARK_LEVEL()
		Call HentOgVisData()
	End Sub

	Private Function PrintAndSave_MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
		Dim tmp As New System.Text.StringBuilder
		tmp.Append(Now.ToShortDateString)
		Return tmp.ToString

	End Function

	Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
		Get
			Return mUserControlName
		End Get
	End Property

	Private Sub FormatPARK_LEVEL()
		Dim plw As New PARK_LEVEL_Wrap(mALPARK_LEVEL)
		mALDevice_id = plw.GetALDevice_ID
		mALPARK_LEVEL_Wrap = plw.GetALPARK_LEVEL_Wrap
	End Sub


	Public Function ChangeMaster(ByVal master As String, ByVal changeAt As Long) As System.Windows.Forms.UserControl Implements MainUserinterface.ChangeMaster
		' Both tests are evaluated. A change in either the master or the change stamp clears the
		' table and refills the device list.
		If lastChange <> changeAt Or currentMaster <> master Then
			listContext.ClearListView()
			Me.Init()
		End If
		lastChange = changeAt
		currentMaster = master

		Return Me
	End Function
End Class

End Namespace
