' Lets the user set a free-day text for a date range across chosen groups. Load copies the given
' database access details into the customer connection settings, then fills the group list, so the
' settings must be set before any database call. Save walks each day from the start date to the
' end date and, for each selected group, updates that day's existing record or creates a new one.
Imports Sydalor.Util
Namespace forms
Public Class FormNewFreeDay
	Private mALGroupID As List(Of Long)
	Public Sub New(ByVal pVIEWDataBaseAdgang As DataLayer.VIEWDataBaseAdgangNy)

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		mVIEWDatabaseAdgang = pVIEWDataBaseAdgang

	End Sub

	''' <summary>
	''' If this is Nothing at load, no connection settings are set and the group list stays empty.
	''' </summary>
	Private mVIEWDatabaseAdgang As DataLayer.VIEWDataBaseAdgangNy

	Private Sub FormNewFreeDay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		If Not mVIEWDatabaseAdgang Is Nothing Then

			CUSTOMER_USERID = mVIEWDatabaseAdgang.DB_BRUGERNAVN.ToString
			CUSTOMER_PASSWORD = mVIEWDatabaseAdgang.DB_ADGANGSKODE.ToString
			CUSTOMER_DATASOURCE = mVIEWDatabaseAdgang.DB_DATASOURCE.ToString
			CUSTOMER_INITIALCATALOG = mVIEWDatabaseAdgang.DB_INITIALCATALOG.ToString
			Text = Text & " " & mVIEWDatabaseAdgang.DatabaseNavn

			Me.FillListBoxGroup_ID()
		End If
	End Sub

	Private Sub FillListBoxGroup_ID()
		OpenDBCustomer()
		mALGroupID = DataLayer.Devices.HentAlleGroups
		CloseDBCustomer()

		ListBoxGroup_ID.Items.Clear()

		For Each Nr As Long In mALGroupID
			ListBoxGroup_ID.Items.Add(Nr)
		Next
	End Sub

	Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
		' MaskeDato is Nothing for unparsable dates, and the click then does nothing. A start
		' after the end still closes the form unsaved.
		If MaskeDato(mtbFromDate) IsNot Nothing AndAlso _
		 MaskeDato(mtbToDate) IsNot Nothing AndAlso _
		 ListBoxGroup_ID.SelectedItems.Count >= 1 Then
			Dim ALGroups As New List(Of Long)
			For Each i In ListBoxGroup_ID.SelectedItems
				ALGroups.Add(i)
			Next
			If ALGroups.Count >= 1 Then

				OpenDBCustomer()
				Dim FromDate As Date = MaskeDato(mtbFromDate)
				Dim ToDate As Date = MaskeDato(mtbToDate)
				Do While FromDate <= ToDate
					' Existing rows are fetched once per day; the dd-MM-yyyy text matches SQL
					' Server style 105, so both must change together.
					Dim ALExisting As List(Of DataLayer.FreeDays) = DataLayer.FreeDays.HentAlle(DataLayer.FreeDays.Variable.DateOfFreeDay.ToString & " =CONVERT(datetime, '" & FromDate.ToString("dd-MM-yyyy") & "',105)")

					For Each NewID As Long In ALGroups
						' A group that already has a row for this day gets its text overwritten
						' instead of a duplicate row.
						Dim FreeDays As DataLayer.FreeDays = ALExisting.Find(Function(ff) ff.Group_ID = NewID)

						If FreeDays Is Nothing Then
							FreeDays = New DataLayer.FreeDays(FromDate, TextBoxFreeDay.Text, NewID)
						Else
							FreeDays.Freeday = TextBoxFreeDay.Text
						End If
						' When Gem returns False, an error is shown but the loop continues, and
						' the form still closes afterwards.
						If Not FreeDays.Gem Then
							MessageBox.Show(Me, "Fejl i gem", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error)
						End If
					Next

					' Taking .Date drops any time part, so the loop steps by whole days up to
					' ToDate.
					FromDate = FromDate.AddDays(1).Date
				Loop
				CloseDBCustomer()
				Me.Close()
			End If
		End If
	End Sub
End Class
End Namespace
