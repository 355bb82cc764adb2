' Lets the user check out a vehicle's open check-in by hand, in one of three ways: at the current
' time, at a typed date and time, or with a typed amount. SetIndCheck or setValues fills in the
' device and ticket. Each OK button runs ValidateFields, which finds the device and the newest
' unprocessed check-in, stores them in the shared mCheckoutData and calls CalcTidPris to show time
' and price and enable sending. ButtonSend_Click records the checkout on the check-in record,
' clears the device ID and starts TimerShow, which later wipes the confirmation text. ChangeMaster
' re-runs Init only when its arguments change.
Imports LandeVik.UserControls
Imports Sydalor.Util
Imports Sydalor.Util.Functions

Namespace UserControls
Public Class UserControlCheckud
    Implements MainUserinterface

    ''' <summary>
    ''' Selects the branch of ValidateFields: _NU checks out at the current time, _TID at the typed
    ''' date and time, and _BELOEB with a typed amount.
    ''' </summary>
    Private Enum TestType
        _NU
        _TID
        _BELOEB
    End Enum

    ''' <summary>
    ''' Filled from TextBoxDevice_ID in ValidateFields and used as the ID filter for the device
    ''' lookup.
    ''' </summary>
    Dim mDevice_ID As Long
    Dim mTimerLabelCounter As Integer = 10
    ''' <summary>
    ''' Becomes True the first time the control is shown, so a hide that comes before any show saves
    ''' no fixed-time settings.
    ''' </summary>
    Dim mSaveColumnWidth As Boolean = False
    Dim mUserControlName As String = "USERCONTROLCHECKUD"   'skal bruges til at gemme og læse opsætninger

    ''' <summary>
    ''' The price and time calculator is built by the first CalcTidPris after Init and reused after
    ''' that; only Init sets it back to Nothing.
    ''' </summary>
    Dim mParkeringsTid As ParkingPriceAndTime = Nothing
    ''' <summary>
    ''' Holds the state that ValidateFields, CalcTidPris, the send button and the receipt share:
    ''' device, check-in record, in and out times, and amount.
    ''' </summary>
    Dim mCheckoutData As New CheckoutData
    Dim mainInt As MainFormInterface
    Dim _returnControl As MainUserinterface  'Her kan man angive et Usercontrol som der skal oscilleres til

    ''' <summary>
    ''' sendTxt is the confirmation last written to LabelSendCommand; timeCount is the number of
    ''' TimerShow ticks left before that text is cleared.
    ''' </summary>
    Dim sendTxt As String ="", timeCount as Integer = 0
    dim mStatusTimer as StatusTimer

    ''' <summary>
    ''' currentMaster and lastChange hold the arguments of the last ChangeMaster call. Init runs
    ''' only when either one differs; the start values mean a first call with an empty master and
    ''' marker -1 skips Init.
    ''' </summary>
    Dim currentMaster As String = ""
    Dim lastChange As Long = -1

    Public Sub New(mi As MainFormInterface)

        mainInt = mi

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Spaces the rows evenly above GroupBoxNu. With registration numbers there are three rows from
    ''' top 15, for example (120-15)\3 = 35 gives rows at 15, 50 and 85. Without them there are two
    ''' rows from top 30, for example (120-30)\2 = 45 gives rows at 30 and 75, and the registration
    ''' fields are hidden.
    ''' </summary>
    Private Sub ShowRegnr()
        Dim tTop As Integer
        Dim tHojde As Integer

        If mainInt.RegNrWithInchk Then
            tTop = 15
            tHojde = (GroupBoxNu.Top - tTop) \ 3

            TextBoxRegnr.Visible = True
            LabelRegNr.Visible = True

            LabelBilletNr.Top = tTop
            TextBoxBilletNr.Top = tTop
            lblTakst.Top = tTop

            tTop = tTop + tHojde

            LabelRegNr.Top = tTop
            LabelRegNr.Left = LabelBilletNr.Left
            TextBoxRegnr.Top = tTop
            TextBoxRegnr.Left = TextBoxBilletNr.Left

            tTop = tTop + tHojde

            LabelIncheckTid_.Top = tTop
            TextBoxIncheckTid.Top = tTop
        Else
            tTop = 30
            tHojde = (GroupBoxNu.Top - tTop) \ 2

            TextBoxRegnr.Visible = False
            LabelRegNr.Visible = False

            LabelBilletNr.Top = tTop
            TextBoxBilletNr.Top = tTop
            lblTakst.Top = tTop

            tTop = tTop + tHojde

            LabelIncheckTid_.Top = tTop
            TextBoxIncheckTid.Top = tTop


        End If
    End Sub

    ''' <summary>
    ''' Showing the control redoes the layout and allows saving. Hiding it clears the check-in time
    ''' and stores the fixed-time checkbox and hours under the control's name, which Init and
    ''' SetIndCheck read back.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            mSaveColumnWidth = True
            ShowRegnr()
        Else
            TextBoxIncheckTid.Text = ""
            If mSaveColumnWidth Then
                SaveControlData(mUserControlName, "CheckBoxFastTidChecked", CheckBoxFastTid.Checked.ToString)
                SaveControlData(mUserControlName, "TextBoxFastTid", TextBoxFastTid.Text)

            End If
        End If
    End Sub

    ''' <summary>
    ''' kaldes fra inendebilsliste når der er dobbeltklik på en indcheck
    ''' </summary>
    Public Sub setValues(ByRef pTn As TreeNoteInterface)
        ' Sets only the caption and device ID; ticket number and check-in time keep their earlier
        ' values.
        GroupBoxCheckud.Text = "Check ud " & pTn.FullPath

        TextBoxDevice_ID.Text = pTn.Device_ID.ToString()

    End Sub

    Private Sub setText(ByRef pText As String)
        GroupBoxCheckud.Text = "Check ud " & pText
    End Sub

    Public Property returnControl As MainUserinterface
        Get
            Return _returnControl
        End Get
        Set(value As MainUserinterface)
            ' Clearing the shown result and disabling send here means a calculation made before
            ' the switch cannot be sent afterwards.
            DisableOut()
            _returnControl = value
        End Set
    End Property

    ''' <summary>
    ''' Goes back to the control stored in returnControl, or to navigation when none is set.
    ''' </summary>
    Private Sub PictureBoxClose_Click(sender As Object, e As EventArgs) Handles PictureBoxClose.Click
        If returnControl Is Nothing Then
            mainInt.ShowNavigationInRightPanel()
        Else
            mainInt.ShowInRightPanel(returnControl)
        End If
    End Sub

    ''' <summary>
    ''' The fixed-time controls appear only for one special access value. There the saved checkbox
    ''' state and hours are restored, and missing or unparsable stored values keep the defaults,
    ''' unchecked and 24. The price group is shown only when receipts are enabled, the date is set
    ''' to today as yyMMdd, and the cached calculator is dropped.
    ''' </summary>
    Private Sub Init()
        If glb_SpecialAdgang = "SYDALOR__" Then
            CheckBoxFastTid.Visible = True
            TextBoxFastTid.Visible = True
            CheckBoxFastTid.Checked = False
            Try
                CheckBoxFastTid.Checked = Boolean.Parse(GetControlData(mUserControlName, "CheckBoxFastTidChecked"))
            Catch ex As Exception

            End Try
            TextBoxFastTid.Text = "24"
            Try
                TextBoxFastTid.Text = Integer.Parse(GetControlData(mUserControlName, "TextBoxFastTid")).ToString
            Catch ex As Exception

            End Try
            ' The hours box can be edited only while the box is checked; CheckBoxFastTid_Click
            ' keeps this in step.
            TextBoxFastTid.Enabled = CheckBoxFastTid.Checked
        Else
            CheckBoxFastTid.Visible = False
            TextBoxFastTid.Visible = False
        End If

        gbPris.Visible = glb_useKvittering

        Dim dt As Date = DateTime.Now
        TextBoxDato.Text = dt.ToString("yyMMdd")
        mParkeringsTid = Nothing

    End Sub

    ''' <summary>
    ''' Send is disabled first, so every failed check leaves it off; only CalcTidPris turns it back
    ''' on. The checks run in this order: ticket number present, numeric device ID, exactly one
    ''' matching device, an open check-in, then the checks for the chosen mode.
    ''' </summary>
    Private Function ValidateFields(PtestType As TestType) As Boolean
        ButtonSend.Enabled = False
        If TextBoxBilletNr.Text = "" Then
            MessageBox.Show("Indcheck Nr. skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            TextBoxBilletNr.Focus()
            Return False
        End If
        
        If Not IsNumeric(TextBoxDevice_ID.Text) Then
            MessageBox.Show("Der er ikke valgt én automat at sende til (Master). Vælg indebilsliste og dobbeltklik på incheckning.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return False
        End If


        Long.TryParse(TextBoxDevice_ID.Text, mDevice_ID)

        Dim sb As New Text.StringBuilder
        Dim alleDevicesToSend As List(Of Sydalor.Util.DataLayer.Devices) = Sydalor.Util.DataLayer.Devices.HentAlle(Sydalor.Util.DataLayer.Devices.Variable.ID.ToString & " = " & mDevice_ID)

        ' Zero matches and several matches are both rejected.
        If alleDevicesToSend.Count <> 1 Then
            MessageBox.Show("Kan ikke finde Automat ID", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End If
        mCheckoutData.device = alleDevicesToSend(0)

        Dim incheks As List(Of DataLayer.Incheck)
        Try
            With sb
                ' The check-in filter uses the device's own ID when EB is set, otherwise its group
                ' ID.
                If mCheckoutData.device.EB Then
                    .Append(Sydalor.Util.DataLayer.Incheck.Variable.DeviceID.ToString & " = " & mCheckoutData.device.ID)
                Else
                    .Append(Sydalor.Util.DataLayer.Incheck.Variable.DeviceID.ToString & " = " & mCheckoutData.device.Group_ID)
                End If
                .Append(" AND ")
                ' Single quotes in the ticket number are doubled so the value stays inside the SQL
                ' string literal.
                .Append(Sydalor.Util.DataLayer.Incheck.Variable.RunningNbr.ToString & " = '" & TextBoxBilletNr.Text.Replace("'", "''") & "'")
                .Append(" AND ")
                ' A Processed value of NULL or '0' counts as not yet checked out. Sorting newest
                ' first makes incheks(0) the latest open check-in for this ticket.
                .Append("(" & Sydalor.Util.DataLayer.Incheck.Variable.Processed.ToString & " IS NULL OR " &
                        Sydalor.Util.DataLayer.Incheck.Variable.Processed.ToString & " = '0')")
                .Append(" ORDER BY CAST(TransactionTimeStamp AS datetime) DESC")
            End With

            incheks = Sydalor.Util.DataLayer.Incheck.HentAlle(sb.ToString)
            If incheks.Count = 0 Then
                MessageBox.Show("Der findes ikke en indchekning til Automat [" & mCheckoutData.deviceID.ToString &
                                "] - Billet [" & TextBoxBilletNr.Text & "], der ikke allerede er checket ud", "Fejl",
                                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            Else
                mCheckoutData.inchk = incheks(0)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try

        Select Case PtestType
            Case TestType._TID
                If TextBoxDato.Text = "" Then
                    MessageBox.Show("Dato skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    TextBoxDato.Focus()
                    Return False
                End If
                If TextBoxTid.Text = "" Then
                    MessageBox.Show("Tid skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    TextBoxTid.Focus()
                    Return False
                End If
                If Not DateFunctions.IsDato(TextBoxDato.Text) Then
                    MessageBox.Show("Dato " & TextBoxDato.Text & " ikke gyldig", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    TextBoxDato.Focus()
                    Return False
                End If
                If Not DateFunctions.IsTime(TextBoxTid.Text) Then
                    MessageBox.Show("Tid " & TextBoxTid.Text & " ikke gyldig", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    TextBoxTid.Focus()
                    Return False
                End If
                Dim LokalTid As DateTime
                Try
                    LokalTid = DateFunctions.YYMMDD_HHMM2Datetime(TextBoxDato.Text & "_" & TextBoxTid.Text)
                    If LokalTid > DateTime.Now Then
                        MessageBox.Show("Dato er ude i fremtiden", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        Return False
                    End If
                    ' A checkout time less than 60 seconds before check-in is moved to the
                    ' check-in time; anything earlier is rejected. Example: check-in 10:15:40 and
                    ' typed 10:15:00 differ by 40 s, so checkout becomes 10:15:40.
                    If LokalTid < mCheckoutData.inTime Then
                        Dim ts = New TimeSpan(mCheckoutData.inTime.Ticks - LokalTid.Ticks)

                        If ts.TotalSeconds < 60 Then
                            LokalTid = mCheckoutData.inTime
                        Else
                            MessageBox.Show("Dato er før inchecknings tidspunkt", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            Return False
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString(), "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Return False
                End Try
                mCheckoutData.SetData(LokalTid)

                CalcTidPris(mCheckoutData)
            Case TestType._BELOEB
                If TextBoxBelob.Text = "" Then
                    MessageBox.Show("Beløb skal udfyldes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Return False
                End If

                Dim tBelob As Integer
                If Not Integer.TryParse(TextBoxBelob.Text, tBelob) Then
                    MessageBox.Show("Beløb " & TextBoxBelob.Text & " ikke gyldig", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    TextBoxBelob.Focus()
                    Return False
                End If

                ' In amount mode the checkout time is the moment of validation.
                mCheckoutData.SetData(DateTime.Now, tBelob)
                CalcTidPris(mCheckoutData)
            Case TestType._NU
                ' CalcTidPris sees now set, sets the out time to the current time and marks the
                ' amount as automatic (-1).
                mCheckoutData.now = True
                CalcTidPris(mCheckoutData)
        End Select

        Return True
    End Function


    ''' <summary>
    ''' Shows check-in time and registration number, recalculates through the cached calculator,
    ''' fills the result labels and enables send. Outside now mode the amount is capped: a negative
    ''' amount or one above the computed price is replaced by the price. With price 50, a typed 80
    ''' becomes 50 and a typed 30 stays 30. In now mode the amount is -1 and shows as "Auto".
    ''' </summary>
    Private Sub CalcTidPris(ByRef pchkData As CheckoutData)
        TextBoxIncheckTid.Text = pchkData.inTime.ToString("dd-MM-yyyy HH:mm:ss")
        TextBoxRegnr.Text = pchkData.regNbr

        'check om der allerede er beregnet, evt når der er valgt fast tid, ellers en beregning af takst
        If mParkeringsTid Is Nothing Then
            mParkeringsTid = New ParkingPriceAndTime(pchkData.groupID, pchkData.inTime, pchkData.outTime)
        End If

        If pchkData.now Then
            pchkData.amount = -1
            pchkData.outTime = DateTime.Now
            mParkeringsTid.BeregnParkeringsTid(pchkData.groupID, pchkData.inTime, DateTime.Now)
        Else
            mParkeringsTid.BeregnParkeringsTid(pchkData.groupID, pchkData.inTime, pchkData.outTime)
            If (pchkData.amount < 0) Or (pchkData.amount > mParkeringsTid.Pris) Then pchkData.amount = mParkeringsTid.Pris
        End If

        ' The whole days are counted into the hours. Example: 26 h 30 min shows as "26:30".
        Dim tSpan As TimeSpan = pchkData.outTime - pchkData.inTime
        lbTid.Text = Math.Floor(tSpan.TotalHours).ToString & ":" & tSpan.ToString("mm")
        lbBetaltTid.Text = mParkeringsTid.BetaltTid
        If pchkData.amount < 0 Then
            lbPris.Text = "Auto"
        Else
            lbPris.Text = (pchkData.amount).ToString
        End If
        
        lbDato.Text = pchkData.outTime.ToString("dd-MM-yyyy HH:mm")

        ButtonSend.Enabled = True
    End Sub

    ''' <summary>
    ''' Each OK button validates in its own mode; on success it shows the prepared checkout text and
    ''' moves focus to send.
    ''' </summary>
    Private Sub ButtonNuOK_Click(sender As Object, e As EventArgs) Handles ButtonNuOK.Click
        If ValidateFields(TestType._NU) Then
            LabelSendCommand.Text = mCheckoutData.Print()
            ButtonSend.Focus()
        End If
    End Sub

    Private Sub ButtonTidOK_Click(sender As Object, e As EventArgs) Handles ButtonTidOK.Click

        If ValidateFields(TestType._TID) Then
            LabelSendCommand.Text = mCheckoutData.Print()
            ButtonSend.Focus()
        End If
    End Sub

    Private Sub ButtonBelobOK_Click(sender As Object, e As EventArgs) Handles ButtonBelobOK.Click
        If ValidateFields(TestType._BELOEB) Then
            LabelSendCommand.Text = mCheckoutData.Print()
            ButtonSend.Focus()
        End If
    End Sub

    Private Sub ButtonSend_Click(sender As Object, e As EventArgs) Handles ButtonSend.Click
        ' Both values are set only by a successful ValidateFields, so send does nothing before a
        ' lookup.
        If mCheckoutData.device Is Nothing Or mCheckoutData.inchk Is Nothing Then Exit Sub

        sendTxt=""
        ButtonSend.Enabled = False

        LabelSendCommand.Text = mCheckoutData.Print() & " vent!"
        ' The amount is passed in hundredths, so 50 becomes 5000; the automatic -1 of now mode
        ' becomes -100.
        mCheckoutData.inchk.CheckOut(mCheckoutData.device.Group_ID, mCheckoutData.outTime, mCheckoutData.amount * 100, glbUserLogedOn.Navn, glbSBS_KLIENT_HASHCODE)
        ' Clearing the device ID makes the next validation fail until a new device is chosen.
        TextBoxDevice_ID.Text = "" 'Nulstiller device_ID så der sikres en gyldig valgt automat
        sendTxt = mCheckoutData.Print() & " er udchecket nu!"
        LabelSendCommand.Text = sendTxt
        ' TimerShow counts down these 25 ticks before clearing the confirmation.
        timeCount = 25

        TimerShow.Start
    End Sub

    Private Function GetDeviceName(ByVal pDevice_ID As Long) As String
        Return mainInt.GetAutomatNameByID(pDevice_ID)
    End Function

    Private Sub StartClearTimer()
        mStatusTimer = Nothing
        mStatusTimer = New StatusTimer(10000)
    End Sub

    Private Sub TextBoxDevice_ID_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDevice_ID.TextChanged

    End Sub

    ''' <summary>
    ''' Clears the result labels and disables send; the returnControl setter calls it.
    ''' </summary>
    Public Sub DisableOut()

        lbDato.Text = ""
        lbPris.Text = ""
        lbTid.Text = ""
        ButtonSend.Enabled = False
    End Sub


    ''' <summary>
    ''' Fills the fields from the chosen check-in and resets mCheckoutData with device, ticket and
    ''' device name; the caption shows that name.
    ''' </summary>
    Public Sub SetIndCheck(deviceID As Long, runningNr As String, pRegNr As String, takstType As String, indTime As String)
        TextBoxDevice_ID.Text = deviceID.ToString
        TextBoxBilletNr.Text = runningNr
        TextBoxRegnr.Text = pRegNr
        TextBoxIncheckTid.Text = indTime


        mCheckoutData.Init(deviceID, runningNr, GetDeviceName(deviceID))
        setText(mCheckoutData.devName)

        lblTakst.Text = takstType

        ButtonNuOK.Focus()

        ' For the special access value, the saved fixed-time settings are reloaded and the fixed
        ' checkout time is recomputed from the check-in time set above.
        If glb_SpecialAdgang = "SYDALOR__" Then
            Try
                CheckBoxFastTid.Checked = Boolean.Parse(GetControlData(mUserControlName, "CheckBoxFastTidChecked"))
            Catch ex As Exception

            End Try
            TextBoxFastTid.Text = "24"
            Try
                TextBoxFastTid.Text = Integer.Parse(GetControlData(mUserControlName, "TextBoxFastTid")).ToString
            Catch ex As Exception

            End Try

            SetFastUdTid()

        End If
    End Sub

    ''' <summary>
    ''' When the box is checked, the out time is the check-in time plus the hours, written in the
    ''' yyMMdd and HHmm forms the _TID validation reads. For example, check-in 22:30 plus 24 hours
    ''' gives "2230" on the next day. If the check-in time or hours cannot be parsed, both boxes
    ''' stay unchanged.
    ''' </summary>
    Public Sub SetFastUdTid()
        Dim faktTid As Date, udtjekTid As Date

        If CheckBoxFastTid.Checked = True Then
            Dim timer As Integer

            udtjekTid = Now()

            Try
                faktTid = Date.Parse(TextBoxIncheckTid.Text)
            Catch ex As Exception
                Exit Sub
            End Try
            Try
                timer = Integer.Parse(TextBoxFastTid.Text)
            Catch ex As Exception
                Exit Sub
            End Try
            udtjekTid = faktTid.AddHours(timer)

            TextBoxDato.Text = udtjekTid.ToString("yyMMdd")
            TextBoxTid.Text = udtjekTid.ToString("HHmm")
        End If

    End Sub

    Private Sub TextBoxFastTid_Enter(sender As Object, e As EventArgs) Handles TextBoxFastTid.Enter
    End Sub

    ''' <summary>
    ''' Every edit to the hours recomputes the fixed checkout date and time.
    ''' </summary>
    Private Sub TextBoxFastTid_TextChanged(sender As Object, e As EventArgs) Handles TextBoxFastTid.TextChanged
        SetFastUdTid()
    End Sub

    Private Sub CheckBoxFastTid_Click(sender As Object, e As EventArgs) Handles CheckBoxFastTid.Click
        TextBoxFastTid.Enabled = CheckBoxFastTid.Checked
    End Sub

    ''' <summary>
    ''' Returns itself so the main form can show it.
    ''' </summary>
    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster

        If lastChange <> changeAt Or currentMaster <> master Then
            Init()
        End If
        lastChange = changeAt
        currentMaster = master

        Return Me
    End Function

    Private Sub btnKvittering_Click(sender As Object, e As EventArgs)
        ' When the stored receipt name is empty, the current master is used; the amount goes to
        ' the receipt in hundredths.
        Dim kvitteringData As PrintKvitteringData = PrintKvitteringData.LoadData("kvittering")
        If kvitteringData.name.text.Length < 1 Then
            kvitteringData.name.text = currentMaster
        End If

        Dim kvittering As PrintKvittering = New LandeVik.PrintKvittering(kvitteringData)
        kvittering.amount100 = mCheckoutData.amount * 100
        kvittering.runNr = mCheckoutData.runNr
        kvittering.payTime = DateTime.Now
        kvittering.startTime = mCheckoutData.inTime
        kvittering.endTime = mCheckoutData.outTime
        kvittering.card = mCheckoutData.cardNbr
        If mainInt.RegNrWithInchk Then
            kvittering.regNr = mCheckoutData.regNbr
        End If

        kvittering.Print()
    End Sub

    ''' <summary>
    ''' Stops without clearing when the label is empty, sendTxt is empty, or the label has changed
    ''' since the send. Otherwise it counts timeCount down, and at zero clears both texts and stops,
    ''' so a count of 25 clears the text on the 26th tick.
    ''' </summary>
    Private Sub TimerShow_Tick(sender As Object, e As EventArgs) Handles TimerShow.Tick
        Console.WriteLine("TimerShow_Tick timeCount=" & timeCount.ToString)
        if string.isnullorempty(LabelSendCommand.text) Then
            timeCount = 0
            TimerShow.Stop
            TimerShow.Enabled = False
            exit sub
        end if
        if string.isnullorempty(sendTxt) then
            timeCount = 0
            TimerShow.Stop
            TimerShow.Enabled = False
            exit sub
        end if
        ' Another message has replaced the confirmation, so the confirmation is forgotten and the
        ' new text is left alone.
        If LabelSendCommand.Text <> sendTxt Then
            timeCount = 0
            sendTxt = ""
            TimerShow.Stop
            TimerShow.Enabled = False
            Exit Sub
        end if
        If timeCount > 0 Then
            timeCount -= 1
        Else
            If LabelSendCommand.Text = sendTxt Then
                sendTxt = ""
                LabelSendCommand.Text = ""
            End If
            TimerShow.Stop
            TimerShow.Enabled = False
        End If
    End Sub

End Class
End Namespace
