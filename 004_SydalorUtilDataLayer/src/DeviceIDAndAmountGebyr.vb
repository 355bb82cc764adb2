Imports System.Text
''' <summary>
''' One payment or parking row from the card, non-card, coin, MobilePay or Swipp queries below.
''' Money is kept in hundredths and parking time in minutes. The Parse variants fill fields by
''' column ordinal, setTime derives hour, minute, start and end, and Add sums rows.
''' </summary>
Public Class DeviceIDAndAmountGebyr
	Public DeviceID As Long
	Public cardNbr As String
	Public cardFirm As String
	''' <summary>
	''' Amounts in hundredths. SelectCoin produces this value with Amount * 100.
	''' </summary>
	Protected Amount100 As Long
	Protected Gebyr100 As Long
    Protected TimeD As Date
    ''' <summary>
    ''' Parking time in minutes: setTime splits it by 60 and adds it with AddMinutes.
    ''' </summary>
    Protected pTid_ As Long
    Protected hour_ As Long
    Protected minut_ As Long
    ''' <summary>
    ''' With hhmm set to True, 125 minutes gives hour 2 and minute 5, shown as "2:05", where only
    ''' the minute is padded. With False the raw minute count "125" is returned.
    ''' </summary>
    Public Function pTidStr(hhmm As Boolean) As String
        If hhmm Then
            Return hour_.ToString() & ":" & minut_.ToString("D2")

        Else
            Return pTid_.ToString()

        End If
    End Function

    ''' <summary>
    ''' The whole part is Amount100 \ 100 and the fraction part is Amount100 Mod 100 formatted with
    ''' ",0#", joined by a comma. For 1250 the parts are 12 and 50.
    ''' </summary>
    Public ReadOnly Property Amount100Str() As String
        Get
            Return (Amount100 \ 100).ToString & "," & (Amount100 Mod 100).ToString(",0#")
        End Get
    End Property
    ''' <summary>
    ''' Whole units only. Integer division drops the hundredths, so 1299 gives "12".
    ''' </summary>
    Public ReadOnly Property AmountStr() As String
        Get
            Return (Amount100 \ 100).ToString
        End Get
    End Property

    Public ReadOnly Property Gebyr() As String
        Get
            Return (Gebyr100 \ 100).ToString & "," & (Gebyr100 Mod 100).ToString(",0#")
        End Get
    End Property
    Public ReadOnly Property Time() As String
        Get
            Return TimeD.ToString("dd-MM-yyyy HH:mm:ss")
        End Get
    End Property
    ''' <summary>
    ''' Stays empty until Parse or ParseMobil reads column 8. Otherwise setTime fills it from TimeD.
    ''' </summary>
    Dim mStartTid As System.Nullable(Of Date)

    Dim mSlutTid As System.Nullable(Of Date)

    Public ReadOnly Property slutTidStr() As String
        Get
            ' Tests the start time, not the end time. Parse and ParseMobil set both through
            ' setTime. Rows from ParseSwipp have neither, so they get "".
            If mStartTid.HasValue Then
                Return mSlutTid.Value.ToString("dd-MM-yyyy HH:mm:ss")
            Else
                Return ""
            End If
        End Get
    End Property


    ''' <summary>
    ''' Expects the 13 columns of SelectCard, SelectNoneCard or SelectCoin in that order. Columns 0,
    ''' 3 and 4 must be bigint for GetInt64, and column 1 must not be null. A card number longer
    ''' than 10 characters keeps its first 6 and last 4 characters, with X in between. A
    ''' 16-character number becomes 6 digits, 6 X and 4 digits, so its length is unchanged.
    ''' </summary>
    Public Shared Function Parse(re As SqlClient.SqlDataReader) As DeviceIDAndAmountGebyr
        Dim rv As New DeviceIDAndAmountGebyr

        rv.DeviceID = re.GetInt64(0)

        Dim c As String = re.GetString(1)

        If c.Length > 10 Then
            rv.cardNbr = c.Substring(0, 6)
            rv.cardNbr = rv.cardNbr.PadRight(c.Length - 4, "X"c)
            rv.cardNbr = rv.cardNbr & c.Substring(c.Length - 4)

        Else
            rv.cardNbr = c
        End If

        If re.IsDBNull(2) Then
            rv.cardFirm = ""
        Else
            rv.cardFirm = re.GetString(2)
        End If

        rv.Amount100 = re.GetInt64(3)
        rv.Gebyr100 = re.GetInt64(4)
        rv.TimeD = re.GetDateTime(5)
        rv.pTid_ = re.GetValue(6)

        If Not re.IsDBNull(7) Then
            rv.RegNumber = re.GetString(7)
        End If
        If Not re.IsDBNull(8) Then
            rv.mStartTid = re.GetDateTime(8)
        End If
        If Not re.IsDBNull(9) Then
            rv.mSlutTid = re.GetDateTime(9)
        End If
        If Not re.IsDBNull(10) Then
            rv.takstType = re.GetString(10)
        End If
        If Not re.IsDBNull(11) Then
            rv.rabatKode = re.GetString(11)
        End If
        If Not re.IsDBNull(12) Then
            rv.rabatType = re.GetString(12)
        End If

        ' Must run after columns 8 and 9 are read, because the defaults apply only where those
        ' were null.
        rv.setTime()

        Return rv

    End Function

    ''' <summary>
    ''' Same column layout as Parse, matching SelectMobilePay, where column 1 is OrderID and column
    ''' 2 is transactionID. The value is kept unmasked.
    ''' </summary>
    Public Shared Function ParseMobil(re As SqlClient.SqlDataReader) As DeviceIDAndAmountGebyr
        Dim rv As New DeviceIDAndAmountGebyr

        rv.DeviceID = re.GetInt64(0)
        rv.cardNbr = re.GetString(1)

        If re.IsDBNull(2) Then
            rv.cardFirm = ""
        Else
            rv.cardFirm = re.GetString(2)
        End If

        rv.Amount100 = re.GetInt64(3)
        rv.Gebyr100 = re.GetInt64(4)
        rv.TimeD = re.GetDateTime(5)
        rv.pTid_ = re.GetValue(6)

        If Not re.IsDBNull(7) Then
            rv.RegNumber = re.GetString(7)
        End If
        If Not re.IsDBNull(8) Then
            rv.mStartTid = re.GetDateTime(8)
        End If
        If Not re.IsDBNull(9) Then
            rv.mSlutTid = re.GetDateTime(9)
        End If
        If Not re.IsDBNull(10) Then
            rv.takstType = re.GetString(10)
        End If
        If Not re.IsDBNull(11) Then
            rv.rabatKode = re.GetString(11)
        End If
        If Not re.IsDBNull(12) Then
            rv.rabatType = re.GetString(12)
        End If

        rv.setTime()

        Return rv

    End Function
    ''' <summary>
    ''' For 95 minutes this gives hour 1 and minute 35. A missing start defaults to TimeD, and a
    ''' missing end defaults to start plus pTid_ minutes.
    ''' </summary>
    Private Sub setTime()
        hour_ = CInt(Math.Floor(pTid_ / 60.0))
        minut_ = pTid_ - hour_ * 60

        If Not mStartTid.HasValue Then
            mStartTid = TimeD
        End If
        If Not mSlutTid.HasValue Then
            mSlutTid = mStartTid.Value.AddMinutes(pTid_)
        End If

    End Sub
    ''' <summary>
    ''' Reads only the seven columns of SelectSwippPay. Start and end stay empty, and RegNumber and
    ''' the tariff fields stay "".
    ''' </summary>
    Public Shared Function ParseSwipp(re As SqlClient.SqlDataReader) As DeviceIDAndAmountGebyr
		Dim rv As New DeviceIDAndAmountGebyr

		rv.DeviceID = re.GetInt64 (0)
        rv.cardNbr = re.GetString(1)

		If re.IsDBNull(2) Then
			rv.cardFirm = ""
		Else
			rv.cardFirm = re.GetString(2)
		End If

		rv.Amount100 = re.GetInt64 (3)
		rv.Gebyr100 = re.GetInt64(4)

        rv.TimeD = re.GetDateTime(5)
        rv.pTid_ = re.GetValue(6)
        rv.hour_ = CInt(Math.Floor(rv.pTid_ / 60.0))
        rv.minut_ = rv.pTid_ - rv.hour_ * 60

        Return rv

	End Function

    ''' <summary>
    ''' The column order in each select must match the ordinals used by the Parse methods. None of
    ''' them includes WHERE, so callers append it.
    ''' </summary>
    Public Shared ReadOnly Property SelectCard() As String
        Get
            Return "SELECT DeviceID,CardNbr,CardFirm,Amount100,gebyr100,TransactionTimeStampDT, pTid ,[regNumber],[startTid],[slutTid],[takstType] ,[rabatKode],[rabatType] FROM TransActionTable"
        End Get
    End Property

    Public Shared ReadOnly Property SelectNoneCard() As String
        Get
            Return "SELECT DeviceID,CardNbr,CardFirm,Amount100,gebyr100,TransactionTimeStampDT, pTid,[regNumber],[startTid],[slutTid],[takstType] ,[rabatKode],[rabatType] FROM NoneTransActionTable"
        End Get
    End Property

    Public Shared ReadOnly Property SelectCoin() As String
        Get
            Return "SELECT Device_ID, N'Mønt' AS Expr1, N'' AS e2, Amount * 100 AS Expr2, gebyr100, ClientTime, Ptid,[regNumber],[startTid],[slutTid],[takstType] ,[rabatKode],[rabatType] FROM CoinEvents"
        End Get
    End Property

    Public Shared ReadOnly Property SelectMobilePay() As String
        Get
            ' CAST(0 AS bigint) supplies a zero fee that GetInt64(4) can read.
            Return "SELECT device, OrderID, transactionID, amount100, CAST(0 AS bigint) AS g, paytime, parktime,[regNumber],[startTid],[slutTid],[takstType] ,[rabatKode],[rabatType]  FROM mobilPayment "
        End Get
    End Property

    Public Shared ReadOnly Property SelectSwippPay() As String
        Get
            Return "SELECT device, OrderID, transactionID, amount100, CAST(0 AS bigint) AS g, paytime, parktime FROM swippPayment"
        End Get
    End Property

    ''' <summary>
    ''' Sums minutes, amounts and fees, then recomputes hour and minute. DeviceID, TimeD, start and
    ''' end keep this instance's values.
    ''' </summary>
    Public Sub Add(a As DeviceIDAndAmountGebyr)
		pTid_ += a.pTid_
		Amount100 += a.Amount100
		Gebyr100 += a.Gebyr100
        hour_ = CInt(Math.Floor(pTid_ / 60.0))
        minut_ = pTid_ - hour_ * 60

    End Sub
    ''' <summary>
    ''' These default to "", so a null column leaves them empty rather than Nothing.
    ''' </summary>
    Public Property RegNumber() As String = ""
    Public Property takstType() As String = ""
    Public Property rabatKode() As String = ""
    Public Property rabatType() As String = ""
End Class
