''' <summary>
''' Holds a stop time that is either a weekday or a full date, both kept in one DateTime. A weekday
''' is stored as a raw tick count from 0 to 6, matching DayOfWeek numbering with Sunday as 0; a date
''' is stored as a normal date. The Dag setter parses text into one of these forms and sets OK. The
''' type property reports which form is held, and Active and both Compare methods read the stored
''' ticks directly.
''' </summary>
Public Class AutoUdStopTid
    Implements IComparer(Of AutoUdStopTid)

    Private Shared c As New Globalization.CultureInfo("da-DK")

    Public Enum AutoUdStopType As Short
        undef
        dag
        dato
    End Enum

    Protected day As DateTime
    Private ok_ As Boolean

    Public Sub New()
        day = New Date(0)
        ok_ = False
    End Sub

    ''' <summary>
    ''' Tager en DateTime som parametere, og returnerer den rigtige navn for dagen
    ''' </summary>
    ''' <param name="dt"></param>
    Public Shared Function DagNavn(ByVal dt As DateTime) As String
        Return c.DateTimeFormat.DayNames(dt.DayOfWeek)
    End Function

    Public ReadOnly Property OK As Boolean
        Get
            Return ok_
        End Get
    End Property

    Public Property Dag() As String
        Get
            ' A small tick count is read as a weekday index; for example, New Date(3) gives
            ' DayNames(3) in da-DK, which is onsdag.
            If day.Ticks > 10 Then
                Return day.ToString("dd-MM-yyyy")
            Else
                Return c.DateTimeFormat.DayNames(CInt(day.Ticks) Mod 7)
            End If
        End Get

        Set(ByVal v As String)
            ok_ = True
            Dim dNr As Integer = -1
            ' Only the text before the first space is parsed, so "3 xyz" is read as 3.
            v = v.Split(" "c)(0)
            If Integer.TryParse(v, dNr) Then
                If dNr < 0 Then dNr = 0
                ' Numbers are clamped into 0 to 6; for example, "9" becomes 6 (lørdag) and "-2"
                ' becomes 0 (søndag).
                If dNr > 6 Then dNr = 6
                day = New Date(dNr)
            Else
                ' Fuld dato, formateret som "dd-mm-yyyy" 
                If Not Date.TryParse(v, day) Then
                    ' Fuld dagsnavn
                    v = v.ToLower
                    ' Date.TryParse has already failed here and left day at DateTime.MinValue,
                    ' which is zero ticks. If no day name matches, OK turns false and type reports
                    ' undef.
                    dNr = DagNr(v)
                    If dNr < 0 Then
                        ' Invalid dagsnavn
                        ok_ = False
                    Else
                        day = New Date(dNr)
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property type() As AutoUdStopType
        Get
            If Not OK Then
                Return AutoUdStopType.undef
            End If
            ' Weekdays use only 0 to 6 ticks, so any real parsed date lies far above this limit.
            If day.Ticks < 10 Then
                Return AutoUdStopType.dag
            Else
                Return AutoUdStopType.dato
            End If
        End Get
    End Property

    Public Shared Function ValidDato(ByVal d As String) As Boolean
        Dim r As New DateTime(0)
        Return DateTime.TryParse(d, r)
    End Function

    Public Shared Function ValidDag(ByVal d As String) As Boolean
        Return DagNr(d) > -1
    End Function

    Protected Shared Function DagNr(ByVal d As String) As Integer
        For i As Integer = 0 To 6
            ' The first da-DK day name whose first two letters d starts with wins (Mono's
            ' ShortestDayNames are one letter, "T" for both tirsdag and torsdag). d must
            ' already be lower case; ValidDag passes it unchanged.
            If d.StartsWith(c.DateTimeFormat.DayNames(i).Substring(0, 2).ToLower) Then
                Return i
            End If
        Next
        Return -1
    End Function

    Public Function Compare(ByVal x As AutoUdStopTid, ByVal y As AutoUdStopTid) As Integer Implements System.Collections.Generic.IComparer(Of AutoUdStopTid).Compare
        ' Weekday entries (ticks 0 to 6) sort before every full date.
        Return x.day.Ticks.CompareTo(y.day.Ticks)
    End Function

    Public Function Compare(ByVal y As AutoUdStopTid) As Integer
        Return day.Ticks.CompareTo(y.day.Ticks)
    End Function

    Public Function Active(ByVal dt As DateTime) As Boolean
        If Me.type = AutoUdStopType.dag Then Return True
        ' A date entry stays active through its own day: the result is true while dt falls on or
        ' before the stored date, and the time of day is ignored.
        Return Date.Compare(day.Date, dt.Date) >= 0
    End Function

End Class
