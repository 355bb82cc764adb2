' Lets an operator pick one sign device, load its stored day-and-hour schedule rows into a grid,
' edit them, and push settings to the device through the packet sender. ChangeMaster is the entry
' point the host calls, and it reloads the device list through Init only when the master or the
' change stamp differs from the previous call. Collecting loads the device's rows from the
' database into dtList and into a keyed snapshot, signData. Saving writes dtList back, deletes
' whatever is left in the snapshot, then sends the occupied level. The host must set packetSender
' before any button sends a command.
Imports System.ComponentModel
Imports Sydalor.Util
Imports Sydalor.Util.DataLayer
Imports Sydalor.Util.Data
Imports System.Data.SqlClient
Imports LandeVik.Communication

Namespace UserControls
Public Class UserControlTrafikInformationSkilte
    Implements MainUserinterface

    ''' <summary>
    ''' Last device reported by the list's Checked event; in this control it is used only for the
    ''' group box caption.
    ''' </summary>
    Private mSelectedDeviceID As UserControlCheckedListBoxAutomater.SelectedDeviceID
    ''' <summary>
    ''' Snapshot of the rows loaded for the collected device, keyed by DagTid.Key. On save, rows
    ''' still left here after the updates are deleted from the database. SortedList.Add throws on a
    ''' repeated key.
    ''' </summary>
    Private signData As New SortedList(Of Long, DagTid)
    ''' <summary>
    ''' Day choices for the day column: DagT(-1) followed by DagT(1) through DagT(7), filled once on
    ''' Load.
    ''' </summary>
    Private dA As New List(Of DagT)
    ''' <summary>
    ''' Rows exchanged with the grid through VisIGitter and LaesFraGitter; save writes this list to
    ''' the database.
    ''' </summary>
    Public dtList As New DagTidList
    ''' <summary>
    ''' Direction and column of the last header sort; Init resets both to no sort (None and -1).
    ''' </summary>
    Dim dir As System.Windows.Forms.SortOrder = System.Windows.Forms.SortOrder.None
    Dim sortCol As Integer = -1
    ''' <summary>
    ''' Set by the host; the command buttons call it without a Nothing check.
    ''' </summary>
    Public Property packetSender As PacketSender

    Private mainInt As MainFormInterface

    Public Sub New(mi As MainFormInterface)
        mainInt = mi
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Visible = True Then

        Else

        End If
    End Sub

    ''' <summary>
    ''' Expects at least three semicolon-separated fields: count, occupied level, and park state,
    ''' where only "1" checks the box. For example, "12;40;1" fills in 12 and 40 and checks the box.
    ''' A short string such as "12" sets the count, then the index error is swallowed and the other
    ''' fields keep their values.
    ''' </summary>
    Public Sub SetValues2(pValues As String)
        If pValues = "" Then : Exit Sub
        End If
        Try
            Dim v() As String = pValues.Split(";"c)
            TextBoxSetCountNow.Text = v(0)
            tbOptaget.Text = v(1)
            CheckBoxPARK_STATE.Checked = IIf(v(2) = "1", True, False)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub PictureClose_Click(sender As Object, e As EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    ''' <summary>
    ''' Rebuilds the device list from all Sign rows with single selection, and drops any loaded
    ''' schedule and grid sort so nothing from an earlier device remains. The reader and the
    ''' connection are closed only when a reader was returned.
    ''' </summary>
    Private Sub Init()


        Dim signBoxList As New List(Of Long)
        Dim signSqlDataReader As SqlDataReader = SolBase.GetInstance().OpenDataReader(Sign.SelectStr())
        If Not signSqlDataReader Is Nothing Then
            While signSqlDataReader.Read()
                Dim d As Sign = Sign.Parse(signSqlDataReader)
                signBoxList.Add(d.device)
            End While
            signSqlDataReader.Close()
            SolBase.GetInstance().Close()
        End If

        UserControlCheckedListBoxAutomater_1.FillCheckedListBoxAutomater(True, signBoxList)
        Me.UserControlCheckedListBoxAutomater_1.OnlyOneSelection = True
        dtList.Clear()
        dgvSkilte.Rows.Clear()
        dir = System.Windows.Forms.SortOrder.None
        sortCol = -1



    End Sub

    ''' <summary>
    ''' Turns the sign on or off on the first selected device after confirmation. The checkbox
    ''' decides both the word in the prompt and the value sent: "1" when checked, "0" otherwise.
    ''' </summary>
    Private Sub ButtonPARK_STATE_Click(sender As Object, e As EventArgs) Handles ButtonPARK_STATE.Click

        Dim sv As String
        Dim cmd As String

        Dim l As List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID) = UserControlCheckedListBoxAutomater_1.GetSelectedAutomater()

        If l.Count = 0 Then
            MessageBox.Show(Me, "Der skal vælges et anlæg at sende til", "Information",
                            MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        Dim si As UserControlCheckedListBoxAutomater.SelectedDeviceID = l(0)
        If CheckBoxPARK_STATE.Checked = True Then
            cmd = "Tænd"
        Else
            cmd = "Sluk"
        End If
        If MessageBox.Show(Me, cmd & " skilt på anlæg " & si.Device_ID, "Spørgsmål",
                        MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.OK Then

            If CheckBoxPARK_STATE.Checked = True Then
                sv = "1"
            Else
                sv = "0"
            End If
            packetSender.sendCommand(si.Device_ID, Commands.PARK_STATE, sv)
        End If
    End Sub


    ''' <summary>
    ''' Empties the count box and flips the park state checkbox from its current value.
    ''' </summary>
    Private Sub ClearFields()
        TextBoxSetCountNow.Text = ""
        If Me.CheckBoxPARK_STATE.Checked = False Then
            CheckBoxPARK_STATE.Checked = True
        Else
            CheckBoxPARK_STATE.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Stamp and master from the previous ChangeMaster call; the first call reloads unless it
    ''' passes these same starting values.
    ''' </summary>
    Dim lastChange As Long = -1
    Dim currentMaster As String = ""

    ''' <summary>
    ''' Asks the first selected device for its state, then reloads that device's schedule rows from
    ''' the database into dtList and signData and shows them. A row that DagTid.Parse returns as
    ''' Nothing is skipped.
    ''' </summary>
    Private Sub ButtonCollectState_Click(sender As Object, e As EventArgs) Handles ButtonCollectState.Click
        Dim l As List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID) = UserControlCheckedListBoxAutomater_1.GetSelectedAutomater()

        If l.Count = 0 Then
            MessageBox.Show(Me, "Der skal vælges et anlæg at sende til", "Information",
                            MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Dim si As UserControlCheckedListBoxAutomater.SelectedDeviceID = l(0)

        ClearFields()

        Dim sv As String = ""
        packetSender.sendCommand(si.Device_ID, Commands.PARK_COLLECT, sv)
        signData.Clear()
        dtList.Clear()

        Dim sqldr As SqlDataReader = SolBase.GetInstance().OpenDataReader(DagTid.SelectStr(si.Device_ID, 1))
        If Not sqldr Is Nothing Then
            While sqldr.Read()
                Dim d As DagTid = DagTid.Parse(sqldr)
                If Not d Is Nothing Then
                    dtList.Add(d)
                    signData.Add(d.Key, d)
                End If
            End While
            sqldr.Close()

        End If
        VisIGitter(dgvSkilte, dtList)

    End Sub

    ''' <summary>
    ''' Refills the device list with the distinct owner device IDs from Devices_Skilte; the filter
    ''' "1 = 1" matches every row.
    ''' </summary>
    Private Sub MenuItemOpdater_Click(sender As Object, e As EventArgs)
        Dim signBoxList As List(Of Long)
        signBoxList = DataLayer.Devices_Skilte.GetUniqueValues(DataLayer.Devices_Skilte.Variable.Device_ID_Owner, "1 = 1")
        UserControlCheckedListBoxAutomater_1.FillCheckedListBoxAutomater(True, signBoxList)
    End Sub

    ''' <summary>
    ''' The group box caption becomes its Tag text, then the device ID and the device name. The Tag
    ''' must be set, or ToString fails.
    ''' </summary>
    Private Sub UserControlCheckedListBoxAutomater1_Checked1(ByVal pSelectedDeviceID As UserControlCheckedListBoxAutomater.SelectedDeviceID) Handles UserControlCheckedListBoxAutomater_1.Checked
        mSelectedDeviceID = pSelectedDeviceID
        With mSelectedDeviceID
            Me.gbP_Skilte.Text = Me.gbP_Skilte.Tag.ToString & " " & .Device_ID & " " & .DeviceName
        End With
    End Sub
    ''' <summary>
    ''' Reloads through Init only when either argument has changed since the last call. Returning to
    ''' the same master and stamp keeps the current grid and selection.
    ''' </summary>
    Function ChangeMaster(master As String, changeAt As Long) As System.Windows.Forms.UserControl Implements MainUserinterface.ChangeMaster
        If lastChange <> changeAt Or currentMaster <> master Then
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function

    ''' <summary>
    ''' Reads the grid back into dtList and validates it. After confirmation it writes the rows for
    ''' the first selected device and sends the occupied level.
    ''' </summary>
    Private Sub btnOptaget_Click(sender As Object, e As EventArgs) Handles btnOptaget.Click

        LaesFraGitter(dgvSkilte, dtList, Function() New DagTid)
        If dgvSkilte.Rows.Count > 0 Then

            ' bc is used only in the console message below.
            Dim bc As Color = Color.FromKnownColor(dgvSkilte.Rows.Item(0).Cells(0).Style.BackColor.ToKnownColor)

            ' Validation runs only when the grid has rows. On invalid data the message comes from
            ' ValidateResult, every cell's back colour is reset to Color.Empty, and nothing is
            ' saved or sent.
            If Me.dtList.ValidData(dgvSkilte) = False Then
                Application.DoEvents()
                MessageBox.Show(Me, Me.dtList.ValidateResult, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Console.WriteLine("bc=" & bc.ToString)
                For Each r As DataGridViewRow In dgvSkilte.Rows
                    For Each c As DataGridViewCell In r.Cells
                        c.Style.BackColor = Color.Empty
                    Next
                Next
                dgvSkilte.Invalidate()

                Application.DoEvents()
                Exit Sub

            End If
        End If

        Dim l As List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID) = UserControlCheckedListBoxAutomater_1.GetSelectedAutomater()

        If l.Count = 0 Then
            MessageBox.Show(Me, "Der skal vælges et anlæg at sende til", "Information",
                            MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        Dim si As UserControlCheckedListBoxAutomater.SelectedDeviceID = l(0)
        If MessageBox.Show(Me, "Set niveauet optaget til (" & tbOptaget.Text & ") på anlæg " & si.Device_ID, "Spørgsmål",
                        MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.OK Then

            ' With an empty list the database is left untouched, so rows already stored for the
            ' device remain.
            If dtList.Count > 0 Then

                ' The save loop works on an array copy of dtList.
                Dim dcl(dtList.Count - 1) As DagTid
                Me.dtList.CopyTo(dcl, 0)

                Dim sb As SolBase = SolBase.GetInstance

                For Each d In dcl
                    d.setDev(si.Device_ID)
                    ' A key above -1 marks an existing row: it is taken out of signData so the
                    ' delete pass keeps it, and it is updated. Otherwise the result of
                    ' ExecuteScalar becomes the new key. Example: with loaded keys 5 and 7 and a
                    ' grid holding 5 plus one new row, 5 is updated, the new row is inserted, and
                    ' 7, still in signData, is deleted.
                    If d.Key > -1 Then

                        signData.Remove(d.Key)
                        sb.ExecuteQuery(d.SaveStr())
                    Else
                        Dim id As Long = CType(sb.ExecuteScalar(d.SaveStr()), Long)
                        d.setID(id)
                    End If

                Next d

                For Each di As DagTid In signData.Values
                    sb.ExecuteQuery(di.DeleteStr())
                Next
                signData.Clear()
                ' signData now mirrors what was saved, so a second save without collecting again
                ' compares against the right rows.
                For Each di In dcl
                    signData.Add(di.Key, di)
                Next

            End If

            ' The same level is sent twice; for example, 40 becomes "40;40".
            Dim cmd As String = tbOptaget.Text & ";" & tbOptaget.Text

            packetSender.sendCommand(si.Device_ID, Commands.PARK_HYST_LH_NEAR, cmd)
        End If
    End Sub

    ''' <summary>
    ''' Fills the day combo column with the eight DagT entries, shown by navn and stored as dagiUge.
    ''' The start and end columns each get the hours 0 to 24, which is 25 items.
    ''' </summary>
    Private Sub UserControlTrafikInformationSkilte_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim dag As DagT = New DagT(-1)
        dA.Add(dag)
        For i As Integer = 1 To 7
            dag = New DagT(i)
            dA.Add(dag)
        Next
        Me.DagDataColumn.DisplayMember = "navn"
        Me.DagDataColumn.ValueMember = "dagiUge"
        Me.DagDataColumn.DataSource = dA
        For i As Integer = 0 To 24
            Me.StartDataColumn.Items.Add(i)
            Me.SlutDataColumn.Items.Add(i)
        Next

        ' The grid is not bound (VisIGitter, LaesFraGitter); typed levels are numbers as in DagTid.
        Me.dgvSkilte.DataSource = Nothing
        Me.ValDataColumn.ValueType = GetType(Integer)
    End Sub

    ''' <summary>
    ''' Only logs the edit. e.Cancel is never set, so this handler never blocks a value.
    ''' </summary>
    Private Sub dgvSkilte_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvSkilte.CellValidating
        Console.WriteLine("dgvSkilte_CellValidating e.RowIndex: " & e.RowIndex.ToString() & " e.ColumnIndex: " & e.ColumnIndex.ToString & " e.FormattedValue: " & e.FormattedValue.ToString & " e.Cancel: " & e.Cancel.ToString)

        Dim dagTidItem As DagTid = TryCast(dgvSkilte.Rows.Item(e.RowIndex).DataBoundItem, DagTid)
        If dagTidItem Is Nothing Then
            Console.WriteLine("dgvSkilte_CellValidating nothing")
        Else
            Console.WriteLine("dgvSkilte_CellValidating d=" & dagTidItem.Dump)
        End If

    End Sub

    ''' <summary>
    ''' Commits the pending edit first and stops if that fails. A column flips to ascending from
    ''' none or descending, and to descending from ascending. Then the grid rows are sorted and the
    ''' glyph is set, and dtList's sort is reset both before and after.
    ''' </summary>
    Private Sub dgvSkilte_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvSkilte.ColumnHeaderMouseClick
        dtList.ResetSort()
        Dim sortDir As System.ComponentModel.ListSortDirection
        If (Me.dgvSkilte.EndEdit = False) Then : Exit Sub
        End If
        Select Case dgvSkilte.Columns.Item(e.ColumnIndex).HeaderCell.SortGlyphDirection
            Case System.Windows.Forms.SortOrder.None, System.Windows.Forms.SortOrder.Descending
                sortDir = ListSortDirection.Ascending
                dir = System.Windows.Forms.SortOrder.Ascending
            Case System.Windows.Forms.SortOrder.Ascending
                sortDir = ListSortDirection.Descending
                dir = System.Windows.Forms.SortOrder.Descending
        End Select
        sortCol = e.ColumnIndex
        dgvSkilte.Sort(dgvSkilte.Columns.Item(e.ColumnIndex), sortDir)
        dgvSkilte.Columns.Item(e.ColumnIndex).HeaderCell.SortGlyphDirection = dir
        dtList.ResetSort()

    End Sub

    ''' <summary>
    ''' These grid handlers have empty bodies; they are attached but change nothing.
    ''' </summary>
    Private Sub dgvSkilte_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvSkilte.RowsAdded
    End Sub

    Private Sub dgvSkilte_RowValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSkilte.RowValidated
    End Sub

    Private Sub dgvSkilte_RowValidating(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgvSkilte.RowValidating
    End Sub

    Private Sub dgvSkilte_CancelRowEdit(sender As Object, e As QuestionEventArgs) Handles dgvSkilte.CancelRowEdit
    End Sub

    Private Sub dgvSkilte_CurrentCellChanged(sender As Object, e As EventArgs) Handles dgvSkilte.CurrentCellChanged

    End Sub

    Private Sub dgvSkilte_RowStateChanged(sender As Object, e As DataGridViewRowStateChangedEventArgs) Handles dgvSkilte.RowStateChanged
    End Sub
End Class

End Namespace
