' A Windows Forms dialog that starts a post-payment synchronisation, either of all data or from
' the latest check-in, runs it on a background thread and reports the outcome. The Update click
' hides the buttons and starts StartUpdateData on a new thread. That method creates an
' UpdatePostPayOne with the form itself as its UpdatePostPayInt, waits for it, shows a message and
' closes the dialog. Through that interface the form exposes bruger, klientHash, place, UpdateAll
' and doStop, and it receives StatusMax, StatusCount, StatusText and StatusEnd, which drive the
' progress controls and are forwarded to an optional relay. Every control change goes through a
' setter that marshals onto the UI thread with Invoke when needed.
Imports System.ComponentModel
Imports System.Threading

Public Class FormUpdatePostPayment
    Implements LandeVik.PostmentUpdateData.UpdatePostPayInt

    ''' <summary>
    ''' Dialog height with the progress group hidden; FORM_HEIGHT_MAX is the height used while the
    ''' progress group is shown.
    ''' </summary>
    Private Const FORM_HEIGHT_MIN As Integer = 150
    Private Const FORM_HEIGHT_MAX As Integer = 210

    ''' <summary>
    ''' Selected update mode; UpdateAll reports True only for All, so FromId means an update from
    ''' the last check-in.
    ''' </summary>
    Enum UpdateEnum As Integer
        All = 0
        FromId = 1
    End Enum

    Private mUpdateEnum As UpdateEnum
    Private mError As Boolean

    ''' <summary>
    ''' Set when the form closes and exposed through doStop, so the running update can see that the
    ''' dialog is gone.
    ''' </summary>
    Private doStop_ As Boolean = False

    ''' <summary>
    ''' Source of the bruger, klientHash and place values this form passes through the interface.
    ''' </summary>
    Private baseInt As LandeVik.PostmentUpdateData.UpdatePostPayIntData
    ''' <summary>
    ''' Optional second listener set through updateInt; each Status callback is forwarded to it only
    ''' when it is not Nothing.
    ''' </summary>
    Private relayInt As LandeVik.PostmentUpdateData.UpdatePostPayInt = Nothing

    Public Sub New(bInt As LandeVik.PostmentUpdateData.UpdatePostPayIntData)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        baseInt = bInt
    End Sub

    WriteOnly Property updateInt As LandeVik.PostmentUpdateData.UpdatePostPayInt
        Set(value As LandeVik.PostmentUpdateData.UpdatePostPayInt)
            relayInt = value
        End Set
    End Property

    ''' <summary>
    ''' Runs on the background thread started by ButtonUpdate_Click, so every UI change goes through
    ''' the marshalling helpers below.
    ''' </summary>
    Private Sub StartUpdateData()
        mError = False
        If RadioButtonAll.Checked Then
            Dim r As DialogResult = MessageBox.Show("Er du sikker. Der kan godt gå nogen tid.", "Spørgsmål",
            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            ' Declining restores the buttons hidden by the click handler and returns before any
            ' worker is started.
            If r = System.Windows.Forms.DialogResult.No Then
                ButtonUpdateVisible(True)
                ButtonCancelVisible(True)
                Exit Sub
            End If
            ' The mode must be stored before the worker starts, because the worker can read it
            ' through UpdateAll.
            mUpdateEnum = UpdateEnum.All
            RefreshMain()
            Application.DoEvents()
            ' Expands the dialog with a 0..0 range; StatusMax later replaces it with the real
            ' count.
            InitProgressBar(0)
        Else
            mUpdateEnum = UpdateEnum.FromId
            SetLabelStatusText("Henter data")
            RefreshMain()
            Application.DoEvents()
            InitProgressBar(0)
        End If
        SetLabelStatusText("Synkroniserer data")


        ' The form itself is passed as the callback interface for settings, progress and the stop
        ' flag.
        Dim upPayOne As New LandeVik.PostmentUpdateData.UpdatePostPayOne(Me)
        upPayOne.Start()

        ' Wait blocks only this background thread until the update ends, so the UI thread stays
        ' free to process the marshalled progress calls.
        Dim terr As LandeVik.PostmentUpdateData.UpdatePostPayOne.UpdateErr = upPayOne.Wait
        ShowMessage(terr, upPayOne.errText)
        ExitProgressBar()
        ' The dialog closes with OK whatever status the update returned; the outcome reaches the
        ' user only through ShowMessage.
        MeClose(DialogResult.OK)
    End Sub
    ''' <summary>
    ''' A non-empty errText takes priority and suppresses the status-based message; a status not
    ''' listed below shows nothing.
    ''' </summary>
    Private Sub ShowMessage(
            st As LandeVik.PostmentUpdateData.UpdatePostPayOne.UpdateErr, errText As String)
        If Not String.IsNullOrEmpty(errText) Then
            ' Skal vise IT - besked 
            MessageBox.Show(errText, "Information",
                                MessageBoxButtons.OK, MessageBoxIcon.Information,
                                MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        Select Case st
            Case LandeVik.PostmentUpdateData.UpdatePostPayOne.UpdateErr.DB_notOpen, LandeVik.PostmentUpdateData.UpdatePostPayOne.UpdateErr.DB_Err
                MessageBox.Show("Fejl i forbindelse til database", "Information",
                                MessageBoxButtons.OK, MessageBoxIcon.Information,
                                MessageBoxDefaultButton.Button1)
            ' Adds this client's klientHash and bruger, both taken from baseInt, to the message
            ' about an update already running.
            Case LandeVik.PostmentUpdateData.UpdatePostPayOne.UpdateErr.IsUpdatering
                errText = "Der er allerede en opdatering igang." + vbNewLine +
                    klientHash + " - " + bruger
                MessageBox.Show(errText, "Information",
                                MessageBoxButtons.OK, MessageBoxIcon.Information,
                                MessageBoxDefaultButton.Button1)
            Case LandeVik.PostmentUpdateData.UpdatePostPayOne.UpdateErr.NoData
                MessageBox.Show("Der er ingen nye opdateringer", "Information",
                                MessageBoxButtons.OK, MessageBoxIcon.Information,
                                MessageBoxDefaultButton.Button1)
            Case LandeVik.PostmentUpdateData.UpdatePostPayOne.UpdateErr.OK
                MessageBox.Show("Opdatering færdig", "Information",
                                MessageBoxButtons.OK, MessageBoxIcon.Information,
                                MessageBoxDefaultButton.Button1)

        End Select
    End Sub
    ''' <summary>
    ''' Both buttons are hidden so the update cannot be started twice or cancelled while it runs;
    ''' StartUpdateData makes them visible again only when the confirmation is declined.
    ''' </summary>
    Private Sub ButtonUpdate_Click(sender As Object, e As EventArgs) Handles ButtonUpdate.Click
        ButtonUpdate.Visible = False
        ButtonCancel.Visible = False
        Dim t As New Thread(AddressOf StartUpdateData) With {
            .Name = "StartUpdateData"
        }
        t.Start()

    End Sub

    ''' <summary>
    ''' Highest check-in id from the data layer; a value above zero means there is a point to update
    ''' from.
    ''' </summary>
    Private Function HentMaxIncheck_ID() As Long
        Return Sydalor.Util.DataLayer.PostPayment.HentMaxIncheck_ID()
    End Function

    ''' <summary>
    ''' Resets the dialog to its collapsed state and decides which update modes are offered before
    ''' it is shown.
    ''' </summary>
    Private Sub FormUpdatePostPayment_Load(sender As Object, e As EventArgs) Handles Me.Load
        Height = FORM_HEIGHT_MIN
        ButtonUpdate.Visible = True
        ButtonUpdate.Enabled = True
        ButtonCancel.Visible = True
        ButtonCancel.Enabled = True
        If glb_SpecialAdgang = "SYDALOR" Then
            RadioButtonAll.Visible = True
        Else
            RadioButtonAll.Visible = False
        End If
        Dim lngMaxIncheckId As Long = HentMaxIncheck_ID()
        If lngMaxIncheckId > 0 Then
            ' The FromId label is the RadioButtonFromID Tag text plus the check-in's timestamp, or
            ' plus the bare id when no check-in is found, e.g. Tag "Fra" and id 1234 give "Fra
            ' 1234".
            Dim inch As Sydalor.Util.DataLayer.Incheck = Sydalor.Util.DataLayer.Incheck.HentFraId(lngMaxIncheckId)
            If inch Is Nothing Then
                RadioButtonFromID.Text = RadioButtonFromID.Tag.ToString + " " + lngMaxIncheckId.ToString
            Else
                RadioButtonFromID.Text = RadioButtonFromID.Tag.ToString + " " + inch.TransactionTimeStampStr
            End If
        Else
            ' Without any check-in, the special-access user is forced to the All option; anyone
            ' else is told there is nothing new and the form closes. This comparison upper-cases
            ' glb_SpecialAdgang first.
            If glb_SpecialAdgang.ToUpper() = "SYDALOR" Then
                RadioButtonFromID.Enabled = False
                RadioButtonAll.Visible = True
                RadioButtonAll.Checked = True
            Else
                MessageBox.Show(Me, "Der er ingen nye opdateringer", "Information",
                                MessageBoxButtons.OK, MessageBoxIcon.Information,
                                MessageBoxDefaultButton.Button1)
                SetLabelStatusText("")
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes with DialogResult.Cancel so the caller of ShowDialog can tell a cancel from a
    ''' finished update.
    ''' </summary>
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        MeClose(DialogResult.Cancel)
    End Sub

#Region "Progress Bar "

    Public Delegate Sub InitProgressBarCallBack(ByVal pMaxCount As Integer)

    ''' <summary>
    ''' Called from the worker thread through StatusMax and from StartUpdateData, so it marshals to
    ''' the UI thread before touching controls.
    ''' </summary>
    Private Sub InitProgressBar(ByVal pMaxCount As Integer)

        If InvokeRequired Then
            Dim d As New InitProgressBarCallBack(AddressOf InitProgressBar_)
            Invoke(d, New Object() {pMaxCount})
        Else
            InitProgressBar_(pMaxCount)
        End If
    End Sub
    ''' <summary>
    ''' Disables Update, expands the form, shows the progress group and resets the counter and bar
    ''' to 0 of pMaxCount.
    ''' </summary>
    Private Sub InitProgressBar_(ByVal pMaxCount As Integer)
        SetButtonUpdateEnabled(False)
        SetMeHeight(FORM_HEIGHT_MAX)
        SetGroupBoxProgressBarVisible(True)
        SetTextBoxCountText(0)
        SetTextBoxAfMaxText(pMaxCount)
        ' Resets the counter that UpdateProgressBar increments; StatusCount sets absolute values
        ' and leaves this field alone.
        mProgressBarValue = 0
        SetProgressBar1Start(0, pMaxCount, mProgressBarValue)
    End Sub
    ''' <summary>
    ''' Collapses the dialog after the update; each helper marshals on its own, so this can run on
    ''' the background thread.
    ''' </summary>
    Private Sub ExitProgressBar()
        SetGroupBoxProgressBarVisible(False)
        SetMeHeight(FORM_HEIGHT_MIN)
        RefreshMain()
    End Sub

    ''' <summary>
    ''' Advances the bar by one step from mProgressBarValue, e.g. 0 becomes 1 and the textbox shows
    ''' "1".
    ''' </summary>
    Private Sub UpdateProgressBar()
        mProgressBarValue += 1
        SetTextBoxCountText(mProgressBarValue)
        SetProgressBar1Value(mProgressBarValue)
        Application.DoEvents()
    End Sub
#End Region

    ''' <summary>
    ''' Hides the tray icon so it does not linger, and raises the stop flag read through doStop.
    ''' </summary>
    Private Sub FormUpdatePostPayment_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        NotifyIcon1.Visible = False
        doStop_ = True
    End Sub

#Region "Update Status"
    Public Delegate Sub AddToStatusCallback(txt As String)
    Private mProgressBarValue As Integer

    ''' <summary>
    ''' Any exception from Invoke is ignored, so a status update arriving after the label is gone
    ''' does not throw on the calling thread.
    ''' </summary>
    Public Sub SetLabelStatusText(txt As String)
        If LabelStatusText.InvokeRequired Then
            Dim d As AddToStatusCallback = New AddToStatusCallback(AddressOf SetLabelStatusText)
            Try
                LabelStatusText.Invoke(d, New Object() {txt})
            Catch ex As Exception
            End Try
        Else
            LabelStatusText.Text = txt
        End If
    End Sub

    Public Delegate Sub RefreshMainCallback()

    ''' <summary>
    ''' Same pattern as the other setters: off the UI thread it calls itself again through Invoke,
    ''' and that call takes the Else branch.
    ''' </summary>
    Public Sub RefreshMain()
        If Me.InvokeRequired() Then
            Dim d As RefreshMainCallback = New RefreshMainCallback(AddressOf RefreshMain)
            Me.Invoke(d)
        Else
            Me.Refresh()
        End If
    End Sub
    Private Sub ButtonUpdateVisible_(v As Boolean)
        ButtonUpdate.Visible = v
    End Sub
    Public Delegate Sub ButtonUpdateVisibleCallBack(v As Boolean)
    ''' <summary>
    ''' Uses the separate ButtonUpdateVisible_ method as the UI-thread target instead of calling
    ''' itself again.
    ''' </summary>
    Public Sub ButtonUpdateVisible(v As Boolean)
        If ButtonUpdate.InvokeRequired Then
            Dim d As New ButtonUpdateVisibleCallBack(AddressOf ButtonUpdateVisible_)
            Me.Invoke(d, New Object() {v})
        Else
            ButtonUpdateVisible_(v)
        End If
    End Sub

    Private Sub ButtonCancelVisible_(v As Boolean)
        ButtonCancel.Visible = v
    End Sub
    Public Delegate Sub ButtonCancelVisibleCallBack(v As Boolean)
    Public Sub ButtonCancelVisible(v As Boolean)
        If ButtonCancel.InvokeRequired Then
            Dim d As New ButtonCancelVisibleCallBack(AddressOf ButtonCancelVisible_)
            Me.Invoke(d, New Object() {v})
        Else
            ButtonCancelVisible_(v)
        End If
    End Sub

    Public Delegate Sub CloseMainCallback(r As DialogResult)
    ''' <summary>
    ''' DialogResult is set before Close so a caller of ShowDialog receives r, OK after an update or
    ''' Cancel from the button.
    ''' </summary>
    Public Sub MeClose(r As DialogResult)
        If Me.InvokeRequired() Then
            Dim d As New CloseMainCallback(AddressOf MeClose)
            Me.Invoke(d, New Object() {r})
        Else
            Me.DialogResult = r
            Me.Close()
        End If
    End Sub

    Public Delegate Sub ButtonUpdateEnabledCallback(b As Boolean)

    Public Sub SetButtonUpdateEnabled(b As Boolean)
        If ButtonUpdate.InvokeRequired() Then
            Dim d As New ButtonUpdateEnabledCallback(AddressOf SetButtonUpdateEnabled)
            ButtonUpdate.Invoke(d, New Object() {b})
        Else
            ButtonUpdate.Enabled = b
        End If
    End Sub

    Public Delegate Sub MeHeightCallback(h As Integer)
    Public Sub SetMeHeight(h As Integer)
        If Me.InvokeRequired() Then
            Dim d As New MeHeightCallback(AddressOf SetMeHeight)
            Me.Invoke(d, New Object() {h})
        Else
            Me.Height = h
        End If
    End Sub
    Public Delegate Sub GroupBoxProgressBarVisibleCallback(b As Boolean)
    Public Sub SetGroupBoxProgressBarVisible(b As Boolean)
        If GroupBoxProgressBar.InvokeRequired() Then
            Dim d As New GroupBoxProgressBarVisibleCallback(AddressOf SetGroupBoxProgressBarVisible)
            GroupBoxProgressBar.Invoke(d, New Object() {b})
        Else
            GroupBoxProgressBar.Visible = b
        End If
    End Sub
    Public Delegate Sub TextBoxCountTextCallback(mCount As Integer)
    Public Sub SetTextBoxCountText(mCount As Integer)
        If TextBoxCount.InvokeRequired() Then
            Dim d As New TextBoxCountTextCallback(AddressOf SetTextBoxCountText)
            TextBoxCount.Invoke(d, New Object() {mCount})
        Else
            TextBoxCount.Text = mCount.ToString
            TextBoxCount.Refresh()
        End If
    End Sub
    Public Delegate Sub TextBoxAfMaxTextCallback(mCount As Integer)
    Public Sub SetTextBoxAfMaxText(mCount As Integer)
        If TextBoxAfMax.InvokeRequired() Then
            Dim d As New TextBoxAfMaxTextCallback(AddressOf SetTextBoxAfMaxText)
            TextBoxAfMax.Invoke(d, New Object() {mCount})
        Else
            ' Shown next to the count, e.g. a maximum of 250 reads " af 250".
            TextBoxAfMax.Text = " af " + mCount.ToString
        End If
    End Sub

    Public Delegate Sub ProgressBar1StartCallback(min As Integer, max As Integer, val As Integer)
    ''' <summary>
    ''' Minimum and Maximum are set before Value because a ProgressBar rejects a value outside its
    ''' range with ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub SetProgressBar1Start(min As Integer, max As Integer, val As Integer)
        If Me.InvokeRequired() Then
            Dim d As New ProgressBar1StartCallback(AddressOf SetProgressBar1Start)
            Me.Invoke(d, New Object() {min, max, val})
        Else
            ProgressBar1.Minimum = min
            ProgressBar1.Maximum = max
            ProgressBar1.Value = val
        End If
    End Sub

    Public Delegate Sub RadioButtonFromIDMaxTextCallback(txt As String)
    Public Sub SetRadioButtonFromIDText(txt As String)
        If RadioButtonFromID.InvokeRequired() Then
            Dim d As New RadioButtonFromIDMaxTextCallback(AddressOf SetRadioButtonFromIDText)
            RadioButtonFromID.Invoke(d, New Object() {txt})
        Else
            RadioButtonFromID.Text = txt
        End If
    End Sub

    Public Delegate Sub ProgressBar1ValueCallback(h As Integer)
    ''' <summary>
    ''' v must lie within the range set by the last StatusMax, or ProgressBar raises
    ''' ArgumentOutOfRangeException through Invoke to the caller.
    ''' </summary>
    Public Sub SetProgressBar1Value(v As Integer)
        If ProgressBar1.InvokeRequired() Then
            Dim d As New ProgressBar1ValueCallback(AddressOf SetProgressBar1Value)
            ProgressBar1.Invoke(d, New Object() {v})
        Else
            ProgressBar1.Value = v
            ProgressBar1.Refresh()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The interface properties bruger, klientHash and place are read straight from baseInt each
    ''' time.
    ''' </summary>
    Public ReadOnly Property bruger As String Implements PostmentUpdateData.UpdatePostPayInt.bruger
        Get
            Return baseInt.bruger
        End Get
    End Property

    Public ReadOnly Property doStop As Boolean Implements PostmentUpdateData.UpdatePostPayInt.doStop
        Get
            Return doStop_
        End Get
    End Property

    Public ReadOnly Property klientHash As String Implements PostmentUpdateData.UpdatePostPayInt.klientHash
        Get
            Return baseInt.klientHash
        End Get
    End Property

    Public ReadOnly Property place As String Implements PostmentUpdateData.UpdatePostPayInt.place
        Get
            Return baseInt.place
        End Get
    End Property

    ''' <summary>
    ''' Takes an absolute count, e.g. after StatusMax(200), StatusCount(50) shows "50", " af 200"
    ''' and the bar at 50.
    ''' </summary>
    Public Sub StatusCount(c As Integer) Implements PostmentUpdateData.UpdatePostPayInt.StatusCount
        SetTextBoxCountText(c)
        SetProgressBar1Value(c)
        If Not relayInt Is Nothing Then relayInt.StatusCount(c)
    End Sub

    ''' <summary>
    ''' Only forwarded; the dialog itself shows nothing for the end of the update.
    ''' </summary>
    Public Sub StatusEnd(c As Integer, dt As Date) Implements PostmentUpdateData.UpdatePostPayInt.StatusEnd
        If Not relayInt Is Nothing Then relayInt.StatusEnd(c, dt)
    End Sub

    ''' <summary>
    ''' Resets the progress display to 0 of m before forwarding, so each new maximum starts the
    ''' count again.
    ''' </summary>
    Public Sub StatusMax(m As Integer) Implements PostmentUpdateData.UpdatePostPayInt.StatusMax
        InitProgressBar(m)
        If Not relayInt Is Nothing Then relayInt.StatusMax(m)
    End Sub

    Public Sub StatusText(s As String) Implements PostmentUpdateData.UpdatePostPayInt.StatusText
        If Not relayInt Is Nothing Then relayInt.StatusText(s)
    End Sub

    ''' <summary>
    ''' Read through the interface; True only when StartUpdateData stored UpdateEnum.All before
    ''' starting the worker.
    ''' </summary>
    ReadOnly Property UpdateAll As Boolean Implements PostmentUpdateData.UpdatePostPayInt.UpdateAll
        Get
            Return mUpdateEnum = UpdateEnum.All
        End Get
    End Property
End Class
