' Adds doStop and UpdateAll flags, plus status text, maximum, count and end callbacks, to the
' user, place and client-hash data.
Namespace PostmentUpdateData
Public Interface UpdatePostPayInt
    Inherits UpdatePostPayIntData
    ReadOnly Property doStop As Boolean
    ReadOnly Property UpdateAll As Boolean

    Sub StatusText(ByVal s As String)
    Sub StatusMax(ByVal m As Integer)
    Sub StatusCount(ByVal c As Integer)
    Sub StatusEnd(ByVal c As Integer, ByVal dt As Date)

End Interface
End Namespace
