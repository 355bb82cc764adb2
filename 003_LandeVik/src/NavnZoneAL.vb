' Collects weekly amount and count totals for one name/zone row and turns them into a display row.
' The constructor creates an empty bucket for each week, keyed as year*100+week. AddData adds each
' record to the running total and to its week's bucket. DataShow then gives name, zone, total and
' one value per week in key order. The week list must be given at construction, because AddData
' never creates new week buckets.
Imports Sydalor.Util.DataLayer

Public Class NavnZoneAL
    Public ReadOnly Property navn As String
    Public ReadOnly Property zone As String
    Sub New(ByVal z As VIEWStatistikAmountCount.StatisticZoneDevice, ByVal mL As List(Of WeekData))
        _navn = z.navn
        _zone = z.pZone
        For Each w As WeekData In mL
            ' Weeks stay below 100, so keys sort by year and then week (year 2, week 9 gives 209,
            ' which comes before year 3, week 1 at 301); a repeated week replaces the earlier
            ' bucket.
            Me.data(w.year * 100 + w.week) = New AmounCount(w)
        Next
    End Sub
    Sub New(ByVal n As String, ByVal mL As List(Of WeekData))
        _navn = n
        ' The zone is empty but still filled in, so DataShow keeps the same column layout.
        _zone = ""
        For Each w As WeekData In mL
            Me.data(w.year * 100 + w.week) = New AmounCount(w)
        Next

    End Sub
    Public Class WeekData
        Public year As Integer
        Public week As Integer
        Public mandag As Date
    End Class
    Private Class AmounCount
        Inherits WeekData

        Public amount As Int64
        Public count As Integer
        Public Sub New(ByVal wd As WeekData)
            year = wd.year
            week = wd.week
            mandag = wd.mandag
            amount = 0
            count = 0
        End Sub
        Public Sub New()
        End Sub
        Sub Add(ByVal ac As VIEWStatistikAmountCount.AmountCount)
            amount += ac.Amount
            count += ac.Antal

        End Sub
        Friend Function Data(ByVal ty As AmountCountType) As String
            Select Case ty
                Case AmountCountType.Amount
                    ' Integer division by 100 drops the remainder, so an amount of 12345 shows as
                    ' "123".
                    Return (amount \ 100).ToString()
                Case AmountCountType.Count
                    Return count.ToString()
                Case Else
                    Return ""
            End Select
        End Function

    End Class
    ''' <summary>
    ''' Built with the parameterless constructor, so its year, week and date stay unset; only its
    ''' sums are used.
    ''' </summary>
    Private total As New AmounCount
    Private data As New SortedList(Of Integer, AmounCount)
    Sub AddData(ByVal ac As VIEWStatistikAmountCount.AmountCount)
        total.Add(ac)
        Dim d As AmounCount = Nothing
        ' A record whose week was not in the constructor's list still adds to the total, but it
        ' gets no week column.
        If data.TryGetValue(ac.aar * 100 + ac.Uge, d) Then
            d.Add(ac)
        End If

    End Sub
    Enum AmountCountType
        Amount = 0
        Count = 1
    End Enum
    Function DataShow(ByVal ty As AmountCountType) As ArrayList
        Dim al As New ArrayList
        al.Add(navn)
        al.Add(zone)
        al.Add(total.Data(ty))
        For Each d As AmounCount In data.Values
            al.Add(d.Data(ty))

        Next
        Return al
    End Function


End Class
