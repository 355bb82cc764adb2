''' <summary>
''' Loads alerts for a list of device IDs and shows them in a ListView through a new MyListView.
''' HentOgVisData picks the data by mode: AllWithIn3Days fetches all alerts for the devices,
''' OnlyNotResat goes through RemoveResat, and BetweenDates returns without changing the view.
''' RemoveResat repeatedly takes the range from the smallest remaining error up to its maxSameError
''' out of both fetched sets. It then walks that range in order, cancels each on event (errorOn
''' above 0) against a directly following non-positive one and keeps the on events with no such
''' follower. Each record becomes a text row for eight columns, whose widths come from
''' GetColumnWidth.
''' </summary>
Public Class StatusAlarm

	Private mLV As MyListView
	Private mALRowsToListView As New ArrayList
	Private mALDevice_ID As List(Of Long)
	Private mALStatusAlarm As New List(Of Sydalor.Util.DataLayer.VIEWAllertsWithCodes)

	Private mUserControl As UserControl
	Private mListView As ListView
	Private mUserControlName As String

	Public Function getmLV() As MyListView
		Return mLV
	End Function

	Public Sub New(ByVal pUserControl As UserControl, ByRef pLV As MyListView, ByVal pUserControlName As String, ByVal pListView As ListView, ByVal pALDevice_ID As List(Of Long))
		mUserControl = pUserControl
		mLV = pLV
		mUserControlName = pUserControlName
		mListView = pListView
		mALDevice_ID = pALDevice_ID
	End Sub

	Public Sub HentOgVisData(pMode As Mode, sizer As AutoColumnSize)

		Select Case pMode

			Case Mode.AllWithIn3Days
				mALStatusAlarm = Sydalor.Util.DataLayer.VIEWAllertsWithCodes.HentAlleFraALDevice_ID(mALDevice_ID)

			Case Mode.OnlyNotResat
				RemoveResat()

			Case Mode.BetweenDates
				GoTo SkipData

		End Select

		Dim lALRows As New ArrayList

		Application.DoEvents()
		mUserControl.Cursor = Cursors.WaitCursor

		Dim lWidth As Integer

		lWidth = GetColumnWidth(mUserControlName, "Automat ID")
		lALRows.Add(New MyListView.ColumnStruct("Automat ID", lWidth, HorizontalAlignment.Left))

		lWidth = GetColumnWidth(mUserControlName, "Navn")
		lALRows.Add(New MyListView.ColumnStruct("Navn", lWidth, HorizontalAlignment.Left))

		lWidth = GetColumnWidth(mUserControlName, "Enhed")
		lALRows.Add(New MyListView.ColumnStruct("Enhed", lWidth, HorizontalAlignment.Left))

		lWidth = GetColumnWidth(mUserControlName, "Fejl")
		lALRows.Add(New MyListView.ColumnStruct("Fejl", lWidth, HorizontalAlignment.Left))

		lWidth = GetColumnWidth(mUserControlName, "Hændelse")
		lALRows.Add(New MyListView.ColumnStruct("Hændelse", lWidth, HorizontalAlignment.Left))

		lWidth = GetColumnWidth(mUserControlName, "Status")
		lALRows.Add(New MyListView.ColumnStruct("Status", lWidth, HorizontalAlignment.Left))

		lWidth = GetColumnWidth(mUserControlName, "Tid på automat")
		lALRows.Add(New MyListView.ColumnStruct("Tid på automat", lWidth, HorizontalAlignment.Center))

		lWidth = GetColumnWidth(mUserControlName, "Tid på master")
		lALRows.Add(New MyListView.ColumnStruct("Tid på master", lWidth, HorizontalAlignment.Center))

		insertIntoALRowsToListView()

		mLV = New MyListView(mListView, lALRows, mALRowsToListView)
		mLV.Display(sizer)

		mUserControl.Cursor = Cursors.Default

SkipData:
	End Sub

	Private Sub RemoveResat()

		Dim gammelErrException As SortedSet(Of Sydalor.Util.DataLayer.VIEWAllertsWithCodes) = Sydalor.Util.DataLayer.VIEWAllertsWithCodes.HentAlleErrorONFraALDevice_ID(mALDevice_ID, True)

		Dim gammelerrNoException As SortedSet(Of Sydalor.Util.DataLayer.VIEWAllertsWithCodes) = Sydalor.Util.DataLayer.VIEWAllertsWithCodes.HentAlleErrorONFraALDevice_ID(mALDevice_ID, False)

		mALStatusAlarm = New List(Of Sydalor.Util.DataLayer.VIEWAllertsWithCodes)

		Dim errOnlyOn As New SortedSet(Of Sydalor.Util.DataLayer.VIEWAllertsWithCodes)(New Sydalor.Util.DataLayer.VIEWAllertsWithCodes.VIEWAllertsWithCodesSortDates)

		Do While gammelErrException.Count > 0
			Dim firstErr As Sydalor.Util.DataLayer.VIEWAllertsWithCodes = gammelErrException.Min
			Dim ex As New SortedSet(Of Sydalor.Util.DataLayer.VIEWAllertsWithCodes)(gammelErrException.GetViewBetween(firstErr, firstErr.maxSameError), gammelErrException.Comparer)
			For Each s2 As Sydalor.Util.DataLayer.VIEWAllertsWithCodes In ex
				gammelErrException.Remove(s2)
			Next
			Dim noEx As New SortedSet(Of Sydalor.Util.DataLayer.VIEWAllertsWithCodes)(gammelerrNoException.GetViewBetween(firstErr, firstErr.maxSameError), gammelerrNoException.Comparer)
			For Each s2 As Sydalor.Util.DataLayer.VIEWAllertsWithCodes In noEx
				gammelerrNoException.Remove(s2)
			Next
			ex.UnionWith(noEx)
			Do While ex.Count > 0
				Dim curErr As Sydalor.Util.DataLayer.VIEWAllertsWithCodes = ex.Min
				Console.WriteLine(curErr.machinID.ToString.PadLeft(4) & " " & curErr.errorOn.ToString.PadLeft(3) & " " & curErr.clientTime.ToString("dd-MM-yyyy HH:mm:ss"))
				ex.Remove(curErr)
				If curErr.errorOn > 0 Then
					If ex.Min Is Nothing Then
						errOnlyOn.Add(curErr)
						Exit Do
					Else
						If ex.Min.errorOn > 0 Then
							errOnlyOn.Add(curErr)
						Else
							ex.Remove(ex.Min)
						End If
					End If
				End If

			Loop

		Loop
		mALStatusAlarm = New List(Of Sydalor.Util.DataLayer.VIEWAllertsWithCodes)(errOnlyOn)

		insertIntoALRowsToListView()

	End Sub

	Private Sub insertIntoALRowsToListView()

		mALRowsToListView.Clear()

		Dim lRow As ArrayList
		Dim lHaendelsestrin As String
		Dim lSt As String

		For Each lA As Sydalor.Util.DataLayer.VIEWAllertsWithCodes In mALStatusAlarm
			Dim lA2 As Short = lA.error1

			Select Case lA2
				Case 1
					lHaendelsestrin = AlarmHaendelse.Advarsel.ToString
				Case 2
					lHaendelsestrin = AlarmHaendelse.Alarm.ToString
				Case Else
					lHaendelsestrin = "Ukendt " & lA.error1.ToString
			End Select

			Select Case lA.errorOn
				Case -1
					lSt = AlarmHaendelseStatus.Deaktiveret.ToString
				Case 0
					lSt = AlarmHaendelseStatus.Aktiveret.ToString
				Case 1
					lSt = AlarmHaendelseStatus.Aktiveret.ToString
				Case Else
					lSt = "Ukendt " & lA.errorOn.ToString
			End Select

			lRow = New ArrayList

			lRow.Add(lA.machinID.ToString)
			lRow.Add(lA.sName)
			lRow.Add(lA.enhed.ToString)
			lRow.Add(lA.fejl.ToString)
			lRow.Add(lHaendelsestrin.ToString)
			lRow.Add(lSt.ToString)
			lRow.Add(lA.clientTime.ToString)
			lRow.Add(lA.CreateDate.ToString)
			mALRowsToListView.Add(lRow)
		Next

	End Sub

	Public Enum Mode
		BetweenDates = 0
		OnlyNotResat = 1
		AllWithIn3Days = 2
	End Enum

End Class
