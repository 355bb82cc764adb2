''' <summary>
'''To variabel for hvert element i Hint.
''' </summary>
Public Class Linie_Text

    ' Tekstelinie 1 - 100
    Private mLinie As Long

    ' Tekstelinie 1 - 100 tekst.
    Private mText As String

    ''' <summary>
    ''' Line number, stored as given with no range check.
    ''' </summary>
    Public Property Linie() As Long
        Get
            Linie = mLinie
        End Get
        Set(ByVal newValue As Long)
            mLinie = newValue
        End Set
    End Property


    ''' <summary>
    ''' Text of the line, kept exactly as set.
    ''' </summary>
    Public Property Text() As String
        Get
            Text = mText
        End Get
        Set(ByVal newValue As String)
            mText = newValue
        End Set
    End Property

    ''' <summary>
    ''' Sets both fields directly, without going through the property setters.
    ''' </summary>
    Public Sub New(ByVal pLinie As Long, ByVal pText As String)
        MyBase.New()
        mLinie = pLinie
        mText = pText
    End Sub

End Class
