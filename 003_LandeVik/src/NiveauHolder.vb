''' <summary>
''' Wraps a Panel that hosts NiveauImage controls, adding and disposing them and setting the
''' background, and turns the images' mouse events into events for the owner. Moving an image takes
''' two left clicks. The first click on an image marks it selected and sets mMouseIsDown. Panel
''' mouse moves then drag it. The second click stores its position, rounded to hundreds, on its tree
''' node and saves that node. Other buttons show the tree view's context menu and select the image
''' for the edit and delete handlers. mMouseIsDown, mSelectedNiveauImage and mPositionClicked are
''' the state these handlers share.
''' </summary>
Public Class NiveauHolder
    ''' <summary>
    ''' Only the last image added is kept here. Every added image gets its own handlers through
    ''' AddHandler, so all of them report to this holder.
    ''' </summary>
    Private WithEvents mPanel As Panel
    Private WithEvents mNiveauImage As NiveauImage
    ''' <summary>
    ''' Taken from MouseEventArgs, so it is relative to the image that was clicked, not to the
    ''' panel.
    ''' </summary>
    Private mPositionClicked As Point
    Private mPanelMenu As ContextMenu
    Private mNiveauImageMenu As ContextMenu
    ''' <summary>
    ''' True between the first and second left click on an image. While it is true, panel mouse
    ''' moves drag mSelectedNiveauImage.
    ''' </summary>
    Private mMouseIsDown As Boolean = False
    Private mSelectedNiveauImage As NiveauImage

    Public Event NewNiveauImage(ByVal mPositionClicked As Point)
    Public Event DeleteNiveauImage()
    Public Event EditNiveauImage(ByVal mSelectedNiveauImage As NiveauImage)
    Public Event NiveauImageDoubleClicked(ByVal mSelectedNiveauImage As NiveauImage)
    Private mDisableMove As Boolean

    Public Sub New(ByRef pPanel As Panel)
        Me.mPanel = pPanel
        Me.mPanel.AllowDrop = True
    End Sub

    ''' <summary>
    ''' Disposing the control takes it out of the panel. GetChildIndex throws ArgumentException when
    ''' pChild is not on the panel. Otherwise the result is True.
    ''' </summary>
    Public Function DeleteItem(ByVal pChild As Control) As Boolean
        Dim index As Integer = Me.mPanel.Controls.GetChildIndex(pChild)
        Me.mPanel.Controls(index).Dispose()
        Return True
    End Function

    ''' <summary>
    ''' Handlers are attached before the image goes onto the panel, so its first click is already
    ''' handled.
    ''' </summary>
    Public Sub AddItem(ByRef pChild As NiveauImage)
        Me.mNiveauImage = pChild
        AddHandler Me.mNiveauImage.LeftMouseDown, AddressOf LeftMouseDown
        AddHandler Me.mNiveauImage.OtherMouseDown, AddressOf OtherMouseDown
        AddHandler Me.mNiveauImage.DoubleClickedNiveauImage, AddressOf DoubleClickedNiveauImage
        Me.mPanel.Controls.Add(Me.mNiveauImage)
    End Sub

    ''' <summary>
    ''' The location is set first, so the image shows up at pPoint when it is added.
    ''' </summary>
    Public Sub AddItem(ByVal pChild As NiveauImage, ByVal pPoint As Point)
        pChild.Location = pPoint
        Me.AddItem(pChild)
    End Sub

    Public Sub ClearAllItems()
        Me.mPanel.Controls.Clear()
        Me.mPanel.BackgroundImage = Nothing
    End Sub

    Public WriteOnly Property SetBackgroundImage() As Image
        Set(ByVal value As Image)
            Me.mPanel.BackgroundImage = value
        End Set
    End Property


    ''' <summary>
    ''' When set to True, left clicks on images are ignored, so a drag can neither start nor be
    ''' saved.
    ''' </summary>
    Public WriteOnly Property DisableMove() As Boolean
        Set(ByVal value As Boolean)
            mDisableMove = value
        End Set
    End Property

#Region "Construct and delete NiveauImage"

    Private Sub New_mNiveauImage(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent NewNiveauImage(mPositionClicked)
    End Sub

    ''' <summary>
    ''' Button2 (No) is the default, so pressing Enter keeps the image. The event carries no
    ''' argument, so subscribers must use their own record of the selection.
    ''' </summary>
    Private Sub Delete_mNiveauImage(ByVal sender As Object, ByVal e As System.EventArgs)
        If MessageBox.Show("Slet " & mSelectedNiveauImage.LongText, _
            "Spørgsmål", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
            MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            DeleteItem(mSelectedNiveauImage)
            RaiseEvent DeleteNiveauImage()
        End If
    End Sub

    Private Sub Edit_mNiveauImage(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent EditNiveauImage(mSelectedNiveauImage)
    End Sub

#End Region

#Region "Movement of mNiveauImage"

    ''' <summary>
    ''' Selects the image's node in the tree view, cancels any drag in progress and records the
    ''' image before raising the event.
    ''' </summary>
    Private Sub DoubleClickedNiveauImage(ByVal sender As Object, ByVal e As EventArgs)
        Dim mSender As NiveauImage = CType(sender, NiveauImage)
        mSender.TreeView.oTv.SelectedNode = mSender.TreeNode
        mMouseIsDown = False
        mSelectedNiveauImage = CType(sender, NiveauImage)
        RaiseEvent NiveauImageDoubleClicked(mSelectedNiveauImage)
    End Sub

    ''' <summary>
    ''' The first call selects the image. The second call saves its position and clears the
    ''' selection.
    ''' </summary>
    Private Sub LeftMouseDown(ByVal sender As NiveauImage, ByVal e As System.Windows.Forms.MouseEventArgs)
        If mDisableMove = True Then Exit Sub
        mPositionClicked = New Point(e.X, e.Y)
        If mMouseIsDown Then 'Save new coordinat !!!
            Try
                Dim x As Integer

                ' CInt rounds half to even. Left 250 gives 2.5, which becomes 200, and Left 349
                ' gives 300. Only the stored coordinates are rounded; the control stays where it
                ' was dropped.
                x = CInt(sender.Left / 100) * 100
                sender.TreeNode.ImageCordX = x
                x = CInt(sender.Top / 100) * 100
                sender.TreeNode.ImageCordY = x
                Dim CT As New CTreeView
                ' A failed save is shown, and the image is released either way.
                CT.SaveNodeToDb(sender.TreeNode, 9999)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, g_myAppConsts.MsgCaption)
            End Try
            mMouseIsDown = False
            mSelectedNiveauImage = Nothing
        Else
            ' Only a real image can start a drag.
            If sender Is Nothing Then
                Exit Sub
            End If
            mMouseIsDown = True
            mSelectedNiveauImage = sender
        End If
    End Sub

    ''' <summary>
    ''' Handles any button other than left. It syncs the tree view to the image's node and shows the
    ''' tree view's menu at the click point. It then cancels any drag and leaves the image selected,
    ''' so edit and delete act on it.
    ''' </summary>
    Private Sub OtherMouseDown(ByVal sender As NiveauImage, ByVal e As System.Windows.Forms.MouseEventArgs)
        mPositionClicked = New Point(e.X, e.Y)
        Dim mSender As NiveauImage = CType(sender, NiveauImage)
        mSender.TreeView.NodeClickedFromElseWhere(mSender.TreeNode, mSender)
        mSender.TreeView.ContextMenu.Show(sender, mPositionClicked)


        glbNI = mSender
        mMouseIsDown = False
        mSelectedNiveauImage = Nothing
        mSelectedNiveauImage = sender
    End Sub

    Private Sub mPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mPanel.MouseMove
        If Not mMouseIsDown Then Exit Sub
        ' The panel's coordinates place the image's top-left corner at the cursor.
        mSelectedNiveauImage.Location = New Point(e.X, e.Y)
    End Sub

    Private Sub mPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mPanel.MouseDown
        ' A right click on empty panel area shows a menu only when mPanelMenu has been set.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If mPanelMenu Is Nothing Then Exit Sub
            mPanelMenu.Show(sender, New Point(e.X, e.Y))
        End If
    End Sub

#End Region

End Class
