''' <summary>
''' Doubles each single quote so text can sit inside a SQL string literal, e.g. O'Neil becomes
''' O''Neil.
''' </summary>
Public Class CSQLFunctions

    Public Function EscapeSpecialChars(ByVal sInput As String) As String
        Dim c As Char
        Dim cEscape As Char = Chr(39) ' Single quote character
        Dim i As Integer
        Dim sOutput As String = ""
        Try
            ' A Nothing input throws on Length; the error is shown and an empty string returned.
            For i = 0 To sInput.Length - 1
                c = CChar(sInput.Substring(i, 1))
                If (c = cEscape) Then
                    sOutput = sOutput & cEscape & cEscape
                Else
                    sOutput = sOutput & c
                End If
            Next i
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, g_myAppConsts.MsgCaption)
        End Try
        Return sOutput
    End Function
End Class
