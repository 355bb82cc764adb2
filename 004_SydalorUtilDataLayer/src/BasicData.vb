Imports Sydalor.Util.Data

Public Class BasicData
    ''' <summary>
    ''' Returns the column value at inx, or Nothing when it holds DBNull; the return type is Object.
    ''' </summary>
    Protected Shared Function Data(ByVal dr As SqlClient.SqlDataReader, ByVal inx As Integer)
        Return IIf(IsDBNull(dr.GetValue(inx)), Nothing, dr.GetValue(inx))
    End Function

    ''' <summary>
    ''' Dates at the minimum DateTime (no ticks) become SQL null, or N'' when asString is set. Other
    ''' dates use the dd-MM-yyyy HH:mm:ss format, either as a plain N'' string or through CONVERT
    ''' with style 105.
    ''' </summary>
    Protected Function sqlVal(ByVal vValue As Object, Optional ByVal asString As Boolean = False) As String
        If vValue Is Nothing Then Return "NULL"
        Select Case LCase(vValue.GetType.ToString)
            Case "system.integer", "system.long", "system.int16", _
                    "system.int32", "system.int64", "system.single"
                Return vValue.ToString
            Case "system.string"
                Return "'" & vValue.ToString().Replace("'", "''") & "'"
            Case "system.boolean"
                Dim boolstr As String
                boolstr = IIf(vValue, "1", "0")
                Return boolstr

            Case "system.datetime"
                Dim dt As DateTime = vValue
                If dt.Ticks < 1 Then
                    If asString Then Return "N''" Else Return "null"
                End If
                If asString Then Return "N'" & dt.ToString("dd-MM-yyyy HH:mm:ss") & "'"
                Return "CONVERT(DATETIME, '" & dt.ToString("dd-MM-yyyy HH:mm:ss") & "', 105)"

            Case Else
                Return vValue.ToString
        End Select
    End Function

    ''' <summary>
    ''' ti is expected to be hours and minutes; ":00" is added for the seconds, so "08:30" is sent
    ''' as 08:30:00 on dt's day in style 105.
    ''' </summary>
    Protected Shared Function SqlDate(ByVal dt As DateTime, ByVal ti As String) As String
        Return "CONVERT(DATETIME, '" & dt.ToString("dd-MM-yyyy") & " " & ti &
        ":00', 105)"
    End Function

End Class
