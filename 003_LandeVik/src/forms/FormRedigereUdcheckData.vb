' A dialog for editing the check-out side of one InCheckData record: its out time, its amount and
' its out device. The constructor copies the record into a nested subclass, loads the devices of
' the record's group and fills the controls. If the device list cannot be read, the save button is
' disabled. On save, the entered values are compared with the copy. The database row is updated
' only when something differs, and then the dialog closes with OK.
Imports Sydalor.Util.Data
Imports LandeVik.Classes
Imports System.Data.SqlClient

Namespace forms
Public Class FormRedigereUdcheckData

    ''' <summary>
    ''' A combo box entry. ToString returns the name so the list shows device names, while ID is
    ''' kept for matching against outDevice.
    ''' </summary>
    Private Class Device
        Public ID As Long
        Public name As String
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Class

    ''' <summary>
    ''' An editable copy of the passed record. groupMember holds the Device entries that Read fills
    ''' in.
    ''' </summary>
    Private Class IndChkData
        Inherits LandeVik.Classes.InCheckData
        Public groupMember As New ArrayList
        Public Sub New(ByVal inD As LandeVik.Classes.InCheckData)
            cardNr = inD.cardNr
            outDevice = inD.outDevice
            groupID = inD.groupID
            ID = inD.ID
            runNbr = inD.runNbr
            inTime = inD.inTime
            outTime = inD.outTime
            amount100 = inD.amount100
        End Sub

        ''' <summary>
        ''' Appends every device with the record's Group_ID, ordered by ID. It returns False when
        ''' the reader cannot be opened or reading throws, and the reader is closed in either case.
        ''' Calling it twice would add the devices again.
        ''' </summary>
        Public Function Read() As Boolean
            Dim ok As Boolean = True
            Dim db As SolBase = SolBase.GetInstance
            Dim stmt As String = "SELECT ID, Name FROM Devices WHERE(Group_ID = " & groupID.ToString & ") ORDER BY ID"
            Dim err As ArrayList = Nothing
            Dim dr As SqlDataReader = db.OpenDataReader(stmt, err)
            If (dr Is Nothing) Then
                Return False
            End If
            Try
                Dim d As Device
                While dr.Read
                    d = New Device
                    d.ID = dr.GetInt64(0)
                    d.name = dr.GetString(1)
                    groupMember.Add(d)
                End While
            Catch ex As Exception
                ok = False
            Finally
                dr.Close()
            End Try
            Return ok
        End Function

        ''' <summary>
        ''' Updates outDevice, OutTime and Amount100 of the row with this ID. Any negative amount100
        ''' is written as null. An exception is written to the console and makes the result False.
        ''' </summary>
        Public Function Save() As Boolean
            Dim db As SolBase = SolBase.GetInstance
            Dim udTid As New SqlParameter("@udTid", outTime)
            Dim sqlParam As New ArrayList
            sqlParam.Add(udTid)
            sqlParam.Add(New SqlParameter("@outDevice", CObj(outDevice)))
            sqlParam.Add(New SqlParameter("@ID", CObj(ID)))
            Dim ok As Boolean = True
            Try
                ' The @amount100 parameter is added only in the branch whose statement uses it.
                If amount100 > -1 Then
                    sqlParam.Add(New SqlParameter("@amount100", CObj(amount100)))
                    db.ExecuteQuery("UPDATE InCheckData SET outDevice = @outDevice, OutTime = @udTid, Amount100 = @amount100 WHERE (ID = @ID)", sqlParam)
                Else
                    db.ExecuteQuery("UPDATE InCheckData SET outDevice = @outDevice, OutTime = @udTid, Amount100 = null WHERE (ID = @ID)", sqlParam)
                End If
            Catch ex As Exception
                Console.WriteLine("FormRedigereUdcheckData IndCheckData save " & ex.ToString)
                ok = False
            End Try
            Return ok
        End Function

    End Class

    Private data As IndChkData

    Public Sub New(ByVal inD As LandeVik.Classes.InCheckData)

        ' Dette kald er påkrævet af Windows Form-designeren.
        InitializeComponent()

        ' Tilføj initialiserende kode efter kaldet til InitializeComponent()
        data = New IndChkData(inD)
        If (data.Read = False) Then
            data = Nothing
            ButtonGem.Enabled = False
        Else
            TextBoxGrp.Text = data.groupID.ToString
            TextBoxNr.Text = data.runNbr.ToString
            TextBoxKort.Text = data.cardNr
            TextBoxinTime.Text = data.inTime.ToString("dd-MM-yyyy HH:mm:ss")
            TextBoxID.Text = data.ID.ToString
            DateTimePickerOutTime.Value = data.outTime.Value

            ' A negative amount means no amount. Otherwise the value is in hundredths, so 1250 is
            ' shown as 12.5.
            If data.amount100 < 0 Then
                TextBoxamount100.Text = "-"
            Else
                TextBoxamount100.Text = (data.amount100 / 100).ToString
            End If
            ' index stays -1 when no group device matches outDevice, which leaves the combo box
            ' with no selection.
            Dim index As Integer = -1
            For Each i As Device In data.groupMember
                If (i.ID = data.outDevice) Then
                    index = ComboBoxOutDevice.Items.Add(i)
                Else
                    ComboBoxOutDevice.Items.Add(i)
                End If
            Next
            ComboBoxOutDevice.SelectedIndex = index
        End If

    End Sub

    ''' <summary>
    ''' After OK, these return the values saved to the edited copy.
    ''' </summary>
    Public ReadOnly Property outtime() As Date
        Get
            Return data.outTime.Value
        End Get
    End Property

    Public ReadOnly Property amount100() As Long
        Get
            Return data.amount100
        End Get
    End Property

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ButtonGem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGem.Click
        Dim udTid As Date
        Dim amount As Long
        Dim fejl As Boolean = False
        udTid = DateTimePickerOutTime.Value
        ' "-" or an empty box becomes -1, which Save stores as null.
        If TextBoxamount100.Text = "-" Or TextBoxamount100.Text = "" Then
            amount = -1
        Else
            Try
                ' The text is parsed with the current culture and scaled to hundredths, so 12.5
                ' becomes 1250. CLng rounds any third decimal, so 12.345 gives 1234.
                amount = CLng(Decimal.Parse(TextBoxamount100.Text) * 100D)
            Catch ex As Exception
                fejl = True
                MessageBox.Show(Me, "Beløb har ugyldig værdi", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        ' An invalid amount leaves the dialog open for correction.
        If fejl = False Then
            Dim outDevice As Device = ComboBoxOutDevice.SelectedItem
            Dim save As Boolean = False
            If udTid <> data.outTime Then
                save = True
            End If
            If amount <> data.amount100 Then
                save = True
            End If
            ' With no device selected, the stored device stays unchanged.
            If outDevice IsNot Nothing AndAlso outDevice.ID <> data.outDevice Then
                save = True
            End If
            ' The database is written only when a value changed. An unchanged dialog still closes
            ' with OK.
            If save Then
                data.outTime = udTid
                data.amount100 = amount
                If outDevice IsNot Nothing Then data.outDevice = outDevice.ID
                ' On failure the dialog stays open and DialogResult is not set.
                If Not data.Save() Then
                    MessageBox.Show(Me, "Data kunne ikke gemmes", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

End Class
End Namespace
