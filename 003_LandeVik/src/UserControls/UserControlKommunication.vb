' Shows communication traffic as two lists, incoming and outgoing, each with its newest line at
' the top and a count label beside it. Packets or plain strings come in through the logging
' interface and are formatted into one line that ends with the current time. Each formatted line
' is added on the UI thread. ChangeMaster clears four labels when the master or change stamp
' differs from the previous call, then returns the control for display.
Namespace UserControls
Public Class UserControlKommunication
    Inherits System.Windows.Forms.UserControl
    Implements MainUserinterface, LandeVik.Communication.CommunicationLogInt


    ''' <summary>
    ''' Set once in the constructor and used by the close click to show navigation in the right
    ''' panel again.
    ''' </summary>
    Dim mainInt As MainFormInterface
    Public Delegate Sub Add2InDS(ByVal msg As String)
    Public Delegate Sub Add2OutDS(ByVal msg As String)

    Sub New(ByVal mi As MainFormInterface)
        mainInt = mi
        ' Dette kald er påkrævet af Windows Form Designer.
        InitializeComponent()

    End Sub

    Protected Overloads Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
        End If
    End Sub

    Private Sub PictureBoxClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    Private Sub init()

    End Sub

    Dim currentMaster As String = ""
    Dim lastChange As Long = -1
    Public Function ChangeMaster(ByVal master As String, ByVal changeAt As Long) As System.Windows.Forms.UserControl Implements MainUserinterface.ChangeMaster
        ' The stored stamp starts at -1, so a first call with stamp 5 clears the labels. A repeat
        ' call with the same master and 5 leaves them. The list entries are kept either way.
        If lastChange <> changeAt Or currentMaster <> master Then
            LabelCountInd.Text = ""
            LabelCountUd.Text = ""
            LabelIndgaende.Text = ""
            LabelUdgaende.Text = ""
            init()
        End If

        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function

    Private Sub Add2In(ByVal msg As String)
        ' Inserting at index 0 keeps the newest entry on top. The count then shows the total
        ' number of entries, including this one.
        lstIncomming.Items.Insert(0, msg)
        LabelCountInd.Text = lstIncomming.Items.Count.ToString
    End Sub


    Public Sub AddToIncomming(ByVal pPacket As LandeVik.Communication.DataPacket) Implements Communication.CommunicationLogInt.AddToIncomming
        Dim msg As String = msgString(pPacket)
        ' Invoke blocks the calling thread until the UI thread has added the entry.
        If lstIncomming.InvokeRequired Then
            Dim d As New Add2InDS(AddressOf Add2In)
            lstIncomming.Invoke(d, New Object() {msg})

        Else
            Add2In(msg)
        End If
    End Sub
    Private Sub Add2Out(ByVal msg As String)
        lstOutgoing.Items.Insert(0, msg)
        LabelCountUd.Text = lstOutgoing.Items.Count.ToString
    End Sub

    Public Sub AddToOutgoing(ByVal pPacket As LandeVik.Communication.DataPacket) Implements Communication.CommunicationLogInt.AddToOutgoing
        Dim msg As String = msgString(pPacket)
        If lstOutgoing.InvokeRequired Then
            Dim d As New Add2OutDS(AddressOf Add2Out)
            lstOutgoing.Invoke(d, New Object() {msg})

        Else
            Add2Out(msg)
        End If
    End Sub
    ''' <summary>
    ''' A plain string is logged with only the timestamp appended.
    ''' </summary>
    Public Sub AddToOutgoing(ByVal pMsg As String) Implements Communication.CommunicationLogInt.AddToOutgoing
        Dim msg As String = msgString(pMsg)
        If lstOutgoing.InvokeRequired Then
            Dim d As New Add2OutDS(AddressOf Add2Out)
            lstOutgoing.Invoke(d, New Object() {msg})

        Else
            Add2Out(msg)
        End If
    End Sub


    Private Function msgString(ByVal pPacket As LandeVik.Communication.DataPacket) As String
        ' Fields are joined with " - " separators, and the local time follows " // ".
        Return pPacket.proccessID.ToString & "  -  " & pPacket.fromID.ToString & "  - " & pPacket.toID.ToString & "  -  " & pPacket.size.ToString & "  -  " & pPacket.command.ToString & "  -  " & pPacket.DataInString() & "  // " & Now
    End Function
    Private Function msgString(ByVal pMsg As String) As String
        Return pMsg & "  // " & Now
    End Function

End Class
End Namespace
