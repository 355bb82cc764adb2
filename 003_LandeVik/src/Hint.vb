Imports System.Drawing.Drawing2D
''' <summary>
''' Pop-up showing a menu item's help text. It disposes itself when the text is clicked or when the
''' ten-second timer fires.
''' </summary>
Public Class Hint
    Inherits Control

    '''''''''''''''⌐
    ' Variabler  '
    '''''''''''''''
    ' Bag grunden
    Private Corner1 As New PictureBox
    Private Corner2 As New PictureBox
    Friend WithEvents Tekst As New TextBox
    Friend WithEvents Timer1 As New Timer

    ' System variabler
    Public MyImage1 As Bitmap
    Public MyImage2 As Bitmap

    Private mMenuGruppe As String
    Private mMenuPunkt As String

    ' WIN32 API definitions.
    ' Constants
    Const SRCCOPY = &HCC0020
    ' Variables
    Public oBackground1 As Bitmap
    Public oBackground2 As Bitmap
    Public myX As Integer
    Public myY As Integer

    '''''''''''''''''''''''''''''
    ' Her starter API Definition '
    '''''''''''''''''''''''''''''
    Private Declare Function CreateDC Lib "gdi32" Alias "CreateDCA" (ByVal lpDriverName As String, ByVal lpDeviceName As String, ByVal lpOutput As String, ByVal lpInitData As String) As Integer
    Private Declare Function CreateCompatibleDC Lib "GDI32" (ByVal hDC As Integer) As Integer
    Private Declare Function CreateCompatibleBitmap Lib "GDI32" (ByVal hDC As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer) As Integer
    Private Declare Function GetDeviceCaps Lib "gdi32" Alias "GetDeviceCaps" (ByVal hdc As Integer, ByVal nIndex As Integer) As Integer
    Private Declare Function SelectObject Lib "GDI32" (ByVal hDC As Integer, ByVal hObject As Integer) As Integer
    Private Declare Function BitBlt Lib "GDI32" (ByVal srchDC As Integer, ByVal srcX As Integer, ByVal srcY As Integer, ByVal srcW As Integer, ByVal srcH As Integer, ByVal desthDC As Integer, ByVal destX As Integer, ByVal destY As Integer, ByVal op As Integer) As Integer
    Private Declare Function DeleteDC Lib "GDI32" (ByVal hDC As Integer) As Integer
    Private Declare Function DeleteObject Lib "GDI32" (ByVal hObj As Integer) As Integer

    '''''''''''''''''''''''''''''⌐⌐
    ' Her starter vi overload Metoden '
    '''''''''''''''''''''''''''''''

    ' metoden overload fortæller hvordan vore kontrol skal tegnes '
    ' i forhold til sit baggrundsmiljø.                   '
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        DrawHint(e.Graphics)
    End Sub

    '''''''''''''''''''''''''⌐
    ' custom bassed methods '
    '''''''''''''''''''''''''
    Public Sub CaptureCorner1()
        Dim hDC As Integer
        Dim hCdc As Integer
        Dim hOldBitmap As Integer
        Dim MyDC, MyN, MyN2 As String
        Dim hBitmap As Integer
        'Here we grap a copy of the desktop area where the image will be '
        'placed 'first we create two device contexts '
        MyDC = "DISPLAY"
        MyN = ""
        MyN2 = ""
        hDC = CreateDC(MyDC, MyN, MyN2, "")
        hCdc = CreateCompatibleDC(hDC)
        'Then a bitmap compatible with the screen '
        hBitmap = CreateCompatibleBitmap(hDC, 20, 20)
        'Next they are linked '
        hOldBitmap = SelectObject(hCdc, hBitmap)
        'Then the wanted bit is copied from the screen '
        BitBlt(hCdc, 0, 0, 5, 5, hDC, myX, myY + mTekstBoxHeight + 2, SRCCOPY)
        'the 'old' bitmap  is 'reinserted' into the device ocntext '
        hBitmap = SelectObject(hCdc, hOldBitmap)
        'and finally all is deleted except for the copied bitmap '
        DeleteDC(hDC)
        DeleteDC(hCdc)
        ' FromHbitmap copies the pixels, so deleting the GDI bitmap afterwards leaves oBackground1
        ' intact.
        oBackground1 = System.Drawing.Image.FromHbitmap(New IntPtr(hBitmap))
        'and the bitmap is deleted '
        DeleteObject(hBitmap)
    End Sub

    ''' <summary>
    ''' Same as CaptureCorner1, but the patch is taken right of the text box at myX + width + 1 for
    ''' the top-right corner.
    ''' </summary>
    Public Sub CaptureCorner2()
        Dim hDC As Integer
        Dim hCdc As Integer
        Dim hOldBitmap As Integer
        Dim MyDC, MyN, MyN2 As String
        Dim hBitmap As Integer
        'Here we grap a copy of the desktop area where the image will be '
        'placed 'first we create two device contexts '
        MyDC = "DISPLAY"
        MyN = ""
        MyN2 = ""
        hDC = CreateDC(MyDC, MyN, MyN2, "")
        hCdc = CreateCompatibleDC(hDC)
        'Then a bitmap compatible with the screen '
        hBitmap = CreateCompatibleBitmap(hDC, 20, 20)
        'Next they are linked '
        hOldBitmap = SelectObject(hCdc, hBitmap)
        'Then the wanted bit is copied from the screen '
        BitBlt(hCdc, 0, 0, 5, 5, hDC, myX + mTekstBoxWidth + 1, myY, SRCCOPY)
        'the 'old' bitmap  is 'reinserted' into the device ocntext '
        hBitmap = SelectObject(hCdc, hOldBitmap)
        'and finally all is deleted except for the copied bitmap '
        DeleteDC(hDC)
        DeleteDC(hCdc)
        oBackground2 = System.Drawing.Image.FromHbitmap(New IntPtr(hBitmap))
        'and the bitmap is deleted '
        DeleteObject(hBitmap)
    End Sub

    Public Sub GetTekst()

        Dim db As Sydalor.Util.Data.SolBase = Sydalor.Util.Data.SolBase.GetInstance()
        ' The help text is read from the SBS BASE source. Afterwards the same instance is reopened
        ' on the customer source, so later callers find it there again.
        db.Open(LANDEVIK_DATASOURCE, "SBS BASE", "<db-user>", "<db-password>")
        Try
            Tekst.Text = Sydalor.Util.DataLayer.MenuPunkt.HentHlpTekst(mMenuGruppe, mMenuPunkt)
            ' Clears any selection so the text does not show highlighted.
            Tekst.SelectedText = Nothing
            Tekst.SelectionLength = 0
        Finally
            db.Close()
            db.Open(CUSTOMER_DATASOURCE, CUSTOMER_INITIALCATALOG, CUSTOMER_USERID, CUSTOMER_PASSWORD)
        End Try
    End Sub

    ''' <summary>
    ''' The fill leaves 5-pixel right and bottom strips in the gray BackColor as a shadow, and the
    ''' corner boxes cover their outer ends. This runs on every paint and also resets Cursor and
    ''' Visible.
    ''' </summary>
    Public Sub DrawHint(ByVal g As Graphics)
        Corner1.Location = New Point(0, Height - 5)
        Corner1.Size = New Size(5, 5)
        Corner1.Image = oBackground1
        Corner2.Location = New Point(Width - 5, 0)
        Corner2.Size = New Size(5, 5)
        Corner2.Image = oBackground2
        Dim sBrush As New SolidBrush(Color.LemonChiffon)
        Dim sPen As New Pen(Color.Black)
        Dim sRect As New Rectangle(0, 0, Width - 5, Height - 5)
        g.FillRectangle(sBrush, sRect)
        ' Tegn Hint og stil den hen hvor den skal stå på kortet. '
        g.DrawLine(sPen, 0, 0, mTekstBoxWidth + 1, 0)
        g.DrawLine(sPen, mTekstBoxWidth + 1, 0, mTekstBoxWidth + 1, mTekstBoxHeight + 1)
        g.DrawLine(sPen, 0, mTekstBoxHeight + 1, mTekstBoxWidth + 1, mTekstBoxHeight + 1)
        g.DrawLine(sPen, 0, 0, 0, mTekstBoxHeight + 2)
        sBrush.Dispose()
        sPen.Dispose()
        Cursor = Cursors.Hand
        Visible = True
    End Sub

    '''''''''''''⌐
    ' Methods  '
    '''''''''''''
    Public Sub New(ByVal mousePosX As Integer, ByVal mousePosY As Integer, ByVal startPosX As Integer, ByVal startPosY As Integer, ByVal pMenuGruppe As String, ByVal pMenuPunkt As String)
        ' Figure out a few things here '
        MyBase.New()
        ' Both corners are captured while the control is still hidden, so the screen patches do
        ' not contain the hint itself.
        Visible = False
        BackColor = Color.Gray
        myX = mousePosX
        myY = mousePosY
        CaptureCorner1()
        CaptureCorner2()
        mMenuGruppe = pMenuGruppe
        mMenuPunkt = pMenuPunkt
        Tekst.BorderStyle = BorderStyle.None
        Tekst.BackColor = Color.LemonChiffon
        Tekst.ReadOnly = True
        Tekst.Location = New Point(1, 1)
        Tekst.Height = mTekstBoxHeight
        Tekst.Width = mTekstBoxWidth
        Tekst.ScrollBars = ScrollBars.Vertical
        Tekst.TextAlign = HorizontalAlignment.Left
        Tekst.Multiline = True
        Tekst.Cursor = Cursors.Hand
        ' 10000 ms is ten seconds. Tick disposes the control.
        Timer1.Interval = 10000
        Timer1.Enabled = True
        Controls.Add(Corner1)
        Controls.Add(Corner2)
        Controls.Add(Tekst)
        ' Keeps the pop-up at least 30 pixels from the parent's left and top edges.
        If startPosX < 30 Then
            startPosX = 30
        End If
        Left = startPosX
        If startPosY < 30 Then
            startPosY = 30
        End If
        Top = startPosY
        ' 293 + 7 = 300 wide: 1-pixel offset, 293 text, 1-pixel border, 5-pixel shadow. Height
        ' works the same way: 143 + 7 = 150.
        Size = New Size(mTekstBoxWidth + 7, mTekstBoxHeight + 7)
        Visible = True
        ' The database read runs inside the constructor, so a failing read makes New throw.
        GetTekst()
        Invalidate()
    End Sub

    '''''''''''''''''''''''''''''⌐
    ' Anvendelig for ToolTips  '
    '''''''''''''''''''''''''''''
    Private Sub Hint_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseLeave
    End Sub

    '''''''''''''''
    ' General Use '
    '''''''''''''''

    Private Sub Tekst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Tekst.Click
        ' After Dispose this instance must not be used again.
        Timer1.Dispose()
        Me.Dispose()
    End Sub

    Private Sub Tekst_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Tekst.MouseLeave
    End Sub

    ''' <summary>
    ''' Field initialisers run before the constructor body, so New and the capture methods already
    ''' see 293 and 143.
    ''' </summary>
    Dim mTekstBoxWidth As Integer = 293
    Dim mTekstBoxHeight As Integer = 143

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Timer1.Dispose()
        Me.Dispose()
    End Sub


End Class
