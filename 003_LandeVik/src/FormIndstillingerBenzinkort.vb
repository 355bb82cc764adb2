' Lets the user view and edit the settings of four fuel-card companies, one company at a time; the
' settings live in four global ini objects. On load, the combo box is filled in enum order, and a
' company whose ini object holds no entries appears in brackets. Picking an entry hides all four
' group boxes, then the matching vis routine places its box and copies the ini keys into the text
' boxes. Each Save button calls the gem routine that writes the same keys back. The combo index
' doubles as the enum value, so the list order and the enum order must stay aligned.
Imports Sydalor.Util

Public Class FormIndstillingerBenzinkort

#Region "Declarations"

	''' <summary>
	''' These flags are set while the combo box is filled. A flag is True when that company's global
	''' ini object has a positive Count.
	''' </summary>
	Private HydroTexacoEnabled As Boolean
	Private MetaxEnabled As Boolean
	Private OKEnabled As Boolean
	Private Q8Enabled As Boolean
	''' <summary>
	''' The company last picked in the combo box, taken directly from its SelectedIndex.
	''' </summary>
	Dim mKortFirma As DataLayer.NoneTransActionTable.KortFirma
	''' <summary>
	''' Every group box is moved to this same spot, so the boxes overlap and only the visible one is
	''' seen.
	''' </summary>
	Private Const TOPPOS As Integer = 40
	Private Const LEFTPOS As Integer = 10

#End Region

#Region "Events"

	Private Sub FormIndstillingerBenzinkort_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		FillComboBoxCardFirm()
		' Setting MaximumSize and MinimumSize to the current size fixes the window at 500 by 420.
		Me.Height = 420
		Me.Width = 500
		Me.MaximumSize = New System.Drawing.Size(Me.Width, Me.Height)
		Me.MinimumSize = New System.Drawing.Size(Me.Width, Me.Height)
	End Sub

	Private Sub FillComboBoxCardFirm()
		Dim Item As String
		' The list and flags are reset so that refilling starts from a clean state.
		ComboBoxCardFirm.Items.Clear()
		HydroTexacoEnabled = False
		MetaxEnabled = False
		Q8Enabled = False
		OKEnabled = False
		' Items are added in enum order, so the item at index i is the i-th value counted from
		' Hydro_Texaco.
		For k As DataLayer.NoneTransActionTable.KortFirma = DataLayer.NoneTransActionTable.KortFirma.Hydro_Texaco To DataLayer.NoneTransActionTable.KortFirma.Q8
			' The bracketed name is the default, for example "[Q8]". It becomes plain "Q8" only
			' when glbQ8IniFile.Count > 0.
			Item = "[" & k.ToString & "]"
			Select Case k
				Case DataLayer.NoneTransActionTable.KortFirma.Hydro_Texaco
					If glbHydroTexacoIniFile.Count > 0 Then
						HydroTexacoEnabled = True
						Item = k.ToString
					End If
				Case DataLayer.NoneTransActionTable.KortFirma.Metax
					If glbMetaxIniFile.Count > 0 Then
						MetaxEnabled = True
						Item = k.ToString
					End If
				Case DataLayer.NoneTransActionTable.KortFirma.OK
					If glbOKIniFile.Count > 0 Then
						OKEnabled = True
						Item = k.ToString
					End If
				Case DataLayer.NoneTransActionTable.KortFirma.Q8
					If glbQ8IniFile.Count > 0 Then
						Q8Enabled = True
						Item = k.ToString
					End If
			End Select
			ComboBoxCardFirm.Items.Add(Item)
		Next
	End Sub

	Private Sub ComboBoxCardFirm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxCardFirm.SelectedIndexChanged
		' All boxes are hidden first so that at most one is visible after the switch below.
		GroupBoxHydroTexaco.Visible = False
		GroupBoxQ8.Visible = False
		GroupBoxOK.Visible = False
		GroupBoxMetax.Visible = False
		' The cast holds only while Hydro_Texaco is zero and the values are consecutive, matching
		' the fill loop. When nothing is selected, SelectedIndex is -1, no Case matches, and every
		' box stays hidden.
		mKortFirma = CType(ComboBoxCardFirm.SelectedIndex, DataLayer.NoneTransActionTable.KortFirma)
		Select Case mKortFirma
			Case DataLayer.NoneTransActionTable.KortFirma.Hydro_Texaco
				visHydroTexaco()
			Case DataLayer.NoneTransActionTable.KortFirma.Q8
				visQ8()
			Case DataLayer.NoneTransActionTable.KortFirma.OK
				visOK()
			Case DataLayer.NoneTransActionTable.KortFirma.Metax
				visMETAX()
		End Select
	End Sub

#Region "HydroTexaco"

	Private Sub visHydroTexaco()
		Dim IniFile As Sydalor.Util.IO.IniFile
		GroupBoxHydroTexaco.Visible = True
		GroupBoxHydroTexaco.Top = TOPPOS
		GroupBoxHydroTexaco.Left = LEFTPOS
		IniFile = glbHydroTexacoIniFile
		' The keys read here must match those written in gemHydroTexaco, or edits would save under
		' a different key than the one displayed.
		TextBox_HYDRO_AFSENDERIDENT.Text = IniFile.GetValue("AFSENDERIDENT")
		TextBox_HYDRO_AFSENDERINI.Text = IniFile.GetValue("AFSENDERINI")
		TextBox_HYDRO_FILENUMBER.Text = IniFile.GetValue("FILENUMBER")
		TextBox_HYDRO_KVANTUM.Text = IniFile.GetValue("KVANTUM")
		TextBox_HYDRO_LBNR.Text = IniFile.GetValue("LBNR")
		TextBox_HYDRO_SENUMMER.Text = IniFile.GetValue("SENUMMER")
		TextBox_HYDRO_VARENAVN.Text = IniFile.GetValue("VARENAVN")
		TextBox_HYDRO_VARENUMMER.Text = IniFile.GetValue("VARENUMMER")
		' This clears only the local reference; glbHydroTexacoIniFile still holds the object.
		IniFile = Nothing
	End Sub

	Private Sub gemHydroTexaco()
		Dim IniFile As Sydalor.Util.IO.IniFile
		IniFile = glbHydroTexacoIniFile
		' The values are written into the shared global object, so any code that later reads
		' glbHydroTexacoIniFile sees the edited text.
		IniFile.SetValue("AFSENDERIDENT", TextBox_HYDRO_AFSENDERIDENT.Text)
		IniFile.SetValue("AFSENDERINI", TextBox_HYDRO_AFSENDERINI.Text)
		IniFile.SetValue("FILENUMBER", TextBox_HYDRO_FILENUMBER.Text)
		IniFile.SetValue("KVANTUM", TextBox_HYDRO_KVANTUM.Text)
		IniFile.SetValue("LBNR", TextBox_HYDRO_LBNR.Text)
		IniFile.SetValue("SENUMMER", TextBox_HYDRO_SENUMMER.Text)
		IniFile.SetValue("VARENAVN", TextBox_HYDRO_VARENAVN.Text)
		IniFile.SetValue("VARENUMMER", TextBox_HYDRO_VARENUMMER.Text)
	End Sub

	Private Sub ButtonSaveHydroTexaco_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSaveHydroTexaco.Click
		gemHydroTexaco()
	End Sub

#End Region

#Region "Q8"

	Private Sub visQ8()
		Dim IniFile As Sydalor.Util.IO.IniFile
		GroupBoxQ8.Visible = True
		GroupBoxQ8.Top = TOPPOS
		GroupBoxQ8.Left = LEFTPOS
		IniFile = glbQ8IniFile
		' Q8 shows four keys. OK uses the same keys except TOTALTEXT.
		TextBox_Q8_COMPANYNAME.Text = IniFile.GetValue("COMPANYNAME")
		TextBox_Q8_FILENUMBER.Text = IniFile.GetValue("FILENUMBER")
		TextBox_Q8_PARKENB.Text = IniFile.GetValue("PARKENB")
		TextBox_Q8_TOTALTEXT.Text = IniFile.GetValue("TOTALTEXT")
		IniFile = Nothing
	End Sub

	Private Sub gemQ8()
		Dim IniFile As Sydalor.Util.IO.IniFile
		IniFile = glbQ8IniFile
		IniFile.SetValue("COMPANYNAME", TextBox_Q8_COMPANYNAME.Text)
		IniFile.SetValue("FILENUMBER", TextBox_Q8_FILENUMBER.Text)
		IniFile.SetValue("PARKENB", TextBox_Q8_PARKENB.Text)
		IniFile.SetValue("TOTALTEXT", TextBox_Q8_TOTALTEXT.Text)
	End Sub

	Private Sub ButtonSaveQ8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSaveQ8.Click
		gemQ8()
	End Sub

#End Region

#Region "OK"

	Private Sub visOK()
		Dim IniFile As Sydalor.Util.IO.IniFile
		GroupBoxOK.Visible = True
		GroupBoxOK.Top = TOPPOS
		GroupBoxOK.Left = LEFTPOS
		IniFile = glbOKIniFile
		' These keys must stay in step with gemOK.
		TextBox_OK_COMPANYNAME.Text = IniFile.GetValue("COMPANYNAME")
		TextBox_OK_FILENUMBER.Text = IniFile.GetValue("FILENUMBER")
		TextBox_OK_PARKENB.Text = IniFile.GetValue("PARKENB")
		IniFile = Nothing
	End Sub

	Private Sub gemOK()
		Dim IniFile As Sydalor.Util.IO.IniFile
		IniFile = glbOKIniFile
		IniFile.SetValue("COMPANYNAME", TextBox_OK_COMPANYNAME.Text)
		IniFile.SetValue("FILENUMBER", TextBox_OK_FILENUMBER.Text)
		IniFile.SetValue("PARKENB", TextBox_OK_PARKENB.Text)
	End Sub

	Private Sub ButtonSaveOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSaveOK.Click
		gemOK()
	End Sub

#End Region

#Region "METAX"

	Private Sub visMETAX()
		Dim IniFile As Sydalor.Util.IO.IniFile
		GroupBoxMetax.Visible = True
		GroupBoxMetax.Top = TOPPOS
		GroupBoxMetax.Left = LEFTPOS
		IniFile = glbMetaxIniFile
		' Metax uses CUSTOMERNAME where Q8 and OK use COMPANYNAME. It must match gemMetax.
		TextBox_METAX_CUSTOMERNAME.Text = IniFile.GetValue("CUSTOMERNAME")
		TextBox_METAX_FILENUMBER.Text = IniFile.GetValue("FILENUMBER")
		IniFile = Nothing
	End Sub

	Private Sub gemMetax()
		Dim IniFile As Sydalor.Util.IO.IniFile
		IniFile = glbMetaxIniFile
		IniFile.SetValue("CUSTOMERNAME", TextBox_METAX_CUSTOMERNAME.Text)
		IniFile.SetValue("FILENUMBER", TextBox_METAX_FILENUMBER.Text)
	End Sub

	Private Sub ButtonSaveMetax_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSaveMetax.Click
		gemMetax()
	End Sub

#End Region

	Private Sub ButtonClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
		' Closing calls no gem routine, so edits not saved with a Save button never reach the ini
		' objects.
		Me.Close()
	End Sub

#End Region

End Class
