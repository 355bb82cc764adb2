''' <summary>
''' Builds a horizontal strip of picture boxes inside pnlPic, one for each HeaderClass, and each box
''' opens its header's context menu just below itself. SetHeaders rebuilds the strip and fills
''' headers, which is keyed by menu type. SetMenu is called afterwards and sets a new menu on both
''' the picture box and its HeaderClass. The HeaderClass ContextMenu setter stamps the menu's Tag
''' with the menu type. If one call repeats a menu type, headers keeps only the last entry, but
''' every picture box is still added.
''' </summary>
Public Class Header
    Private headers As New SortedList(Of HeaderClass.HeaderMenu, PicHead)
    Private mPictureSize As New Size(85, 67)

    Public Sub SetHeaders(headerList As List(Of HeaderClass))
        ' Disposing a control removes it from the collection, so the loop counts down to keep the
        ' remaining indices valid.
        For i As Integer = pnlPic.Controls.Count - 1 To 0 Step -1
            pnlPic.Controls(i).Dispose()
        Next
        pnlPic.Controls.Clear()
        ' Three headers give a panel 3 × 85 = 255 pixels wide.
        Dim StorrelsePnlPic As New Size(mPictureSize.Width * headerList.Count, 0)
        pnlPic.Size = StorrelsePnlPic
        Dim loc As Integer = 0
        headers.Clear()
        For Each pHC As HeaderClass In headerList
            Dim PicH As New PicHead
            PicH.head = pHC
            PicH.pic = NewPictureBox(pHC, loc)
            loc += mPictureSize.Width
            ' Assigning through Item overwrites an existing key instead of throwing.
            headers.Item(pHC.MenuType) = PicH
        Next
    End Sub

    Private Structure PicHead
        Property head As HeaderClass
        Property pic As PictureBox
    End Structure

    Public Sub SetMenu(conTextList As SortedList(Of HeaderClass.HeaderMenu, ContextMenu))
        ' PicHead is a structure, but its properties hold references, so changes made through the
        ' copy reach the shared PictureBox and HeaderClass.
        For Each pHC As PicHead In headers.Values
            Dim cm As ContextMenu = Nothing
            ' Menu types missing from conTextList keep their current menu.
            If conTextList.TryGetValue(pHC.head.MenuType, cm) Then
                pHC.pic.ContextMenu = cm    '   Husk c. Tag=MenuType  i User sub
                pHC.head.ContextMenu = cm
            End If
        Next
    End Sub
    Private Function NewPictureBox(pHC As HeaderClass, loc As Integer) As PictureBox

        Dim Rval As New PictureBox
        Rval.Image = pHC.Image
        Rval.ContextMenu = pHC.ContextMenu
        Rval.Size = mPictureSize
        Rval.Margin = New Padding(0)
        Rval.Location = New Point(loc, 0)
        Rval.SizeMode = PictureBoxSizeMode.CenterImage
        AddHandler Rval.Click, AddressOf Klik
        AddHandler Rval.MouseDown, AddressOf MusNed
        pnlPic.Controls.Add(Rval)
        Return Rval
    End Function

    Private Sub MusNed(sender As Object, e As MouseEventArgs)
        ' Klik uses only the sender, so no event args are passed.
        Klik(sender, Nothing)
    End Sub

    Private Sub Klik(sender As Object, e As EventArgs)
        With DirectCast(sender, PictureBox)
            ' With the 85 × 67 size, the menu opens at the box's bottom-left corner, 67 pixels
            ' down.
            .ContextMenu.Show(sender, New Point(0, mPictureSize.Height))
        End With
    End Sub

    Private Sub Header_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        pnlLeft.Size = New Size(172, 67)
    End Sub
End Class
Public Class HeaderClass
    Public Enum HeaderMenu
        Statistik = 1
        Kommando = 2
        KreditKort = 3
        Administration = 4
        Dokumentation = 5
        Udcheckning = 6
        Drift = 7
        Data = 8
    End Enum
    Private mContextMenu As System.Windows.Forms.ContextMenu
    Public ReadOnly Property MenuType As HeaderMenu
    Public ReadOnly Property Name As String
    Public ReadOnly Property Image() As System.Drawing.Image
    Public Sub New(pMenu As HeaderMenu, pName As String, pImage As System.Drawing.Image, pContexMenu As System.Windows.Forms.ContextMenu)
        _Image = pImage
        _Name = pName
        _MenuType = pMenu
        Me.ContextMenu = pContexMenu
    End Sub
    Public Property ContextMenu As ContextMenu
        Get
            Return mContextMenu
        End Get
        Set(value As ContextMenu)
            mContextMenu = value
            ' The constructor assigns MenuType before calling this setter, so the Tag receives the
            ' real menu type.
            mContextMenu.Tag = MenuType
        End Set
    End Property
End Class
