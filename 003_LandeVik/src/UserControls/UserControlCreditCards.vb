' Builds fixed-width fuel-card settlement listings for a chosen card firm and date range, and can
' print an HTML invoice for them. Init fills the firm list from the configured ini files and sets
' both date pickers to yesterday. The update button runs a duplicate clean-up at most once an hour
' and validates the dates. It then loads the firm's transactions and passes them to one of four
' formatter methods, which write header, detail and trailer lines into the list box. When there is
' data, each formatter raises the firm's file number in its ini file and records that in
' mCanCancel, so the cancel button can step it back once. The save, print and invoice actions read
' the list box, the total text box and the current ini file number, so they only make sense after
' an update.
Imports IniFile
Imports Sydalor.Util.DataLayer
Imports Sydalor.Util.Functions
Namespace UserControls
''' <summary>
''' Plugs into the main form through MainUserinterface. The host calls ChangeMaster to get this
''' control and trigger Init, and the close picture hands the right panel back through the
''' MainFormInterface given to the constructor.
''' </summary>
Public Class UserControlCreditCards
    Implements MainUserinterface
    ''' <summary>
    ''' Selected from-date as dd.MM.yy text, passed to the transaction query. It is only updated
    ''' when the picker holds a day before today, so a rejected pick leaves the previous value in
    ''' place.
    ''' </summary>
    Private mFraDato As String
    ''' <summary>
    ''' Selected to-date as dd.MM.yy text, kept under the same rule as mFraDato.
    ''' </summary>
    Private mTilDato As String
    ''' <summary>
    ''' Transactions loaded by the last update. The formatter methods iterate it and use its count
    ''' to decide whether a file number is spent.
    ''' </summary>
    Private mALNoneTransAction As New ArrayList
    ''' <summary>
    ''' Integer sum of the transaction amounts from the last update. It is shown in
    ''' TextBoxAmountTotal and later parsed back by DanFaktura as the VAT-inclusive total.
    ''' </summary>
    Private mAmountTotal As Integer
    ''' <summary>
    ''' Number of transactions written by the last update. It feeds the trailer counts, the Metax
    ''' sequence numbers and the invoice quantity.
    ''' </summary>
    Private mCountTotal As Integer
    ''' <summary>
    ''' Only GetFilnavn assigns this field. The update handler uses a local variable of the same
    ''' name, so the save and print titles show the firm from the most recent GetFilnavn call.
    ''' </summary>
    Private mKortFirma As NoneTransActionTable.KortFirma
    ''' <summary>
    ''' Set by FillComboBoxCardFirm when the firm's ini file has at least one entry. The update
    ''' handler and GetFilnavn refuse a firm whose flag is False.
    ''' </summary>
    Private HydroTexacoEnabled, MetaxEnabled, OKEnabled, Q8Enabled As Boolean
    ''' <summary>
    ''' Which firm's ini counters the last update advanced. None means the cancel button has nothing
    ''' to undo.
    ''' </summary>
    Private mCanCancel As CanCancel = CanCancel.None
    Private Enum CanCancel
        None
        Hydro_Texaco
        OK
        Q8
        METAX
    End Enum

    ''' <summary>
    ''' Side on which MakeRightLengthWithSpacer pads. Before right-aligns the value, which is used
    ''' for zero-filled numbers. After left-aligns it, which is used for space-filled text.
    ''' </summary>
    Private Enum PutSpacer
        Before
        After
    End Enum

    ''' <summary>
    ''' Host form interface, used to hand the right panel back when the control is closed.
    ''' </summary>
    Private mainInt As MainFormInterface
    Public Sub New(mi As MainFormInterface)
        MyBase.New()

        mainInt = mi
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Master key and change stamp from the last ChangeMaster call. A change in either makes the
    ''' next call rerun Init.
    ''' </summary>
    Private currentMaster As String = ""
    Private lastChange As Long = -1
    ''' <summary>
    ''' Ticks 0 is the earliest DateTime, so the first update always runs the duplicate check.
    ''' </summary>
    Private lastDubChk As DateTime = New Date(0)
    ''' <summary>
    ''' Keeps CheckForFaktura from adding the separator and invoice menu item again when Init
    ''' reruns.
    ''' </summary>
    Private mFakturaMenuAdded As Boolean = False

    Protected Overrides Sub OnVisibleChanged(e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        If Visible Then
        Else
        End If

    End Sub
    Private Sub PictureClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub
    ''' <summary>
    ''' Setting the picker values fires their ValueChanged handlers. Yesterday passes those checks,
    ''' and the date fields are then set explicitly so they hold yesterday whether or not the events
    ''' ran.
    ''' </summary>
    Private Sub Init()
        FillComboBoxCardFirm()

        Dim mDate As Date = Now()
        ' Yesterday is the latest day the date handlers accept, because the day difference from
        ' now must be negative.
        DateTimePickerFraDato.Value = DateAdd(DateInterval.Day, -1, mDate)
        DateTimePickerTilDato.Value = DateTimePickerFraDato.Value
        mFraDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerFraDato.Value, DateFunctions.Delimiter.Dot)
        mTilDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerTilDato.Value, DateFunctions.Delimiter.Dot)

        Call CheckForFaktura()
    End Sub
    ''' <summary>
    ''' Adds the invoice print item to the list's context menu once any invoice setup rows exist.
    ''' Nothing is added when the query returns Nothing or no rows, and the flag stops a second add.
    ''' </summary>
    Private Sub CheckForFaktura()
        Dim mAL As New ArrayList
        ' Passes an always-true condition, so no row is filtered out.
        mAL = Faktura.HentAlle("1 = 1")
        If Not mAL Is Nothing Then
            If mAL.Count > 0 And Not mFakturaMenuAdded Then
                mFakturaMenuAdded = True
                ContextMenuListView.MenuItems.Add("-")
                ContextMenuListView.MenuItems.Add("Udskriv faktura", AddressOf UdskrivFaktura_Click)
            End If
        End If

    End Sub
    Private Sub UdskrivFaktura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.CheckUdskrivFaktura()
    End Sub
    ''' <summary>
    ''' Rebuilds the firm list in enum order, so an item's index equals the firm's enum value. The
    ''' update handler and GetFilnavn rely on this when they cast SelectedIndex back. Firms whose
    ''' global ini file is empty stay in the list, but in square brackets, and their enabled flag
    ''' stays False.
    ''' </summary>
    Private Sub FillComboBoxCardFirm()
        ComboBoxCardFirm.Items.Clear()

        ' Flags are cleared first, so a firm whose ini file has become empty since the last Init
        ' is disabled again.
        HydroTexacoEnabled = False
        MetaxEnabled = False
        OKEnabled = False
        Q8Enabled = False

        ' Enum.GetValues returns the values sorted by value. The index cast therefore holds as
        ' long as the enum values run 0, 1, 2 and so on without gaps.
        For Each e As NoneTransActionTable.KortFirma In [Enum].GetValues(GetType(NoneTransActionTable.KortFirma))
            Dim mEnumStr As String = "[" & e.ToString & "]"
            Select Case e
                Case NoneTransActionTable.KortFirma.Hydro_Texaco
                    If glbHydroTexacoIniFile.Count > 0 Then
                        HydroTexacoEnabled = True
                        mEnumStr = e.ToString
                    End If
                Case NoneTransActionTable.KortFirma.Metax
                    If glbMetaxIniFile.Count > 0 Then
                        MetaxEnabled = True
                        mEnumStr = e.ToString
                    End If
                Case NoneTransActionTable.KortFirma.OK
                    If glbOKIniFile.Count > 0 Then
                        OKEnabled = True
                        mEnumStr = e.ToString
                    End If
                Case NoneTransActionTable.KortFirma.Q8
                    If glbQ8IniFile.Count > 0 Then
                        Q8Enabled = True
                        mEnumStr = e.ToString
                    End If
            End Select
            ' Every enum value gets an item, including any not matched above. Such a value stays
            ' bracketed, and in the update handler's Select it loads nothing and shows no message.
            ComboBoxCardFirm.Items.Add(mEnumStr)
        Next

    End Sub

    ''' <summary>
    ''' Accepts only a day strictly before today. DateDiff in days from now is -1 for yesterday and
    ''' 0 for today, so today or later shows the message and leaves mFraDato unchanged, while the
    ''' picker still shows the rejected date.
    ''' </summary>
    Private Sub DateTimePickerFraDato_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePickerFraDato.ValueChanged
        If DateDiff(DateInterval.Day, Now(), DateTimePickerFraDato.Value) < 0 Then
            mFraDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerFraDato.Value, DateFunctions.Delimiter.Dot)
        Else
            MessageBox.Show("Fra datoen må ikke være idag eller ud i fremtiden", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the from-date handler, applied to mTilDato.
    ''' </summary>
    Private Sub DateTimePickerTilDato_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePickerTilDato.ValueChanged
        If DateDiff(DateInterval.Day, Now(), DateTimePickerTilDato.Value) < 0 Then
            mTilDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerTilDato.Value, DateFunctions.Delimiter.Dot)
        Else
            MessageBox.Show("Til datoen må ikke være idag eller ud i fremtiden", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole refresh: the hourly duplicate clean-up, a second date check, clearing of the
    ''' list and totals, then loading and formatting for the selected firm. With no firm selected,
    ''' only the count label is reset.
    ''' </summary>
    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click
        ' Forgetting the previous undo target here means Cancel can only roll back counters
        ' advanced by this update.
        mCanCancel = CanCancel.None
        LabelCount.Text = 0
        If ComboBoxCardFirm.SelectedIndex >= 0 Then
            ' Runs before the date checks, so the clean-up can happen even when the dates are then
            ' rejected.
            CheckDublet()

            ' The pickers are checked again because their handlers only warn. A rejected date
            ' stays in the picker and must stop the load here.
            If DateDiff(DateInterval.Day, Now(), DateTimePickerFraDato.Value) < 0 Then
                mTilDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerTilDato.Value, DateFunctions.Delimiter.Dot)
            Else
                MessageBox.Show("Fra datoen må ikke være idag eller ud i fremtiden", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If DateDiff(DateInterval.Day, Now(), DateTimePickerTilDato.Value) < 0 Then
                mTilDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerTilDato.Value, DateFunctions.Delimiter.Dot)

            Else
                MessageBox.Show("Til datoen må ikke være idag eller ud i fremtiden", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' Totals are reset here and summed again by the formatter, so they describe only this
            ' load.
            Cursor = Cursors.WaitCursor
            ListBoxNoneTransAction.Items.Clear()
            TextBoxAmountTotal.Text = ""
            mAmountTotal = 0
            mCountTotal = 0
            ProgressBar1.Visible = True
            Dim mKortFirma As NoneTransActionTable.KortFirma
            ' The list index is taken as the enum value; the fill order in FillComboBoxCardFirm
            ' makes the two match.
            mKortFirma = ComboBoxCardFirm.SelectedIndex
            ' Each branch loads the firm's transactions for the stored date strings and hands them
            ' to that firm's formatter. A firm without ini settings only gets a message and leaves
            ' the list empty.
            Select Case mKortFirma
                Case NoneTransActionTable.KortFirma.Hydro_Texaco
                    If HydroTexacoEnabled Then
                        mALNoneTransAction = NoneTransActionTableDeCrypt.HentByKortFirmaDeCrypt(mKortFirma, mFraDato, mTilDato)
                        Call HydroTexaco()
                    Else
                        MessageBox.Show("Inifil ikke udfyldt. Indstillinger benzinkort", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                Case NoneTransActionTable.KortFirma.Metax
                    If MetaxEnabled Then
                        mALNoneTransAction = NoneTransActionTableDeCrypt.HentByKortFirmaDeCrypt(mKortFirma, mFraDato, mTilDato)
                        Call Metax()
                    Else
                        MessageBox.Show("Inifil ikke udfyldt. Indstillinger benzinkort", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                Case NoneTransActionTable.KortFirma.OK
                    If OKEnabled Then
                        mALNoneTransAction = NoneTransActionTableDeCrypt.HentByKortFirmaDeCrypt(mKortFirma, mFraDato, mTilDato)
                        Call OK()
                    Else
                        MessageBox.Show("Inifil ikke udfyldt. Indstillinger benzinkort", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                Case NoneTransActionTable.KortFirma.Q8
                    If Q8Enabled Then
                        mALNoneTransAction = NoneTransActionTableDeCrypt.HentByKortFirmaDeCrypt(mKortFirma, mFraDato, mTilDato)
                        Call Q8()
                    Else
                        MessageBox.Show("Inifil ikke udfyldt. Indstillinger benzinkort", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
            End Select

            ' The count covers every list line, including header, trailer and total lines or the
            ' single "Ingen data" line, not just transactions.
            LabelCount.Text = ListBoxNoneTransAction.Items.Count
            ProgressBar1.Visible = False
            Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Writes "02" detail lines for each transaction, then inserts a "01" header at the top and
    ''' adds a "03" trailer with the totals. Header values come from the firm's ini file. LBnr and
    ''' FileNumber are raised by one only when there are transactions, so an empty period spends no
    ''' numbers.
    ''' </summary>
    Private Sub HydroTexaco()
        Dim mVirkSomhedsId As String = glbHydroTexacoIniFile.GetValue("AfsenderIdent")
        Dim mAfsenderIni As String = glbHydroTexacoIniFile.GetValue("AfsenderIni")
        Dim mLBnr As String = glbHydroTexacoIniFile.GetValue("LBnr")
        Dim mSENummer As String = glbHydroTexacoIniFile.GetValue("SENummer")
        Dim mVareNummer As String = glbHydroTexacoIniFile.GetValue("VareNummer")
        Dim mVareNavn As String = glbHydroTexacoIniFile.GetValue("VareNavn")
        Dim mKvantum As String = glbHydroTexacoIniFile.GetValue("Kvantum")
        Dim mRunningNbr As String = glbHydroTexacoIniFile.GetValue("FileNumber")

        ' The ini quantity is zero-filled on the left to 7 characters, so 5 becomes 0000005, and
        ' the same value goes on every detail line.
        mKvantum = MakeRightLengthWithSpacer(7, mKvantum, "0", PutSpacer.Before)

        If mALNoneTransAction.Count > 0 Then
            ' CInt needs a numeric ini value. The new value is read back, so the header and the
            ' text box show exactly what was stored.
            glbHydroTexacoIniFile.SetValue("LBnr", CInt(mLBnr) + 1)
            mLBnr = glbHydroTexacoIniFile.GetValue("LBnr")
            glbHydroTexacoIniFile.SetValue("FileNumber", CInt(mRunningNbr) + 1)
            mRunningNbr = glbHydroTexacoIniFile.GetValue("FileNumber")
            ' Marks the Hydro_Texaco counters as the ones ButtonCancel may step back.
            mCanCancel = CanCancel.Hydro_Texaco
        End If

        ' With data this is the number just assigned to this file; with no data the unchanged
        ' last-used number is shown.
        TextBoxFileNr.Text = mRunningNbr


        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = mALNoneTransAction.Count
        Dim mICount As Integer
        Dim mStr As New Text.StringBuilder

        Dim mCardNr As String
        Dim mDateStr As String
        Dim mTimeStr As String
        Dim mBeløb As String
        Dim mKvantum2 As String
        Dim mRunNumber As String

        For Each mNTA As NoneTransActionTable In mALNoneTransAction
            ' Card numbers are left-aligned in 20 characters with trailing spaces, and longer
            ' values are cut to their first 20 characters.
            mCardNr = MakeRightLengthWithSpacer(20, mNTA.CardNbr.ToString, " ", PutSpacer.After)
            mDateStr = DateFunctions.FormatDateYYYYMMDD(mNTA.TransactionTimeStampDT)
            ' Takes five characters from index 11 of the timestamp text, drops the colon and adds
            ' zero seconds. For text whose hour starts at index 11, 14:25 becomes 142500.
            mTimeStr = mNTA.TransactionTimeStampStr.Substring(11, 5).Replace(":", "") + "00"

            ' Padding runs on every pass. After the first pass the name already has 15 characters,
            ' so later passes leave it unchanged.
            mVareNavn = MakeRightLengthWithSpacer(15, mVareNavn, " ", PutSpacer.After)

            ' Amounts go out in hundredths, zero-filled to 9: a whole amount of 250 becomes 25000
            ' and then 000025000.
            mBeløb = (mNTA.Amount * 100).ToString
            mBeløb = MakeRightLengthWithSpacer(9, mBeløb, "0", PutSpacer.Before)
            mKvantum2 = (CInt(mNTA.Amount) * 10 * 2).ToString
            mKvantum2 = MakeRightLengthWithSpacer(9, mKvantum2, "0", PutSpacer.Before)
            ' The transaction's own running number, zero-filled to 7.
            mRunNumber = MakeRightLengthWithSpacer(7, mNTA.RunningNbr.ToString, "0", PutSpacer.Before)
            With mStr
                ' The builder is reused for every line, so it is emptied before each record is
                ' assembled.
                .Remove(0, mStr.Length)
                .Append("02")
                .Append(mCardNr)
                .Append(mDateStr)
                .Append(mTimeStr)
                .Append("00000000")
                .Append("                              ")
                .Append(mVareNummer)
                .Append(mVareNavn)
                .Append("+")
                .Append(mKvantum)
                .Append(mBeløb)
                .Append("000000000")
                .Append(mRunNumber)
                .Append("       ")
                .Append("       ")
                .Append("          ")
                .Append("                         ")
                .Append("DKK")
                .Append("0000000")
                .Append("00000")
                .Append("                                                          ")
            End With
            ListBoxNoneTransAction.Items.Add(mStr.ToString)
            ' mAmountTotal is an Integer, so the amount is converted as it is added. The trailer
            ' and the invoice both use this sum.
            mAmountTotal += mNTA.Amount
            mCountTotal += 1
            mICount += 1
            ' Progress runs from 0 to the transaction count set above, one step per record.
            ProgressBar1.Value = mICount
            mNTA = Nothing
            TextBoxAmountTotal.Text = mAmountTotal
        Next

        ' The header is only built when there is data. Insert(0) puts it ahead of the detail lines
        ' already in the list.
        If mALNoneTransAction.Count = 0 Then
            ListBoxNoneTransAction.Items.Add("Ingen data")
        Else
            mVirkSomhedsId = MakeRightLengthWithSpacer(30, mVirkSomhedsId, " ", PutSpacer.After)
            mAfsenderIni = MakeRightLengthWithSpacer(3, mAfsenderIni, " ", PutSpacer.After)
            ' LBnr here is the value just incremented, zero-filled to 6.
            mLBnr = MakeRightLengthWithSpacer(6, mLBnr, "0", PutSpacer.Before)
            mSENummer = MakeRightLengthWithSpacer(10, mSENummer, "0", PutSpacer.Before)
            With mStr
                .Remove(0, mStr.Length)
                .Append("01")
                .Append(DateFunctions.FormatDateYYYYMMDD(Today))
                .Append(mAfsenderIni)
                .Append(mVirkSomhedsId)
                .Append(mLBnr)
                .Append(mSENummer)
                ' 191 spaces pad the header to its fixed width.
                .Append(MakeRightLengthWithSpacer(191, "", " ", PutSpacer.After))
            End With
            ListBoxNoneTransAction.Items.Insert(0, mStr.ToString)

            ' The trailer total is the Integer sum in hundredths, zero-filled to 10, so a sum of
            ' 1250 gives 0000125000. The count that follows is zero-filled to 7.
            mBeløb = (mAmountTotal * 100).ToString
            mBeløb = MakeRightLengthWithSpacer(10, mBeløb, "0", PutSpacer.Before)

            mRunningNbr = mCountTotal.ToString
            mRunningNbr = MakeRightLengthWithSpacer(7, mRunningNbr, "0", PutSpacer.Before)
            With mStr
                .Remove(0, mStr.Length)
                .Append("03")
                .Append("0")
                .Append(mBeløb)
                .Append(mRunningNbr)
            End With
            ListBoxNoneTransAction.Items.Add(mStr.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Writes "1" detail records and one "2" trailer record. Only the ini FileNumber is advanced,
    ''' and only when there is data. Each detail line carries a six-digit sequence from mCountTotal
    ''' + 1, which starts at 000001 because the update handler reset the count.
    ''' </summary>
    Private Sub Metax()
        Dim mCardNr As String
        Dim mCardExp As String
        Dim mDateStr As String
        Dim mTimeStr As String
        Dim mBelob As String
        Dim mICount As Integer
        Dim mStr As New Text.StringBuilder
        Dim mVirkSomhedsId As String
        Dim mAntal As String
        Dim mDateStr2 As String
        Dim mTimeStr2 As String
        Dim mRunningNbr As String

        ' The customer name from the ini file is appended unpadded to every detail line and to the
        ' trailer.
        mVirkSomhedsId = glbMetaxIniFile.GetValue("CustomerName")
        mRunningNbr = glbMetaxIniFile.GetValue("FileNumber")

        If mALNoneTransAction.Count > 0 Then
            glbMetaxIniFile.SetValue("FileNumber", CInt(mRunningNbr) + 1)
            mRunningNbr = glbMetaxIniFile.GetValue("FileNumber")
            mCanCancel = CanCancel.METAX
        End If

        TextBoxFileNr.Text = mRunningNbr

        mRunningNbr = MakeRightLengthWithSpacer(3, mRunningNbr, "0", PutSpacer.Before)

        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = mALNoneTransAction.Count

        For Each mNTA As NoneTransActionTable In mALNoneTransAction
            ' Card left-aligned in 16 characters, cut if longer.
            mCardNr = MakeRightLengthWithSpacer(16, mNTA.CardNbr.ToString, " ", PutSpacer.After)
            mCardExp = MakeRightLengthWithSpacer(4, mNTA.CardExpires.ToString, " ", PutSpacer.After)
            ' Date as YYMMDD. The time is HHmm from index 11 of the timestamp text, and the record
            ' adds "00" for seconds.
            mDateStr = DateFunctions.FormatDateYYMMDD(mNTA.TransactionTimeStampDT)
            mTimeStr = mNTA.TransactionTimeStampStr.Substring(11, 5).Replace(":", "")
            mBelob = (mNTA.Amount * 100).ToString
            ' Amount in hundredths, zero-filled to 10.
            mBelob = MakeRightLengthWithSpacer(10, mBelob, "0", PutSpacer.Before)
            mDateStr2 = DateFunctions.FormatDateDD_MM_YY(mNTA.TransactionTimeStampDT, DateFunctions.Delimiter.Slash)
            mTimeStr2 = DateFunctions.FormatTimeHH_MM(mNTA.TransactionTimeStampDT, DateFunctions.Delimiter.Colon)
            ' Sequence number: for the third transaction mCountTotal is 2 here, which gives
            ' 000003.
            mAntal = mCountTotal + 1
            mAntal = MakeRightLengthWithSpacer(6, mAntal, "0", PutSpacer.Before)
            With mStr
                .Remove(0, mStr.Length)
                .Append("1")
                .Append("                ")
                .Append(mCardNr)
                .Append(mAntal)
                .Append(mDateStr)
                .Append(mTimeStr)
                .Append("00")
                .Append(mBelob)
                .Append("DKK")
                .Append(mVirkSomhedsId)
            End With
            ListBoxNoneTransAction.Items.Add(mStr.ToString)
            mAmountTotal += mNTA.Amount
            mCountTotal += 1
            mICount += 1
            ProgressBar1.Value = mICount
            mNTA = Nothing
            TextBoxAmountTotal.Text = mAmountTotal
        Next

        If mALNoneTransAction.Count = 0 Then
            ListBoxNoneTransAction.Items.Add("Ingen data")
        Else
            ' Trailer total in hundredths, zero-filled to 10, followed by the currency and the
            ' customer name.
            mBelob = (mAmountTotal * 100).ToString
            mBelob = MakeRightLengthWithSpacer(10, mBelob, "0", PutSpacer.Before)
            With mStr
                .Remove(0, mStr.Length)
                .Append("2")
                .Append(mBelob)
                .Append("DKK")
                .Append(mVirkSomhedsId)
            End With
            ListBoxNoneTransAction.Items.Add(mStr.ToString)
        End If
    End Sub
    ''' <summary>
    ''' Writes "E" detail records and one "T" trailer. The file number, zero-filled to 3, goes into
    ''' every detail line. The trailer instead carries the transaction count, zero-filled to 4,
    ''' reusing mRunningNr once the loop is done.
    ''' </summary>
    Private Sub OK()
        Dim mCardNr As String
        Dim mCardExp As String
        Dim mDateStr As String
        Dim mTimeStr As String
        Dim mBelob As String

        ' Account text, appended after the "N" flag in each detail line.
        Dim mAccountStr As String = glbOKIniFile.GetValue("ParkenB")
        Dim mDateStr2 As String
        Dim mTimeStr2 As String
        Dim mICount As Integer
        Dim mStr As New Text.StringBuilder
        Dim mVirkSomhedsId As String = glbOKIniFile.GetValue("CompanyName")
        Dim mRunningNr As String = glbOKIniFile.GetValue("FileNumber")


        If mALNoneTransAction.Count > 0 Then
            glbOKIniFile.SetValue("FileNumber", CInt(mRunningNr) + 1)
            mRunningNr = glbOKIniFile.GetValue("FileNumber")
            mCanCancel = CanCancel.OK
        End If

        TextBoxFileNr.Text = mRunningNr


        ' Once the text box has the full number, it is cut to three characters: 7 becomes 007, and
        ' a value of 1000 or more keeps only its first three digits.
        mRunningNr = MakeRightLengthWithSpacer(3, mRunningNr, "0", PutSpacer.Before)

        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = mALNoneTransAction.Count

        For Each mNTA As NoneTransActionTable In mALNoneTransAction
            mCardNr = MakeRightLengthWithSpacer(16, mNTA.CardNbr.ToString, " ", PutSpacer.After)
            mCardExp = MakeRightLengthWithSpacer(4, mNTA.CardExpires.ToString, " ", PutSpacer.After)
            mDateStr = DateFunctions.FormatDateYYMMDD(mNTA.TransactionTimeStampDT)
            mTimeStr = mNTA.TransactionTimeStampStr.Substring(11, 5).Replace(":", "")
            mBelob = (mNTA.Amount * 100).ToString
            ' Amount in hundredths, zero-filled to 13. The same value appears twice per record,
            ' each followed by DKK.
            mBelob = MakeRightLengthWithSpacer(13, mBelob, "0", PutSpacer.Before)
            mDateStr2 = DateFunctions.FormatDateDD_MM_YY(mNTA.TransactionTimeStampDT, DateFunctions.Delimiter.Slash)
            mTimeStr2 = DateFunctions.FormatTimeHH_MM(mNTA.TransactionTimeStampDT, DateFunctions.Delimiter.Colon)
            With mStr
                .Remove(0, mStr.Length)
                .Append("E")
                .Append("         ") 'Pos 2-10 9 spaces er 0 + 9 spaces = 10
                .Append("00000")
                .Append(mRunningNr)
                .Append(mCardNr)
                .Append(mCardExp)
                .Append("0000")
                .Append(mDateStr)
                ' The per-file sequence appears twice, space-filled to 12 and zero-filled to 6.
                ' The first record gives eleven spaces then 1, followed by 000001.
                .Append(MakeRightLengthWithSpacer(12, (mICount + 1).ToString, " ", PutSpacer.Before))
                .Append(MakeRightLengthWithSpacer(6, (mICount + 1).ToString, "0", PutSpacer.Before))
                .Append(mTimeStr)
                .Append("00")
                .Append("D")
                .Append(mBelob)
                .Append("DKK")
                .Append(mBelob)
                .Append("DKK")
                .Append("N")
                .Append(mAccountStr)
                .Append(" ")
                .Append(mDateStr2)
                .Append(" ")
                .Append(mTimeStr2)
                ' 16 and then 3 spaces of filler, followed by the company name left-aligned and
                ' cut to 12.
                .Append(MakeRightLengthWithSpacer(16, "", " ", PutSpacer.Before))
                .Append(MakeRightLengthWithSpacer(3, "", " ", PutSpacer.Before))
                .Append(MakeRightLengthWithSpacer(12, mVirkSomhedsId, " ", PutSpacer.After))
            End With
            ListBoxNoneTransAction.Items.Add(mStr.ToString)
            mAmountTotal += mNTA.Amount
            mCountTotal += 1
            mICount += 1
            ProgressBar1.Value = mICount
            mNTA = Nothing
            TextBoxAmountTotal.Text = mAmountTotal
        Next

        If mALNoneTransAction.Count = 0 Then
            ListBoxNoneTransAction.Items.Add("Ingen data")
        Else
            mBelob = (mAmountTotal * 100).ToString
            mBelob = MakeRightLengthWithSpacer(13, mBelob, "0", PutSpacer.Before)

            ' From here on mRunningNr holds the transaction count, zero-filled to 4, not the file
            ' number.
            mRunningNr = mCountTotal.ToString
            mRunningNr = MakeRightLengthWithSpacer(4, mRunningNr, "0", PutSpacer.Before)
            With mStr
                .Remove(0, mStr.Length)
                .Append("T")                        'Pos 1
                .Append("000000000")                'Pos 2-10
                .Append("00000001")                 'Pos 11-18
                ' 24 zeros, then the run date (not the period date) as YYMMDD, then 24 spaces.
                .Append(MakeRightLengthWithSpacer(24, "", "0", PutSpacer.After))
                .Append(DateFunctions.FormatDateYYMMDD(Now))
                .Append(MakeRightLengthWithSpacer(24, "", " ", PutSpacer.After))
                .Append("D")
                .Append(mBelob)
                .Append("DKK")
                .Append(MakeRightLengthWithSpacer(17, "", " ", PutSpacer.After))
                ' Company name in 25 characters, then the count and 26 spaces of filler.
                .Append(MakeRightLengthWithSpacer(25, mVirkSomhedsId, " ", PutSpacer.After))
                .Append(mRunningNr)
                .Append(MakeRightLengthWithSpacer(26, "", " ", PutSpacer.After))
            End With
            ListBoxNoneTransAction.Items.Add(mStr.ToString)
        End If

    End Sub
    ''' <summary>
    ''' Writes "E" detail records like OK, but with the card right-aligned in 18, a fixed "00000001"
    ''' block and a 12-digit zero-filled sequence. It then writes two closing lines: the ini
    ''' TOTALTEXT followed by a date, and a "D" total line with the count zero-filled to 5.
    ''' </summary>
    Private Sub Q8()
        Dim mCardNr As String
        Dim mCardExp As String
        ' After the loop this holds the last transaction's YYMMDD, which the TOTALTEXT line
        ' reuses.
        Dim mDateStr As String = ""
        Dim mTimeStr As String = ""
        Dim mBelob As String
        Dim mAccountStr As String = glbQ8IniFile.GetValue("ParkenB")
        Dim mDateStr2 As String
        Dim mTimeStr2 As String
        Dim mICount As Integer
        Dim mStr As New Text.StringBuilder
        Dim mHead As String = glbQ8IniFile.GetValue("TOTALTEXT")

        Dim mVirkSomhedsId As String = glbQ8IniFile.GetValue("CompanyName")
        Dim mRunningNr As String = glbQ8IniFile.GetValue("FileNumber")

        If mALNoneTransAction.Count > 0 Then
            glbQ8IniFile.SetValue("FileNumber", CInt(mRunningNr) + 1)
            mRunningNr = glbQ8IniFile.GetValue("FileNumber")
            mCanCancel = CanCancel.Q8
        End If

        TextBoxFileNr.Text = mRunningNr

        mRunningNr = MakeRightLengthWithSpacer(3, mRunningNr, "0", PutSpacer.Before)

        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = mALNoneTransAction.Count

        For Each mNTA As NoneTransActionTable In mALNoneTransAction
            ' Card numbers are right-aligned in 18 with leading spaces, unlike the other formats.
            mCardNr = MakeRightLengthWithSpacer(18, mNTA.CardNbr.ToString, " ", PutSpacer.Before)
            mCardExp = MakeRightLengthWithSpacer(4, mNTA.CardExpires.ToString, " ", PutSpacer.After)
            mDateStr = DateFunctions.FormatDateYYMMDD(mNTA.TransactionTimeStampDT)
            mTimeStr = mNTA.TransactionTimeStampStr.Substring(11, 5).Replace(":", "")
            mBelob = (mNTA.Amount * 100).ToString
            mBelob = MakeRightLengthWithSpacer(13, mBelob, "0", PutSpacer.Before)
            mDateStr2 = DateFunctions.FormatDateDD_MM_YY(mNTA.TransactionTimeStampDT, DateFunctions.Delimiter.Slash)
            mTimeStr2 = DateFunctions.FormatTimeHH_MM(mNTA.TransactionTimeStampDT, DateFunctions.Delimiter.Colon)
            With mStr
                .Remove(0, mStr.Length)
                .Append("E")
                .Append("         ") 'Pos 2-10 9 spaces er 0 + 9 spaces = 10
                .Append("00000001")
                .Append(mCardNr)
                .Append(mCardExp)
                .Append("0000")
                .Append(mDateStr)
                ' The sequence is zero-filled to 12 and to 6, so the first record gives
                ' 000000000001 and 000001.
                .Append(MakeRightLengthWithSpacer(12, (mICount + 1).ToString, "0", PutSpacer.Before))
                .Append(MakeRightLengthWithSpacer(6, (mICount + 1).ToString, "0", PutSpacer.Before))
                .Append(mTimeStr)
                .Append("00")
                .Append("D")
                .Append(mBelob)
                .Append("DKK")
                .Append(mBelob)
                .Append("DKK")
                .Append("N")
                .Append(mAccountStr)
                .Append(" ")
                .Append(mDateStr2)
                .Append(" ")
                .Append(mTimeStr2)
                .Append(MakeRightLengthWithSpacer(16, "", " ", PutSpacer.Before))
                ' Three zeros stand where OK writes three spaces, followed by the company name in
                ' 12.
                .Append("000")
                .Append(MakeRightLengthWithSpacer(12, mVirkSomhedsId, " ", PutSpacer.After))
            End With
            ListBoxNoneTransAction.Items.Add(mStr.ToString)
            mAmountTotal += mNTA.Amount
            mCountTotal += 1
            mICount += 1
            ProgressBar1.Value = mICount
            mNTA = Nothing
            TextBoxAmountTotal.Text = mAmountTotal
        Next

        If mALNoneTransAction.Count = 0 Then
            ListBoxNoneTransAction.Items.Add("Ingen data")
        Else
            mBelob = (mAmountTotal * 100).ToString
            mBelob = MakeRightLengthWithSpacer(13, mBelob, "0", PutSpacer.Before)

            mRunningNr = mCountTotal.ToString
            mRunningNr = MakeRightLengthWithSpacer(5, mRunningNr, "0", PutSpacer.Before)
            With mStr
                .Remove(0, mStr.Length)
                ' The ini text is used as it is, with no padding, and is followed by the last
                ' transaction's date.
                .Append(mHead)
                .Append(mDateStr)
            End With
            ListBoxNoneTransAction.Items.Add(mStr.ToString)
            '
            With mStr
                .Remove(0, mStr.Length)
                .Append("D")
                .Append(mBelob)
                .Append("DKK")
                ' 50 spaces of filler come before the count.
                .Append("                                                  ")
                .Append(mRunningNr)
            End With
            ListBoxNoneTransAction.Items.Add(mStr.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Pads pValue with pSpacer to pLength on the chosen side, then cuts it to exactly pLength from
    ''' the left. The loop runs pLength minus the value length times, or not at all when the value
    ''' is already long enough. (7, "25", "0", Before) gives 0000025. (3, "1234", "0", Before) gives
    ''' 123, because the cut keeps the leftmost characters. (191, "", " ", After) gives 191 spaces,
    ''' and a pLength of 0 returns an empty string.
    ''' </summary>
    Private Function MakeRightLengthWithSpacer(ByVal pLength As Integer, ByVal pValue As String, ByVal pSpacer As String, ByVal pPutSpacer As PutSpacer) As String
        For i As Integer = 0 To pLength - 1 - pValue.Length
            Select Case pPutSpacer
                Case PutSpacer.Before
                    pValue = pSpacer + pValue
                Case PutSpacer.After
                    pValue = pValue + pSpacer
            End Select
        Next
        Return pValue.Substring(0, pLength)
    End Function

    ' Genererede Filnavn
    ' OK      = "OK" + YYMMDD + "." + løbenr, og således f.eks. OK071130.001
    ' HydroT. = "T" + 7 løbenr., f.eks. T0000001.txt
    ' Metax   = "T" + 7 løbenr., f.eks. T0000001.txt
    ' Q8      = "T" + 7 løbenr., f.eks. T0000001.txt
    Private Function GetFilnavn() As String
        ' FEJL is returned when the selected firm has no ini settings or is not one of the four
        ' handled firms.
        Dim mFileNr As String = "FEJL"
        ' Sets the field that the save and print titles read.
        mKortFirma = ComboBoxCardFirm.SelectedIndex
        Select Case mKortFirma
            Case NoneTransActionTable.KortFirma.Hydro_Texaco
                If HydroTexacoEnabled Then
                    ' Uses the ini file number as it stands, which after an update with data is
                    ' that update's number: 12 gives T0000012.txt.
                    mFileNr = "T" + MakeRightLengthWithSpacer(7, glbHydroTexacoIniFile.GetValue("FileNumber"), "0", PutSpacer.Before) + ".txt"
                End If
            Case NoneTransActionTable.KortFirma.Metax
                If MetaxEnabled Then
                    mFileNr = "T" + MakeRightLengthWithSpacer(7, glbMetaxIniFile.GetValue("FileNumber"), "0", PutSpacer.Before) + ".txt"
                End If
            Case NoneTransActionTable.KortFirma.OK
                If OKEnabled Then
                    ' Today's date goes into the name, not the period's, with the number
                    ' zero-filled to 3.
                    mFileNr = "OK" + DateFunctions.FormatDateYYMMDD(Now).ToString + "." + MakeRightLengthWithSpacer(3, glbOKIniFile.GetValue("FileNumber"), "0", PutSpacer.Before)
                End If
            Case NoneTransActionTable.KortFirma.Q8
                If Q8Enabled Then
                    mFileNr = "T" + MakeRightLengthWithSpacer(7, glbQ8IniFile.GetValue("FileNumber"), "0", PutSpacer.Before) + ".txt"
                End If
            Case Else
                Return "FEJL"
        End Select
        Return mFileNr
    End Function

    ''' <summary>
    ''' Saves the list through FormGemListBox with the generated file name and an HTML header.
    ''' GetFilnavn runs first, so mKortFirma is current when the dialog title is built.
    ''' </summary>
    Private Sub MenuItemGemListBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemGemListView.Click
        Dim mFileName As String
        mFileName = GetFilnavn()

        Dim mHoveText As String = GetPrintHeaderToSave(GroupBoxNoneTransAction.Tag)
        ' True only when the stored header is neither empty nor Nothing, so the <br> separator
        ' appears only between two header parts.
        If mHoveText & "X" <> "X" Then
            mHoveText += "<br>"
        End If
        mHoveText += MakePrintHeader()
        Dim mF As New FormGemListBox(GroupBoxNoneTransAction.Text & " " & mKortFirma.ToString, _
                                     ListBoxNoneTransAction, _
                                     mFileName, mHoveText)

        mF.ShowDialog()

    End Sub
    ''' <summary>
    ''' Looks up invoice settings by the firm's combo text; the bracketed names of unconfigured
    ''' firms are passed as they are. With no match nothing happens. Otherwise the invoice is built
    ''' with the current number, and only then is the stored number raised.
    ''' </summary>
    Private Sub CheckUdskrivFaktura()
        Dim mFaktura As Faktura = Faktura.HentFraSelskab(ComboBoxCardFirm.Text)
        If mFaktura Is Nothing Then

        Else
            Call DanFaktura(mFaktura)
            Call Add1ToFakturaNr()
        End If
    End Sub
    ''' <summary>
    ''' Raises the stored invoice number by one. With no stored record, a new one is created with
    ''' number 1, and a failed save is reported in a message box.
    ''' </summary>
    Private Sub Add1ToFakturaNr()
        Dim mAL As ArrayList = Nothing
        Dim mFaknr As FakturaNr = Nothing
        Dim mFakturaNr As Long = 0

        mAL = FakturaNr.HentAlle("1 = 1")
        ' The loop only takes the first record. mFaknr keeps that record for the update below, or
        ' stays Nothing when the query has no rows.
        For Each mFaknr In mAL
            mFakturaNr = mFaknr.FakturaNr
            Exit For
        Next
        mFakturaNr = mFakturaNr + 1
        If mFaknr Is Nothing Then
            mFaknr = New FakturaNr(mFakturaNr, Now, Now)
        Else
            mFaknr.FakturaNr = mFakturaNr
        End If
        If mFaknr.Gem = False Then
            MessageBox.Show("Fejl i gem faktura nummer", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If
    End Sub
    ''' <summary>
    ''' Returns the first stored invoice number, or 0 when there is none. The first invoice ever
    ''' made therefore shows number 0, and Add1ToFakturaNr then stores 1.
    ''' </summary>
    Private Function GetFakturaNr() As Long
        Dim mAL As ArrayList = FakturaNr.HentAlle("1 = 1")
        For Each mFaknr As FakturaNr In mAL
            Return mFaknr.FakturaNr
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Builds an HTML invoice from the last update, saves it under the data path's Faktura folder
    ''' and shows it in the hidden browser, whose Navigated handler opens the print preview.
    ''' </summary>
    Private Sub DanFaktura(ByVal pFaktura As Faktura)
        Dim mHTML As New Text.StringBuilder
        Dim mFileName As String

        Dim mFakturaNr As Long = GetFakturaNr()

        ' The invoice number plus a timestamp from GetDateTimeYYMMDD_HHMMSEMS gives each saved
        ' invoice its own file name.
        mFileName = IniFile.DataPath.GetDataPath("Faktura\" & mFakturaNr & " " & DateFunctions.GetDateTimeYYMMDD_HHMMSEMS & ".htm")


        With mHTML
            .Append("<html>" + vbCrLf)
            .Append("<head>" + vbCrLf)
            .Append("<title>Faktura " + ComboBoxCardFirm.Text + "</title>" + vbCrLf)
            .Append("</head>" + vbCrLf)
            .Append("<body>" + vbCrLf)
            .Append(" <table cellspacing=""0"" cellpadding=""2"" border=""0"">" + vbCrLf)
            .Append("   <tr>" + vbCrLf)
            .Append("     <td Colspan=""2"" style=""border-bottom : thin solid Black;"">" + vbCrLf)
            .Append("       <h2>" + pFaktura.EgenNavn.ToUpper + "</h2>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td Colspan=""2"" style=""border-bottom : thin solid Black;"">" + vbCrLf)
            .Append("       <h2>Faktura</h2>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("   </tr>" + vbCrLf)
            .Append("   <tr>" + vbCrLf)
            .Append("     <td width=""220"">" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td width=""140"">" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td width=""140"">" + vbCrLf)
            .Append("       <strong>Fakturadato</strong><br>" & Now.Date & vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td width=""170"">" + vbCrLf)
            .Append("       <strong>Faktura-nummer</strong><br>" & mFakturaNr & vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("   </tr>" + vbCrLf)
            .Append("   <tr>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       <strong>Filnavn</strong><br>" + vbCrLf)
            ' Calls GetFilnavn again, so the file name shown matches the current ini number; the
            ' call also resets mKortFirma.
            .Append("       " + GetFilnavn() + "<br>" + vbCrLf)
            .Append("       <br>" + vbCrLf)
            .Append("       <br>" + vbCrLf)
            .Append("       <strong>Periode</strong><br>" + vbCrLf)
            ' The period uses the pickers' display text, which can differ from mFraDato and
            ' mTilDato when a date was rejected.
            .Append("       " + DateTimePickerFraDato.Text + " - " + DateTimePickerTilDato.Text + "<br>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       <strong>Faktura-adresse</strong><br><br>" + vbCrLf)
            .Append("       " + pFaktura.FakturaNavn + "<br>" + vbCrLf)
            .Append("       " + pFaktura.FakturaAdresse + "<br>" + vbCrLf)
            .Append("       " + pFaktura.FakturaPostNrBy + "<br>" + vbCrLf)
            .Append("       -<br>" + vbCrLf)
            .Append("       " + pFaktura.FakturaLand + "<br>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("   </tr>" + vbCrLf)
            .Append("   <tr>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("   </tr>" + vbCrLf)
            .Append("   <tr>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       <strong>Deres reference</strong><br>" + vbCrLf)
            .Append("       " + pFaktura.DeresReference + "<br>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       <strong>Vor reference</strong><br>" + vbCrLf)
            .Append("       " + pFaktura.VorReference + "<br>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("   </tr>" + vbCrLf)
            .Append("   <tr>" + vbCrLf)
            .Append("     <td height=""80"">" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("   </tr>" + vbCrLf)
            .Append("   <tr>" + vbCrLf)
            .Append("     <td style=""border-bottom : thin solid Black;"">" + vbCrLf)
            .Append("       <strong>Beskrivelse</strong>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"" style=""border-bottom : thin solid Black;"">" + vbCrLf)
            .Append("       <strong>Antal</strong>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"" style=""border-bottom : thin solid Black;"">" + vbCrLf)
            .Append("       <strong>Beløb</strong>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td style=""border-bottom : thin solid Black;"">" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("   </tr>" + vbCrLf)
            '
            Dim mTotal As Double
            Dim mtotalinklmoms As Double
            ' This reads the total shown by the last update. If the text box is empty, the total
            ' is taken as 0.
            If TextBoxAmountTotal.Text <> "" Then
                mtotalinklmoms = CDbl(TextBoxAmountTotal.Text)
            End If
            ' Strips VAT from the inclusive total: with MomsPct 25, 1250 × (1 − 25/125) gives
            ' 1000.
            mTotal = mtotalinklmoms * (1 - pFaktura.MomsPct / (100 + pFaktura.MomsPct))
            ' 
            .Append("   <tr>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       Transaktioner" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"">" + vbCrLf)
            ' The quantity is the transaction count from the last update.
            .Append("       " & mCountTotal & vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"">" + vbCrLf)
            .Append("       kr. " + FormatNumber(mTotal, 2) + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"">" + vbCrLf)
            .Append("       (" + FormatNumber(mtotalinklmoms, 2) + " Inkl. moms)" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("   </tr>" + vbCrLf)
            '
            Dim mAdmGebyr As Double
            ' The fee is a negative percentage of the net amount: with AdmGebyrPct 2, a net of
            ' 1000 gives −20.
            mAdmGebyr = -mTotal * pFaktura.AdmGebyrPct / 100
            ' 
            .Append("   <tr>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       Adm. gebyr " & pFaktura.AdmGebyrPct & "%" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"">" + vbCrLf)
            .Append("       1" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"">" + vbCrLf)
            .Append("       kr. " + FormatNumber(mAdmGebyr, 2) + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"">" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("   </tr>" + vbCrLf)
            '
            Dim mTotalEkslMoms As Double
            ' Net after the fee, for example 1000 − 20 = 980.
            mTotalEkslMoms = mTotal + mAdmGebyr
            ' 
            .Append("   <tr>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       <strong>Ialt eksklusiv moms</strong>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"">" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"">" + vbCrLf)
            .Append("       <strong>kr. " + FormatNumber(mTotalEkslMoms, 2) + "</strong>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"">" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("   </tr>" + vbCrLf)
            ' 
            .Append("   <tr>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("   </tr>" + vbCrLf)
            '
            Dim mMoms As Double
            ' VAT is added back on the net after the fee: 980 × 25 / 100 = 245.
            mMoms = mTotalEkslMoms * pFaktura.MomsPct / 100
            ' 
            .Append("   <tr>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       Moms " & pFaktura.MomsPct & "%" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"">" + vbCrLf)
            .Append("       1" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"">" + vbCrLf)
            .Append("       kr. " + FormatNumber(mMoms, 2) + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"">" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("   </tr>" + vbCrLf)
            ' VB names ignore case, so this reuses mtotalinklmoms. The parsed total is replaced by
            ' the invoice total, 980 + 245 = 1225 in the example.
            mTotalInklMoms = mTotalEkslMoms + mMoms

            ' 
            .Append("   <tr>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       <strong>Total inklusiv moms</strong>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"">" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"">" + vbCrLf)
            .Append("       <strong>kr. " + FormatNumber(mTotalInklMoms, 2) + "</strong>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td align=""right"">" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("   </tr>" + vbCrLf)
            '
            .Append("   <tr>" + vbCrLf)
            .Append("     <td height=""400"">" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td>" + vbCrLf)
            .Append("       &nbsp;" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("   </tr>" + vbCrLf)
            ' 
            .Append("   <tr>" + vbCrLf)
            .Append("     <td colspan=""2"" style=""border-top : thin solid Black;"" vAlign=""top"">" + vbCrLf)
            .Append("       <strong>" & pFaktura.EgenNavn & "</strong><br>" + vbCrLf)
            .Append("       " & pFaktura.EgenAfdeling & "<br>" + vbCrLf)
            .Append("       " & pFaktura.EgenAdresse & "<br>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td style=""border-top : thin solid Black;"" vAlign=""top"">" + vbCrLf)
            .Append("       <strong>Telefon</strong><br>" + vbCrLf)
            .Append("       " & pFaktura.EgenTelefon & "<br>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("     <td style=""border-top : thin solid Black;"" vAlign=""top"">" + vbCrLf)
            .Append("       <strong>SE/CVR-nummer</strong><br>" + vbCrLf)
            .Append("       " & pFaktura.EgenSENr & "<br>" + vbCrLf)
            .Append("     </td>" + vbCrLf)
            .Append("   </tr>" + vbCrLf)
            .Append(" </table>" + vbCrLf)
            .Append("</body>" + vbCrLf)
            .Append("</html>" + vbCrLf)
        End With
        ' The HTML is written before navigating because the browser loads it from disk.
        Dim mSaveFile As New SaveTextToFile
        mSaveFile.Save(mFileName, mHTML.ToString)

        ' The browser covers the list only until the Navigated handler has run the print preview.
        WebBrowser1.BringToFront()
        WebBrowser1.Visible = True
        ListBoxNoneTransAction.Visible = False
        Dim myUrl As System.Uri = New System.Uri("file://" & mFileName)
        WebBrowser1.Navigate(myUrl)

    End Sub

    ''' <summary>
    ''' Prints the list using the print settings under the group box tag, the period header and the
    ''' total. The title suffix uses mKortFirma, which only GetFilnavn sets.
    ''' </summary>
    Private Sub MenuItemUdskrivListView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemUdskrivListView.Click
        PrintListBox(GroupBoxNoneTransAction.Tag, _
                     ListBoxNoneTransAction, _
                     MakePrintHeader, _
                     TextBoxAmountTotal.Text, _
                     " " & mKortFirma.ToString)


    End Sub
    ''' <summary>
    ''' HTML header text with the period in short-date form, shared by the print and save actions.
    ''' </summary>
    Private Function MakePrintHeader() As String
        Dim mStrB As New Text.StringBuilder
        mStrB.Append("Benzin Korttransaktioner <br>" & _
                    DateTimePickerFraDato.Value.ToShortDateString & " - " & _
                    DateTimePickerTilDato.Value.ToShortDateString)
        Return mStrB.ToString
    End Function

    ''' <summary>
    ''' Opens the print settings for the same tag that PrintListBox and the save header use.
    ''' </summary>
    Private Sub MenuItemIndstillingerUdskrift_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemIndstillingerUdskrift.Click
        Dim mF As New FormIndstillingerPrint(GroupBoxNoneTransAction.Tag)
        mF.ShowDialog()
    End Sub

    ''' <summary>
    ''' Clears the list and totals so one firm's output cannot be saved or printed under another
    ''' firm's file name. mCanCancel is left as it is.
    ''' </summary>
    Private Sub ComboBoxCardFirm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCardFirm.SelectedIndexChanged
        ListBoxNoneTransAction.Items.Clear()
        TextBoxAmountTotal.Text = ""
        LabelCount.Text = "0"

    End Sub

    ''' <summary>
    ''' Steps back the counters of the last update that had data, once. mCanCancel returns to None
    ''' afterwards, so a second press only clears the list and puts FEJL in the file number box. For
    ''' Hydro_Texaco both LBnr and FileNumber go down; the other firms only have FileNumber.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Dim mS As String = "FEJL"
        Select Case mCanCancel
            Case CanCancel.Hydro_Texaco
                mS = glbHydroTexacoIniFile.GetValue("LBnr")
                glbHydroTexacoIniFile.SetValue("LBnr", CInt(mS) - 1)
                mS = glbHydroTexacoIniFile.GetValue("FileNumber")
                glbHydroTexacoIniFile.SetValue("FileNumber", CInt(mS) - 1)

                ' Re-read so the text box shows the stored value.
                mS = glbHydroTexacoIniFile.GetValue("FileNumber")

            Case CanCancel.METAX
                mS = glbMetaxIniFile.GetValue("FileNumber")
                glbMetaxIniFile.SetValue("FileNumber", CInt(mS) - 1)
                mS = glbMetaxIniFile.GetValue("FileNumber")

            Case CanCancel.OK
                mS = glbOKIniFile.GetValue("FileNumber")
                glbOKIniFile.SetValue("FileNumber", CInt(mS) - 1)
                mS = glbOKIniFile.GetValue("FileNumber")
            Case CanCancel.Q8
                mS = glbQ8IniFile.GetValue("FileNumber")
                glbQ8IniFile.SetValue("FileNumber", CInt(mS) - 1)
                mS = glbQ8IniFile.GetValue("FileNumber")


        End Select
        TextBoxFileNr.Text = mS
        ListBoxNoneTransAction.Items.Clear()
        mCanCancel = CanCancel.None
    End Sub

    ''' <summary>
    ''' Host entry point. It reruns Init when the stamp or master differs from the last call, then
    ''' records both and returns this control. The first call runs Init unless it passes an empty
    ''' master with stamp -1, which match the fields' starting values.
    ''' </summary>
    Public Function ChangeMaster(ByVal master As String, ByVal changeAt As Long) As System.Windows.Forms.UserControl Implements MainUserinterface.ChangeMaster
        ' Not applies to the whole comparison, because = binds tighter than Not.
        If Not lastChange = changeAt Or currentMaster <> master Then
            Call Init()
        Else
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function
    ''' <summary>
    ''' Runs after DanFaktura's navigation. Once the preview call returns, the list box comes back
    ''' in front. An error is shown in a message box and leaves the browser in front.
    ''' </summary>
    Private Sub WebBrowser1_Navigated(sender As Object, e As WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        Try
            WebBrowser1.ShowPrintPreviewDialog()
            WebBrowser1.Visible = False
            ListBoxNoneTransAction.Visible = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Runs the duplicate clean-up at most once an hour. It shows a busy label centred on the list
    ''' while it runs and hides the label whether or not anything was found.
    ''' </summary>
    Private Sub CheckDublet()
        If lastDubChk <= Date.Now.AddHours(-1) Then
            ' The time is stamped before the query, so the next run waits an hour whatever this
            ' one finds.
            lastDubChk = Date.Now
            Dim mSize As Size = ListBoxNoneTransAction.Size
            mSize.Height = CInt(mSize.Height / 2)
            If mSize.Height < 100 Then mSize.Height = 100
            mSize.Width = CInt(mSize.Width / 2)
            If mSize.Width < 230 Then mSize.Width = 230
            ' Centres the label by offsetting it half the width difference from the list's left
            ' edge: a 400-wide list and a 200-wide label give X + 100. The same is done for the
            ' height.
            Dim x As Integer = CInt(ListBoxNoneTransAction.Location.X + ((ListBoxNoneTransAction.Size.Width - lblDblChk.Size.Width) / 2))
            Dim y As Integer = CInt(ListBoxNoneTransAction.Location.Y + ((ListBoxNoneTransAction.Size.Height - lblDblChk.Size.Height) / 2))
            Dim mLocation As New Point(x, y)
            lblDblChk.Location = mLocation
            lblDblChk.Visible = True
            ' Lets the label paint before the query blocks the UI thread.
            Application.DoEvents()
            ' Asks for counts reaching one year back from today. An empty list means there is
            ' nothing to delete.
            Dim cnt As List(Of NoneTransActionTableCount) = NoneTransActionTable.HentCountGT1(Date.Today.AddYears(-1))

            If cnt.Count < 1 Then
                lblDblChk.Visible = False
                Exit Sub
            End If

            'delete extra
            Call NoneTransActionTableCount.DeleteExtra(cnt)

            lblDblChk.Visible = False
        End If
    End Sub
End Class
End Namespace
