''' <summary>
''' Shows a message in a dialog that closes itself after a set number of milliseconds, or earlier
''' when OK is clicked. The constructor stores the arguments and sizes the form. The Load handler
''' copies them into the controls and starts the timer. The timer tick and the button both go
''' through CloseForm, which stops the timer before closing.
''' </summary>
Public Class FormSelfDestruct

    Private mMsg As String
    Private mTitle As String
    Private mTimerInterval As Integer
    Private mOKButton As Boolean

    Public Sub New(ByVal pMsg As String, Optional ByVal pTitle As String = "Information", Optional ByVal pTimerInterval As Integer = 5000, Optional ByVal pOKButton As Boolean = True)

        InitializeComponent()

        mMsg = pMsg
        mTimerInterval = pTimerInterval
        mTitle = pTitle
        mOKButton = pOKButton

        ' Hiding the button also makes the form 20 pixels shorter, 110 instead of 130.
        If pOKButton = True Then
            ButtonOK.Enabled = True
            ButtonOK.Visible = True
            Me.Height = 130
        Else
            ButtonOK.Enabled = False
            ButtonOK.Visible = False
            Me.Height = 110
        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        CloseForm()
    End Sub

    Private Sub FormSelfDestruct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBoxMsg.Text = mMsg.ToString
        Text = mTitle.ToString
        ' The interval is in milliseconds, so the default 5000 closes the form after five seconds;
        ' a value below 1 makes this assignment throw.
        Timer1.Interval = mTimerInterval
        TextBoxMsg.Update()
        Timer1.Enabled = True
        Timer1.Start()
        ButtonOK.Focus()
    End Sub

    Private Sub CloseForm()
        ' Stopping the timer first keeps a later tick from calling Close again while the form is
        ' already closing.
        Timer1.Enabled = False
        Timer1.Stop()
        Me.Close()
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        CloseForm()
    End Sub

End Class
