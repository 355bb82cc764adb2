Imports Sydalor.Util.Data

''' <summary>
''' A check-in (Incheck) and the payment that ended it ("bagudbetaling"). Amount100 and the
''' check-out time stay NULL until a payment is found; an Amount100 of -1 marks that none matched.
''' </summary>
Public Class PostPayment
    Inherits BasicData

    ''' <summary>
    ''' SELECTSTR has no WHERE; HentAlle adds " WHERE " and the condition.
    ''' </summary>
    Private Const SELECTSTR As String = "SELECT ID,DeviceID,Incheck_ID,RunningNbr,TransactionTimeStampIncheckDT,TransactionTimeStampOutcheckDT,Status,CardNbr,Amount100,regNumber,rabatKode,rabatType,takstType FROM PostPayment"

    Public ID As Long
    Public DeviceID As Long
    Public Incheck_ID As Long
    Public RunningNbr As String = ""
    Public TransactionTimeStampIncheckDT As Date
    Public TransactionTimeStampOutcheckDT As Date
    Public Status As String = "INDE"
    Public CardNbr As String = ""
    ''' <summary>
    ''' Amount100 is in hundredths, since Amount divides it by 100. Being nullable lets "no payment
    ''' yet" differ from 0.
    ''' </summary>
    Public Amount100 As Long?
    Public regNumber As String = ""
    Public rabatKode As String = ""
    Public rabatType As String = ""
    Public takstType As String = ""

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Only the check-in fields are copied. ID stays 0, Amount100 stays Nothing and the check-out
    ''' time keeps its default, so the first Gem inserts.
    ''' </summary>
    Public Sub New(ByVal pIncheck As Incheck)
        With pIncheck
            DeviceID = .DeviceID
            Incheck_ID = .ID
            RunningNbr = .RunningNbr
            TransactionTimeStampIncheckDT = .TransactionTimeStampDT
            CardNbr = .CardNbr
            regNumber = .Regnumber
            rabatKode = .rabatKode
            rabatType = .rabatType
            takstType = .takstType
        End With
    End Sub

    ''' <summary>The amount in whole kroner, as the transaction tables keep it in their Amount text.</summary>
    Public ReadOnly Property Amount() As String
        Get
            ' Integer division truncates, so 12599 gives "125". Nothing or any negative value,
            ' such as -1, gives "".
            If Not Amount100.HasValue OrElse Amount100.Value < 0 Then Return ""
            Return (Amount100.Value \ 100).ToString
        End Get
    End Property

    ''' <summary>The check-out time as the transaction tables keep it in their TransactionTimeStamp text.</summary>
    Public ReadOnly Property TransactionTimeStampOutcheckStr() As String
        Get
            ' An unset Date has Ticks 0, so a check-out time that was never set gives "" instead
            ' of a year-1 date. Otherwise the text is day-month-year with 24-hour time.
            If TransactionTimeStampOutcheckDT.Ticks < 1 Then Return ""
            Return TransactionTimeStampOutcheckDT.ToString("dd-MM-yyyy HH:mm:ss")
        End Get
    End Property

    ''' <summary>
    ''' Copies the tariff and discount codes from the matched transaction; the caller must still
    ''' call Gem to store them.
    ''' </summary>
    Public Sub SetTakstRabat(ByVal pTransaction As PostPayTransaction)
        takstType = pTransaction.takstType
        rabatKode = pTransaction.rabatKode
        rabatType = pTransaction.rabatType
    End Sub

    Private Shared Function GetByDr(ByVal dr As SqlClient.SqlDataReader) As PostPayment
        Dim p As New PostPayment
        p.ID = Data(dr, 0)
        p.DeviceID = Data(dr, 1)
        p.Incheck_ID = Data(dr, 2)
        p.RunningNbr = Data(dr, 3)
        p.TransactionTimeStampIncheckDT = Data(dr, 4)
        p.TransactionTimeStampOutcheckDT = Data(dr, 5)
        p.Status = Data(dr, 6)
        p.CardNbr = Data(dr, 7)
        ' Amount100 is read directly so that a NULL column leaves it as Nothing.
        If Not dr.IsDBNull(8) Then p.Amount100 = CLng(dr.GetValue(8))
        p.regNumber = Data(dr, 9)
        p.rabatKode = Data(dr, 10)
        p.rabatType = Data(dr, 11)
        p.takstType = Data(dr, 12)
        Return p
    End Function

    Public Shared Function HentAlle(ByVal pWhere As String) As List(Of PostPayment)
        Dim lList As New List(Of PostPayment)
        Dim lDR As SqlClient.SqlDataReader = SolBase.GetInstance.OpenDataReader(SELECTSTR & " WHERE " & pWhere, Nothing)
        If lDR Is Nothing Then Return lList
        While lDR.Read
            lList.Add(GetByDr(lDR))
        End While
        lDR.Close()
        Return lList
    End Function

    ''' <summary>The highest check-in already taken over; 0 when there is none.</summary>
    Public Shared Function HentMaxIncheck_ID() As Long
        ' MAX over an empty table is NULL; ExecuteScalar turns that into Nothing, which converts
        ' to 0.
        Return SolBase.GetInstance.ExecuteScalar("SELECT MAX(Incheck_ID) FROM PostPayment", Nothing)
    End Function

    Public Shared Function HentLastUpdate() As Date
        ' With no rows, the NULL maximum becomes Nothing, which converts to the default Date.
        Return SolBase.GetInstance.ExecuteScalar("SELECT MAX(UpdateTimeStamp) FROM PostPayment", Nothing)
    End Function

    Public Shared Sub SletAlle()
        SolBase.GetInstance.ExecuteQuery("DELETE FROM PostPayment", Nothing)
    End Sub

    Public Function Gem() As Boolean
        ' Each time is written twice, as a date column and through sqlVal with True into its text
        ' column. Amount takes the text from the Amount property, so it is "" while Amount100 is
        ' Nothing or negative.
        Dim lValues As String = "DeviceID = " & sqlVal(DeviceID) & ", Incheck_ID = " & sqlVal(Incheck_ID) & ", RunningNbr = " & sqlVal(RunningNbr) & _
            ", TransactionTimeStampIncheckDT = " & sqlVal(TransactionTimeStampIncheckDT) & ", TransactionTimeStampIncheck = " & sqlVal(TransactionTimeStampIncheckDT, True) & _
            ", TransactionTimeStampOutcheckDT = " & sqlVal(TransactionTimeStampOutcheckDT) & ", TransactionTimeStampOutcheck = " & sqlVal(TransactionTimeStampOutcheckDT, True) & _
            ", Status = " & sqlVal(Status) & ", CardNbr = " & sqlVal(CardNbr) & ", Amount = " & sqlVal(Amount) & ", Amount100 = " & sqlVal(Amount100) & _
            ", regNumber = " & sqlVal(regNumber) & ", rabatKode = " & sqlVal(rabatKode) & ", rabatType = " & sqlVal(rabatType) & ", takstType = " & sqlVal(takstType)
        If ID <> 0 Then
            ' The result is True when the row was updated and False when no row was touched or an
            ' error gave -1.
            Return SolBase.GetInstance.ExecuteQuery("UPDATE PostPayment SET " & lValues & ", UpdateTimeStamp = getdate() WHERE ID = " & ID, Nothing) > 0
        End If
        ' A new row is made with DeviceID only. The recursive Gem then takes the UPDATE branch,
        ' since ID is now set, and writes every column. A failed insert leaves ID at 0 and returns
        ' False without recursing.
        ID = SolBase.GetInstance.ExecuteScalar("INSERT INTO PostPayment (DeviceID) VALUES (" & DeviceID & "); SELECT @@IDENTITY AS NewID;", Nothing)
        Return ID <> 0 AndAlso Gem()
    End Function

    ''' <summary>
    ''' These members name columns, including the two text time columns that Gem writes.
    ''' </summary>
    Public Enum Variable
        DeviceID
        RunningNbr
        regNumber
        TransactionTimeStampIncheck
        TransactionTimeStampOutcheck
        Status
        CardNbr
        Amount
    End Enum
End Class
