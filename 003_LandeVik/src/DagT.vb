' Wraps a weekday for display. A non-negative n is reduced modulo 7 and named from the da-DK
' culture's day names, where 0 is Sunday. Any negative n means "Alle dage" and gives the value -1.
Imports System.Globalization
Public Class DagT
  Private _navn As String, _t00 As Integer = 0

  Public Sub New(ByVal n As Integer)
    If n < 0 Then
      _navn = "Alle dage" : _t00 = -1 : Return
    End If
    Dim di As New CultureInfo("da-DK")
    _navn = di.DateTimeFormat.DayNames(n Mod 7) : _t00 = n Mod 7
  End Sub

  Public Property navn() As String
    Get
      Return _navn
    End Get
    Set(ByVal value As String)
      _navn = value
    End Set
  End Property
  Public Property dagiUge() As Integer
    Get
      Return _t00
    End Get
    Set(ByVal value As Integer)
      _t00 = value
    End Set
  End Property
  ''' <summary>
  ''' One-based for real days (Sunday 0 gives 1, Saturday 6 gives 7), but keeps -1 for all days.
  ''' </summary>
  Public ReadOnly Property index() As Integer
    Get
      If _t00 < 0 Then Return _t00
      Return _t00 + 1
    End Get
  End Property

End Class
