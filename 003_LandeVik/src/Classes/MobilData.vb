' Represents one processed row of the mobilPayment table. selectStrMobilePay supplies the query,
' and Parse maps each reader row into a MobilData by column position. The read-only properties
' expose the values, with dates formatted as dd-MM-yyyy HH:mm:ss strings. NULL text columns become
' empty strings, and missing start or end times are derived from the pay time and the park
' minutes. Key builds a text identity from pay time, device, transaction ID and amount, and
' CompareTo orders records by the same fields so lists of them can be sorted.
Namespace Classes
Public Class MobilData
  Implements IComparable
  Protected device_ As Long
  Protected OrderID_ As String
  Public paytime_ As DateTime
  Protected amount100_ As Long
  Protected parktime_ As Long
  Protected transactionID_ As String

  Public regNr As String
  Public starttid_ As DateTime = DateTime.MinValue
  Public sluttid_ As DateTime = DateTime.MinValue
  Public takstType As String
  Public rabatKode As String
  Public rabatType As String

  Public ReadOnly Property starttid() As String
    Get
      Return starttid_.ToString("dd-MM-yyyy HH:mm:ss")
    End Get
  End Property
  Public ReadOnly Property sluttid() As String
    Get
      Return sluttid_.ToString("dd-MM-yyyy HH:mm:ss")
    End Get
  End Property
  Public ReadOnly Property device() As Long
    Get
      Return device_
    End Get
  End Property
  Public ReadOnly Property OrderID() As String
    Get
      Return OrderID_
    End Get
  End Property
  Public ReadOnly Property paytime() As String
    Get
      Return paytime_.ToString("dd-MM-yyyy HH:mm:ss")
    End Get
  End Property
  Public ReadOnly Property amount100() As Long
    Get
      Return amount100_
    End Get
  End Property
  Public ReadOnly Property parktime() As Long
    Get
      Return parktime_
    End Get
  End Property
  Public ReadOnly Property transactionID() As String
    Get
      Return transactionID_
    End Get
  End Property
  ''' <summary>
  ''' The constructor is protected, so outside code gets instances through Parse or a subclass.
  ''' </summary>
  Protected Sub New()

  End Sub
  ''' <summary>
  ''' amount100 is in hundredths. For example, 12345 gives "123,45" with shOre and "123" without.
  ''' The "0#" format pads to two digits, so 1205 gives "12,05".
  ''' </summary>
  Public Function Amount(ByVal shOre As Boolean) As String
    Dim res As String
    If shOre Then
      res = (amount100 \ 100).ToString + "," + (amount100 Mod 100).ToString("0#")
    Else
      res = (amount100 \ 100).ToString
    End If
    Return res
  End Function
  Public Function Key() As String
    ' The device is padded to 8 digits so the 14 time digits plus 8 device digits form a
    ' fixed-width prefix; device 42 becomes 00000042.
    Return paytime_.ToString("yyyyMMddHHmmss") + device_.ToString().PadLeft(8, "0"c) + transactionID_ + amount100.ToString
  End Function
  ''' <summary>
  ''' Column positions must match selectStrMobilePay. Any read error, such as a NULL in columns 0 to
  ''' 5 or a type mismatch, makes Parse return Nothing instead of throwing.
  ''' </summary>
  Public Shared Function Parse(ByVal re As System.Data.SqlClient.SqlDataReader) As MobilData
    Dim data As MobilData = Nothing
    Try
      data = New MobilData
      data.device_ = re.GetInt64(0)
      data.OrderID_ = re.GetString(1)
      data.paytime_ = re.GetDateTime(2)
      data.amount100_ = re.GetInt64(3)
      data.parktime_ = re.GetInt64(4)
      data.transactionID_ = re.GetString(5)

      If re.IsDBNull(6) Then
        data.regNr = ""
      Else
        data.regNr = re.GetString(6)
      End If

      ' If either time is NULL, both are derived: start is the pay time and end is the pay time
      ' plus parktime minutes. For example, 10:00 with parktime 90 gives 11:30.
      If re.IsDBNull(7) Or re.IsDBNull(8) Then
        data.starttid_ = data.paytime_ ' verden må ikke gå under
        data.sluttid_ = DateAdd(DateInterval.Minute, data.parktime_, data.paytime_)
      Else
        data.starttid_ = re.GetDateTime(7)
        data.sluttid_ = re.GetDateTime(8)
      End If

      If re.IsDBNull(9) Then
        data.takstType = ""
      Else
        data.takstType = re.GetString(9)
      End If

      If re.IsDBNull(10) Then
        data.rabatKode = ""
      Else
        data.rabatKode = re.GetString(10)
      End If

      If re.IsDBNull(11) Then
        data.rabatType = ""
      Else
        data.rabatType = re.GetString(11)
      End If
    Catch ex As Exception
      data = Nothing
    End Try

    Return data
  End Function
  ''' <summary>
  ''' Orders by pay time, then device, then transaction ID, then amount. An argument that is not a
  ''' MobilData compares as equal (0).
  ''' </summary>
  Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
    Dim compare As MobilData = TryCast(obj, MobilData)
    Dim diff As Integer

    If compare Is Nothing Then
      diff = 0
    ElseIf DateTime.Compare(paytime_, compare.paytime_) <> 0 Then
      diff = DateTime.Compare(paytime_, compare.paytime_)
    ElseIf device_ <> compare.device_ Then
      diff = CInt(device_ - compare.device_)
    Else
      diff = String.Compare(transactionID_, compare.transactionID_)
      If diff <> 0 Then
        CompareTo = diff
        Exit Function
      End If
      diff = CInt(amount100 - compare.amount100)
    End If
    CompareTo = diff
  End Function
  ''' <summary>
  ''' Parse reads these columns by position, so their order here is fixed.
  ''' </summary>
  Public Shared ReadOnly Property selectStrMobilePay As String
    Get
      Return "SELECT device,OrderID,paytime,amount100,parktime,transactionID " +
        ",[regNumber],[startTid],[slutTid],[takstType],[rabatKode],[rabatType] " +
        " FROM mobilPayment WHERE processed=1"
    End Get
  End Property
End Class
End Namespace
