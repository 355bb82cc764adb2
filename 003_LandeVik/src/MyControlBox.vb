' Draws custom caption buttons for an owner form as picture boxes and drives that form's window
' state from their clicks. The parameterised constructor stores the form and another control,
' copies that control's back colour and shows the maximize or restore picture to match the form's
' current state. SetControlImages loads the four pictures, sizes the control to fit them and then
' lays them out from the right edge. Each click raises its own event and then Control_Click, so a
' host can react to one button or to any of them.
#Region " Imports "

Imports System.ComponentModel

#End Region

Public Class MyControlBox

#Region " Constructors "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The form must not be Nothing here, because ShowCorrectIcon reads its WindowState straight
    ''' away.
    ''' </summary>
    Public Sub New(ByRef pForm As Form, ByRef pObj As Control)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        mForm = pForm
        mObj = pObj

        ' Taking the other control's back colour lets the buttons blend into whatever surface they
        ' sit on.
        Me.BackColor = mObj.BackColor

        ShowCorrectIcon()

    End Sub

#End Region

#Region " Events "

    '---- Close ----
    Public Delegate Sub Close_ClickEventHandler()
    Public Event Close_Click As Close_ClickEventHandler

    '---- Maximize ----
    Public Delegate Sub Maximize_ClickEventHandler()
    Public Event Maximize_Click As Maximize_ClickEventHandler

    '---- Minimize ----
    Public Delegate Sub Minimize_ClickEventHandler()
    Public Event Minimize_Click As Minimize_ClickEventHandler

    '---- Resize ----
    Public Delegate Sub Resize_ClickEventHandler()
    Public Event Resize_Click As Resize_ClickEventHandler

    '---- Control ----
    Public Delegate Sub Control_ClickEventHandler()
    ''' <summary>
    ''' Each button's click handler raises this after its own specific event, so one handler can
    ''' watch every button.
    ''' </summary>
    Public Event Control_Click As Control_ClickEventHandler

#End Region

#Region " Variables "

    '---- Public ----

    '---- Private ----

    '---- Friend ----

    '---- Protected ----

#End Region

#Region " Properties "

    '---- Public ----
    Public Property SetOwnerForm As Form
        Get
            Return mForm
        End Get
        Set(value As Form)
            ' Assigning a new owner does not refresh the pictures, so ShowCorrectIcon must be
            ' called afterwards to match the new form's state.
            mForm = value
        End Set
    End Property

    '---- Private ----
    Private WithEvents mForm As Form
    Private WithEvents mObj As Control

    '---- Friend ----

    '---- Protected ----

#End Region

#Region " Sub Fucntions "

    ''' <summary>
    ''' No image may be Nothing, since each box takes its image's size. The boxes are sized first,
    ''' then the control, then the positions, because PlaceButtons works from Me.Width.
    ''' </summary>
    Public Sub SetControlImages(pCloseImage As Image, _
                                pMaximizeImage As Image, _
                                pMinimizeImage As Image, _
                                pResizeImage As Image)

        Me.PictureBoxClose.Image = pCloseImage
        Me.PictureBoxClose.Width = pCloseImage.Width
        Me.PictureBoxClose.Height = pCloseImage.Height

        Me.PictureBoxMaximize.Image = pMaximizeImage
        Me.PictureBoxMaximize.Width = pMaximizeImage.Width
        Me.PictureBoxMaximize.Height = pMaximizeImage.Height

        Me.PictureBoxMinimize.Image = pMinimizeImage
        Me.PictureBoxMinimize.Width = pMinimizeImage.Width
        Me.PictureBoxMinimize.Height = pMinimizeImage.Height

        Me.PictureBoxResize.Image = pResizeImage
        Me.PictureBoxResize.Width = pResizeImage.Width
        Me.PictureBoxResize.Height = pResizeImage.Height

        ResizeControl()

        PlaceButtons()

    End Sub

    ''' <summary>
    ''' Only the events are raised here, and the form itself is left to the handlers.
    ''' </summary>
    Private Sub PictureBoxClose_Click(sender As Object, e As EventArgs) Handles PictureBoxClose.Click

        '---- Raise Close_Click event ----
        RaiseEvent Close_Click()

        '---- Raise Control_Click event ----
        RaiseEvent Control_Click()

    End Sub

    Private Sub PictureBoxMaximize_Click(sender As Object, e As EventArgs) Handles PictureBoxMaximize.Click

        ' The state is set before ShowCorrectIcon so the restore picture replaces the maximize
        ' picture.
        mForm.WindowState = FormWindowState.Maximized

        ShowCorrectIcon()

        '---- Raise Maximize_Click event ----
        RaiseEvent Maximize_Click()

        '---- Raise Control_Click event ----
        RaiseEvent Control_Click()

    End Sub

    Private Sub PictureBoxMinimize_Click(sender As Object, e As EventArgs) Handles PictureBoxMinimize.Click

        mForm.WindowState = FormWindowState.Minimized

        '---- Raise Minimize_Click event ----
        RaiseEvent Minimize_Click()

        '---- Raise Control_Click event ----
        RaiseEvent Control_Click()

    End Sub

    Private Sub PictureBoxResize_Click(sender As Object, e As EventArgs) Handles PictureBoxResize.Click

        mForm.WindowState = FormWindowState.Normal

        ShowCorrectIcon()

        '---- Raise Resize_Click event ----
        RaiseEvent Resize_Click()

        '---- Raise Control_Click event ----
        RaiseEvent Control_Click()

    End Sub

    ''' <summary>
    ''' Maximize and restore share one slot, and exactly one of the two is shown according to the
    ''' form's state.
    ''' </summary>
    Public Sub ShowCorrectIcon()

        If mForm.WindowState = FormWindowState.Maximized Then

            Me.PictureBoxResize.Visible = True
            Me.PictureBoxMaximize.Visible = False

        Else

            Me.PictureBoxMaximize.Visible = True
            Me.PictureBoxResize.Visible = False

        End If

    End Sub

    Private Sub ResizeControl()

        Me.Height = MaxPictureHeight()

        Me.Width = ControlWidth()

    End Sub

    ''' <summary>
    ''' The restore picture is left out because it overlaps the maximize slot. For three 20-pixel
    ''' pictures the width is 20 + 20 + 20 + 2 = 62.
    ''' </summary>
    Private Function ControlWidth() As Integer

        Return Me.PictureBoxClose.Width _
              + Me.PictureBoxMaximize.Width _
              + Me.PictureBoxMinimize.Width _
              + 2

    End Function

    ''' <summary>
    ''' The restore picture's height is included, so the control stays tall enough whichever picture
    ''' is visible.
    ''' </summary>
    Private Function MaxPictureHeight() As Integer

        Dim maxHeight As Integer

        maxHeight = Me.PictureBoxClose.Height

        If maxHeight < Me.PictureBoxMaximize.Height Then

            maxHeight = Me.PictureBoxMaximize.Height

        End If

        If maxHeight < Me.PictureBoxResize.Height Then

            maxHeight = Me.PictureBoxResize.Height

        End If

        If maxHeight < Me.PictureBoxMinimize.Height Then

            maxHeight = Me.PictureBoxMinimize.Height

        End If

        Return maxHeight

    End Function

    ''' <summary>
    ''' With Width 62 and 20-pixel pictures, close sits at 62 - 20 - 2 = 40, maximize and restore at
    ''' 62 - 20 - 5 - 20 + 2 = 19, and minimize at 0.
    ''' </summary>
    Private Sub PlaceButtons()

        Me.PictureBoxClose.Left = Me.Width - Me.PictureBoxClose.Width - 2

        Me.PictureBoxMaximize.Left = Me.Width _
                                        - Me.PictureBoxClose.Width _
                                        - 5 _
                                        - Me.PictureBoxMaximize.Width + 2

        Me.PictureBoxResize.Left = Me.PictureBoxMaximize.Left

        Me.PictureBoxMinimize.Left = 0

    End Sub

    Private Sub mForm_Resize(sender As Object, e As EventArgs) Handles mForm.Resize

    End Sub

#End Region

End Class
