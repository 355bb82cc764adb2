' Issues temporary door codes for a phone number, texts them out and lists the codes that are
' still active. The send button creates a code record through ANPR_door.Create on the shared
' database connection, inserts a text message into the gateway's Messages table over its own
' connection, and then reloads the list. ShowData fetches codes from the last twelve hours and
' hands the rows to a list view held by the context menu object that the Load handler creates.
' Showing the control or switching to a new master both clear the input fields. Column widths are
' saved when the control is hidden, but only once it has been shown.
Imports Sydalor.Util
Imports Sydalor.Util.Data
Imports Sydalor.Util.SQLinfo
Imports Sydalor.Util.DataLayer
Imports System.Data.SqlClient

Namespace UserControls
Public Class UserControlAnprDoor
    Implements MainUserinterface, PrintAndSave

    Private mUserControlName As String = "USERCONTROLANPRDOOR"
    ''' <summary>
    ''' Becomes True only after the control has first been shown, so hiding it before any display
    ''' saves no widths from a list that was never filled.
    ''' </summary>
    Private mSaveColumnWidth As Boolean = False

    Private listContext As ListViewContextMenu
    Private mainInt As MainFormInterface
    Private currentMaster As String = ""
    ''' <summary>
    ''' Starts at -1 so that the first ChangeMaster call with any other stamp resets the fields.
    ''' </summary>
    Private lastChange As Long = -1

    Sub New(mi As MainFormInterface)
        mainInt = mi

        Me.InitializeComponent()
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            Init()
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                ' Stores the widths under mUserControlName, the same name MakeColumns reads them
                ' back with.
                SaveColumnWidth(mUserControlName, ListViewANPRdoor)
            End If
        End If
    End Sub

    Private Sub PictureClose_Click(sender As System.Object, e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    Private Sub Init()
        tbTlf.Text = ""
        lblResul.Text = ""

        ' listContext is created only in the Load handler, and ChangeMaster can reach Init before
        ' that has run.
        If listContext IsNot Nothing Then
            listContext.ClearListView()
        End If
    End Sub

    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        ' A change in either value resets the fields; for example, the same master with stamp 5
        ' after stamp 4 still clears the phone box and result label.
        If (lastChange <> changeAt) Or (currentMaster <> master) Then
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function

    Private Sub UserControlTrafikInformationSkilte_Load(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ButtonSmsKode_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSmsKode.Click
        Dim da As ANPR_door
        Dim bSuccess, bFail As Boolean
        Dim cn As SqlConnection
        Dim cmd As SqlCommand

        ' With an empty phone box, no code is created and no message is sent.
        If String.IsNullOrEmpty(tbTlf.Text) Then
            Return
        End If

        cn = SolBase.GetInstance().DBConnection
        cmd = New SqlCommand With {.Connection = cn}
        ' The connection is shared, so it is opened and closed around Create only if it was closed;
        ' sending uses the separate gateway connection.
        Dim openAlready As ConnectionState = cn.State
        If openAlready <> ConnectionState.Open Then cmd.Connection.Open()
        ' A result of Nothing is shown as a creation error, and no message is sent.
        da = ANPR_door.Create(cmd, tbTlf.Text, glbSBS_KLIENT_HASHCODE, glbUserLogedOn.Brugernavn, 30)
        If openAlready <> ConnectionState.Open Then cmd.Connection.Close()
        If da Is Nothing Then
            lblResul.Text = "Fejl i oprettelse"
        Else
            bSuccess = sendSMS(da)
            If bSuccess Then
                lblResul.Text = "Kode " & da.kode & " sendt til " & da.phone
            Else
                lblResul.Text = "Fejl i send SMS"
            End If
        End If
        ' Runs on every outcome, so the list always reflects what the database now holds.
        ShowData()
    End Sub

    Private ReadOnly Property SMSgate As String
        Get
            ' Connects to the SMS_GateWay catalog on the same data source as LANDEVIK_DATASOURCE,
            ' using its own connection rather than the shared one.
            Return "data source=" & LANDEVIK_DATASOURCE & ";initial catalog=SMS_GateWay;user id=YOUR_USER_ID;password=YOUR_PASSWORD;packet size=4096;persist security info=False"
        End Get
    End Property

    Private Function sendSMS(da As ANPR_door) As Boolean
        Dim bSuccess As Boolean
        Dim cn As SqlConnection
        Dim cmd As SqlCommand

        cmd = New SqlCommand
        cmd.Connection = New SqlConnection(SMSgate)
        Try
            ' If the gateway connection cannot open, the method returns False at once, and the
            ' caller shows the SMS error.
            cmd.Connection.Open()
        Catch ex As Exception
            Return False
        End Try
        bSuccess = True
        ' The account is found by a scalar subquery that matches DatabaseNavn against
        ' currentMaster. If no account matches, Acount_ID is inserted as NULL. If more than one
        ' matches, the statement fails, and that failure is reported as False.
        cmd.CommandText = "INSERT INTO [dbo].[Messages]([Acount_ID],[Message],[SentTo])VALUES ((SELECT  " &
                "[SMS_GateWay].[dbo].Acounts.ID FROM [SMS_GateWay].[dbo].Acounts INNER JOIN  [DALTETEC BASE].dbo.DatabaseKode ON [SMS_GateWay].[dbo].Acounts.DatabaseID = [DALTETEC BASE].dbo.DatabaseKode.ID  WHERE ([DALTETEC BASE].dbo.DatabaseKode.DatabaseNavn=@master))," &
                    "@message, " &
                    "@phone)"
        ' Nothing values are passed as empty strings.
        cmd.Parameters.AddWithValue("@master", If(currentMaster, ""))
        cmd.Parameters.AddWithValue("@message", currentMaster & " port kode: " & da.kode)
        cmd.Parameters.AddWithValue("@phone", If(da.phone, ""))
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            bSuccess = False
        Finally
            ' Closes the gateway connection whether or not the insert succeeded.
            cmd.Connection.Close()
        End Try
        Return bSuccess
    End Function

    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Return ""
    End Function

    Public ReadOnly Property UserControlName As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

    Private Sub UserControlAnprDoor_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        listContext = New ListViewContextMenu(ListViewANPRdoor, gbAktivekoder.Tag.ToString, Me)
    End Sub

    Private Sub ButtonCollectState_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCollectState.Click
        ShowData()

    End Sub

    Private Sub ShowData()
        Dim cn As SqlConnection = SolBase.GetInstance().DBConnection
        Dim cmd As New SqlCommand With {.Connection = cn}
        Dim openAlready As ConnectionState = cmd.Connection.State
        Dim kodes As List(Of ANPR_door)
        Dim row As ArrayList
        Dim res As ArrayList

        If openAlready <> ConnectionState.Open Then
            cmd.Connection.Open()
        End If

        ' The cutoff is twelve hours before now; for a refresh at 14:00 it is 02:00. ActiveKodes
        ' decides which codes count as active.
        kodes = ANPR_door.ActiveKodes(cmd, DateTime.Now.AddHours(-12))

        If openAlready <> ConnectionState.Open Then
            cmd.Connection.Close()
        End If

        res = New ArrayList
        For Each kode As ANPR_door In kodes
            row = New ArrayList
            ' Each row's values come in the same order as the columns from MakeColumns: Tid,
            ' Telefon, Kode, Udløb.
            row.Add(kode.updatetime.ToString("dd-MM-yyyy HH:mm"))
            row.Add(kode.phone)
            row.Add(kode.kode)
            row.Add(kode.expDate.ToString("dd-MM-yyyy HH:mm"))
            res.Add(row)
        Next kode

        ' Replaces the previous list view content each time, with columns rebuilt from the stored
        ' widths.
        listContext.ListViewShow = New MyListView(ListViewANPRdoor, MakeColumns, res)
        listContext.ListViewShow.Display(listContext)

        Cursor = Cursors.Default
    End Sub

    Private Function MakeColumns() As ArrayList
        Dim l As New ArrayList
        Dim width As Integer

        ' Each header text is also the key for its stored width under this control's name.
        width = GetColumnWidth(mUserControlName, "Tid")
        l.Add(New MyListView.ColumnStruct("Tid", width, HorizontalAlignment.Center))

        width = GetColumnWidth(mUserControlName, "Telefon")
        l.Add(New MyListView.ColumnStruct("Telefon", width, HorizontalAlignment.Center))

        width = GetColumnWidth(mUserControlName, "Kode")
        l.Add(New MyListView.ColumnStruct("Kode", width, HorizontalAlignment.Center))

        width = GetColumnWidth(mUserControlName, "Udløb")
        l.Add(New MyListView.ColumnStruct("Udløb", width, HorizontalAlignment.Center))

        MakeColumns = l
    End Function

End Class
End Namespace
