' Lists groups of check-ins on the selected machines and date range that point at one another
' through DobbeltRef, and lets an unpaid one be sent on to check-out. The Update button takes the
' chosen device IDs, and HentOgVisData builds the SQL from IndCheck.SelectStr and HentWhere. It
' reads the rows into mIndcheck and files each row under the earlier row it references. It then
' joins each row to pending check-out data from GetInCheckData and fills the list view one group
' at a time. ChangeMaster reloads the machine list, and OnVisibleChanged saves column widths when
' the control is hidden.
Imports System.Text
Imports System.Windows.Forms
Imports System.ComponentModel
Imports LandeVik.Classes
Imports Sydalor.Util.Data
Namespace UserControls
Public Class UserControlDobbeltIndcheck

    Implements PrintAndSave, MainUserinterface

    Private listContext As ListViewContextMenu
    Private mALDeviceID As New List(Of Long)
    Private mUserControlName As String = "USERCONTROLDOBBELTINDCHECK"
    Private mainInt As MainFormInterface

    ''' <summary>
    ''' listContext is built after InitializeComponent because it needs ListViewDblInd and the group
    ''' box Tag, which exist only once the designer code has run.
    ''' </summary>
    Public Sub New(ByVal mi As MainFormInterface)
        mainInt = mi
        InitializeComponent()
        listContext = New ListViewContextMenu(ListViewDblInd, GroupBoxDobbeltIndCheck.Tag.ToString, Me)
    End Sub
    Private mSaveColumnWidth As Boolean = False
    ''' <summary>
    ''' Widths are saved only on a hide that follows at least one show. The flag is never reset, so
    ''' every later hide saves again.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        If Me.Visible Then
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                SaveColumnWidth(mUserControlName, ListViewDblInd)
            End If
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

    Private Sub PictureClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    Private Sub Init()
        ' The label shows the group box-style Tag text followed by the number of machines loaded,
        ' e.g. "Automater 12".
        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(True, Nothing)
        LabelAutomater.Text = LabelAutomater.Tag.ToString & " " & UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count.ToString
    End Sub

#Region "Update"
    ''' <summary>
    ''' The count is reset first. If no machine is ticked, the method returns and the list view
    ''' keeps whatever it showed before.
    ''' </summary>
    Private Sub ButtonUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click
        LabelCount.Text = "0"
        Me.Cursor = Cursors.WaitCursor
        mALDeviceID = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID
        If mALDeviceID.Count = 0 Then
            Me.Cursor = Cursors.Default
            Return
        End If
        HentOgVisData()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' The result is appended straight after SelectStr, which ends in "where ". Style 105 makes SQL
    ''' Server read the dates as dd-mm-yyyy, and the range covers the whole of both end days. For
    ''' example, devices 3 and 7 give "... AND (DeviceID = 3 OR DeviceID = 7)".
    ''' </summary>
    Private Function HentWhere() As String
        Dim sb As New StringBuilder
        With sb
            .Append("(DobbeltRef IS NOT NULL)AND ")
            .Append("(TransactionTimeStampdt BETWEEN  ")
            .Append("CONVERT(DATETIME, '" & DateTimePickerFraDato.Value.ToString("dd-MM-yyyy") & " 00:00:00', 105) AND ")
            .Append("CONVERT(DATETIME, '" & DateTimePickerTilDato.Value.ToString("dd-MM-yyyy") & " 23:59:59', 105)) ")
            ' When this is called from the Update button the list is never empty, so the device
            ' clause is always added.
            If mALDeviceID.Count > 0 Then
                .Append("AND ")
                For n As Integer = 0 To mALDeviceID.Count - 1
                    If n = 0 Then
                        .Append("(DeviceID = " & mALDeviceID(n))
                    Else
                        .Append(" OR DeviceID = " & mALDeviceID(n))
                    End If
                Next
                .Append(")")
            End If
        End With
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Builds the column set in the same order, and with the same optional columns, that
    ''' IndCheck.ViewData produces values. It loads and groups the rows, then shows each group whose
    ''' DoShow is true.
    ''' </summary>
    Private Sub HentOgVisData()
        Dim al As New ArrayList
        Dim aC As New ArrayList
        Dim colWidth As Integer

        Application.DoEvents()

        Me.Cursor = Cursors.WaitCursor

#Region "Columns"
        colWidth = GetColumnWidth(mUserControlName, "ID")
        aC.Add(New MyListView.ColumnStruct("ID", colWidth, System.Windows.Forms.HorizontalAlignment.Right))
        colWidth = GetColumnWidth(mUserControlName, "Plads")
        aC.Add(New MyListView.ColumnStruct("Plads", colWidth, System.Windows.Forms.HorizontalAlignment.Left))
        colWidth = GetColumnWidth(mUserControlName, "KortNr")
        aC.Add(New MyListView.ColumnStruct("Kort nr.", colWidth, System.Windows.Forms.HorizontalAlignment.Left))
        colWidth = GetColumnWidth(mUserControlName, "Billet")
        aC.Add(New MyListView.ColumnStruct("Billet", colWidth, System.Windows.Forms.HorizontalAlignment.Right))
        ' The Reg. nr and Taksttype columns must be added under the same flags that ViewData
        ' checks, or values would land under the wrong header.
        If mainInt.RegNrWithInchk Then
            colWidth = GetColumnWidth(mUserControlName, "Reg. nr")
            aC.Add(New MyListView.ColumnStruct("Reg. nr", colWidth, System.Windows.Forms.HorizontalAlignment.Center))
        End If
        If mainInt.multiTakst Then
            colWidth = GetColumnWidth(mUserControlName, "Taksttype")
            aC.Add(New MyListView.ColumnStruct("Taksttype", colWidth, System.Windows.Forms.HorizontalAlignment.Center))
        End If
        colWidth = GetColumnWidth(mUserControlName, "IndcheckTid")
        aC.Add(New MyListView.ColumnStruct("Indcheck tid", colWidth, System.Windows.Forms.HorizontalAlignment.Left))
        colWidth = GetColumnWidth(mUserControlName, "UdcheckTid")
        aC.Add(New MyListView.ColumnStruct("Udcheck tid", colWidth, System.Windows.Forms.HorizontalAlignment.Left))
#End Region

        Dim SQLStr As String = IndCheck.SelectStr()
        ' Ordering by id means a referenced row has already been read when a higher-ID row
        ' pointing at it arrives. That is what makes the TryGetValue lookup below work.
        SQLStr &= HentWhere() & " ORDER BY id "

        Dim alIndcheck As New ArrayList

        mIndcheck.Clear()
        Console.WriteLine("UserControlDobbeltIndcheck.HentOgVisData:" & Date.Now.ToString("dd-MM-yyyy HH:mm:ss"))
        Dim r As SqlClient.SqlDataReader
        r = SolBase.GetInstance.OpenDataReader(SQLStr, Nothing)
        Dim i As IndCheck
        Dim old As IndCheck

        While r.Read
            i = IndCheck.Create(r, mainInt)
            old = Nothing
            ' A row whose dobbeltref names an earlier loaded ID is attached to that earlier row's
            ' refList. Every row is also kept in mIndcheck under its own ID.
            If mIndcheck.TryGetValue(i.dobbeltref, old) Then
                If Not old Is Nothing Then
                    old.Add(i)
                End If
            End If
            mIndcheck.Add(i.ID, i)
        End While

        r.Close()
        Console.WriteLine("UserControlDobbeltIndcheck.HentOgVisData:" & Date.Now.ToString("dd-MM-yyyy HH:mm:ss"))
        ' Pending check-out records for the same date range are fetched once and then looked up
        ' per row by key.
        Dim inI As SortedList(Of String, InCheckData) = GetInCheckData(DateTimePickerFraDato.Value, DateTimePickerTilDato.Value)
        Console.WriteLine("UserControlDobbeltIndcheck.HentOgVisData:" & Date.Now.ToString("dd-MM-yyyy HH:mm:ss"))
        Dim lastBackColor = Color.LightGray
        Dim ikkeSammeare As Boolean = True
        Dim cnt As Integer = 0
        ' The two background colours alternate per shown group, not per row, so a head row and all
        ' its referenced rows share one colour. cnt counts groups, not rows.
        For Each i In mIndcheck.Values
            If i.DoShow Then
                Dim l As New MyListView.ListViewItemStruct
                l.ForeGroundColor = Color.Black
                l.BackGroundColor = lastBackColor
                l.ALListViewItem = i.ViewData(GetInCheck(inI, i), mainInt)
                cnt += 1
                l.TagObject = i
                al.Add(l)
                For Each old In i.refList.Values
                    l = New MyListView.ListViewItemStruct
                    l.ForeGroundColor = Color.Black
                    l.BackGroundColor = lastBackColor
                    l.ALListViewItem = old.ViewData(GetInCheck(inI, old), mainInt)
                    l.TagObject = old
                    al.Add(l)
                Next
                If ikkeSammeare Then
                    ikkeSammeare = False
                    lastBackColor = Color.White
                Else
                    ikkeSammeare = True
                    lastBackColor = Color.LightGray
                End If
            End If
        Next
        listContext.ListViewShow = New MyListView(ListViewDblInd, StdHeader, aC, al, 1)
        listContext.ListViewShow.Display(listContext)
        LabelCount.Text = cnt.ToString
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Resets the shared counter that UpdateProgressBar increments.
    ''' </summary>
    Private Sub InitProgressBar(ByVal pMaxCount As Int32)
        mProgressBarValue = 0
        With ProgressBar1
            .Minimum = 0
            .Maximum = pMaxCount
            .Value = mProgressBarValue
            .Visible = True
        End With
    End Sub
    Private Sub ExitProgressBar()
        ProgressBar1.Visible = False
    End Sub
    Private Sub UpdateProgressBar()
        mProgressBarValue += 1
        ' Mod keeps the value inside the bar's range by wrapping. With Maximum 5, the sixth call
        ' sets 6 Mod 5 = 1.
        ProgressBar1.Value = mProgressBarValue Mod ProgressBar1.Maximum
        ProgressBar1.Refresh()
        Application.DoEvents()
    End Sub
#End Region


    ''' <summary>
    ''' Produces a date range line, an HTML line break, then "Automater : " with the selected device
    ''' IDs separated by commas. Nothing follows the break when no machine is selected.
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim sb As New System.Text.StringBuilder
        Dim i As System.Int32
        Dim aSelectedAutomaterIDList As List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)

        aSelectedAutomaterIDList = New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)

        sb.Append(DateTimePickerFraDato.Value.ToShortDateString & " - ")
        sb.Append(DateTimePickerTilDato.Value.ToShortDateString & "<br>")

        aSelectedAutomaterIDList = UserControlCheckedListBoxAutomater1.GetSelectedAutomater

        For i = 0 To aSelectedAutomaterIDList.Count - 1
            If i = 0 Then
                sb.Append("Automater : ")
            End If
            If i > 0 Then
                sb.Append(", ")
            End If
            Dim sel As UserControlCheckedListBoxAutomater.SelectedDeviceID = aSelectedAutomaterIDList(i)
            sb.Append(sel.Device_ID)
        Next
        Return sb.ToString

    End Function

    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return Me.mUserControlName
        End Get
    End Property

    Private Sub ListViewDblInd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewDblInd.DoubleClick
        If ListViewDblInd.SelectedItems.Count > 0 Then
            If ListViewDblInd.SelectedItems(0).Tag IsNot Nothing Then
                Dim ind As IndCheck = CType(ListViewDblInd.SelectedItems(0).Tag, IndCheck)
                ' A null paytime was stored as Nothing, which for a Date is Date.MinValue, so only
                ' unpaid rows open the check-out dialog.
                If ind.payTime = Date.MinValue Then
                    mainInt.ShowCheckOut(ind.deviceID, ind.runningnbr.ToString, ind.regNr, ind.takst, ind.indTime.ToString("dd-MM-yyyy HH:mm:ss"), Me)
                End If
            End If
        End If

    End Sub
#Region "IndCheck"

    ''' <summary>
    ''' Keyed by check-in ID. It is refilled on every update and its values are walked in ascending
    ''' ID order.
    ''' </summary>
    Private mIndcheck As New SortedList(Of Long, IndCheck)
    ''' <summary>
    ''' One incheck row plus the later rows that reference it. _show records whether the row, or any
    ''' row added to it, is still unpaid.
    ''' </summary>
    Private Class IndCheck
        Public ID As Long
        Public deviceID As Long
        Public cardNbr As String
        Public runningnbr As Long
        Public indTime As Date
        Public payTime As Date
        Public dobbeltref As Long
        Public refList As New SortedList(Of Long, IndCheck)
        Public regNr As String
        Public takst As String
        Private _show As Boolean

        ''' <summary>
        ''' Column order here fixes the ordinal indexes used in Create. runningnbr is cast to bigint
        ''' so GetInt64 can read it.
        ''' </summary>
        Public Shared Function SelectStr() As String
            Return "Select ID,deviceID,cardNbr,cast(runningnbr as bigint),transactionTimeStampdt,paytime,dobbeltref,regnumber, takstType from incheck where "
        End Function
        ''' <summary>
        ''' Returns Nothing for a missing reader. dobbeltref is read without a null check, which
        ''' relies on the DobbeltRef IS NOT NULL filter in HentWhere. The tariff code is replaced by
        ''' its text when mi.takstTyper knows it.
        ''' </summary>
        Public Shared Function Create(ByVal re As SqlClient.SqlDataReader, ByVal mi As MainFormInterface) As IndCheck
            If re Is Nothing Then Return Nothing

            Dim i As New IndCheck
            i.ID = re.GetInt64(0)
            i.deviceID = re.GetInt64(1)
            i.cardNbr = re.GetString(2)
            i.runningnbr = re.GetInt64(3)
            i.indTime = re.GetDateTime(4)
            If re.IsDBNull(5) Then
                i.payTime = Nothing
                i._show = True
            Else
                i.payTime = re.GetDateTime(5)
                i._show = False
            End If
            i.dobbeltref = re.GetInt64(6)
            If re.IsDBNull(7) Then
                i.regNr = ""
            Else
                i.regNr = re.GetString(7)
            End If
            If re.IsDBNull(8) Then
                i.takst = ""
            Else
                i.takst = re.GetString(8)
                If mi.takstTyper.IndexOfKey(i.takst) > -1 Then
                    i.takst = mi.takstTyper(i.takst).Tekst
                End If
            End If
            Return i

        End Function

        ''' <summary>
        ''' Adding any unpaid row makes the whole group visible, even when the head row is paid.
        ''' </summary>
        Public Sub Add(ind As IndCheck)
            refList.Add(ind.ID, ind)
            If ind._show Then _show = True
        End Sub
        ''' <summary>
        ''' A row with no referencing rows is never shown on its own line. It appears only inside
        ''' the group of the row it references.
        ''' </summary>
        Public Function DoShow() As Boolean
            If refList.Count < 1 Then Return False
            Return _show
        End Function
        Public Function ViewData() As ArrayList
            ViewData = New ArrayList
            ViewData.Add(Me.ID)
            ViewData.Add(Me.deviceID)
            ViewData.Add(CardNbrxxxx(Me.cardNbr))
            ViewData.Add(Me.runningnbr)
            ViewData.Add(Me.indTime.ToShortDateString & " " & Me.indTime.ToLongTimeString)
            If Me.payTime = Nothing Then
                ViewData.Add("- -")
            Else
                ViewData.Add(Me.payTime.ToShortDateString & " " & Me.payTime.ToLongTimeString)
            End If
        End Function
        ''' <summary>
        ''' The pending text is "Venter" plus the transaction ID, an optional whole-krone amount and
        ''' an optional out time. For example, amount100 2550 gives " 25 kr" by integer division,
        ''' and a negative amount omits the sum.
        ''' </summary>
        Public Function ViewData(ByVal exI As InCheckData, ByVal mi As MainFormInterface) As ArrayList
            ViewData = New ArrayList
            ViewData.Add(Me.ID)
            ViewData.Add(Me.deviceID)
            ViewData.Add(CardNbrxxxx(Me.cardNbr))
            ViewData.Add(Me.runningnbr)
            If mi.RegNrWithInchk Then
                ViewData.Add(Me.regNr)
            End If
            If mi.multiTakst Then
                ViewData.Add(Me.takst)
            End If
            ViewData.Add(Me.indTime.ToShortDateString & " " & Me.indTime.ToLongTimeString)
            If Me.payTime = Nothing Then
                If exI Is Nothing Then
                    ViewData.Add("- -")
                Else
                    Dim tmp As String = "Venter " & exI.transactionID
                    If exI.amount100 > -1 Then
                        tmp &= " " & (exI.amount100 \ 100).ToString & " kr"
                    End If
                    If exI.outTime.HasValue Then
                        tmp &= exI.outTime.Value.ToString(" dd-MM-yyyy HH:mm")
                    Else
                        tmp &= " - -"
                    End If

                    ViewData.Add(tmp)
                End If
            Else
                ViewData.Add(Me.payTime.ToShortDateString & " " & Me.payTime.ToLongTimeString)
            End If
        End Function
    End Class

#End Region


#Region "Henter Data InCheck"
    ''' <summary>
    ''' Returns an empty list if no reader is opened. When several rows share a key, only the first
    ''' one read is kept.
    ''' </summary>
    Private Function GetInCheckData(ByVal fDt As Date, ByVal tDt As Date) As SortedList(Of String, InCheckData)
        Dim s As New SortedList(Of String, InCheckData)

        Dim r As SqlClient.SqlDataReader = SolBase.GetInstance.OpenDataReader(InCheckData.SqlSelect(fDt, tDt), Nothing)
        If r Is Nothing Then Return s
        Dim i As InCheckData
        Try
            While r.Read
                i = InCheckData.Parse(r)
                If s.IndexOfKey(i.Key) < 0 Then
                    s.Add(i.Key, i)
                End If
            End While
        Finally
            r.Close()
        End Try
        Return s
    End Function
    ''' <summary>
    ''' The key is built from the check-in's device, running number, card number and check-in time.
    ''' This must match how InCheckData.Parse forms Key for the lookup to succeed.
    ''' </summary>
    Private Function GetInCheck(ByVal sList As SortedList(Of String, InCheckData), _
                                      ByVal i As IndCheck) As InCheckData
        Dim v As InCheckData = Nothing
        If sList.TryGetValue(InCheckData.Key(i.deviceID, i.runningnbr, i.cardNbr, i.indTime), v) Then
            Return v
        End If

        Return Nothing
    End Function
#End Region

    Dim currentMaster As String = ""
    Dim lastChange As Long = -1

    Private m_sMessage As String = ""

    Private mProgressBarValue As Integer
    ''' <summary>
    ''' Clears the list and reloads the machines only when the master name or change stamp differs
    ''' from the previous call. A repeat call with the same values returns the control unchanged.
    ''' </summary>
    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        If lastChange <> changeAt Or currentMaster <> master Then
            listContext.ClearListView()
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function
End Class
End Namespace
