Imports System.Data.SqlClient
Imports Sydalor.Util.Data
Imports Sydalor.Util.Functions
Namespace UserControls
Public Class UserControlSoegIndCheck
    Implements PrintAndSave, MainUserinterface
    Private listContext As ListViewContextMenu
    Dim mFraDato As String
    Dim mTilDato As String
    ''' <summary>
    ''' One search result row. The raw database fields are kept alongside ref, which is the ordered
    ''' list of column texts given to the list view. The column positions in ref move with the
    ''' optional register-number and tariff-type columns, so any method that indexes into ref or the
    ''' list view sub-items has to apply the same offsets.
    ''' </summary>
    Private Class InData
        ''' <summary>
        ''' The nr field holds the running number. The automat field holds the device ID. The ref
        ''' list must be built with exactly the column order used by HentOgVisData, because
        ''' SetPostpay and the click handlers find cells by position.
        ''' </summary>
        Public id, automat, nr As Int64, indTid As DateTime, processed As Boolean, kortnr As String, udTid As DateTime, ref As ArrayList, regnr As String
        Public beloeb As String = ""
        Public takstType As String = ""
        Public rabatKode As String = ""
        Public rabatType As String = ""
        Public phoneNr As String = ""
        Public phoneStore As Boolean = False
        ''' <summary>
        ''' Builds an InData from one incheck reader row and fills ref with the visible column
        ''' texts. Any exception, such as a running number that CLng cannot convert, makes it return
        ''' Nothing, and the caller then drops the row.
        ''' </summary>
        Public Shared Function ParseIndChk(ByVal re As SqlClient.SqlDataReader, ByVal mi As MainFormInterface) As InData
            Dim res As New InData
            Try
                'SELECT ID,DeviceID,runningnbr, cardNbr,TransactionTimeStampDT,processed,paytime , regnumber, takstType,[rabatKode],[rabatType],[phoneNr],[phoneStore]
                res.id = re.GetInt64(0)
                res.automat = re.GetInt64(1)
                ' The running number is stored as text in the database and is converted here. A
                ' non-numeric value throws, which reaches the Catch below.
                res.nr = CLng(re.GetString(2))
                res.kortnr = re.GetString(3)
                res.indTid = re.GetDateTime(4)
                ' Optional columns are null-checked so that a missing value becomes False or an
                ' empty string instead of an exception. Column 6 (paytime) is selected but never
                ' read.
                If re.IsDBNull(5) Then
                    res.processed = False
                Else
                    res.processed = re.GetBoolean(5)
                End If
                If re.IsDBNull(7) Then
                    res.regnr = ""
                Else
                    res.regnr = re.GetString(7)
                End If
                If re.IsDBNull(8) Then
                    res.takstType = ""
                Else
                    res.takstType = re.GetString(8)
                End If
                If re.IsDBNull(9) Then
                    res.rabatKode = ""
                Else
                    res.rabatKode = re.GetString(9)
                End If
                If re.IsDBNull(10) Then
                    res.rabatType = ""
                Else
                    res.rabatType = re.GetString(10)
                End If
                If re.IsDBNull(11) Then
                    res.phoneNr = ""
                Else
                    res.phoneNr = re.GetString(11)
                End If
                If re.IsDBNull(12) Then
                    res.phoneStore = False
                Else
                    res.phoneStore = re.GetBoolean(12)
                End If

                ' The order of items added here fixes the column positions. With both options off,
                ' the indexes are: 0 automat, 1 nr, 2 in-time, 3 card, 4 status, 5 out-time, 6
                ' amount. Register number and tariff type each push the later columns one place to
                ' the right.
                res.ref = New ArrayList
                res.ref.Add(res.automat)
                res.ref.Add(res.nr)
                If mi.RegNrWithInchk Then res.ref.Add(res.regnr)
                If mi.multiTakst Then
                    If String.IsNullOrEmpty(res.takstType) Then
                        res.ref.Add("")
                    Else
                        ' A tariff code that is not in takstTyper is shown as the raw code. A
                        ' known code is shown as its Tekst.
                        If mi.takstTyper.IndexOfKey(res.takstType) < 0 Then
                            res.ref.Add(res.takstType)
                        Else
                            res.ref.Add(mi.takstTyper(res.takstType).Tekst)
                        End If
                    End If
                End If
                res.ref.Add(res.indTid.ToString("dd-MM-yyyy HH:mm:ss"))
                res.ref.Add(CardNbrxxxx(res.kortnr))
                ' Status is "INDE" until the row is processed. Only after that does the stored
                ' status text appear.
                res.ref.Add(res.Status)
                ' These two placeholders are the out-time and amount cells. SetPostpay overwrites
                ' them later for processed rows.
                res.ref.Add("")
                res.ref.Add("")
                If mi.rabatkode Then
                    res.ref.Add(res.rabatKode)
                    res.ref.Add(mi.RabatkodeTxt(res.rabatType))
                End If
                If mi.phone Then
                    res.ref.Add(MaskPhone(res.phoneNr))
                    res.ref.Add(StorePhone(res.phoneStore))
                End If
            Catch ex As Exception
                Return Nothing
            End Try
            Return res
        End Function
        ''' <summary>
        ''' Copies out-time, amount and status from a PostPayment reader row into the fields and
        ''' into the matching ref cells. It rebuilds the status index as 4 plus one for each
        ''' optional column, the same way ParseIndChk laid the cells out. An exception is swallowed,
        ''' so any cells already written stay updated and the rest keep their placeholders.
        ''' </summary>
        Public Sub SetPostpay(ByVal re As SqlClient.SqlDataReader, ByVal mi As MainFormInterface)
            'incheck_ID, RunningNbr, TransactionTimeStampIncheckDT, TransactionTimeStampOutcheckDT, Amount,amount100, Status 
            Dim ix As Integer
            Dim St As String
            Try
                If re.IsDBNull(3) Then
                    ' A null out-time becomes DateTime with zero ticks, and the Ticks < 10 test
                    ' below later shows that value as an empty cell.
                    udTid = New DateTime(0)
                Else
                    udTid = re.GetDateTime(3)
                End If
                beloeb = If(re.IsDBNull(4), "", re.GetString(4))
                ' With OreInAmount, the amount is built from the integer hundredths column. For
                ' example, 12345 gives "123,45" and 5 gives "0,05". If that column is null, a
                ' non-empty text amount just gets ",00" appended.
                If mi.OreInAmount Then
                    If re.IsDBNull(5) Then
                        If beloeb.Length > 0 Then beloeb &= ",00"
                    Else
                        Dim IN64 As Int64 = re.GetInt64(5)
                        beloeb = (IN64 \ 100).ToString & "," & (IN64 Mod 100).ToString("0#")
                    End If
                End If
                St = If(re.IsDBNull(6), "", re.GetString(6))
                ' A status of "INDE", or an empty status, leaves mStatus at its default "UDE", so
                ' a processed row never shows "INDE".
                If Not String.IsNullOrEmpty(St) AndAlso St <> "INDE" Then mStatus = St
                ix = 4
                If mi.RegNrWithInchk Then ix += 1
                If mi.multiTakst Then ix += 1
                ref.Item(ix) = Me.Status
                ix += 1
                If udTid.Ticks < 10 Then
                    ref.Item(ix) = ""
                Else
                    ref.Item(ix) = udTid.ToString("dd-MM-yyyy HH:mm:ss")
                End If
                ix += 1
                ref.Item(ix) = beloeb
            Catch ex As Exception
                'nothing
            End Try

        End Sub


        ''' <summary>
        ''' Unprocessed rows always report "INDE". Processed rows report whatever status SetPostpay
        ''' stored, or "UDE" if it stored none.
        ''' </summary>
        Public ReadOnly Property Status As String
            Get
                If processed Then
                    Return mStatus
                Else
                    Return "INDE"
                End If
            End Get
        End Property

        Private mStatus As String = "UDE"

        ''' <summary>
        ''' Returns the text "gemt" for a true flag and an empty string otherwise, for the
        ''' phone-store column.
        ''' </summary>
        Private Shared ReadOnly Property StorePhone(ByVal phoneStore As Boolean) As Object
            Get

                If phoneStore Then
                    Return "gemt"
                Else
                    Return ""
                End If
            End Get
        End Property
        ''' <summary>
        ''' Masks a phone number by keeping a few leading digits and the last two. Lengths under 5
        ''' become all X. Lengths 5 to 8 keep 2 leading digits, so "12345678" becomes "12XXXX78".
        ''' Longer numbers keep le-7 leading digits, which always leaves exactly five X in the
        ''' middle. For example, a 10-digit number keeps 3 leading and 2 trailing digits.
        ''' </summary>
        Private Shared Function MaskPhone(ByVal phoneNr As String) As Object
            Dim le As Int32
            Dim pa As Int32
            le = phoneNr.Length
            If le < 5 Then
                Return "".PadLeft(le, "X"c)
            Else

                If le < 9 Then
                    pa = 2
                Else
                    pa = le - 7
                End If
                Return phoneNr.Substring(0, pa) & "X".PadLeft(le - pa - 2, "X"c) & phoneNr.Substring(le - 2)
            End If

        End Function

        ''' <summary>
        ''' Query text for the RegNumbers table. The column order here matches the positions read by
        ''' ParseRegNr.
        ''' </summary>
        Public Shared ReadOnly Property SeltectReg As String
            Get
                Return "SELECT [ID],[DeviceID],[RegNumber],[InTime],[pTime] FROM [dbo].[RegNumbers] "
            End Get
        End Property

        ''' <summary>
        ''' Builds a prepaid register-number row. Its out-time is the in-time plus pTime seconds,
        ''' and it counts as processed once that moment has passed. Column 1 is the text "Forud"
        ''' instead of a number, which the double-click handler uses to skip these rows. The nr
        ''' value -1 marks that there is no running number.
        ''' </summary>
        Public Shared Function ParseRegNr(ByVal re As SqlClient.SqlDataReader, ByVal mi As MainFormInterface) As InData
            Dim reg As New InData
            reg.id = re.GetInt64(0)
            reg.automat = re.GetInt64(1)
            reg.regnr = re.GetString(2)
            reg.indTid = re.GetDateTime(3)
            reg.udTid = reg.indTid.AddSeconds(re.GetInt64(4))
            reg.processed = reg.udTid <= DateTime.Now
            reg.nr = -1
            'List of stuff that will came in the listboxitem
            Dim lst As New ArrayList
            lst.Add(reg.automat)
            lst.Add("Forud")
            lst.Add(reg.regnr)
            If mi.multiTakst Then lst.Add("")
            lst.Add(reg.indTid.ToString("dd-MM-yyyy HH:mm:ss"))
            lst.Add("")
            lst.Add(reg.Status)
            lst.Add(reg.udTid.ToString("dd-MM-yyyy HH:mm:ss"))
            lst.Add("")
            reg.ref = lst
            Return reg
        End Function
    End Class
    ''' <summary>
    ''' mainInt must be set before InitializeComponent and before the menu items are created,
    ''' because the later methods read its feature flags. The context menu gets a separator and a
    ''' receipt-print entry. Init shows or hides both of them.
    ''' </summary>
    Public Sub New(ByVal mi As MainFormInterface)
        MyBase.New()

        mainInt = mi
        InitializeComponent()
        listContext = New ListViewContextMenu(Me.ListViewSoegIndchk, GroupBoxSoegIndcheck.Tag.ToString, Me)
        mLmenu1 = listContext.AddMenu("-", Nothing, False)
        mPrintKvit = listContext.AddMenu("Udskriv kvittering", New EventHandler(AddressOf mPrintKvit_Click), True)
    End Sub
#Region "Frame is visible"

#Region "Visible detection"
    Dim mSaveColumnWidth As Boolean = False

    ''' <summary>
    ''' Lays out the search fields left to right, starting 20 pixels after the check-in box. The
    ''' register-number field appears only when check-ins carry register numbers. When it is hidden,
    ''' its text is cleared so that a leftover value cannot filter the next search, and the
    ''' card-number field moves left into its place.
    ''' </summary>
    Private Sub ShowRegnr()
        Dim Le As Int32 = tbIndChk.Left + tbIndChk.Width + 20
        If mainInt.RegNrWithInchk Then
            LabelRegnr.Visible = True
            LabelRegnr.Left = Le
            tbRegnr.Visible = True
            tbRegnr.Left = LabelRegnr.Left + LabelRegnr.Width
            Le = tbRegnr.Left + tbRegnr.Width
        Else
            LabelRegnr.Visible = False
            tbRegnr.Visible = False
            tbRegnr.Text = ""
        End If
        LabelKortNr.Left = Le
        tbKortnr.Left = LabelKortNr.Left + LabelKortNr.Width
    End Sub
    ''' <summary>
    ''' Column widths are saved when the control is hidden, but only after it has been shown at
    ''' least once. That way, widths are never written from a control that was never displayed.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                SaveColumnWidth(mUserControlName, Me.ListViewSoegIndchk)
            End If
        End If
    End Sub

#End Region
#End Region

#Region "Init"
    ''' <summary>
    ''' Prepares the control for a new master. It fills the automat list, shows the automat count in
    ''' the label, and sets the start date 14 days before the end date. The dates are stored in a
    ''' two-digit-year format here. HentOgVisData later replaces them with four-digit years.
    ''' </summary>
    Private Sub Init()
        Me.UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(True, Nothing)
        LabelAutomater.Text = LabelAutomater.Tag.ToString & " " & UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count
        DateTimePickerFraDato.Value = DateTimePickerTilDato.Value.AddDays(-14)
        mFraDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerFraDato.Value, DateFunctions.Delimiter.Dash)
        mTilDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerTilDato.Value, DateFunctions.Delimiter.Dash)
        mPrintKvit.Visible = glb_useKvittering
        mLmenu1.Visible = glb_useKvittering
        ShowRegnr()
    End Sub

#End Region

    Private Sub PictureBoxClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub
    ''' <summary>
    ''' Turns user input into SQL conditions on the given field. Single quotes are doubled so the
    ''' text stays inside the N'...' literal. Without * or ?, it returns an equality test. With
    ''' them, each non-empty piece becomes its own LIKE test. For example, "AB*12" gives LIKE 'AB%'
    ''' and LIKE '%12'. Both wildcards act as %, so ? is not limited to one character here. Empty or
    ''' blank input returns an empty string, which adds no condition.
    ''' </summary>
    Private Function StringSelect(ByVal felt As String, ByVal inStr As String) As String
        inStr = inStr.Trim
        If inStr.Length < 1 Then Return ""
        inStr = inStr.Replace("'", "''")
        Dim s As New System.Text.StringBuilder
        Dim item As String
        Dim items() As String
        Dim newstr As String
        s.Length = 0
        items = inStr.Split("*?".ToCharArray)
        If items.Length < 2 Then
            s.Append(" and (" & felt & " = N'" & inStr & "') ")
            Return s.ToString
        End If

        Dim lastix As Integer = items.Length - 1
        For ix As Int32 = 0 To lastix
            If items(ix).Length > 0 Then
                If ix > 0 Then
                    newstr = "%" + items(ix)
                Else
                    newstr = items(ix)
                End If
                If ix < lastix Then newstr += "%"
                items(ix) = newstr
            End If
        Next
        For Each item In items
            If item.Length > 0 Then
                s.Append("  and (" & felt & " like N'" & item & "')")
            End If
        Next
        Return s.ToString
    End Function

    ''' <summary>
    ''' Makes keys unique in the time-sorted list by moving a duplicate timestamp forward one tick
    ''' at a time. Two rows with the same in-time are therefore both kept, one tick apart.
    ''' </summary>
    Private Shared Function NextFreeKey(ByVal lst As SortedList(Of DateTime, ArrayList), ByVal key As DateTime) As DateTime
        While lst.ContainsKey(key)
            key = key.AddTicks(1)
        End While
        Return key
    End Function

    ''' <summary>
    ''' Runs a full search and refills the list view. It defines the columns, queries incheck with
    ''' the date, number, register and card filters, and adds PostPayment details for processed
    ''' rows. When enabled, it also adds prepaid register-number rows. All rows are sorted by
    ''' in-time and shown newest first.
    ''' </summary>
    Private Sub HentOgVisData()
        Dim lst As New ArrayList
        Dim cw As Integer
        Dim indDat As New SortedList(Of DateTime, ArrayList)
        LabelCount.Text = "0"
        System.Windows.Forms.Application.DoEvents()

        Cursor = Cursors.WaitCursor
        cw = GetColumnWidth(mUserControlName, "Automat")
        lst.Add(New MyListView.ColumnStruct("Automat", cw, HorizontalAlignment.Left))
        cw = GetColumnWidth(mUserControlName, "Nr")
        lst.Add(New MyListView.ColumnStruct("Nr", cw, HorizontalAlignment.Left))
        If mainInt.RegNrWithInchk Then
            cw = GetColumnWidth(mUserControlName, "Regnr.")
            lst.Add(New MyListView.ColumnStruct("Regnr.", cw, HorizontalAlignment.Left))
        End If
        If mainInt.multiTakst Then
            cw = GetColumnWidth(mUserControlName, "Taksttype")
            lst.Add(New MyListView.ColumnStruct("Taksttype", cw, HorizontalAlignment.Center))
        End If
        cw = GetColumnWidth(mUserControlName, "Indcheck tid")
        lst.Add(New MyListView.ColumnStruct("Indcheck tid", cw, HorizontalAlignment.Left))
        cw = GetColumnWidth(mUserControlName, "Kortnummer")
        lst.Add(New MyListView.ColumnStruct("Kortnummer", cw, HorizontalAlignment.Left))
        cw = GetColumnWidth(mUserControlName, "Status")
        lst.Add(New MyListView.ColumnStruct("Status", cw, HorizontalAlignment.Left))
        cw = GetColumnWidth(mUserControlName, "Udcheck tid")
        lst.Add(New MyListView.ColumnStruct("Udcheck tid", cw, HorizontalAlignment.Left))
        cw = GetColumnWidth(mUserControlName, "Beløb")
        lst.Add(New MyListView.ColumnStruct("Beløb", cw, HorizontalAlignment.Left))
        If mainInt.rabatkode Then
            cw = GetColumnWidth(mUserControlName, "Rabatkode")
            lst.Add(New MyListView.ColumnStruct("Rabatkode", cw, HorizontalAlignment.Left))
            cw = GetColumnWidth(mUserControlName, "Rabat")
            lst.Add(New MyListView.ColumnStruct("Rabat", cw, HorizontalAlignment.Left))
        End If
        ' If no automat is ticked, all are selected, so the device filter is never empty.
        Dim drListe As New List(Of Int64)
        drListe = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID
        If drListe.Count = 0 Then
            UserControlCheckedListBoxAutomater1.SelectAll()
            drListe = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID
        End If

        Dim startAfGrp As Boolean = False
        mFraDato = DateFunctions.FormatDateDD_MM_YYYY(DateTimePickerFraDato.Value, DateFunctions.Delimiter.Dash)
        mTilDato = DateFunctions.FormatDateDD_MM_YYYY(DateTimePickerTilDato.Value, DateFunctions.Delimiter.Dash)
        Dim selStr As String = "SELECT ID,DeviceID,runningnbr, cardNbr,TransactionTimeStampDT,processed,paytime , regnumber, takstType,[rabatKode],[rabatType],[phoneNr],[phoneStore] FROM incheck " _
&  " where (TransactionTimeStampDT between  convert(DATETIME,'" & mFraDato & " 00:00:00',105) and convert(DATETIME,'" & mTilDato & " 23:59:59',105))"
        If tbIndChk.Text.Length > 0 Then selStr += " and (RunningNbr = N'" & tbIndChk.Text.Replace("'", "''") & "') "
        If mainInt.RegNrWithInchk And tbRegnr.Text <> "" Then selStr += StringSelect("regnumber", tbRegnr.Text)
        If tbKortnr.Text.Length > 0 Then selStr += StringSelect("cardNbr", tbKortnr.Text)
        ' The text returned by devList completes the DeviceID condition. The closing parenthesis
        ' is appended on the next line.
        selStr += " AND (DeviceID " & LandeVik.Classes.InCheck.devList(drListe)
        selStr += ") ORDER BY TransactionTimeStampDT DESC"
        Dim SBInst As SolBase = SolBase.GetInstance
        Dim myC As New SqlCommand
        myC.Connection = SBInst.DBConnection
        ' The shared connection is opened only if it is not already open. The same command object
        ' is reused for the second query.
        If SBInst.IsOpen = False Then myC.Connection.Open()
        myC.CommandText = selStr
        Dim reader As SqlClient.SqlDataReader
        Dim dat As InData
        Dim indchks As New SortedList(Of Int64, InData)
        reader = myC.ExecuteReader()
        While reader.Read
            dat = InData.ParseIndChk(reader, mainInt)
            ' On top of the SQL filter, the card number is matched with the VB Like operator
            ' against the raw input. Here * and ? keep their own Like meanings, and a row that
            ' does not match is dropped.
            If dat IsNot Nothing AndAlso tbKortnr.Text.Length > 0 AndAlso Not dat.kortnr Like tbKortnr.Text Then dat = Nothing
            If dat IsNot Nothing Then
                indDat.Add(NextFreeKey(indDat, dat.indTid), dat.ref)
                ' Only processed check-ins are kept by ID, because only they are looked up in
                ' PostPayment.
                If dat.processed Then indchks.Add(dat.id, dat)
            End If
        End While
        reader.Close()
        If indchks.Count > 0 Then
            'Indcheck: Postpayment
            selStr = "SELECT Incheck_ID, RunningNbr, TransactionTimeStampIncheckDT, TransactionTimeStampOutcheckDT, Amount,amount100, Status "
            selStr += "FROM PostPayment WHERE     (Incheck_ID "
            ' A single ID uses "=", and several IDs are joined into an IN list. The last ")"
            ' closes the parenthesis opened before Incheck_ID.
            If indchks.Count = 1 Then
                selStr += "= "
                dat = indchks.Values(0)
                selStr += dat.id.ToString
            Else
                selStr += "IN ( "
                startAfGrp = False

                For Each dat In indchks.Values
                    If startAfGrp Then
                        selStr += "," & dat.id.ToString
                    Else
                        startAfGrp = True
                        selStr += dat.id.ToString
                    End If
                Next
                selStr += ")"
            End If
            selStr += ")"
            myC.CommandText = selStr
            reader = myC.ExecuteReader()
            Dim pay As Int64
            Dim ix As Int32
            While reader.Read
                pay = reader.GetInt64(0)
                ' Each check-in is removed after its first PostPayment row is applied. If
                ' PostPayment has more rows for the same ID, the later ones find no match and are
                ' ignored.
                ix = indchks.IndexOfKey(pay)
                If ix > -1 Then
                    dat = indchks.Item(pay)
                    dat.SetPostpay(reader, mainInt)
                    indchks.RemoveAt(ix)
                End If
            End While
            reader.Close()
        End If
        ' Prepaid register-number rows are merged in only when this feature is on and a register
        ' number was entered. They use the same date span and register filter. Their column order
        ' follows the incheck rows, so they sort together with them.
        If mainInt.InchkRegnrFromCoin And Not String.IsNullOrEmpty(tbRegnr.Text) Then
            Dim per = " between convert(DATETIME,'" & mFraDato & " 00:00:00',105) and convert(DATETIME,'" & mTilDato & " 23:59:59',105)"
            Dim ind = LandeVik.Classes.InCheck.RegnrList(drListe, per, StringSelect("[RegNumber]", tbRegnr.Text))
            For Each sbs In ind
                Dim lstRow As New ArrayList
                lstRow.Add(sbs.device)
                lstRow.Add(sbs.forudTxt)
                lstRow.Add(sbs.regnr)
                If mainInt.multiTakst Then lstRow.Add(mainInt.TakstTypeTxt(sbs.takstType))
                lstRow.Add(sbs.inTimeStr)
                lstRow.Add("") 'cardnr
                ' Status is "UDE" once the paid time has run out, otherwise "INDE".
                If sbs.maxTime < DateTime.Now Then lstRow.Add("UDE") Else lstRow.Add("INDE")
                lstRow.Add(sbs.maxTimeStr)
                If mainInt.OreInAmount Then
                    ' For example, an amount100 of 705 is shown as "7,05". Without OreInAmount,
                    ' only the whole-unit part (7) is shown.
                    lstRow.Add((sbs.amount100 \ 100).ToString & "," & (sbs.amount100 Mod 100).ToString.PadLeft(2, "0"c))
                Else
                    lstRow.Add(sbs.amount100 \ 100)
                End If
                If mainInt.rabatkode Then
                    lstRow.Add(sbs.rabatKode)
                    lstRow.Add(mainInt.RabatkodeTxt(sbs.rabatType))
                End If
                indDat.Add(NextFreeKey(indDat, sbs.inTime), lstRow)
            Next
        End If
        Dim indColl As New ArrayList
        Dim ix1 As Integer
        ' The SortedList is ascending by time, so reading it backwards puts the newest rows first.
        For ix1 = indDat.Count - 1 To 0 Step -1
            indColl.Add(indDat.Values(ix1))
        Next
        LabelCount.Text = indColl.Count.ToString
        listContext.ListViewShow = New MyListView(Me.ListViewSoegIndchk, lst, indColl)
        listContext.ListViewShow.Display(listContext)
        ExitProgressBar()
        Me.Cursor = Cursors.Default
        mPrintKvit.Enabled = False 'Skal forvælges inDet en element er valgt
    End Sub


    ''' <summary>
    ''' Shows the progress bar and its counters, and resets the count to zero against the given
    ''' maximum.
    ''' </summary>
    Private Sub InitProgressBar(ByVal pMaxCount As Integer)
        ProgressBarVisible(True)
        TextBoxCount.Text = "0"
        TextBoxAfMax.Text = "af " & pMaxCount
        mProgressBarValue = 0
        With ProgressBar1
            .Minimum = 0
            .Maximum = pMaxCount
            .Value = mProgressBarValue
        End With
    End Sub
    Private Sub ExitProgressBar()
        ProgressBarVisible(False)
    End Sub

    ''' <summary>
    ''' Steps the progress count by one and repaints. DoEvents lets the form update while the
    ''' caller's loop is still running.
    ''' </summary>
    Private Sub UpdateProgressBar()
        mProgressBarValue = mProgressBarValue + 1
        TextBoxCount.Text = mProgressBarValue.ToString
        ProgressBar1.Value = mProgressBarValue
        ProgressBar1.Refresh()
        TextBoxCount.Refresh()
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub ProgressBarVisible(ByVal pVisible As Boolean)
        ProgressBar1.Visible = pVisible
        TextBoxCount.Visible = pVisible
        TextBoxAfMax.Visible = pVisible
    End Sub

    ''' <summary>
    ''' A search needs at least one criterion: a check-in number, a card number, or a register
    ''' number when register numbers are in use. The message lists only the fields that are
    ''' available.
    ''' </summary>
    Private Sub ButtonSoeg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSoeg.Click
        If tbIndChk.Text.Length < 1 And tbKortnr.Text.Length < 1 Then
            If mainInt.RegNrWithInchk Then
                If tbRegnr.Text.Length < 1 Then
                    MessageBox.Show(Me, "Indtast minimum et indcheckningsnummer, en del af et registreringsnummer eller del af et kortnummer", "Information", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Return
                End If
            Else
                If tbKortnr.Visible Then
                    MessageBox.Show(Me, "Indtast minimum et indcheckningsnummer eller del af kortnummer", "Information", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    MessageBox.Show(Me, "Indtast minimum et indcheckningsnummer", "Information", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If

                Return
            End If

        End If

        HentOgVisData()
    End Sub


    ''' <summary>
    ''' The print header is the date span from the last search, or from Init if no search has run
    ''' yet.
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim txt As New System.Text.StringBuilder
        txt.Append(mFraDato & " - " & mTilDato)
        Return txt.ToString
    End Function

    Private mUserControlName As String = "USERCONTROLSOEGINDCHECK"
    Private mainInt As MainFormInterface
    Private mProgressBarValue As Integer

    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

    Private currentMaster As String = ""
    Private lastChange As Int64 = -1
    ''' <summary>
    ''' Clears the list and re-runs Init only when the master or the change stamp differs from the
    ''' last call. Repeated calls with the same values keep the current results.
    ''' </summary>
    Public Function ChangeMaster(ByVal master As String, ByVal changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        If changeAt <> lastChange Or currentMaster <> master Then
            Me.listContext.ClearListView()
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function

    ''' <summary>
    ''' Opens checkout only for a normal check-in that is still "INDE". Prepaid rows, whose column 1
    ''' starts with "For", are skipped. The status and in-time cells are found by the same
    ''' optional-column offsets used when the rows were built.
    ''' </summary>
    Private Sub ListViewSoegIndchk_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewSoegIndchk.DoubleClick
        If Me.ListViewSoegIndchk.SelectedItems.Count = 0 OrElse Me.ListViewSoegIndchk.SelectedItems(0).SubItems(1).Text.StartsWith("For", StringComparison.Ordinal) Then Exit Sub
        Dim ix As Int32
        ix = 4
        If mainInt.RegNrWithInchk Then ix += 1
        If mainInt.multiTakst Then ix += 1
        If Me.ListViewSoegIndchk.SelectedItems(0).SubItems(ix).Text.ToUpper <> "INDE" Then Exit Sub

        Dim aut As Int64
        aut = CType(ListViewSoegIndchk.SelectedItems.Item(0).SubItems(0).Text, Int64)
        Dim Nr As String = ListViewSoegIndchk.SelectedItems.Item(0).SubItems(1).Text
        Dim indTid As String = ""
        Dim regnr As String = ""
        Dim takst As String = ""

        If mainInt.RegNrWithInchk Then
            If mainInt.multiTakst Then
                regnr = ListViewSoegIndchk.SelectedItems.Item(0).SubItems(2).Text
                takst = ListViewSoegIndchk.SelectedItems.Item(0).SubItems(3).Text
                indTid = ListViewSoegIndchk.SelectedItems.Item(0).SubItems(4).Text
            Else
                regnr = ListViewSoegIndchk.SelectedItems.Item(0).SubItems(2).Text
                indTid = ListViewSoegIndchk.SelectedItems.Item(0).SubItems(3).Text
            End If
        Else
            If mainInt.multiTakst Then
                takst = ListViewSoegIndchk.SelectedItems.Item(0).SubItems(2).Text
                indTid = ListViewSoegIndchk.SelectedItems.Item(0).SubItems(3).Text
            Else
                indTid = ListViewSoegIndchk.SelectedItems.Item(0).SubItems(2).Text
            End If
            regnr = ""
        End If

        mainInt.ShowCheckOut(aut, Nr, regnr, takst, indTid, Me)

        Exit Sub
    End Sub

    Private Sub mPrintKvit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Printing needs a selected row that is not "INDE" and has a numeric running number. This
        ' leaves out prepaid rows, whose column 1 is text.
        If Me.ListViewSoegIndchk.SelectedItems.Count = 0 OrElse Me.ListViewSoegIndchk.SelectedItems(0).SubItems(4 + If(mainInt.RegNrWithInchk, 1, 0) + If(mainInt.multiTakst, 1, 0)).Text.ToUpper = "INDE" OrElse Not IsNumeric(Me.ListViewSoegIndchk.SelectedItems(0).SubItems(1).Text) Then Exit Sub

        'Create assignment between Kvittering and selected Indchecking
        Dim pD As PrintKvitteringData
        pD = PrintKvitteringData.LoadData("kvittering")
        If (pD.name.text.Length < 1) Then pD.name.text = currentMaster
        Dim kvit As New PrintKvittering(pD)
        kvit.runNr = Integer.Parse(ListViewSoegIndchk.SelectedItems.Item(0).SubItems(1).Text)
        ' ix counts the optional columns in front of the in-time. With both enabled, ix is 2, so
        ' the tariff is at 3, in-time at 4, card at 5, out-time at 7 and amount at 8.
        Dim ix As Integer = 0
        If mainInt.RegNrWithInchk Then
            ix += 1
            kvit.regNr = ListViewSoegIndchk.SelectedItems.Item(0).SubItems(2).Text
        End If
        If mainInt.multiTakst Then
            ix += 1
            kvit.takst = ListViewSoegIndchk.SelectedItems.Item(0).SubItems(ix + 1).Text
        End If
        kvit.amountStr = ListViewSoegIndchk.SelectedItems.Item(0).SubItems(6 + ix).Text
        kvit.payTime = DateTime.Parse(ListViewSoegIndchk.SelectedItems.Item(0).SubItems(5 + ix).Text)
        kvit.startTime = DateTime.Parse(ListViewSoegIndchk.SelectedItems.Item(0).SubItems(2 + ix).Text)
        kvit.card = ListViewSoegIndchk.SelectedItems.Item(0).SubItems(3 + ix).Text
        ' The receipt uses the out-time cell as both the pay time and the end time. DateTime.Parse
        ' throws if that cell is empty.
        kvit.endTime = kvit.payTime
        Dim SB As SolBase
        SB = SolBase.GetInstance
        Dim comm As New SqlClient.SqlCommand
        comm.Connection = SB.DBConnection
        If SB.IsOpen = False Then comm.Connection.Open()
        'Get Tax
        kvit.SetFee(comm)
        kvit.Print()
    End Sub

    ''' <summary>
    ''' On right-click, receipt printing is enabled only over a row whose amount cell is filled. The
    ''' index 6, plus one for each optional column, points to that cell.
    ''' </summary>
    Private Sub ListViewSoegIndchk_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewSoegIndchk.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim li As ListViewItem
            Dim ix As Int32
            li = Me.ListViewSoegIndchk.GetItemAt(e.X, e.Y)
            If li Is Nothing Then
                mPrintKvit.Enabled = False
            Else
                ix = 6
                If mainInt.RegNrWithInchk Then ix += 1
                If mainInt.multiTakst Then ix += 1
                mPrintKvit.Enabled = li.SubItems(ix).Text.Length > 0

            End If

        End If
    End Sub

End Class
End Namespace
