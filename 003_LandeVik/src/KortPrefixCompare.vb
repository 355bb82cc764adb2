''' <summary>
''' Orders card prefixes by maxPre ascending and, when the maxima are equal, by minPre descending.
''' </summary>
Public Class KortPrefixCompare
    Implements System.Collections.Generic.IComparer(Of KortPrefix)

    Public Function Compare(ByVal kx As KortPrefix, ByVal ky As KortPrefix) As Integer Implements System.Collections.Generic.IComparer(Of KortPrefix).Compare
        ' max først, min faldende (- foran...)
        Dim cx As Integer = String.Compare(kx.maxPre, ky.maxPre)
        ' The negation puts the narrower range first on a tie, e.g. min "457100" sorts before
        ' "450000".
        Compare = If(cx <> 0, cx, -String.Compare(kx.minPre, ky.minPre))
    End Function

End Class
