''' <summary>
''' Lays out a vertical stack of buttons in a panel, with one shared tree view opened under the
''' selected button. addButton places each button at its index times its height and tags it with its
''' index and a caller payload. A click records the payload in userData and raises Button_Clicked.
''' ShowTreeView re-lays the stack with the tree view inserted under the given index. When the tree
''' view expands or collapses, the layout is rerun using the index kept in the tree view's Tag.
''' </summary>
Public Class Outlook(Of T)

    Private WithEvents mPanel As Panel
    Private mTreeView As usrTreeView
    Dim mALButtons As New List(Of Button)
    Dim mSelectedButtonNr As Integer

    Dim mTopFree As Integer
    Dim mBottomFree As Integer
    Public Event Button_Clicked(ByVal ButtonName As String, ByVal ButtonTag As T)


    Private ReadOnly Property GetTopFree As Integer
        Get
            Return mTopFree
        End Get
    End Property
    Private ReadOnly Property GetBottomFree As Integer
        Get
            Return mBottomFree
        End Get
    End Property

    Public MustInherit Class ButtonClickData

    End Class

    Sub New(ByVal pPanel As Panel, ByVal pTreeView As usrTreeView)
        mPanel = pPanel
        mTreeView = pTreeView
        ' The tree view stays a panel child but is hidden until ShowTreeView places it.
        mPanel.Controls.Add(mTreeView)
        mTopFree = 0
        mBottomFree = mPanel.Height

        AddHandler mTreeView.TreeViewExpandCollapse, AddressOf mTreeView_TreeViewExpandCollapse
        mTreeView.Visible = False
    End Sub

    Public Sub addButton(pName As String, btnClkData As T)
        Dim newbutton As New Button
        newbutton.Text = pName
        newbutton.Width = mPanel.Width - 3
        newbutton.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top

        AddHandler newbutton.Click, AddressOf btn_Click
        Console.WriteLine("Outlook.addButton " & vbTab & "Text=" & newbutton.Text & " Width=" & newbutton.Width.ToString)

        mPanel.Controls.Add(newbutton)

        placeNewButtton(newbutton, btnClkData)


    End Sub
    Public Sub ShowButtons()
        ' This loop also covers the tree view, since it is one of the panel's controls.
        For Each B As Control In mPanel.Controls
            B.Width = mPanel.ClientSize.Width

        Next
        Console.WriteLine("Outlook.ShowButtons" & " panel.Width=" & mPanel.Width & " mPanel.ClientSize.Width=" & mPanel.ClientSize.Width)
        For Each b1 As Control In mPanel.Controls

        Next


    End Sub
    Private Sub btn_Click(sender As Object, e As EventArgs)
        mPanel.Enabled = False

        Dim pButton As Button = CType(sender, Button)
        Dim bD As ButtonData = CType(pButton.Tag, ButtonData)
        ' The stored index lets mTreeView_TreeViewExpandCollapse redo the layout for this button
        ' later.
        mTreeView.Tag = bD.ID
        userDataInt = bD.btnClickData

        RaiseEvent Button_Clicked(pButton.Text, bD.btnClickData)

    End Sub
    Protected userDataInt As T

    ReadOnly Property userData As T
        Get
            Return userDataInt
        End Get
    End Property

    Private Class ButtonData
        Public ID As Integer
        Public btnClickData As T
    End Class
    Public Sub ShowTreeView(ByVal id As Integer, ByVal btnPress As Boolean)
        Dim nullP As Point
        nullP.X = 0
        nullP.Y = 0
        Dim autoscrollp As Drawing.Point

        autoscrollp = mPanel.AutoScrollPosition
        ' Scrolling to the origin first makes the Top values below relative to the panel's
        ' unscrolled content.
        mPanel.AutoScrollPosition = nullP

        Dim totalHeight = 0
        Dim cntrl As Button
        Dim firstNonSelectButton As Button = Nothing
        Dim firstNonSelectButtonBelow As Button = Nothing
        Console.WriteLine("Outlook mTreeView Height=" & mTreeView.Height.ToString & ", Width= " & mTreeView.Width.ToString)

        Dim i As Integer
        For i = 0 To mALButtons.Count - 1
            cntrl = mALButtons(i)
            ' With 30-high buttons, a 200-high tree view and id 1, button 0 sits at 0, button 1 at
            ' 30, the tree view at 60 and button 2 at 260.
            cntrl.Top = totalHeight
            totalHeight += cntrl.Height
            If Not firstNonSelectButton Is Nothing AndAlso firstNonSelectButtonBelow Is Nothing Then
                ' This catches the first button after the selected one, which is the next one past
                ' the tree view.
                firstNonSelectButtonBelow = cntrl

            End If
            If i = id Then
                mTreeView.Tag = id
                mTreeView.Top = totalHeight
                mTreeView.Visible = True
                mTreeView.Width = cntrl.Width

                totalHeight += mTreeView.Height
                firstNonSelectButton = cntrl
            End If
        Next
        ' Scrolling to the selected button, then the tree view, then the button below it brings
        ' each into view in that order.
        mPanel.ScrollControlIntoView(firstNonSelectButton)


        mPanel.ScrollControlIntoView(mTreeView)
        If Not firstNonSelectButtonBelow Is Nothing Then
            mPanel.ScrollControlIntoView(firstNonSelectButtonBelow)
        End If




    End Sub
    Private Sub placeNewButtton(ByVal pButton As Button, ByVal btnCkData As T)

        Dim LastCoord As Integer = 0
        ' This assumes every button has the same height, so the third 23-high button lands at 46.
        LastCoord = pButton.Height * mALButtons.Count

        Dim bd As New ButtonData
        bd.btnClickData = btnCkData
        ' The ID equals the button's index in mALButtons, which is the value ShowTreeView compares
        ' with i.
        bd.ID = mALButtons.Count
        pButton.Tag = bd
        pButton.Top = LastCoord
        mTopFree = pButton.Top + pButton.Height
        mBottomFree = mPanel.Height
        mALButtons.Add(pButton)


    End Sub

    Private Sub mPanel_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles mPanel.Resize

    End Sub

    Public Sub mTreeView_TreeViewExpandCollapse()


        ' Re-laying out moves the buttons below to match the tree view's new height.
        ShowTreeView(CInt(mTreeView.Tag), False)
    End Sub

End Class
