' Shows the stored details of a device picked in the embedded checked list, and lets the operator
' send it a restart command. Checking a device puts its name in the group box title, loads its
' record by ID and copies the fields into the text boxes. The restart button then acts on that
' loaded device through packetSender, which the caller must assign before a restart is chosen. The
' main form gets this control through ChangeMaster, which refills the list only when the master or
' change stamp differs from the previous call.
Imports System.Data.SqlClient
Imports LandeVik.Communication
Imports Sydalor.Util.DataLayer

Namespace UserControls
Public Class UserControlDevice
    Implements MainUserinterface
    Dim mDevice As Devices
    Dim mainInt As MainFormInterface
    ''' <summary>
    ''' Assigned from outside. ButtonRestart_Click calls it without checking for Nothing.
    ''' </summary>
    Property packetSender As PacketSender
    Sub New(mi As MainFormInterface)
        mainInt = mi
        InitializeComponent()
    End Sub
    Protected Overrides Sub OnVisibleChanged(e As System.EventArgs)
        If Me.Visible Then


        End If
        MyBase.OnVisibleChanged(e)
    End Sub
    Private Sub setText(ByRef pText As String)

        GroupBoxDevice.Text = "Automat " + pText

    End Sub
    Private Sub PictureBoxClose_Click(sender As Object, e As EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub
    ''' <summary>
    ''' Makes the restart button visible and refills the device list. It is called only from
    ''' ChangeMaster.
    ''' </summary>
    Private Sub Init()
        ButtonRestart.Visible = True
        Me.UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)
    End Sub
    ''' <summary>
    ''' Each field after ID sits in its own Try, so a field whose read or ToString throws blanks
    ''' only its own box while the rest still fill.
    ''' </summary>
    Private Sub InitDisplay()
        With mDevice
            ' ID has no Try, so a failure here stops the whole fill.
            Me.TextBoxID.Text = .ID.ToString
            Try
                Me.TextBoxLastOnline.Text = .LastOnLine.ToString
            Catch ex As Exception
                Me.TextBoxLastOnline.Text = ""
            End Try
            Try
                Me.TextBoxLastKnownIP.Text = .LastKnownIP.ToString
            Catch ex As Exception
                Me.TextBoxLastKnownIP.Text = ""
            End Try


            Try
                Me.TextBoxClientHash.Text = .ClientHash.ToString
            Catch ex As Exception
                Me.TextBoxClientHash.Text = ""
            End Try
            Try
                Me.TextBoxPingTid.Text = .PingTid.ToString
            Catch ex As Exception
                Me.TextBoxPingTid.Text = ""
            End Try
            Try
                Me.TextBoxUpdateTimeStamp.Text = .UpdateTimeStamp.ToString
            Catch ex As Exception
                Me.TextBoxUpdateTimeStamp.Text = ""
            End Try
            Try
                Me.TextBoxCreateDate.Text = .CreateDate.ToString
            Catch ex As Exception
                Me.TextBoxCreateDate.Text = ""
            End Try
            Try
                Me.TextBoxGroup_ID.Text = .Group_ID.ToString
            Catch ex As Exception
                Me.TextBoxGroup_ID.Text = ""
            End Try
            Try
                Me.TextBoxType.Text = .Type.ToString
            Catch ex As Exception
                Me.TextBoxType.Text = ""
            End Try

        End With
    End Sub
    Private Sub ButtonRestart_Click(sender As Object, e As EventArgs) Handles ButtonRestart.Click
        ' Nothing happens until a device has been loaded from the list.
        If Not mDevice Is Nothing Then
            Dim result = MessageBox.Show("JA - Genstart automat (Reboot)" + Chr(13) + Chr(10) + "Nej - Genstart betalingsprogram", "Spørgsmål", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            Dim kk As Boolean = False
            ' Yes sends the restart command with the extra "LINUX" argument, No sends it without
            ' that argument, and Cancel or closing the box sends nothing.
            Select Case result
                Case Windows.Forms.DialogResult.Yes
                    With mDevice
                        kk = packetSender.sendCommand(.ID, Commands.MP104_RESTART_CLIENT, "LINUX")

                    End With
                Case Windows.Forms.DialogResult.No
                    With mDevice
                        kk = packetSender.sendCommand(.ID, Commands.MP104_RESTART_CLIENT)

                    End With
            End Select
        End If
    End Sub
    Private Sub UserControlCheckedListBoxAutomater1_Checked(pSelectedDeviceID As UserControlCheckedListBoxAutomater.SelectedDeviceID) Handles UserControlCheckedListBoxAutomater1.Checked
        setText(pSelectedDeviceID.DeviceName)
        ' The title was already set, so it shows the chosen name even when loading fails. A failed
        ' load leaves mDevice as Nothing, which makes restart do nothing, and the boxes keep the
        ' previous device's values.
        mDevice = Devices.HentFraId(pSelectedDeviceID.Device_ID)
        If Not mDevice Is Nothing Then
            InitDisplay()
        Else
            MessageBox.Show("Hent stamdata " + pSelectedDeviceID.DeviceName + " fejlede.", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If
    End Sub
    ''' <summary>
    ''' The last master and stamp passed to ChangeMaster, compared on the next call.
    ''' </summary>
    Dim currentMaster As String = ""
    Dim lastChange As Long = -1
    Public Function ChangeMaster(master As String, changeAt As Long) As System.Windows.Forms.UserControl Implements MainUserinterface.ChangeMaster
        ' Init runs when either value differs. For example, ("A",5) then ("A",5) refills once, and
        ' a later ("B",5) refills again.
        If ((lastChange = changeAt) = False) Or ((currentMaster = master) = False) Then
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me

    End Function

End Class
End Namespace
