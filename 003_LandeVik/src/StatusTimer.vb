' Runs a one-shot System.Timers.Timer that fires once, after the given number of milliseconds. The
' constructor used decides what happens then: the handler clears a TextBox, clears a Label or
' raises ResetText for a subscriber.
Imports System.Timers

Public Class StatusTimer

    Private lTimer As System.Timers.Timer
    Private mTextBox As TextBox
    Private mLabel As Label

    ''' <summary>
    ''' This form sets no SynchronizingObject, so Elapsed, and with it ResetText, runs on a
    ''' thread-pool thread, and handlers must marshal to the UI themselves.
    ''' </summary>
    Public Sub New(ByVal pTime As Integer)
        lTimer = New System.Timers.Timer(pTime)
        AddHandler lTimer.Elapsed, AddressOf OnTimedEventReset
        ' With AutoReset False the timer fires only once, and setting Enabled starts it at once.
        lTimer.AutoReset = False
        lTimer.Enabled = True
    End Sub

    Public Sub New(ByVal pTime As Integer, ByRef pTextBox As TextBox)
        lTimer = New System.Timers.Timer(pTime)
        mTextBox = pTextBox
        ' SynchronizingObject makes Elapsed run on the control's UI thread, which WinForms
        ' requires before the Text can be changed.
        lTimer.SynchronizingObject = pTextBox
        AddHandler lTimer.Elapsed, AddressOf OnTimedEventTextBox
        lTimer.AutoReset = False
        lTimer.Enabled = True
    End Sub

    Public Sub New(ByVal pTime As Integer, ByRef pLabel As Label)
        lTimer = New System.Timers.Timer(pTime)
        mLabel = pLabel
        lTimer.SynchronizingObject = pLabel
        AddHandler lTimer.Elapsed, AddressOf OnTimedEventLabel
        lTimer.AutoReset = False
        lTimer.Enabled = True
    End Sub

    Private Sub OnTimedEventTextBox(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        mTextBox.Text = ""
    End Sub

    Private Sub OnTimedEventLabel(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        mLabel.Text = ""
    End Sub

    Public Event ResetText()

    Private Sub OnTimedEventReset(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        RaiseEvent ResetText()
    End Sub

End Class
