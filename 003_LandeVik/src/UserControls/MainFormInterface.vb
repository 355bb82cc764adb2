' Contract a main form offers to user controls. It exposes boolean switches for amount, fee,
' registration-number, code, tariff, phone and payment options. It also gives text lookups for
' discount codes and tariff types, the tariff-type list keyed by string, and an automat name for a
' device ID. ShowCheckOut and ShowInRightPanel take a MainUserinterface passed as returnControl,
' while ShowNavigationInRightPanel and ResetStatus take nothing.
Imports Sydalor.Util.DataLayer

Namespace UserControls
Public Interface MainFormInterface
    ReadOnly Property OreInAmount As Boolean
    ReadOnly Property gebyrOnCard As Boolean
    ReadOnly Property gebyrOnCoin As Boolean
    ReadOnly Property RegNrWithInchk As Boolean
    ReadOnly Property InchkRegnrFromCoin As Boolean
    ReadOnly Property aktKode As Boolean
    ReadOnly Property aktKodeMaxAmount As Boolean
    ReadOnly Property alleTransaktionerPtid As Boolean
    ReadOnly Property multiTakst As Boolean


    Function RabatkodeTxt(ByVal ty As String) As String

    ReadOnly Property takstTyper() As SortedList(Of String, TakstTyper)

    Function TakstTypeTxt(ByVal takst As String) As String

    ReadOnly Property hasMobilPay As Boolean
    ReadOnly Property hasSwipp() As Boolean
    ReadOnly Property rabatkode() As Boolean
    ReadOnly Property phone() As Boolean

    ReadOnly Property otherCardName() As String


    Sub ShowCheckOut(ByVal pDevice_ID As Long, ByVal pRunning As String, ByVal pRegNr As String, takstType As String, pIncheckTid As String, ByVal returnControl As MainUserinterface)
    Sub ResetStatus()

    Sub ShowNavigationInRightPanel()
    Sub ShowInRightPanel(ByVal returnControl As MainUserinterface)

    Sub Baggrundsbillede()

    ''' <summary>
    ''' Takes a Long device ID, like CommunicationStatusInt's lookup, whereas PacketSender declares
    ''' a Short.
    ''' </summary>
    Function GetAutomatNameByID(ByVal pDevice_ID As Long) As String

End Interface
End Namespace
