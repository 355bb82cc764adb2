' Holds the logged-on user, the client hash, the customer connection settings and the SolBase
' instance used for the customer catalog. It also provides a helper that lists the devices sharing
' a group with a given device. OpenDBCustomer only reaches the right catalog after
' SetCustomerOptions has filled the CUSTOMER_ fields.
Imports Sydalor.Util.DataLayer
Imports System.Text
Imports Sydalor.Util.Data

Module global2

    ''' <summary>
    ''' Combined with the initial key by SetCustomerOptions to look up this client's access row.
    ''' </summary>
    Public glbSBS_KLIENT_HASHCODE As String

    ''' <summary>
    ''' Nothing until a user logs on; several settings and menu-access methods read it without
    ''' checking.
    ''' </summary>
    Public glbUserLogedOn As Bruger
    ''' <summary>
    ''' Loaded on the first call to GetMasterIDInStr and not reloaded after that.
    ''' </summary>
    Private glb_ALDevices As List(Of Devices)
    ''' <summary>
    ''' Returns a parenthesised list of the IDs of MP104 devices that share the given device's
    ''' Group_ID. For example, device 5 in group 2, together with device 7, gives "(5, 7)". An
    ''' unknown device leaves the group at 0, which selects devices with Group_ID 0, or gives "()"
    ''' when there are none.
    ''' </summary>
    Public Function GetMasterIDInStr(ByVal pDevice_ID As Long) As String
        Dim ySB As New StringBuilder
        Dim yMasterDevice_ID As Long
        Dim yDevice As Devices
        Dim yCounter As Integer = 0

        If glb_ALDevices Is Nothing Then glb_ALDevices = Devices.HentAlle(Devices.Variable.Type.ToString + " = 'MP104'")

        For Each yDevice In glb_ALDevices
            If yDevice.ID = pDevice_ID Then
                yMasterDevice_ID = yDevice.Group_ID
                Exit For
            End If
        Next

        With ySB
            .Append("(")
            For Each yDevice In glb_ALDevices
                If yDevice.Group_ID = yMasterDevice_ID Then
                    If yCounter > 0 Then .Append(", ")
                    .Append(yDevice.ID.ToString)
                    yCounter += 1
                End If
            Next
            .Append(")")
        End With
        Return ySB.ToString
    End Function

#Region "Database forbindelse for en given kunde"

    'strings til åbning af database for den pågældende kunde
    Public CUSTOMER_DATASOURCE As String = ""
    Public CUSTOMER_USERID As String = ""
    Public CUSTOMER_PASSWORD As String = ""
    Public CUSTOMER_INITIALCATALOG As String = ""
    Public CUSTOMER_DATABASEID As Long = -1

    ''' <summary>
    ''' The customer catalog's SolBase instance, which also serves as the lock in OpenDBCustomer and
    ''' CloseDBCustomer.
    ''' </summary>
    Private glbSolBaseCustomer As SolBase = SolBase.GetInstance
    Public Function DBCustomerIsOpen() As Boolean
        Return glbSolBaseCustomer.IsOpen()
    End Function

    Public Function OpenDBCustomer() As Boolean
        Dim yRetVal As Boolean
        SyncLock glbSolBaseCustomer
            yRetVal = glbSolBaseCustomer.Open(CUSTOMER_DATASOURCE, CUSTOMER_INITIALCATALOG, CUSTOMER_USERID, CUSTOMER_PASSWORD)
        End SyncLock
        Return yRetVal
    End Function

    Public Sub CloseDBCustomer()
        If glbSolBaseCustomer Is Nothing = False Then
            SyncLock glbSolBaseCustomer
                glbSolBaseCustomer.Close()
            End SyncLock
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Special ajour for at give den dovet SYDALOR alle rettigheder
    ''' </summary>
    ''' <remarks></remarks>
    Public glb_SpecialAdgang As String = ""

    Public Structure UpdateStatus
        Public status As UpdatedBy
        Public val As String

        ''' <summary>
        ''' Gives the status name alone when val is Nothing or empty, otherwise the name, a space
        ''' and val, for example "MASTER x".
        ''' </summary>
        Public Overrides Function ToString() As String
            If val Is Nothing = True Then
                Return status.ToString
            ElseIf val = "" Then
                Return status.ToString
            Else
                Return status.ToString + " " + val
            End If

        End Function
    End Structure
    Public Enum UpdatedBy
        KUNDE
        BASE
        INDE
        MASTER
        ERRORHANDLER
        VAGT
    End Enum
End Module
