''' <summary>
''' Klasse til håndtering af kort specifikke oplysninger, 
''' f.eks. hvilken tabel skal bruges til TransAction.
''' </summary>
Public Class KortSpec

    ''' <summary>
    ''' Name of the table that transactions for this card type go to.
    ''' </summary>
    Public tableName As String

    Public kortType As String

    Public is3part As Boolean

    Public Sub New()
    End Sub

End Class
