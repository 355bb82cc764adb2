''' <summary>
''' Start/end, error and other-text callbacks plus doStop and updateAll flags for update code.
''' </summary>
Public Interface PostUdateThInt
    Sub StartUpdate()
    Sub EndUpdate()
    Sub ErrMsg(ByVal s As String)
    ReadOnly Property doStop As Boolean
    ReadOnly Property updateAll As Boolean

    Sub OtherUpdate(s As String)

End Interface
