' Lets a user control supply a print header string and its name.
Option Explicit On
Public Interface PrintAndSave
    Function MakePrintHeader() As String
    ReadOnly Property UserControlName() As String
End Interface
