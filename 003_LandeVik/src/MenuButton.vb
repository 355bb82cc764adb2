''' <summary>
''' Behaves as a flat menu entry built on the inner Label1. The constructor and properties keep the
''' text, width and context menu on that label. Hovering swaps its background color, and pressing a
''' mouse button pops the context menu up just below it.
''' </summary>
Public Class MenuButton
    Public Sub New(ByVal pText As String, ByVal pWidth As Integer, ByRef pConterxtMenu As ContextMenu)
        Me.InitializeComponent()
        Me.Label1.Text = pText
        Me.Label1.Width = pWidth
        Me.Label1.ContextMenu = pConterxtMenu
        Me.Width = pWidth
    End Sub

    Public Property MenuButtonText() As String
        Get
            Return Label1.Text
        End Get
        Set(pValue As String)
            Label1.Text = pValue
        End Set
    End Property

    Public Property MenuButtonWidth() As Integer
        Get
            Return Label1.Width
        End Get
        Set(pValue As Integer)
            Label1.Width = pValue
            ' The whole control is resized to the label, because MainMenu.AddMenuButton sums Width
            ' when positioning later buttons.
            Me.Size = Label1.Size
        End Set
    End Property

    Public Property MenuButtonContextMenu() As ContextMenu
        Get
            Return Label1.ContextMenu
        End Get
        Set(pValue As ContextMenu)
            Label1.ContextMenu = pValue
        End Set
    End Property

    Private Sub Label1_MouseEnter(sender As System.Object, e As System.EventArgs) Handles Label1.MouseEnter
        Label1.BackColor = Color.LightBlue
    End Sub
    Private Sub Label1_MouseLeave(sender As System.Object, e As System.EventArgs) Handles Label1.MouseLeave
        Label1.BackColor = Color.FromArgb(242, 243, 245)
    End Sub
    Private Sub Label1_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        ' The point (0, label bottom) opens the menu at the label's lower-left corner. A context
        ' menu must already be assigned for this to work.
        Dim tempP As Point = New Point(0, Label1.Top + Label1.Height)
        Label1.ContextMenu.Show(Label1, tempP)
    End Sub
End Class
