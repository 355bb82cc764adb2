' User control that shows an image, a short text and a coloured status caption, and shows its long
' text as a tooltip over itself and every child. Property setters push new values straight into
' the designer's PictureBox1, TextBox1 and GroupBox, so the constructor must call
' InitializeComponent before assigning them. Mouse presses on the control or on any of its three
' children go through one routine. That routine raises a left, other-button or double-click event
' and always passes this control as the sender.
Option Explicit On

Public Class NiveauImage
    '** LeftMouseDown *******************************************************************************
    '** Denne event skal bruges til at se hvem der er ventre klikket
    '*************************************************************************************************
    Event LeftMouseDown(ByVal sender As NiveauImage, ByVal e As System.Windows.Forms.MouseEventArgs)

    '** OtherMouseDown *******************************************************************************
    '** Denne event skal bruges til at se hvem der er klikket med en anden knap end venstre
    '*************************************************************************************************
    Event OtherMouseDown(ByVal sender As NiveauImage, ByVal e As System.Windows.Forms.MouseEventArgs)

    '** DoubleClicketNiveauImageEvent ****************************************************************
    '** Denne event skal bruges til at se hvem der er dobbeltklikket
    '*************************************************************************************************
    Event DoubleClickedNiveauImage(ByVal sender As Object, ByVal e As System.EventArgs)

    '*************************************************************************************************
    '** Deklarere af variabler ***********************************************************************
    Enum NiveauImageState As Byte
        ''' <summary>
        ''' Each value selects a colour and caption in setStatus. Because 0 is Ready, a new
        ''' control's mStatus starts as Ready, but the caption only changes once Status is assigned.
        ''' </summary>
        Ready = 0
        Warning = 1
        Alarm = 2
        NotInitialized = 3
    End Enum
    Private mTreeview As usrTreeView
    Private mTreeNode As TreeNoteInterface
    Private mID As Int64
    Private mImage As Image
    Private mNiveau As Integer
    Private mLongText As String
    Private mShortText As String
    Private mStatus As NiveauImageState
    ''' <summary>
    ''' Created again on every LongText assignment and disposed along with the control.
    ''' </summary>
    Private mToolTip As System.Windows.Forms.ToolTip

    '** Laver egenskaber   **************************************************************************
    '*************************************************************************************************

#Region "Property"
    Public Property TreeView() As usrTreeView
        Get
            TreeView = mTreeview
        End Get
        Set(ByVal Value As usrTreeView)
            mTreeview = Value
        End Set
    End Property

    Public Property TreeNode() As TreeNoteInterface
        Get
            TreeNode = mTreeNode
        End Get
        Set(ByVal Value As TreeNoteInterface)
            mTreeNode = Value
        End Set
    End Property

    Public Property ID() As Int64
        Get
            ID = mID
        End Get
        Set(ByVal Value As Int64)
            mID = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter also feeds PictureBox1, so the stored image and the displayed one stay the same.
    ''' </summary>
    Public Property Image() As Image
        Get
            Image = mImage
        End Get
        Set(ByVal Value As Image)
            mImage = Value
            PictureBox1.Image = Value
        End Set
    End Property
    Public Property Niveau() As Integer
        Get
            Niveau = mNiveau
        End Get
        Set(ByVal Value As Integer)
            mNiveau = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting this rebuilds the tooltip, so new text replaces the old on every part of the
    ''' control.
    ''' </summary>
    Public Property LongText() As String
        Get
            LongText = mLongText
        End Get
        Set(ByVal Value As String)
            mLongText = Value
            CreateTooltip()
        End Set
    End Property
    ''' <summary>
    ''' Mirrored into TextBox1; reading it back returns the stored field, not whatever the text box
    ''' holds now.
    ''' </summary>
    Public Property ShortText() As String
        Get
            ShortText = mShortText
        End Get
        Set(ByVal Value As String)
            mShortText = Value
            TextBox1.Text = value
        End Set
    End Property

    Public Property Status() As NiveauImageState
        Get
            Status = mStatus
        End Get
        Set(ByVal Value As NiveauImageState)
            mStatus = Value
            setStatus()
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Status is not set here, so the group caption keeps its designer text until a caller assigns
    ''' Status.
    ''' </summary>
    Public Sub New(ByVal pID As Int64, ByVal pImage As Image, ByVal pNiveau As Integer, ByVal pLongText As String, ByVal pShortText As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ID = pID
        ' Assigned through the properties rather than the fields, so each setter also updates its
        ' child control or tooltip.
        Image = pImage
        Niveau = pNiveau
        LongText = pLongText
        ShortText = pShortText
    End Sub

    Private Sub setStatus()
        Dim c As System.Drawing.Color
        Dim txt As String

        Select Case mStatus
            Case NiveauImageState.Alarm
                c = System.Drawing.Color.Red
                txt = "Alarm"
            Case NiveauImageState.Ready
                c = System.Drawing.Color.Green
                txt = "Ready"
            Case NiveauImageState.Warning
                c = System.Drawing.Color.Yellow
                txt = "Warning"
            Case NiveauImageState.NotInitialized
                c = System.Drawing.Color.Black
                txt = "N/A"
            ' Reached only for a byte outside 0 to 3, e.g. CType(7, NiveauImageState), which shows
            ' black "Unknown".
            Case Else
                c = System.Drawing.Color.Black
                txt = "Unknown"
        End Select
        GroupBox.ForeColor = c
        GroupBox.Text = txt
    End Sub
    Private Sub CreateTooltip()
        ' Disposing the previous tooltip first keeps only one ToolTip attached to the controls
        ' after repeated LongText changes.
        If mToolTip IsNot Nothing Then mToolTip.Dispose()
        Dim t As New System.Windows.Forms.ToolTip
        mToolTip = t
        ' Tooltip stays visible for 5000 ms, appears 100 ms after hovering starts, and ShowAlways
        ' lets it appear even when the form is inactive.
        t.AutoPopDelay = 5000
        t.InitialDelay = 100
        t.ReshowDelay = 100
        t.ShowAlways = True

        ' A WinForms tooltip belongs to one control at a time, so each child gets the text;
        ' otherwise hovering a child would show nothing.
        t.SetToolTip(Me, mLongText)
        t.SetToolTip(GroupBox, mLongText)
        t.SetToolTip(PictureBox1, mLongText)
        t.SetToolTip(TextBox1, mLongText)
    End Sub
    ''' <summary>
    ''' Clicks of 1 split by button, and 2 raises the double-click event; 3 or more raise nothing.
    ''' The first press of a double click already raised LeftMouseDown or OtherMouseDown, so
    ''' subscribers see both events. The original sender is dropped in favour of Me.
    ''' </summary>
    Private Sub MeMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Clicks = 1 Then
            If e.Button() = Windows.Forms.MouseButtons.Left Then
                RaiseEvent LeftMouseDown(Me, e)
            Else
                RaiseEvent OtherMouseDown(Me, e)
            End If
        ElseIf e.Clicks = 2 Then
            RaiseEvent DoubleClickedNiveauImage(Me, e)
        End If
    End Sub
    ''' <summary>
    ''' All four handlers delegate here so a press anywhere on the control's surface behaves the
    ''' same.
    ''' </summary>
    Private Sub NiveauImage_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        MeMouseDown(sender, e)
    End Sub
    Private Sub GroupBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupBox.MouseDown
        MeMouseDown(sender, e)
    End Sub
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        MeMouseDown(sender, e)
    End Sub

    Private Sub TextBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseDown
        MeMouseDown(sender, e)
    End Sub

    Private Sub NiveauImage_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Clearing the field after disposal leaves no reference to a disposed ToolTip.
        If mToolTip IsNot Nothing Then
            mToolTip.Dispose()
            mToolTip = Nothing
        End If
    End Sub

End Class
