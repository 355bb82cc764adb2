' Read-only user, place and client-hash strings handed to update code.
Namespace PostmentUpdateData
Public Interface UpdatePostPayIntData
    ReadOnly Property bruger As String
    ReadOnly Property place As String
    ReadOnly Property klientHash As String
End Interface
End Namespace
