''' <summary>
''' Holds a duration as whole hours plus minutes, built from a TimeSpan, a total minute count or an
''' "h:mm" string, and turns it back into total minutes or text. The integer constructor splits by
''' 60: 135 gives hour 2 and minut 15, shown as "2:15". Parse throws unless the string has exactly
''' one colon, and takes both parts as integers as written.
''' </summary>
Public Class HourMinut

	Sub New(ts As TimeSpan)
		_hour = Math.Floor(ts.TotalHours)
		_minut = ts.Minutes
	End Sub

	Sub New(i As Integer)
		_hour = Math.Floor(i / 60)
		_minut = i - (_hour * 60)
	End Sub

	Private Sub New()
	End Sub

	Private _hour As Integer
	Public Property Hour As Integer
		Get
			Return _hour
		End Get
		Set(v As Integer)
			_hour = v
		End Set
	End Property

	Private _minut As Integer
	Public Property Minut As Integer
		Get
			Return _minut
		End Get
		Set(v As Integer)
			_minut = v
		End Set
	End Property

	Public ReadOnly Property TotalMinut As Integer
		Get
			Return _minut + _hour * 60
		End Get
	End Property

	Public Overrides Function ToString() As String
		Return _hour.ToString & ":" & _minut.ToString("D2")
	End Function

	Public Shared Function Parse(s As String) As HourMinut
		Dim OK As New HourMinut
		Dim a() As String = s.Split(":"c)
		If a.Length <> 2 Then
			Throw New Exception()
		End If
		OK._hour = Integer.Parse(a(0))
		OK._minut = Integer.Parse(a(1))
		Return OK
	End Function

End Class
