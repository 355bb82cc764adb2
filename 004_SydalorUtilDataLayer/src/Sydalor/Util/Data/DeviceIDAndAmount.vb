Imports System.Data.SqlClient

Namespace Global.Sydalor.Util.Data
''' <summary>Sum, count and fee of payments: columns 1 to 3 of the Select... texts below.</summary>
Public MustInherit Class AmountAndCount
    Public Amount As Long
    Public Count As Long
    Public gebyr As Long
    Public withPart As Boolean

    Protected Sub ReadSums(ByVal re As SqlDataReader)
        If Not re.IsDBNull(1) Then Amount = CLng(re.GetValue(1))
        Count = CLng(re.GetValue(2))
        If Not re.IsDBNull(3) Then gebyr = CLng(re.GetValue(3))
    End Sub
End Class

''' <summary>
''' Sum, count and fee of the payments of one machine in a period. The Select... texts are the
''' SELECT part; the callers add WHERE and GROUP BY the machine. Amount is in hundredths when
''' withPart is set, else in whole kroner.
''' </summary>
Public Class DeviceIDAndAmount
    Inherits AmountAndCount
    Public DeviceID As Long

    Public Shared Function Parse(ByVal re As SqlDataReader) As DeviceIDAndAmount
        Dim rv As New DeviceIDAndAmount
        rv.DeviceID = CLng(re.GetValue(0))
        rv.ReadSums(re)
        Return rv
    End Function

    ''' <summary>PSAM masters keep the amount in Amount100; the others keep whole kroner in Amount.</summary>
    Friend Shared ReadOnly Property CardAmount() As String
        Get
            If MasterType() = MasterTypeE.PSAM Then Return "SUM(Amount100)"
            Return "SUM(CAST(Amount AS int))"
        End Get
    End Property

    ''' <summary>Fuel-card (debit) sums in whole kroner, as the screens show them.</summary>
    Friend Shared ReadOnly Property DebitAmount() As String
        Get
            If MasterType() = MasterTypeE.PSAM Then Return CardAmount & " / 100"
            Return CardAmount
        End Get
    End Property

    Public Shared ReadOnly Property SelectKreditCard() As String
        Get
            Return "SELECT DeviceID, " & CardAmount & ", COUNT(*), SUM(Gebyr100) FROM TransActionTable "
        End Get
    End Property

    Public Shared ReadOnly Property SelectDebitCard() As String
        Get
            Return "SELECT DeviceID, " & DebitAmount & ", COUNT(*), SUM(Gebyr100) FROM NoneTransActionTable "
        End Get
    End Property

    Public Shared ReadOnly Property SelectCoin() As String
        Get
            Return "SELECT Device_ID, SUM(Amount) * 100, COUNT(*), SUM(gebyr100) FROM CoinEvents "
        End Get
    End Property

    Public Shared ReadOnly Property SelectMobilePay() As String
        Get
            Return "SELECT device, SUM(amount100), COUNT(*), 0 FROM mobilPayment "
        End Get
    End Property

    Public Shared ReadOnly Property SelectSwippPay() As String
        Get
            Return "SELECT device, SUM(amount100), COUNT(*), 0 FROM swippPayment "
        End Get
    End Property
End Class

''' <summary>Sum, count and fee of the card payments of one card company in a period.</summary>
Public Class CardFirmAndAmount
    Inherits AmountAndCount
    Public CardFirm As String = ""

    Public Shared Function Parse(ByVal re As SqlDataReader) As CardFirmAndAmount
        Dim rv As New CardFirmAndAmount
        If Not re.IsDBNull(0) Then rv.CardFirm = re.GetString(0)
        rv.ReadSums(re)
        Return rv
    End Function

    Public Shared ReadOnly Property SelectKreditCard() As String
        Get
            Return "SELECT CardFirm, " & DeviceIDAndAmount.CardAmount & ", COUNT(*), SUM(Gebyr100) FROM TransActionTable "
        End Get
    End Property

    Public Shared ReadOnly Property SelectDebitCard() As String
        Get
            Return "SELECT CardFirm, " & DeviceIDAndAmount.DebitAmount & ", COUNT(*), SUM(Gebyr100) FROM NoneTransActionTable "
        End Get
    End Property
End Class
End Namespace
