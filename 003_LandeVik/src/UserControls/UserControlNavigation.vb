Namespace UserControls
''' <summary>
''' The site map: the children of the node selected in the site tree stand as tiles on
''' PanelNavigation (usrTreeView fills it through its NiveauHolder).
''' </summary>
Public Class UserControlNavigation
    Inherits UserControl
    Implements MainUserinterface

    Public ReadOnly PanelNavigation As New Panel With {.Dock = DockStyle.Fill, .BackgroundImageLayout = ImageLayout.Stretch, .AutoScroll = True}

    Public Sub New()
        Controls.Add(PanelNavigation)
        Dock = DockStyle.Fill
    End Sub

    Public Function ChangeMaster(ByVal master As String, ByVal changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        Return Me
    End Function
End Class
End Namespace
