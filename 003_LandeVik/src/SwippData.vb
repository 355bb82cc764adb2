' Holds one row of the mobilPayment table, including its createDate. selectStrMobilePay gives the
' query without a filter. Parse maps the seven columns by position and returns Nothing if any read
' fails. Amounts are kept in hundredths. Key joins the pay time, the zero-padded device, the
' transaction ID and the amount into one string.
Imports System.Windows.Forms

Public Class SwippData
  Protected device_ As Long
  Protected tlfNr_, OrderID_ As String, paytime_ As DateTime,
  amount100_ As Long, parktime_ As Long, transactionID_ As String,
  createDate_ As DateTime
  Public Sub New()

  End Sub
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
  Public ReadOnly Property paytime() As DateTime
    Get
      Return paytime_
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
  Public ReadOnly Property createDate() As DateTime
    Get
      Return createDate_
    End Get
  End Property
  ''' <summary>
  ''' For example, amount100 = 5007 gives "50,07" with shOre and "50" without.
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
    ' The device is padded to 8 digits, so device 17 becomes 00000017 and keys with the same pay
    ' time line up by device.
    Return paytime_.ToString("yyyyMMddHHmmss") + device_.ToString().PadLeft(8, "0"c) + transactionID_ + amount100.ToString
  End Function
  ''' <summary>
  ''' Columns 0 to 6 must be non-NULL and in the order of selectStrMobilePay; otherwise Parse gives
  ''' Nothing.
  ''' </summary>
  Public Shared Function Parse(ByVal re As System.Data.SqlClient.SqlDataReader) As SwippData
    Dim data As SwippData = Nothing
    Try
      data = New SwippData
      data.device_ = re.GetInt64(0)
      data.OrderID_ = re.GetString(1)
      data.paytime_ = re.GetDateTime(2)
      data.amount100_ = re.GetInt64(3)
      data.parktime_ = re.GetInt64(4)
      data.transactionID_ = re.GetString(5)
      data.createDate_ = re.GetDateTime(6)
    Catch ex As Exception
      data = Nothing
    End Try
    Return data
  End Function
  Public Shared ReadOnly Property selectStrMobilePay As String
    Get
      Dim s As String = "SELECT device,OrderID,paytime,amount100,parktime,transactionID,createDate FROM mobilPayment"
      Return s
    End Get
  End Property
End Class
