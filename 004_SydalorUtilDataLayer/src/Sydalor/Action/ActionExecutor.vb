Namespace Global.Sydalor.Action
''' <summary>
''' The program creates one executor at start (glbExecutor); no action is run through it yet.
''' </summary>
Public Class ActionExecutor
End Class
End Namespace
