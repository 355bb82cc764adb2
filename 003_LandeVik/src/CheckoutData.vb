''' <summary>
''' Holds one checkout record that is built around a check-in. Init resets the record for an
''' automat, a run-number string and a device name. Callers then attach a Devices and an Incheck
''' object and set the exit time and amount, either through the properties or through a SetData
''' overload. The now flag makes the record mean "leaving right now": while it is set, outTime
''' returns the current clock time, amount returns -1 and Print writes "Nu". Setting outTime or
''' calling any SetData clears the flag. Properties read through the device or check-in give -1, an
''' empty string or a zero-tick DateTime when that object is Nothing.
''' </summary>
Public Class CheckoutData
  Private _now As Boolean
  Private _outTime As DateTime
  Private _amount As Integer
  Private _device As Sydalor.Util.DataLayer.Devices,
    _inchk As Sydalor.Util.DataLayer.Incheck
  Private _automat As Long
  Private _runNumber As Integer
  Private _devName As String

  ''' <summary>
  ''' Init does not touch _now, so a flag set earlier stays in force. Integer.TryParse overwrites
  ''' the -1 preset: "12" gives 12, and "x" gives 0.
  ''' </summary>
  Public Sub Init(ByVal a As Long, ByVal rn As String, ByVal devN As String)
    _automat = a
    _runNumber = -1
    _devName = devN
    Integer.TryParse(rn, _runNumber)
    ' Zero ticks marks "no exit time". Print writes a time only when Ticks is above 1.
    _outTime = New DateTime(0)
    _amount = -1 : _device = Nothing : _inchk = Nothing
  End Sub
  Public Property now() As Boolean
    Get
      Return _now
    End Get
    Set(ByVal value As Boolean)
      _now = value
    End Set
  End Property
  Public Property outTime() As DateTime
    Get
      If _now Then
        Return DateTime.Now
      Else
        Return _outTime
      End If
    End Get
    Set(ByVal value As DateTime)
      _outTime = value
      _now = False
    End Set
  End Property
  Public Property amount() As Integer
    Get
      If _now Then Return -1
      Return _amount
    End Get
    Set(ByVal value As Integer)
      _amount = value
    End Set
  End Property
  Public ReadOnly Property runNr() As Integer
    Get
      ' Gives -1 without a check-in and 0 when RunningNbr is not a whole number.
      If _inchk Is Nothing Then Return -1
      Dim r As Integer
      Integer.TryParse(_inchk.RunningNbr, r)
      Return r
    End Get
  End Property
  Public ReadOnly Property devName() As String
    Get
      Return _devName
    End Get
  End Property
  Public Property device() As Sydalor.Util.DataLayer.Devices
    Get
      Return _device
    End Get
    Set(ByVal value As Sydalor.Util.DataLayer.Devices)
      _device = value
    End Set
  End Property
  Public ReadOnly Property deviceID() As Long
    Get
      If _device Is Nothing Then Return -1
      Return _device.ID
    End Get
  End Property
  Public ReadOnly Property groupID() As Long
    Get
      If _device Is Nothing Then Return -1
      Return _device.Group_ID
    End Get
  End Property
  Public Property inchk() As Sydalor.Util.DataLayer.Incheck
    Get
      Return _inchk
    End Get
    Set(ByVal value As Sydalor.Util.DataLayer.Incheck)
      _inchk = value
    End Set
  End Property
  Public ReadOnly Property inTime() As DateTime
    Get
      If _inchk Is Nothing Then Return New DateTime(0)
      Return _inchk.TransactionTimeStampDT
    End Get
  End Property
  Public ReadOnly Property regNbr() As String
    Get
      If _inchk Is Nothing Then Return ""
      Return _inchk.Regnumber
    End Get
  End Property
  Public ReadOnly Property cardNbr() As String
    Get
      If _inchk Is Nothing Then Return ""
      Return _inchk.CardNbr
    End Get
  End Property
  ''' <summary>
  ''' Each overload clears _now and resets whatever it is not given to its empty marker: zero ticks
  ''' for the time, -1 for the amount.
  ''' </summary>
  Public Sub SetData(ByVal t As DateTime)
    _outTime = t : _amount = -1 : _now = False
  End Sub
  Public Sub SetData(ByVal a As Integer)
    _outTime = New DateTime(0) : _amount = a : _now = False
  End Sub
  Public Sub SetData(ByVal t As DateTime, ByVal a As Integer)
    _outTime = t : _amount = a : _now = False
  End Sub
  ''' <summary>
  ''' Reads _inchk.RunningNbr directly, so inchk must be set before calling.
  ''' </summary>
  Public Function Print() As String
    Dim s As String = devName + " check " + _inchk.RunningNbr + " ud: "
    If _now Then Return s + "Nu"
    ' Zero-tick exit times, as set by Init or SetData(a), are left out of the text.
    If _outTime.Ticks > 1 Then s += _outTime.ToString("dd-MM-yyyy HH:mm")
    If _amount > -1 Then
      ' s always holds at least the device-and-check prefix here, so a space always goes before
      ' "kr.". For example, amount 120 with no time ends in "ud:  kr. 120".
      If s.Length > 0 Then s += " "
      s += "kr. " + _amount.ToString
    End If
    Return s
  End Function
End Class
