' Draws a menu item itself so it can show a 24-pixel side strip, an optional 16x16 icon, the
' caption and a right-aligned shortcut. OnMeasureItem sizes the item from JoinItemText and caches
' the result in w and h, which Width and Height expose. OnDrawItem paints in layers: background,
' strip, highlight, text, then the icon. JoinItemText marks the shortcut with Chr(2). Measuring
' turns that marker into spaces, while drawing splits on it. WindowMenu returns False, so the
' side-strip layout is the one taken.
Imports System.Drawing.Text
Imports LandeVik.DORRAVEX

Namespace DORRAVEX

Public Class ODMenuItem
    Inherits MenuItem
    Private m_Image As Image
    Private m_font As Font
    Public Sub New()
        ' Chains to the full constructor with empty text and no image, handler or shortcut, so
        ' even a default item is owner-drawn and uses the menu font.
        Me.New("", Nothing, Nothing, Shortcut.None)
    End Sub
    Public Sub New(ByVal text As String, ByVal image As Image, ByVal onClick As EventHandler, ByVal shortcut As Shortcut)
        MyBase.New(text, onClick, shortcut)
        ' WinForms calls OnMeasureItem and OnDrawItem only when OwnerDraw is set.
        Me.OwnerDraw = True
        m_Image = image
        ' Both measuring and drawing read m_font, so replacing it through the Font property
        ' changes size and rendering together.
        m_font = SystemInformation.MenuFont
    End Sub
    <System.ComponentModel.Category("Appearance"), _
    System.ComponentModel.DefaultValue(GetType(Image), "None"), _
    System.ComponentModel.Description("The Image to be displayed in MenuItems Sidebar.")> _
    Public Property Image() As Image
        Get
            Return m_Image
        End Get
        Set(ByVal value As Image)
            m_Image = value
        End Set
    End Property
    <System.ComponentModel.Category("Appearance"), _
    System.ComponentModel.Description("The Font that displays in this MenuItem.")> _
    Public Property Font() As Font
        Get
            Return m_font
        End Get
        Set(ByVal value As Font)
            m_font = value
        End Set
    End Property
    ''' <summary>
    ''' Constant False: each "If WindowMenu" branch falls to the side-strip path.
    ''' </summary>
    Private _
       ReadOnly Property WindowMenu() As Boolean
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Cached size from the last OnMeasureItem call; both stay 0 until the item has been measured.
    ''' </summary>
    Private w, h As Integer
    Public ReadOnly Property Width As Integer
        Get
            Return w
        End Get
    End Property
    Public ReadOnly Property Height As Integer
        Get
            Return h
        End Get
    End Property
    Protected Overrides Sub OnMeasureItem(ByVal e As System.Windows.Forms.MeasureItemEventArgs)
        MyBase.OnMeasureItem(e)

        Dim s As String
        Dim drawFormat As New StringFormat
        ' Hiding the prefix drops "&" from the measured string, so mnemonic markers add no width.
        drawFormat.HotkeyPrefix = HotkeyPrefix.Hide
        ' Format the string to be drawn.
        s = Me.JoinItemText().Replace(Chr(2), "  ")

        Dim measurement As SizeF
        ' Separator items get a small fixed height.
        If s = "-" Then
            e.ItemHeight = 3
        Else
            ' Example: "Open" with Ctrl+O joins to "Open  Ctrl+O". If it measures 80x15, the
            ' height is raised to 22 and the width becomes 80+2+44 = 126, the 44 reserving room
            ' for the strip and margins.
            e.ItemHeight = CInt(e.Graphics.MeasureString(s, m_font, measurement, drawFormat).Height)
            'If the itemheigh is less than 22 then it makes it 22.
            If e.ItemHeight < 22 Then e.ItemHeight = 22
            e.ItemWidth = CInt(e.Graphics.MeasureString(s, m_font, measurement, drawFormat).Width) + 2

            ' Finally Add the Sidebar strip size to width
            If Not WindowMenu Then e.ItemWidth += 44
        End If
        ' Height and Width return the same numbers WinForms was given.
        h = e.ItemHeight
        w = e.ItemWidth
        drawFormat.Dispose()
    End Sub


    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        MyBase.OnDrawItem(e)

        Dim borderBrush As Pen = SystemPens.GrayText

        ' The background starts 24 px in, and the strip fills those 24 px. The highlight is drawn
        ' after both so a selected row covers them, and text and icon are drawn last so they sit
        ' on top.
        ClearBackGround(e)
        If WindowMenu Then
            DrawHiLite(e)
            DrawText(e)
            Return
        Else
            ' Separators use the 3-px height set in OnMeasureItem. The line is drawn at Y+1,
            ' starting 32 px in to line up with the text column.
            If Text = "-" Then
                'Draws The Line for the Separator.
                DrawSideBar(e)
                e.Graphics.DrawLine(borderBrush, e.Bounds.X + 32, e.Bounds.Y + 1, e.Bounds.Right, e.Bounds.Y + 1)
                Return
            Else
                DrawSideBar(e)
                DrawHiLite(e)
                DrawText(e)

                ' The bitmap's bottom-left pixel colour is treated as the background and made
                ' transparent before any state-specific drawing.
                If Not m_Image Is Nothing Then

                    ' Draw the Image into a Bitmap.
                    Dim bm As New Bitmap(m_Image, 16, 16)

                    'Gets the Color from the PointF.
                    Dim color As Color = bm.GetPixel(0, bm.Height - 1)
                    ' Make the Transparency for the ICON COLOR PIXEL.

                    bm.MakeTransparent(color)

                    ' Check whether the Item is Disabled.
                    If (e.State And DrawItemState.Disabled) <> 0 Then
                        ' Height\2 - 8 centres the 16-px icon. For a 22-px row it lands at Y+3,
                        ' with X+4 placing it inside the 24-px strip.
                        ControlPaint.DrawImageDisabled(e.Graphics, bm, e.Bounds.X + 4, e.Bounds.Y + e.Bounds.Height \ 2 - 8, SystemColors.GrayText)

                    ElseIf (e.State And DrawItemState.Selected) <> 0 Then

                        ' If it is Selected Draw the 3-D Feel into it.
                        ' Draw the Shadow
                        Dim bmshadow As New Bitmap(bm)
                        ' The loop bounds match the 16x16 bitmap. Every non-transparent pixel
                        ' becomes ControlDarkDark, leaving a silhouette of the icon.
                        For a As Integer = 0 To 16 - 1
                            For b As Integer = 0 To 16 - 1
                                If bmshadow.GetPixel(a, b).A <> 0 Then bmshadow.SetPixel(a, b, SystemColors.ControlDarkDark)
                            Next b
                        Next a
                        ' The shadow sits one pixel right and down of the normal position (X+4,
                        ' -8), and the icon one pixel left and up, so the selected icon looks
                        ' raised.
                        e.Graphics.DrawImage(bmshadow, New Rectangle(e.Bounds.X + 5, e.Bounds.Y + e.Bounds.Height \ 2 - 7, 16, 16), 0, 0, 16, 16, GraphicsUnit.Pixel)
                        e.Graphics.DrawImage(bm, New Rectangle(e.Bounds.X + 3, e.Bounds.Y + e.Bounds.Height \ 2 - 9, 16, 16), 0, 0, 16, 16, GraphicsUnit.Pixel)
                        bmshadow.Dispose()
                    Else
                        ' Draw the ICON At the 3-D Position.
                        e.Graphics.DrawImage(bm, New Rectangle(e.Bounds.X + 4, e.Bounds.Y + e.Bounds.Height \ 2 - 8, 16, 16), 0, 0, 16, 16, GraphicsUnit.Pixel)
                    End If
                    bm.Dispose()
                End If
            End If
        End If

    End Sub



    Private Sub ClearBackGround(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Dim backBrush As Brush = SystemBrushes.Menu
        ' The rectangle skips the first 24 px. The WindowMenu branch widens it back to the full
        ' bounds.
        Dim rc As New Rectangle(e.Bounds.X + 24, e.Bounds.Y, e.Bounds.Width - 24, e.Bounds.Height)
        If WindowMenu Then
            backBrush = SystemBrushes.Control
            rc.X -= 24
            rc.Width += 24
        End If
        e.Graphics.FillRectangle(backBrush, rc)
    End Sub

    ' Draw the Side Bar that displays the Icon or Images back ground.
    Private Sub DrawSideBar(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' Drawing The small SideBar.
        Dim backBrush As Brush = SystemBrushes.Control
        e.Graphics.FillRectangle(backBrush, New Rectangle(e.Bounds.X, e.Bounds.Y, 24, e.Bounds.Height))
    End Sub

    ' Draw The Highlight for Each Item.
    Private Sub DrawHiLite(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Dim backBrush As Brush = SystemBrushes.Highlight
        Dim borderBrush As Pen = SystemPens.ControlDark


        ' Disabled items never get a highlight. Otherwise either Selected or HotLight triggers it.
        If Not (e.State And DrawItemState.Disabled) <> 0 Then
            If ((e.State And DrawItemState.Selected) <> 0 _
                    Or (e.State And DrawItemState.HotLight) <> 0) Then

                ' Draw the Fill and Border rectangles.
                e.Graphics.FillRectangle(backBrush, New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                ' Width-1 and Height-1 keep the border inside the bounds, because DrawRectangle
                ' covers one extra pixel on the right and bottom.
                e.Graphics.DrawRectangle(borderBrush, New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width - 1, e.Bounds.Height - 1))
            End If
        End If
    End Sub

    ' Draws The Text into the items.
    Private Sub DrawText(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' Text starts 32 px in and ends 16 px before the right edge; caption and shortcut share
        ' this rectangle.
        Dim mainPart As New RectangleF(e.Bounds.X + 32, e.Bounds.Top, e.Bounds.Width - 48, e.Bounds.Height)

        Dim foreBrush As Brush = SystemBrushes.ControlText
        ' Element 0 is the caption. A second element exists only when JoinItemText appended a
        ' shortcut.
        Dim myText() As String = Split(JoinItemText(), Chr(2))
        Dim drawFormat As New StringFormat(StringFormatFlags.NoWrap)
        drawFormat.LineAlignment = StringAlignment.Center
        ' Unlike the measuring format, this shows the mnemonic as an underline.
        drawFormat.HotkeyPrefix = HotkeyPrefix.Show
        If WindowMenu Then
            mainPart = New RectangleF(e.Bounds.X + 8, e.Bounds.Y, e.Bounds.Width - 8, e.Bounds.Height)
        End If

        If (e.State And DrawItemState.Selected) <> 0 Or (e.State And DrawItemState.HotLight) <> 0 Then
            foreBrush = SystemBrushes.WindowText
        End If
        ' Checked after the selection test, so grey text wins for a disabled item that is also
        ' selected.
        If (e.State And DrawItemState.Disabled) <> 0 Then
            foreBrush = SystemBrushes.FromSystemColor(SystemColors.GrayText)
        End If

        ' Draw the Texts
        e.Graphics.DrawString(myText(0), m_font, foreBrush, mainPart, drawFormat)
        'Hot key text should be right aligned.
        If UBound(myText) = 1 Then
            ' Far alignment puts the shortcut against the right side of the same rectangle the
            ' caption starts in.
            drawFormat.Alignment = StringAlignment.Far

            e.Graphics.DrawString(myText(1), m_font, foreBrush, mainPart, drawFormat)
        End If
        drawFormat.Dispose()
        Erase myText
    End Sub

    Private Function JoinItemText() As [String]
        Dim ret As String = Me.Text
        ' A shortcut is added only when ShowShortcut is set and Shortcut is not None. Its value is
        ' cast to Keys, and the Keys type converter renders it as readable text such as "Ctrl+O".
        If Me.ShowShortcut And CInt(Me.Shortcut) <> 0 Then
            Dim kXaction As Keys = CType(Me.Shortcut, Keys)
            ret += Chr(2) + System.ComponentModel.TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(kXaction)
        End If
        Return ret
    End Function

    Public [ref] As MainUserinterface
End Class
End Namespace
