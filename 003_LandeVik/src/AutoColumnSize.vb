' Lets a caller ask an implementer to fit a ListView's columns.
Option Explicit On

Public Interface AutoColumnSize
    Sub AutoWidth(ByVal lv As ListView)
End Interface
