''' <summary>
''' Acts as a custom title bar for its owner form. It lays out MenuButton controls from left to
''' right. A single press and drag moves the form, and a double click toggles between maximized and
''' normal. Clicks from the embedded MyControlBox1 are passed on as this control's own events.
''' OwnerForm should be set before the strip is used: the double-click path uses mForm without a
''' null check, although the move handler does check it.
''' </summary>
Public Class MainMenu
    Private mForm As Form
    Private MoveMouseDown As Boolean
    Private MoveX As Single
    Private MoveY As Single

#Region "Events"
    Public Event Close_Click()
    Public Event Maximize_Click()
    Public Event Minimize_Click()
#End Region

    Public Property OwnerForm() As Form
        Get
            Return mForm
        End Get
        Set(pValue As Form)
            ' Setting the owner also shows the control box and hands it the same form, so both act
            ' on one window.
            mForm = pValue
            showControlBox()
        End Set
    End Property

    Public Sub AddMenuButton(pMenuButton As MenuButton)
        ' New buttons go after every existing one. Left starts at 2 and grows by each MenuButton's
        ' width, so buttons 80 and 60 wide place the new one at Left 142, Top 2.
        Dim LeftPos As Integer = 2
        Dim TopPos As Integer = 2
        Dim menuB As MenuButton
        For i As Integer = 0 To Me.Controls.Count - 1
            If Me.Controls(i).GetType().ToString.ToLower.EndsWith("menubutton") Then
                menuB = Me.Controls(i)
                LeftPos += menuB.Width
            End If
        Next
        ' A Nothing argument adds nothing, although the position is still computed.
        If pMenuButton IsNot Nothing Then
            pMenuButton.Top = TopPos
            pMenuButton.Left = LeftPos
            Me.Controls.Add(pMenuButton)
        End If
    End Sub

    Public Sub DeleteAllMenuButtons()
        ' The loop runs backwards because disposing a child removes it from Controls, which would
        ' shift the remaining indexes in a forward loop.
        For i As Integer = Me.Controls.Count - 1 To 0 Step -1
            If Me.Controls(i).GetType().ToString.ToLower.EndsWith("menubutton") Then
                CType(Me.Controls(i), MenuButton).Dispose()
            End If
        Next
    End Sub

    Public Sub SetControlImages(ByVal pCloseImage As Image, ByVal pMaximizeImage As Image, ByVal pMinimizeImage As Image, ByVal pResizeImage As Image)
        MyControlBox1.SetControlImages(pCloseImage, pMaximizeImage, pMinimizeImage, pResizeImage)
        ' Pins the box to the right edge, shifted 2 pixels past it.
        MyControlBox1.Left = Me.Width - MyControlBox1.Width + 2
        MyControlBox1.BackColor = Me.BackColor
    End Sub

    Private Sub showControlBox()
        MyControlBox1.Visible = True
        MyControlBox1.SetOwnerForm = mForm
    End Sub

    Private Sub MainMenu_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ' A double click flips the window state, then calls ShowCorrectIcon on each MyControlBox
        ' child so it can react to the new state. A single press starts a drag and records the
        ' cursor offset inside the strip.
        If e.Clicks > 1 Then
            If mForm.WindowState = FormWindowState.Maximized Then
                mForm.WindowState = FormWindowState.Normal
            Else
                mForm.WindowState = FormWindowState.Maximized
            End If
            For i As Integer = 0 To Me.Controls.Count - 1
                If Me.Controls(i).GetType().ToString.ToLower.EndsWith("mycontrolbox") Then
                    CType(Me.Controls(i), MyControlBox).ShowCorrectIcon()
                End If
            Next
        Else
            MoveMouseDown = True
            MoveX = e.X
            MoveY = e.Y
        End If
    End Sub

    Private Sub MainMenu_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        If MoveMouseDown AndAlso mForm IsNot Nothing Then
            ' The strip moves with the form, so e.X stays relative to the strip. For example, a
            ' press at X 10 followed by a move to X 15 shifts the form 5 pixels right.
            mForm.Left += (e.X - MoveX)
            mForm.Top += (e.Y - MoveY)
        End If
    End Sub

    Private Sub MainMenu_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        MoveMouseDown = False
    End Sub

    ''' <summary>
    ''' These three handlers re-raise the control box clicks, so the hosting form needs no reference
    ''' to MyControlBox1.
    ''' </summary>
    Private Sub MyControlBox_Close_Click() Handles MyControlBox1.Close_Click
        RaiseEvent Close_Click()
    End Sub

    Private Sub MyControlBox_Maximize_Click() Handles MyControlBox1.Maximize_Click
        RaiseEvent Maximize_Click()
    End Sub

    Private Sub MyControlBox_Minimize_Click() Handles MyControlBox1.Minimize_Click
        RaiseEvent Minimize_Click()
    End Sub
End Class
