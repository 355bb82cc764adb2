Option Explicit On
Option Strict On

' Define a new class for working with system tray icons.
Class TrayIconClass
    Dim ni As NotifyIcon
    Dim cntMnu As ContextMenu

    ''' <summary>
    ''' The menu items become the icon's context menu. The icon starts hidden until Show is called.
    ''' </summary>
    Public Sub New(ByRef mnuItm() As MenuItem, ByRef IconImg As Icon, Text As String)
        ni = New NotifyIcon
        ' Instantiate the NotifyIcon
        ni = New NotifyIcon
        ' Instantiate the ContextMenu
        cntMnu = New ContextMenu(mnuItm)
        ' Set the NotifyIcon properties
        ni.Icon = IconImg
        ' NotifyIcon.Text allows at most 63 characters. Longer text throws ArgumentException, and
        ' the same holds for ToolTipText.
        ni.Text = Text
        ni.ContextMenu = cntMnu
        ni.Visible = False
    End Sub

    Public Property IconImage() As Icon
        'Define the icon image (Property procedure used
        'so image can be changed while running).
        Set(ByVal Value As Icon)
            ni.Icon = Value
        End Set
        Get
            Return ni.Icon
        End Get
    End Property

    Public Property ToolTipText() As String
        Set(ByVal Value As String)
            ni.Text = Value
        End Set
        Get
            Return ni.Text
        End Get
    End Property

    Public Sub Show()
        ni.Visible = True
    End Sub

    Public Sub Hide()
        ni.Visible = False
    End Sub

    ''' <summary>
    ''' Toggling Visible removes the icon from the tray and adds it again.
    ''' </summary>
    Public Sub Refresh()
        ni.Visible = False
        ni.Visible = True
    End Sub

    ''' <summary>
    ''' After this, ni is Nothing, so any further call on this object fails.
    ''' </summary>
    Public Sub Dispose()
        ni.Dispose()
        ni = Nothing
        MyBase.Finalize()
    End Sub
End Class
