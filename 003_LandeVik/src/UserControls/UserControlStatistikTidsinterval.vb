' Builds park-time statistics for the machines checked in the machine list and the date range
' chosen in the two pickers, and shows them in ListViewEconomic. ButtonUpdate_Click resets every
' set of bucket lines and then runs the loaders that showStyle calls for. Each loader turns its
' records into one-record values and routes them through InsertIntoMin1, InsertIntoMin2,
' InsertIntoMixed or InsertIntoLicens. HentOgVisData then builds the matching columns and asks
' InsertMin for one row per bucket. The bucket fields are shared state, written only during an
' update and read again on every redisplay, such as a toggle of the average box. mShowtype, taken
' from ComboBoxType, picks which of the two standard bucket sets is filled and shown.
Imports System.Data.SqlClient
Imports System.Text
Imports Sydalor.Util.Data
Imports Sydalor.Util.DataLayer
Imports Sydalor.Util.Functions

Namespace UserControls
''' <summary>
''' The shown members that serve the two interfaces are MakePrintHeader, UserControlName and
''' ChangeMaster. Everything else is driven by the control's own buttons, pickers and check boxes.
''' </summary>
Public Class UserControlStatistikTidsinterval
    Inherits System.Windows.Forms.UserControl
    Implements PrintAndSave, MainUserinterface
    ''' <summary>
    ''' Wraps ListViewEconomic. HentOgVisData gives it a new MyListView on each display, and
    ''' ChangeMaster clears it before Init runs again.
    ''' </summary>
    Private listContext As ListViewContextMenu
    ''' <summary>
    ''' Supplies the OreInAmount, hasMobilPay and hasSwipp flags that shape amounts, columns and row
    ''' layouts, as well as navigation back to the right panel.
    ''' </summary>
    Private mainInt As MainFormInterface
    ''' <summary>
    ''' Start and end dates kept as text from DateFunctions.FormatDateDD_MM_YY. Coins,
    ''' LicensParkering and newPostPaymentTid turn them back into dates with CDate, while HentWhere,
    ''' HentMobilePay and HentSwippPay read the pickers directly.
    ''' </summary>
    Private mFraDato As String
    Private mTilDato As String
    ''' <summary>
    ''' Ids of the checked machines, refilled at the start of each update. Every query and load
    ''' filters on this list.
    ''' </summary>
    Private mALDeviceID As New List(Of Long)
    ''' <summary>
    ''' Set to True by the picker, machine-list and date handlers, and set back to False at the end
    ''' of ButtonUpdate_Click.
    ''' </summary>
    Private mNewSelection As Boolean
    ''' <summary>
    ''' Set while ButtonUpdate_Click is loading data.
    ''' </summary>
    Private mUpdating As Boolean
    ''' <summary>
    ''' Key under which GetColumnWidth and SaveColumnWidth keep column widths. UserControlName also
    ''' returns it.
    ''' </summary>
    Private mUserControlName As String = "USERCONTROLSTATISTIKTIDSINTERVAL"
    ''' <summary>
    ''' Widths are saved on hide only after the control has been shown at least once, so a control
    ''' that was never visible does not overwrite stored widths.
    ''' </summary>
    Private mSaveColumnWidth As Boolean = False
    ''' <summary>
    ''' Mirrors ComboBoxType.SelectedIndex. 0 fills the InsertIntoMin1 buckets and counts
    ''' zero-minute records, 1 fills the InsertIntoMin2 buckets and keeps records with pTid &lt;= 0
    ''' out of mTotal. With -1 in standard style no case matches, so no bucket or total is filled
    ''' and only an empty Total row is shown.
    ''' </summary>
    Private mShowtype As Integer = -1
    ''' <summary>
    ''' Rows last handed to MyListView, rebuilt by InsertMin on each display.
    ''' </summary>
    Private mALEconomic As New ArrayList

#Region "Liniestrukturer"
    ''' <summary>
    ''' Accumulator for one bucket. For each payment kind (coin, None, card, MobilP, Swipp) and for
    ''' the total, it keeps a count (Antal), a sum of park minutes (Tid) and a sum of amounts in
    ''' hundredths (Amount). Loaders fill one value per record with a count of 1 in its kind and in
    ''' Total.
    ''' </summary>
    Private Structure TidAntal
        ''' <summary>
        ''' Park minutes of a single record, used only to pick the bucket. Add does not sum it, so
        ''' inside a bucket line it stays at its default.
        ''' </summary>
        Public pTid As Long
        Public AntalCoin As Long
        Public AntalNone As Long
        Public AntalCard As Long
        Public AntalMobilP As Long
        Public AntalSwipp As Long
        Public AntalTotal As Long
        Public TidCoin As Long
        Public TidNone As Long
        Public TidCard As Long
        Public TidMobilP As Long
        Public TidSwipp As Long
        Public TidTotal As Long
        Public AmountCoin As Long
        Public AmountNone As Long
        Public AmountCard As Long
        Public AmountMobilP As Long
        Public AmountSwipp As Long
        Public AmountTotal As Long
        ''' <summary>
        ''' Adds every counter, minute sum and amount sum of t onto this value, but not pTid.
        ''' Because this is a structure, the change sticks only when Add is called on a stored
        ''' field, not on a copy.
        ''' </summary>
        Public Sub Add(ByVal t As TidAntal)
            Me.AntalCoin += t.AntalCoin
            Me.AntalNone += t.AntalNone
            Me.AntalCard += t.AntalCard
            Me.AntalMobilP += t.AntalMobilP
            Me.AntalSwipp += t.AntalSwipp
            Me.AntalTotal += t.AntalTotal

            Me.TidCoin += t.TidCoin
            Me.TidNone += t.TidNone
            Me.TidCard += t.TidCard
            Me.TidMobilP += t.TidMobilP
            Me.TidSwipp += t.TidSwipp
            Me.TidTotal += t.TidTotal

            Me.AmountCoin += t.AmountCoin
            Me.AmountNone += t.AmountNone
            Me.AmountCard += t.AmountCard
            Me.AmountMobilP += t.AmountMobilP
            Me.AmountSwipp += t.AmountSwipp
            Me.AmountTotal += t.AmountTotal
        End Sub
        ''' <summary>
        ''' Each Avg function divides a sum by the count of the same kind through AvgValue. For
        ''' example, TidCoin 95 with AntalCoin 3 gives 32.
        ''' </summary>
        Public Function AvgTidCoin() As Long
            Return AvgValue(Me.TidCoin, Me.AntalCoin)
        End Function
        Public Function AvgTidNone() As Long
            Return AvgValue(Me.TidNone, Me.AntalNone)
        End Function
        Public Function AvgTidCard() As Long
            Return AvgValue(Me.TidCard, Me.AntalCard)
        End Function
        Public Function AvgTidMobilP() As Long
            Return AvgValue(Me.TidMobilP, Me.AntalMobilP)
        End Function
        Public Function AvgTidSwipp() As Long
            Return AvgValue(Me.TidSwipp, Me.AntalSwipp)
        End Function
        Public Function AvgTidTotal() As Long
            Return AvgValue(Me.TidTotal, Me.AntalTotal)
        End Function
        Public Function AvgAmountCoin() As Long
            Return AvgValue(Me.AmountCoin, Me.AntalCoin)
        End Function
        Public Function AvgAmountNone() As Long
            Return AvgValue(Me.AmountNone, Me.AntalNone)
        End Function
        Public Function AvgAmountCard() As Long
            Return AvgValue(Me.AmountCard, Me.AntalCard)
        End Function
        Public Function AvgAmountMobilP() As Long
            Return AvgValue(Me.AmountMobilP, Me.AntalMobilP)
        End Function
        Public Function AvgAmountSwipp() As Long
            Return AvgValue(Me.AmountSwipp, Me.AntalSwipp)
        End Function
        Public Function AvgAmountTotal() As Long
            Return AvgValue(Me.AmountTotal, Me.AntalTotal)
        End Function
        ''' <summary>
        ''' A zero count returns 0 instead of dividing. The division uses floating point, and CLng
        ''' then rounds to the nearest whole number, with halves going to the even neighbour: 5/2 =
        ''' 2.5 gives 2, and 7/2 = 3.5 gives 4.
        ''' </summary>
        Private Function AvgValue(ByVal value1 As Long, ByVal value2 As Long) As Long
            If value2 = 0 Then
                Return 0
            End If
            Return CLng(value1 / value2)
        End Function

    End Structure
    ''' <summary>
    ''' One set of park-hour count lines for the mixedCount view, holding either all machines
    ''' ("Alle") or a single machine. na is the text placed in the first column of each of its rows.
    ''' </summary>
    Private Class MixecGrp
        Private na As String
        ''' <summary>
        ''' Fields for half-hour, hourly and wider spans, labelled in the constructor. mMixedTotal
        ''' receives every record that goes into any span.
        ''' </summary>
        Private mMixed__00 As MixedLinie
        Private mMixed__05 As MixedLinie
        Private mMixed__10 As MixedLinie
        Private mMixed__20 As MixedLinie
        Private mMixed__30 As MixedLinie
        Private mMixed__40 As MixedLinie
        Private mMixed__50 As MixedLinie
        Private mMixed__60 As MixedLinie
        Private mMixed__70 As MixedLinie
        Private mMixed__80 As MixedLinie
        Private mMixed__90 As MixedLinie
        Private mMixed_100 As MixedLinie
        Private mMixed_150 As MixedLinie
        Private mMixed_200 As MixedLinie
        Private mMixed_240 As MixedLinie
        Private mMixedTotal As MixedLinie

        Public Sub New(ByVal name As String)
            Me.na = name
            mMixed__00 = New MixedLinie(" 0 -  ½")
            mMixed__05 = New MixedLinie(" ½ -  1")
            mMixed__10 = New MixedLinie(" 1 -  2")
            mMixed__20 = New MixedLinie(" 2 -  3")
            mMixed__30 = New MixedLinie(" 3 -  4")
            mMixed__40 = New MixedLinie(" 4 -  5")
            mMixed__50 = New MixedLinie(" 5 -  6")
            mMixed__60 = New MixedLinie(" 6 -  7")
            mMixed__70 = New MixedLinie(" 7 -  8")
            mMixed__80 = New MixedLinie(" 8 -  9")
            mMixed__90 = New MixedLinie(" 9 - 10")
            mMixed_100 = New MixedLinie("10 - 15")
            mMixed_150 = New MixedLinie("15 - 20")
            mMixed_200 = New MixedLinie("20 - 24")
            mMixed_240 = New MixedLinie("24 -")
            mMixedTotal = New MixedLinie("Total")
        End Sub
        ''' <summary>
        ''' Appends 16 rows, the 15 spans in rising order and then Total. Each row's layout must
        ''' match the mixedCount columns built in HentOgVisData.
        ''' </summary>
        Public Sub AddToArr(ByRef alLV As ArrayList, ByVal mi As MainFormInterface)
            alLV.Add(GetSubListArrayList(mMixed__00, mi))
            alLV.Add(GetSubListArrayList(mMixed__05, mi))
            alLV.Add(GetSubListArrayList(mMixed__10, mi))
            alLV.Add(GetSubListArrayList(mMixed__20, mi))
            alLV.Add(GetSubListArrayList(mMixed__30, mi))
            alLV.Add(GetSubListArrayList(mMixed__40, mi))
            alLV.Add(GetSubListArrayList(mMixed__50, mi))
            alLV.Add(GetSubListArrayList(mMixed__60, mi))
            alLV.Add(GetSubListArrayList(mMixed__70, mi))
            alLV.Add(GetSubListArrayList(mMixed__80, mi))
            alLV.Add(GetSubListArrayList(mMixed__90, mi))
            alLV.Add(GetSubListArrayList(mMixed_100, mi))
            alLV.Add(GetSubListArrayList(mMixed_150, mi))
            alLV.Add(GetSubListArrayList(mMixed_200, mi))
            alLV.Add(GetSubListArrayList(mMixed_240, mi))
            alLV.Add(GetSubListArrayList(mMixedTotal, mi))
        End Sub
        ''' <summary>
        ''' Row layout: name, span label, coin, prepaid card, postpaid card, then MobilePay and
        ''' Swipp only when mi has them, then a total. The total is summed here from the columns
        ''' actually added rather than read from antalTotal, so a hidden kind is also left out of
        ''' the total.
        ''' </summary>
        Private Function GetSubListArrayList(ByVal pMix As MixedLinie, ByVal mi As MainFormInterface) As ArrayList
            Dim rArr As New ArrayList
            rArr.Add(na)
            rArr.Add(pMix.tid)
            rArr.Add(pMix.antal.antalCoin)
            rArr.Add(pMix.antal.antalPrePay)
            rArr.Add(pMix.antal.antalPostPay)
            Dim tot As Long = pMix.antal.antalCoin + pMix.antal.antalPrePay + pMix.antal.antalPostPay
            If mi.hasMobilPay Then
                rArr.Add(pMix.antal.antalMobilePay)
                tot += pMix.antal.antalMobilePay
            End If

            If mi.hasSwipp Then
                rArr.Add(pMix.antal.antalSwipp)
                tot += pMix.antal.antalSwipp
            End If
            rArr.Add(tot)
            Return rArr
        End Function

        ''' <summary>
        ''' Sorts by minutes: 0-30 and 31-60 form half-hour spans, then hourly spans up to 600, then
        ''' 601-900, 901-1200 and 1201-1440, and anything else goes to "24 -". For example, 75
        ''' minutes lands in " 1 -  2". A negative value fails every range and also lands in "24 -".
        ''' </summary>
        Public Sub InsertIntoMixed(ByVal pMix As MixedAntal)
            Dim pTid As Long = pMix.pTid
            If pTid >= 0 AndAlso pTid <= 30 Then
                ' These calls change the stored lines because the structures are fields of this
                ' class instance. Calling Add on a copy would lose the count.
                mMixed__00.Add(pMix)
            ElseIf pTid >= 31 AndAlso pTid <= 60 Then
                mMixed__05.Add(pMix)
            ElseIf pTid >= 61 AndAlso pTid <= 120 Then
                mMixed__10.Add(pMix)
            ElseIf pTid >= 121 AndAlso pTid <= 180 Then
                mMixed__20.Add(pMix)
            ElseIf pTid >= 181 AndAlso pTid <= 240 Then
                mMixed__30.Add(pMix)
            ElseIf pTid >= 241 AndAlso pTid <= 300 Then
                mMixed__40.Add(pMix)
            ElseIf pTid >= 301 AndAlso pTid <= 360 Then
                mMixed__50.Add(pMix)
            ElseIf pTid >= 361 AndAlso pTid <= 420 Then
                mMixed__60.Add(pMix)
            ElseIf pTid >= 421 AndAlso pTid <= 480 Then
                mMixed__70.Add(pMix)
            ElseIf pTid >= 481 AndAlso pTid <= 540 Then
                mMixed__80.Add(pMix)
            ElseIf pTid >= 541 AndAlso pTid <= 600 Then
                mMixed__90.Add(pMix)
            ElseIf pTid >= 601 AndAlso pTid <= 900 Then
                mMixed_100.Add(pMix)
            ElseIf pTid >= 901 AndAlso pTid <= 1200 Then
                mMixed_150.Add(pMix)
            ElseIf pTid >= 1201 AndAlso pTid <= 1440 Then
                mMixed_200.Add(pMix)
            Else
                mMixed_240.Add(pMix)
            End If
            ' Every record also counts in the group's Total line, whichever span it fell into.
            mMixedTotal.Add(pMix)
        End Sub
    End Class
    ''' <summary>
    ''' Label plus counts for one span of the mixed view. Add sums the five payment-kind counts;
    ''' antalTotal is left out, and GetSubListArrayList computes the total instead.
    ''' </summary>
    Private Structure MixedLinie
        Public tid As String
        Public antal As MixedAntal

        Public Sub New(ByVal pTid As String)
            tid = pTid
        End Sub
        Public Sub Add(ByVal a As MixedAntal)
            antal.antalCoin += a.antalCoin
            antal.antalPostPay += a.antalPostPay
            antal.antalPrePay += a.antalPrePay
            antal.antalMobilePay += a.antalMobilePay
            antal.antalSwipp += a.antalSwipp
        End Sub

    End Structure
    ''' <summary>
    ''' Label plus the number of licences for one month count.
    ''' </summary>
    Private Structure LicensLinie
        Public tid As String
        Public antal As LicensAntal

        Public Sub New(ByVal pTid As String)
            tid = pTid
        End Sub
        Public Sub Add(ByVal a As LicensAntal)
            antal.Antal += a.Antal
        End Sub
    End Structure

    ''' <summary>
    ''' Here pTid holds a number of months, computed in LicensParkering, not minutes.
    ''' </summary>
    Private Structure LicensAntal
        Public pTid As Long
        Public Antal As Long
    End Structure

    ''' <summary>
    ''' One record for the mixed view: park minutes in pTid and a 1 in the field of its payment
    ''' kind.
    ''' </summary>
    Private Structure MixedAntal
        Public pTid As Long
        Public antalCoin As Long
        Public antalPrePay As Long
        Public antalPostPay As Long
        Public antalMobilePay As Long
        Public antalSwipp As Long
        Public antalTotal As Long
    End Structure
#End Region

#Region "Liniedefinitionerne i ukmax"

    ''' <summary>
    ''' Buckets used when mShowtype is 0: 0-60 minutes (including 0), then 60-minute spans up to
    ''' 1440, and one open-ended line. ButtonUpdate_Click recreates all of them before each load.
    ''' </summary>
    Private mMin0_60 As Linie
    Private mMin61_120 As Linie
    Private mMin121_180 As Linie
    Private mMin181_240 As Linie
    Private mMin241_300 As Linie
    Private mMin301_360 As Linie
    Private mMin361_420 As Linie
    Private mMin421_480 As Linie
    Private mMin481_540 As Linie
    Private mMin541_600 As Linie
    Private mMin601_660 As Linie
    Private mMin661_720 As Linie
    Private mMin721_780 As Linie
    Private mMin781_840 As Linie
    Private mMin841_900 As Linie
    Private mMin901_960 As Linie
    Private mMin961_1020 As Linie
    Private mMin1021_1080 As Linie
    Private mMin1081_1140 As Linie
    Private mMin1141_1200 As Linie
    Private mMin1201_1260 As Linie
    Private mMin1261_1320 As Linie
    Private mMin1321_1380 As Linie
    Private mMin1381_1440 As Linie
    Private mMin1441_ As Linie
#End Region

#Region "Linie tidsinterval"
    ''' <summary>
    ''' A bucket label plus its accumulator. Because it is a value type, the Insert methods update
    ''' it through UpdateLinie and assign the result back.
    ''' </summary>
    Private Structure Linie
        Public Tid As String
        Public TidAntal As TidAntal
        Public Sub New(ByVal pTid As String)
            Tid = pTid
        End Sub
    End Structure
    ''' <summary>
    ''' Buckets used when mShowtype is 1. Zero-minute records go into none of them, and exactly 1440
    ''' and exactly 2880 minutes get rows of their own.
    ''' </summary>
    Private mLinie____1___60 As Linie
    Private mLinie___61__120 As Linie
    Private mLinie__121__180 As Linie
    Private mLinie__181__240 As Linie
    Private mLinie__241__300 As Linie
    Private mLinie__301__360 As Linie
    Private mLinie__361__420 As Linie
    Private mLinie__421__480 As Linie
    Private mLinie__481__540 As Linie
    Private mLinie__541__600 As Linie
    Private mLinie__601__720 As Linie
    Private mLinie__721__900 As Linie
    Private mLinie__901_1200 As Linie
    Private mLinie_1201_1439 As Linie
    Private mLinie_1440 As Linie
    Private mLinie_1441_2879 As Linie
    Private mLinie_2880 As Linie
    Private mLinie_2881_ As Linie

    ''' <summary>
    ''' The Total row shared by both standard modes. Loaders add to it directly rather than through
    ''' the Insert methods; in mode 1 only records with pTid &gt; 0 are added.
    ''' </summary>
    Private mTotal As Linie
#End Region

    ''' <summary>
    ''' Licence lines for 1 to 12 months, a 13+ line, and a total of all positive month counts.
    ''' </summary>
    Private LicensLinie__1 As LicensLinie
    Private LicensLinie__2 As LicensLinie
    Private LicensLinie__3 As LicensLinie
    Private LicensLinie__4 As LicensLinie
    Private LicensLinie__5 As LicensLinie
    Private LicensLinie__6 As LicensLinie
    Private LicensLinie__7 As LicensLinie
    Private LicensLinie__8 As LicensLinie
    Private LicensLinie__9 As LicensLinie
    Private LicensLinie_10 As LicensLinie
    Private LicensLinie_11 As LicensLinie
    Private LicensLinie_12 As LicensLinie
    Private LicensLinie_13 As LicensLinie
    Private LicensLinieTotal As LicensLinie

    ''' <summary>
    ''' mixedGrp_All gets every mixed record. mixedGrp_Dev is keyed by machine id, and since
    ''' SortedList orders by key, per-machine rows come out in rising id order.
    ''' </summary>
    Private mixedGrp_All As MixecGrp
    Private mixedGrp_Dev As SortedList(Of Long, MixecGrp)

    ''' <summary>
    ''' Fixed in the constructor. It decides which loaders run, which buckets are filled, which
    ''' columns are built and how total rows are coloured.
    ''' </summary>
    Public Enum ShowType
        standard
        mixedCount
        licensparkering
    End Enum
    Private showStyle As ShowType
    Private mSubColor As Color = Color.FromKnownColor(KnownColor.Window)

    ''' <summary>
    ''' Background for Total rows in the mixed and licence views. Other rows get mSubColor.
    ''' </summary>
    Private mTotalColor As Color = Color.LightGray
    ''' <summary>
    ''' Running count for the progress bar. Each loader resets it through InitProgressBar.
    ''' </summary>
    Private mProgressBarValue As Integer

    ''' <summary>
    ''' currentMaster and lastChange remember the arguments of the last ChangeMaster call. Their
    ''' start values make the first call run Init unless it passes "" and -1.
    ''' </summary>
    Private currentMaster As String = ""
    Private lastChange As Long = -1


    ''' <summary>
    ''' When the control is hidden after having been shown, the current column widths are stored
    ''' under mUserControlName.
    ''' </summary>
    Protected Overloads Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                SaveColumnWidth(mUserControlName, Me.ListViewEconomic)
            End If
        End If
    End Sub
    ''' <summary>
    ''' InitializeComponent must run before ListViewContextMenu is created, because that constructor
    ''' reads ListViewEconomic and GroupBoxEconomic.Tag. The Tag it reads is whatever
    ''' InitializeComponent left, since Init only changes it later, from ChangeMaster.
    ''' </summary>
    Public Sub New(ByVal mi As MainFormInterface, ByVal sh As ShowType)
        MyBase.New()
        mainInt = mi
        InitializeComponent()
        listContext = New ListViewContextMenu(ListViewEconomic, CStr(GroupBoxEconomic.Tag), Me)
        showStyle = sh
    End Sub
    ''' <summary>
    ''' Closing hands the right panel back to navigation through mainInt.
    ''' </summary>
    Private Sub PictureClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub
    ''' <summary>
    ''' Reloads the machine list, shows its count, re-reads the picker dates and restores the last
    ''' saved type from the registry. If the saved text matches no item, SelectedItem stays Nothing
    ''' and index 0 is chosen. Setting the selection raises SelectedIndexChanged, which updates
    ''' mShowtype.
    ''' </summary>
    Private Sub Init()
        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)
        LabelAutomater.Text = LabelAutomater.Tag & " " & UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count
        mFraDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerFraDato.Value, DateFunctions.Delimiter.Space)
        mTilDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerTilDato.Value, DateFunctions.Delimiter.Space)
        ' This value is written only from ButtonUpdate_Click in standard style.
        Dim typ As String = CStr(Application.UserAppDataRegistry.GetValue("UserControlStatistikTidsinterval_Type"))
        If Not typ Is Nothing Then
            ComboBoxType.SelectedItem = typ
        End If
        If ComboBoxType.SelectedItem Is Nothing Then
            ComboBoxType.SelectedIndex = 0
        End If
        ' The type choice only matters to the standard view, so the combo box is shown only there.
        ComboBoxType.Visible = (showStyle = ShowType.standard)
        Select Case showStyle
            Case ShowType.standard
                GroupBoxEconomic.Tag = "Statistik tidsinterval"
                GroupBoxEconomic.Text = "Statistik tidsinterval"
            Case ShowType.mixedCount
                GroupBoxEconomic.Tag = "Tidsinterval antal"
                GroupBoxEconomic.Text = "Tidsinterval antal"
            Case ShowType.licensparkering
                GroupBoxEconomic.Tag = "Licensparkering"
                GroupBoxEconomic.Text = "Licensparkering"

        End Select
    End Sub
    ''' <summary>
    ''' Both picker handlers keep the date text in step with the picker. Loaded data is not
    ''' refreshed until the next Opdater.
    ''' </summary>
    Private Sub DateTimePickerFraDato_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePickerFraDato.ValueChanged
        mFraDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerFraDato.Value, DateFunctions.Delimiter.Space)
        mNewSelection = True
    End Sub
    Private Sub DateTimePickerTilDato_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePickerTilDato.ValueChanged
        mTilDato = DateFunctions.FormatDateDD_MM_YY(DateTimePickerTilDato.Value, DateFunctions.Delimiter.Space)
        mNewSelection = True
    End Sub

    ''' <summary>
    ''' Runs one full load. mUpdating blocks a second click that Application.DoEvents in
    ''' UpdateProgressBar could otherwise let in during a running load. With no machine checked, it
    ''' returns before resetting any bucket, so the previous list stays on screen.
    ''' </summary>
    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click
        Dim mDeviceID As UserControlCheckedListBoxAutomater.SelectedDeviceID
        Dim alSelected As New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)
        If mUpdating Then
            Exit Sub
        End If
        ' The count label is cleared here and set again to the list's item count at the end of
        ' HentOgVisData.
        LabelCount.Text = 0

        Cursor = Cursors.WaitCursor
        ' alSelected supplies ids and names for the per-machine mixed groups, and mALDeviceID
        ' supplies the ids every loader filters on.
        alSelected = UserControlCheckedListBoxAutomater1.GetSelectedAutomater()
        mALDeviceID = UserControlCheckedListBoxAutomater1.GetSelectedAutomaterID()
        If mALDeviceID.Count = 0 Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' Set before the buckets are reset and cleared only after HentOgVisData, so the guard
        ' covers the whole load.
        mUpdating = True
        ' All bucket sets are recreated on every run, so counts from an earlier range never carry
        ' over.
        mMin0_60 = New Linie("  0 -  60")
        mMin61_120 = New Linie(" 61 - 120")
        mMin121_180 = New Linie(" 121 -  180")
        mMin181_240 = New Linie(" 181 -  240")
        mMin241_300 = New Linie(" 241 -  300")
        mMin301_360 = New Linie(" 301 -  360")
        mMin361_420 = New Linie(" 361 -  420")
        mMin421_480 = New Linie(" 421 -  480")
        mMin481_540 = New Linie(" 481 -  540")
        mMin541_600 = New Linie(" 541 -  600")
        mMin601_660 = New Linie(" 601 -  660")
        mMin661_720 = New Linie(" 661 -  720")
        mMin721_780 = New Linie(" 721 -  780")
        mMin781_840 = New Linie(" 781 -  840")
        mMin841_900 = New Linie(" 841 -  900")
        mMin901_960 = New Linie(" 901 -  960")
        mMin961_1020 = New Linie(" 961 - 1020")
        mMin1021_1080 = New Linie("1021 - 1080")
        mMin1081_1140 = New Linie("1081 - 1140")
        mMin1141_1200 = New Linie("1141 - 1200")
        mMin1201_1260 = New Linie("1201 - 1260")
        mMin1261_1320 = New Linie("1261 - 1320")
        mMin1321_1380 = New Linie("1321 - 1380")
        mMin1381_1440 = New Linie("1381 - 1440")
        mMin1441_ = New Linie("1441 - ")

        mLinie____1___60 = New Linie("    1   60")
        mLinie___61__120 = New Linie("   61  120")
        mLinie__121__180 = New Linie("  121  180")
        mLinie__181__240 = New Linie("  181  240")
        mLinie__241__300 = New Linie("  241  300")
        mLinie__301__360 = New Linie("  301  360")
        mLinie__361__420 = New Linie("  361  420")
        mLinie__421__480 = New Linie("  421  480")
        mLinie__481__540 = New Linie("  481  540")
        mLinie__541__600 = New Linie("  541  600")
        mLinie__601__720 = New Linie("  601  720")
        mLinie__721__900 = New Linie("  721  900")
        mLinie__901_1200 = New Linie("  901 1200")
        mLinie_1201_1439 = New Linie(" 1201 1439")
        mLinie_1440 = New Linie(" 1440")
        mLinie_1441_2879 = New Linie(" 1441 2879")
        mLinie_2880 = New Linie(" 2880")
        mLinie_2881_ = New Linie(" 2881 -")

        mTotal = New Linie("Total")

        LicensLinie__1 = New LicensLinie("1 mdr")
        LicensLinie__2 = New LicensLinie("2 mdr")
        LicensLinie__3 = New LicensLinie("3 mdr")
        LicensLinie__4 = New LicensLinie("4 mdr")
        LicensLinie__5 = New LicensLinie("5 mdr")
        LicensLinie__6 = New LicensLinie("6 mdr")
        LicensLinie__7 = New LicensLinie("7 mdr")
        LicensLinie__8 = New LicensLinie("8 mdr")
        LicensLinie__9 = New LicensLinie("9 mdr")
        LicensLinie_10 = New LicensLinie("10 mdr")
        LicensLinie_11 = New LicensLinie("11 mdr")
        LicensLinie_12 = New LicensLinie("12 mdr")
        LicensLinie_13 = New LicensLinie("13 mdr -")


        LicensLinieTotal = New LicensLinie("Total")


        ' One group per selected machine. The IndexOfKey check skips a repeated id, because
        ' SortedList.Add throws on a duplicate key.
        mixedGrp_All = New MixecGrp("Alle")
        mixedGrp_Dev = New Generic.SortedList(Of Long, MixecGrp)
        For Each mDeviceID In alSelected
            With mDeviceID
                If mixedGrp_Dev.IndexOfKey(.Device_ID) < 0 Then
                    mixedGrp_Dev.Add(.Device_ID, New MixecGrp(.DeviceName))
                End If
            End With
        Next
        ' The combo box is only shown in standard style, so only that style saves its choice for
        ' the next Init.
        If showStyle = ShowType.standard Then
            Application.UserAppDataRegistry.SetValue("UserControlStatistikTidsinterval_Type", ComboBoxType.SelectedItem)
        End If
        ' The licence view runs only its own query. The mixed view loads coins, prepaid and card
        ' tables, postpaid records, MobilePay and Swipp. The standard view chooses the table-based
        ' postpayment load for mode 0 and the PostPayment query for mode 1; with mShowtype -1 it
        ' runs neither.
        Select Case showStyle
            Case ShowType.licensparkering
                LicensParkering()
            Case ShowType.mixedCount
                Coins()
                newPostPayment()
                newPostPaymentTid()
                HentMobilePay()
                HentSwippPay()
            Case ShowType.standard
                Coins()
                Select Case mShowtype
                    Case 0
                        newPostPayment()
                    Case 1
                        newPostPaymentTid()
                End Select
                HentMobilePay()
                HentSwippPay()
        End Select

        ' Runs after all loaders have finished, so the display reads fully filled buckets.
        HentOgVisData()
        mNewSelection = False
        mUpdating = False
        Cursor = Cursors.Default
    End Sub

#Region "Hent gemødedata"
    ''' <summary>
    ''' Amounts are kept in hundredths. With OreInAmount, 12345 gives "123,45" and 5 gives "0,05";
    ''' without it, integer division cuts 12345 to "123".
    ''' </summary>
    Private Function FormatAmount(ByVal a As Long) As String
        If mainInt.OreInAmount Then
            Dim tal As String = (a \ 100).ToString

            Return tal & "," & (a Mod 100).ToString("D2")
        Else
            Return (a \ 100).ToString
        End If
    End Function
    ''' <summary>
    ''' Loads coin events for the selected ids between the two dates. In standard style each event
    ''' becomes a one-record TidAntal in the coin and total columns; in the mixed view it counts as
    ''' a coin in the machine's group.
    ''' </summary>
    Private Sub Coins()

        Dim alCoinEvents As New List(Of CoinEvents)
        alCoinEvents = CoinEvents.HentFraDeviceIDsAndTime(mALDeviceID, CDate(mFraDato), CDate(mTilDato))
        InitProgressBar(alCoinEvents.Count)
        For Each mCoinEvents As CoinEvents In alCoinEvents

            If showStyle = ShowType.standard Then
                Dim t As New TidAntal

                t.pTid = mCoinEvents.Ptid
                ' Multiplying by 100 turns the event amount into hundredths, the unit FormatAmount
                ' and the other loaders use.
                t.AmountCoin = mCoinEvents.Amount * 100
                t.TidCoin = mCoinEvents.Ptid
                t.AntalCoin = 1
                t.AntalTotal = 1
                t.AmountTotal = t.AmountCoin
                t.TidTotal = mCoinEvents.Ptid

                ' In mode 0 every event counts in the Total row. In mode 1 only events with more
                ' than 0 minutes do, which matches InsertIntoMin2, where a pTid of 0 lands in no
                ' bucket.
                Select Case mShowtype
                    Case 0
                        mTotal.TidAntal.AntalCoin += 1
                        mTotal.TidAntal.AntalTotal += 1
                        mTotal.TidAntal.AmountCoin += t.AmountCoin
                        mTotal.TidAntal.TidCoin += t.TidCoin
                        mTotal.TidAntal.AmountTotal += t.AmountTotal
                        mTotal.TidAntal.TidTotal += t.TidTotal
                    Case 1
                        If t.pTid > 0 Then
                            mTotal.TidAntal.AntalCoin += 1
                            mTotal.TidAntal.AntalTotal += 1
                            mTotal.TidAntal.AmountCoin += t.AmountCoin
                            mTotal.TidAntal.TidCoin += t.TidCoin
                            mTotal.TidAntal.AmountTotal += t.AmountTotal
                            mTotal.TidAntal.TidTotal += t.TidTotal
                        End If
                End Select

                Select Case mShowtype
                    Case 0
                        InsertIntoMin1(t)
                    Case 1
                        InsertIntoMin2(t)
                End Select

            Else
                Dim m As New MixedAntal
                m.pTid = mCoinEvents.Ptid
                m.antalCoin = 1

                InsertIntoMixed(mCoinEvents.Device_ID, m)
            End If
            UpdateProgressBar()
        Next
        ExitProgressBar()
    End Sub

    ''' <summary>
    ''' Minutes between check-in and check-out. Any exception from DateDiff gives 0.
    ''' </summary>
    Private Function BeregnPtid(ByVal lPostPayment As PostPayment) As Integer
        With lPostPayment
            Try
                Return DateAndTime.DateDiff(DateInterval.Minute, .TransactionTimeStampIncheckDT, .TransactionTimeStampOutcheckDT)
            Catch ex As Exception
                Return 0
            End Try
        End With
    End Function
    ''' <summary>
    ''' Builds the WHERE clause used by NoneTransActionTable.HentAlle and TransActionTable.HentAlle.
    ''' It has an optional nonzero-amount filter (mode 1), a range from 00:00:00 of the start day to
    ''' 23:59:59 of the end day, an OR list of DeviceID values, and a PaymentType filter for the
    ''' mixed view.
    ''' </summary>
    Private Function HentWhere() As String

        Dim lbuild As New StringBuilder
        With lbuild
            If mShowtype = 1 Then
                .Append("(amount<>N'0')AND")
            End If
            .Append("(TransactionTimeStampDT BETWEEN  ")
            Dim vDateStr As String
            Dim vYear As String = DateTimePickerFraDato.Value.Year.ToString
            Dim vMonth As String = DateTimePickerFraDato.Value.Month.ToString
            Dim vDay As String = DateTimePickerFraDato.Value.Day.ToString
            ' Pads month and day to two digits, so month 3 and day 5 become "03" and "05" in the
            ' yyyy-MM-dd text that CONVERT style 102 reads.
            If vMonth.Length = 1 Then
                vMonth = "0" & vMonth
            End If
            If vDay.Length = 1 Then
                vDay = "0" & vDay
            End If
            vDateStr = vYear & "-" & vMonth & "-" & vDay
            .Append("CONVERT(DATETIME, '" & vDateStr & " 00:00:00', 102) AND ")

            vYear = DateTimePickerTilDato.Value.Year.ToString
            vMonth = DateTimePickerTilDato.Value.Month.ToString
            vDay = DateTimePickerTilDato.Value.Day.ToString
            If vMonth.Length = 1 Then
                vMonth = "0" & vMonth
            End If
            If vDay.Length = 1 Then
                vDay = "0" & vDay
            End If
            vDateStr = vYear & "-" & vMonth & "-" & vDay
            .Append("CONVERT(DATETIME, '" & vDateStr & " 23:59:59', 102)) ")


            ' Ids are appended as plain numbers. For ids 7 and 9 this gives "AND (DeviceID = 7 OR
            ' DeviceID = 9)". With an empty list no device filter is added at all.
            If mALDeviceID.Count > 0 Then
                .Append("AND ")
                For i As Integer = 0 To mALDeviceID.Count - 1
                    If i = 0 Then
                        .Append("(DeviceID = " & mALDeviceID(i))
                    Else
                        .Append(" OR DeviceID = " & mALDeviceID(i))
                    End If
                Next
                .Append(")")
            End If
            ' In the mixed view only rows with PaymentType N'1' are read from both transaction
            ' tables.
            If showStyle = ShowType.mixedCount Then
                .Append(" AND (PaymentType = N'1')")
            End If

            Return .ToString
        End With
    End Function
    ''' <summary>
    ''' Only runs when MasterType is Parkering. It reads samkoer rows created in the date range for
    ''' the selected devices, and counts each as one licence lasting the number of month boundaries
    ''' between start and slut plus one. Same month gives 1; a start in one month and an end in the
    ''' next gives 2.
    ''' </summary>
    Private Sub LicensParkering()
        If MasterType() <> MasterTypeE.Parkering Then
            Exit Sub
        End If
        Dim lSelect As New StringBuilder
        lSelect.Append("SELECT Device, start, slut, CreateDate FROM samkoer WHERE ")
        lSelect.Append("(CreateDate BETWEEN  ")
        Dim vDateStr As String
        Dim vYear As String = CDate(mFraDato).Year.ToString
        Dim vMonth As String = CDate(mFraDato).Month.ToString
        Dim vDay As String = CDate(mFraDato).Day.ToString
        If vMonth.Length = 1 Then
            vMonth = "0" & vMonth
        End If
        If vDay.Length = 1 Then
            vDay = "0" & vDay
        End If
        vDateStr = vYear & "-" & vMonth & "-" & vDay
        lSelect.Append("CONVERT(DATETIME, '" & vDateStr & " 00:00:00', 102) AND ")

        vYear = CDate(mTilDato).Year.ToString
        vMonth = CDate(mTilDato).Month.ToString
        vDay = CDate(mTilDato).Day.ToString
        If vMonth.Length = 1 Then
            vMonth = "0" & vMonth
        End If
        If vDay.Length = 1 Then
            vDay = "0" & vDay
        End If
        vDateStr = vYear & "-" & vMonth & "-" & vDay
        lSelect.Append("CONVERT(DATETIME, '" & vDateStr & " 23:59:59', 102)) ")


        If mALDeviceID.Count > 0 Then
            lSelect.Append("AND ")
            For i As Integer = 0 To mALDeviceID.Count - 1
                If i = 0 Then
                    lSelect.Append("(Device = " & mALDeviceID(i))
                Else
                    lSelect.Append(" OR Device = " & mALDeviceID(i))
                End If
            Next
            lSelect.Append(")")
        End If
        Dim reader As SqlDataReader = SolBase.GetInstance.OpenDataReader(lSelect.ToString, Nothing)
        ' If no reader comes back, the licence lines keep the zeros set in ButtonUpdate_Click.
        If reader Is Nothing Then Exit Sub
        While reader.Read()
            Dim Licens As New LicensAntal
            Licens.Antal = 1
            Dim startDate As Date = reader.GetDateTime(1)
            Dim slutDate As Date = reader.GetDateTime(2)
            ' DateDiff with DateInterval.Month counts month boundaries crossed, not whole months.
            ' A result of 0 is dropped by InsertIntoLicens, and a negative result lands in the 13+
            ' line but not in the total.
            Licens.pTid = DateDiff(DateInterval.Month, startDate, slutDate) + 1
            Console.WriteLine("LicensParkering " & startDate.ToString("dd-MM-yyyy") & " " & slutDate.ToString("dd-MM-yyyy") & "=" & Licens.pTid.ToString)
            InsertIntoLicens(Licens)
        End While
        reader.Close()
    End Sub

    ''' <summary>
    ''' Prepaid records first, then card records. Both tables are filtered by the same HentWhere
    ''' clause.
    ''' </summary>
    Private Sub newPostPayment()
        HentNoneTransActionTable()
        HentTransActionTable()
    End Sub
    ''' <summary>
    ''' Reads PostPayment rows whose check-in falls in the date range, excluding Status N'INDE'. SQL
    ''' computes the park minutes. The amount column is delivered in hundredths either way:
    ''' Amount100 when OreInAmount is set, otherwise Amount times 100.
    ''' </summary>
    Private Sub newPostPaymentTid()

        Dim lSelect As New StringBuilder
        If mainInt.OreInAmount Then
            lSelect.Append("SELECT     CardNbr, DATEDIFF(minute, TransactionTimeStampIncheckDT, TransactionTimeStampOutcheckDT) AS Ptid , cast(Amount100 as int),DeviceID ")
        Else
            lSelect.Append("SELECT     CardNbr, DATEDIFF(minute, TransactionTimeStampIncheckDT, TransactionTimeStampOutcheckDT) AS Ptid , cast(Amount as int)*100,DeviceID  ")

        End If
        lSelect.Append("FROM PostPayment WHERE ")
        lSelect.Append("(Status <> N'INDE') AND ")
        lSelect.Append("(TransactionTimeStampInCheckDT BETWEEN  ")
        Dim vDateStr As String
        Dim vYear As String = CDate(mFraDato).Year.ToString
        Dim vMonth As String = CDate(mFraDato).Month.ToString
        Dim vDay As String = CDate(mFraDato).Day.ToString
        If vMonth.Length = 1 Then
            vMonth = "0" & vMonth
        End If
        If vDay.Length = 1 Then
            vDay = "0" & vDay
        End If
        vDateStr = vYear & "-" & vMonth & "-" & vDay
        lSelect.Append("CONVERT(DATETIME, '" & vDateStr & " 00:00:00', 102) AND ")

        vYear = CDate(mTilDato).Year.ToString
        vMonth = CDate(mTilDato).Month.ToString
        vDay = CDate(mTilDato).Day.ToString
        If vMonth.Length = 1 Then
            vMonth = "0" & vMonth
        End If
        If vDay.Length = 1 Then
            vDay = "0" & vDay
        End If
        vDateStr = vYear & "-" & vMonth & "-" & vDay
        lSelect.Append("CONVERT(DATETIME, '" & vDateStr & " 23:59:59', 102)) ")


        If mALDeviceID.Count > 0 Then
            lSelect.Append("AND ")
            For i As Integer = 0 To mALDeviceID.Count - 1
                If i = 0 Then
                    lSelect.Append("(DeviceID = " & mALDeviceID(i))
                Else
                    lSelect.Append(" OR DeviceID = " & mALDeviceID(i))
                End If
            Next
            lSelect.Append(")")
        End If
        Dim reader As SqlDataReader = SolBase.GetInstance.OpenDataReader(lSelect.ToString, Nothing)
        If reader Is Nothing Then Exit Sub
        ' The row count is not known in advance, so the bar gets a fixed maximum of 100 and
        ' UpdateProgressBar wraps with Mod.
        InitProgressBar(100)
        While reader.Read()
            ' Rows lacking minutes or an amount are skipped, but they still advance the progress
            ' bar.
            If Not (reader.IsDBNull(1) Or reader.IsDBNull(2)) Then
                ' In the mixed view a PostPayment row counts as postpaid in the group of its
                ' DeviceID column.
                If showStyle = ShowType.mixedCount Then
                    Dim m As New MixedAntal
                    m.pTid = reader.GetInt32(1)
                    m.antalPostPay = 1
                    InsertIntoMixed(reader.GetInt64(3), m)
                Else

                    Dim t As New TidAntal
                    t.pTid = reader.GetInt32(1)
                    ' Card numbers for which IsBenzinKort is true are counted in the None columns;
                    ' all others count as card.
                    If IsBenzinKort(reader.GetString(0)) Then
                        t.AntalNone = 1
                        t.AmountNone = reader.GetInt32(2)
                        t.TidNone = t.pTid
                        t.AmountTotal = t.AmountNone
                        t.TidTotal = t.TidNone
                        Select Case mShowtype
                            Case 0
                                mTotal.TidAntal.AntalNone += 1
                                mTotal.TidAntal.AmountNone += t.AmountNone
                                mTotal.TidAntal.TidNone += t.TidNone
                            Case 1
                                If t.pTid > 0 Then
                                    mTotal.TidAntal.AntalNone += 1
                                    mTotal.TidAntal.AmountNone += t.AmountNone
                                    mTotal.TidAntal.TidNone += t.TidNone
                                End If
                        End Select

                    Else
                        t.AntalCard = 1
                        t.AmountCard = reader.GetInt32(2)
                        t.TidCard = t.pTid
                        t.AmountTotal = t.AmountCard
                        t.TidTotal = t.TidCard
                        Select Case mShowtype
                            Case 0
                                mTotal.TidAntal.AntalCard += 1
                                mTotal.TidAntal.AmountCard += t.AmountCard
                                mTotal.TidAntal.TidCard += t.TidCard
                            Case 1
                                If t.pTid > 0 Then
                                    mTotal.TidAntal.AntalCard += 1
                                    mTotal.TidAntal.AmountCard += t.AmountCard
                                    mTotal.TidAntal.TidCard += t.TidCard
                                End If
                        End Select

                    End If

                    ' In mode 0 every row goes into a bucket and the total. In mode 1 every row is
                    ' passed to InsertIntoMin2, which ignores 0 minutes, but only rows above 0
                    ' minutes add to the total.
                    t.AntalTotal = 1
                    Select Case mShowtype
                        Case 0
                            InsertIntoMin1(t)
                            mTotal.TidAntal.AntalTotal += 1
                            mTotal.TidAntal.AmountTotal += t.AmountTotal
                            mTotal.TidAntal.TidTotal += t.TidTotal
                        Case 1
                            InsertIntoMin2(t)
                            If t.pTid > 0 Then
                                mTotal.TidAntal.AntalTotal += 1
                                mTotal.TidAntal.AmountTotal += t.AmountTotal
                                mTotal.TidAntal.TidTotal += t.TidTotal
                            End If
                    End Select

                End If


            End If
            UpdateProgressBar()


        End While
        ExitProgressBar()
        reader.Close()
    End Sub
    ''' <summary>
    ''' Loads prepaid records with HentWhere. In the mixed view each one counts as prepaid;
    ''' otherwise it fills the None and total columns of a one-record TidAntal.
    ''' </summary>
    Private Sub HentNoneTransActionTable()
        Dim alNoneTransActionTable As New ArrayList
        alNoneTransActionTable = NoneTransActionTable.HentAlle(HentWhere())
        InitProgressBar(alNoneTransActionTable.Count)
        For Each mNoneTransActionTable As NoneTransActionTable In alNoneTransActionTable
            If showStyle = ShowType.mixedCount Then
                Dim m As New MixedAntal
                m.pTid = mNoneTransActionTable.pTid
                m.antalPrePay = 1
                InsertIntoMixed(mNoneTransActionTable.DeviceID, m)
            Else
                Dim t As New TidAntal
                With mNoneTransActionTable
                    ' A missing pTid counts as 0 minutes, which puts the record in 0-60 in mode 0
                    ' and in no bucket in mode 1.
                    If .pTid Is Nothing Then
                        t.pTid = 0
                    Else
                        t.pTid = CLng(.pTid)
                    End If

                    t.AntalNone = 1
                    t.TidNone = t.pTid
                    t.AntalTotal = 1
                    ' A negative amount is clamped to 0 for both the bucket and the totals.
                    ' Example: -500 adds 0, and 1250 adds 1250 hundredths.
                    If .Amount100 < 0 Then
                        t.AmountNone = 0
                    Else
                        t.AmountNone = .Amount100
                    End If
                    t.AmountTotal = t.AmountNone
                    t.TidTotal = t.pTid
                End With

                Select Case mShowtype
                    Case 0
                        mTotal.TidAntal.AntalNone += 1
                        mTotal.TidAntal.TidNone += t.TidNone
                        mTotal.TidAntal.AmountNone += t.AmountNone
                    Case 1
                        If t.pTid > 0 Then
                            mTotal.TidAntal.AntalNone += 1
                            mTotal.TidAntal.TidNone += t.TidNone
                            mTotal.TidAntal.AmountNone += t.AmountNone
                        End If
                End Select

                t.AntalTotal = 1
                Select Case mShowtype
                    Case 0
                        mTotal.TidAntal.AntalTotal += 1
                        mTotal.TidAntal.AmountTotal += t.AmountTotal
                        mTotal.TidAntal.TidTotal += t.TidTotal
                        InsertIntoMin1(t)
                    Case 1
                        If t.pTid > 0 Then
                            mTotal.TidAntal.AntalTotal += 1
                            mTotal.TidAntal.AmountTotal += t.AmountTotal
                            mTotal.TidAntal.TidTotal += t.TidTotal
                        End If
                        InsertIntoMin2(t)
                End Select
            End If
            UpdateProgressBar()
        Next
        ExitProgressBar()
    End Sub
    ''' <summary>
    ''' Same flow as HentNoneTransActionTable, but it fills the card columns. In the mixed view
    ''' these records are also counted as antalPrePay, so the "Forud kort" column covers both
    ''' tables.
    ''' </summary>
    Private Sub HentTransActionTable()
        Dim alTransActionTable As New ArrayList
        Dim s As String = HentWhere()

        alTransActionTable = TransActionTable.HentAlle(s)
        InitProgressBar(alTransActionTable.Count)
        For Each mTransActionTable As TransActionTable In alTransActionTable
            If showStyle = ShowType.mixedCount Then
                Dim m As New MixedAntal
                m.pTid = mTransActionTable.pTid
                m.antalPrePay = 1
                InsertIntoMixed(mTransActionTable.DeviceID, m)
            Else
                Dim t As New TidAntal
                With mTransActionTable
                    If .pTid Is Nothing Then
                        t.pTid = 0
                    Else
                        t.pTid = CLng(.pTid)
                    End If

                    t.AntalCard = 1

                    t.TidCard = t.pTid
                    If .Amount100 < 0 Then
                        t.AmountCard = 0
                    Else
                        t.AmountCard = .Amount100
                    End If
                    t.AmountTotal = t.AmountCard
                    t.TidTotal = t.pTid
                End With
                Select Case mShowtype
                    Case 0
                        mTotal.TidAntal.AntalCard += 1
                        mTotal.TidAntal.TidCard += t.TidCard
                        mTotal.TidAntal.AmountCard += t.AmountCard
                    Case 1
                        If t.pTid > 0 Then
                            mTotal.TidAntal.AntalCard += 1
                            mTotal.TidAntal.TidCard += t.TidCard
                            mTotal.TidAntal.AmountCard += t.AmountCard
                        End If
                End Select

                t.AntalTotal = 1
                Select Case mShowtype
                    Case 0
                        mTotal.TidAntal.AntalTotal += 1
                        mTotal.TidAntal.AmountTotal += t.AmountTotal
                        mTotal.TidAntal.TidTotal += t.TidTotal
                        InsertIntoMin1(t)
                    Case 1
                        If t.pTid > 0 Then
                            mTotal.TidAntal.AntalTotal += 1
                            mTotal.TidAntal.AmountTotal += t.AmountTotal
                            mTotal.TidAntal.TidTotal += t.TidTotal
                        End If
                        InsertIntoMin2(t)
                End Select
            End If

            UpdateProgressBar()
        Next
        ExitProgressBar()
    End Sub
    ''' <summary>
    ''' Uses the picker dates directly with a 00:00 to 23:59 window. ParkTime supplies the minutes,
    ''' and the amount is taken as hundredths, since FormatAmount divides it by 100; a negative
    ''' value is clamped to 0.
    ''' </summary>
    Private Sub HentSwippPay()
        Dim alSwippPayment As List(Of SwippPayment)
        alSwippPayment = SwippPayment.HentAlle(mALDeviceID, DateTimePickerFraDato.Value, _
        DateTimePickerTilDato.Value, "00:00", "23:59")
        InitProgressBar(alSwippPayment.Count)
        For Each mSwippPayment As SwippPayment In alSwippPayment
            If showStyle = ShowType.mixedCount Then
                Dim m As New MixedAntal
                m.pTid = mSwippPayment.ParkTime
                m.antalSwipp = 1
                InsertIntoMixed(mSwippPayment.Device, m)
            Else
                Dim t As New TidAntal
                With mSwippPayment
                    t.pTid = .ParkTime
                    t.AntalSwipp = 1
                    t.TidSwipp = t.pTid
                    t.AntalTotal = 1
                    If .Amount < 0 Then
                        t.AmountSwipp = 0
                    Else
                        t.AmountSwipp = .Amount
                    End If
                    t.AmountTotal = t.AmountSwipp
                    t.TidTotal = t.pTid
                End With
                Select Case mShowtype
                    Case 0
                        mTotal.TidAntal.AntalSwipp += 1
                        mTotal.TidAntal.TidSwipp += t.TidSwipp
                        mTotal.TidAntal.AmountSwipp += t.AmountSwipp
                    Case 1
                        If t.pTid > 0 Then
                            mTotal.TidAntal.AntalSwipp += 1
                            mTotal.TidAntal.TidSwipp += t.TidSwipp
                            mTotal.TidAntal.AmountSwipp += t.AmountSwipp
                        End If
                End Select

                t.AntalTotal = 1
                Select Case mShowtype
                    Case 0
                        mTotal.TidAntal.AntalTotal += 1
                        mTotal.TidAntal.AmountTotal += t.AmountTotal
                        mTotal.TidAntal.TidTotal += t.TidTotal
                        InsertIntoMin1(t)
                    Case 1
                        If t.pTid > 0 Then
                            mTotal.TidAntal.AntalTotal += 1
                            mTotal.TidAntal.AmountTotal += t.AmountTotal
                            mTotal.TidAntal.TidTotal += t.TidTotal
                        End If
                        InsertIntoMin2(t)
                End Select
            End If
            UpdateProgressBar()
        Next
        ExitProgressBar()
    End Sub
    ''' <summary>
    ''' Same flow as HentSwippPay, for MobilePay records, using parktime, amount100 and device.
    ''' </summary>
    Private Sub HentMobilePay()
        Dim alMobilePayment As List(Of MobilPayment)
        alMobilePayment = MobilPayment.HentAlle(mALDeviceID, DateTimePickerFraDato.Value, _
        DateTimePickerTilDato.Value, "00:00", "23:59")
        InitProgressBar(alMobilePayment.Count)
        For Each mMobilPayment As MobilPayment In alMobilePayment
            If showStyle = ShowType.mixedCount Then
                Dim m As New MixedAntal
                m.pTid = mMobilPayment.parktime
                m.antalMobilePay = 1
                InsertIntoMixed(mMobilPayment.device, m)
            Else
                Dim t As New TidAntal
                With mMobilPayment
                    t.pTid = .parktime
                    t.AntalMobilP = 1
                    t.TidMobilP = t.pTid
                    t.AntalTotal = 1
                    If .amount100 < 0 Then
                        t.AmountMobilP = 0
                    Else
                        t.AmountMobilP = .amount100
                    End If
                    t.AmountTotal = t.AmountMobilP
                    t.TidTotal = t.pTid
                End With

                Select Case mShowtype
                    Case 0
                        mTotal.TidAntal.AntalMobilP += 1
                        mTotal.TidAntal.TidMobilP += t.TidMobilP
                        mTotal.TidAntal.AmountMobilP += t.AmountMobilP
                    Case 1
                        If t.pTid > 0 Then
                            mTotal.TidAntal.AntalMobilP += 1
                            mTotal.TidAntal.TidMobilP += t.TidMobilP
                            mTotal.TidAntal.AmountMobilP += t.AmountMobilP
                        End If
                End Select

                t.AntalTotal = 1
                Select Case mShowtype
                    Case 0
                        mTotal.TidAntal.AntalTotal += 1
                        mTotal.TidAntal.AmountTotal += t.AmountTotal
                        mTotal.TidAntal.TidTotal += t.TidTotal
                        InsertIntoMin1(t)
                    Case 1
                        If t.pTid > 0 Then
                            mTotal.TidAntal.AntalTotal += 1
                            mTotal.TidAntal.AmountTotal += t.AmountTotal
                            mTotal.TidAntal.TidTotal += t.TidTotal
                        End If
                        InsertIntoMin2(t)
                End Select
            End If
            UpdateProgressBar()
        Next
        ExitProgressBar()
    End Sub

    ''' <summary>
    ''' Builds the columns for the current style from stored widths, gets the rows from InsertMin,
    ''' and shows them. Column count must equal row length: standard without MobilePay and Swipp has
    ''' 1 + 3×3 + 3 = 13 columns, matching the 13 values of GetSubList. It is also called from the
    ''' average box without any reload.
    ''' </summary>
    Private Sub HentOgVisData()
        Dim lLV As New ArrayList
        Dim l As New ArrayList
        Dim mColumnWidth As Integer
        ' Lets queued window messages run before the list is rebuilt.
        Application.DoEvents()
        Cursor = Cursors.WaitCursor
        Select Case showStyle
            Case ShowType.licensparkering
                mColumnWidth = GetColumnWidth(mUserControlName, "Måneder")
                Dim M As MyListView.ColumnStruct = New MyListView.ColumnStruct("Måneder", mColumnWidth, HorizontalAlignment.Center)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "Købte licenser")
                M = New MyListView.ColumnStruct("Købte licenser", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
            Case ShowType.mixedCount
                mColumnWidth = GetColumnWidth(mUserControlName, "Automat")
                Dim M As MyListView.ColumnStruct = New MyListView.ColumnStruct("Automat", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "Tid [timer]")
                M = New MyListView.ColumnStruct("Tid [timer]", mColumnWidth, HorizontalAlignment.Left)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "Mønt")
                M = New MyListView.ColumnStruct("Mønt", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "Forud kort")
                M = New MyListView.ColumnStruct("Forud kort", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "Bagud kort")
                M = New MyListView.ColumnStruct("Bagud kort", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
                If mainInt.hasMobilPay Then
                    mColumnWidth = GetColumnWidth(mUserControlName, "MobilePay")
                    M = New MyListView.ColumnStruct("MobilePay", mColumnWidth, HorizontalAlignment.Right)
                    l.Add(M)
                End If
                If mainInt.hasSwipp Then
                    mColumnWidth = GetColumnWidth(mUserControlName, "Swipp")
                    M = New MyListView.ColumnStruct("Swipp", mColumnWidth, HorizontalAlignment.Right)
                    l.Add(M)
                End If
                mColumnWidth = GetColumnWidth(mUserControlName, "Total")
                M = New MyListView.ColumnStruct("Total", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
            Case ShowType.standard
                mColumnWidth = GetColumnWidth(mUserControlName, "Tid")
                Dim M As MyListView.ColumnStruct = New MyListView.ColumnStruct("Tid", mColumnWidth, HorizontalAlignment.Center)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "Bill mønt")
                M = New MyListView.ColumnStruct("Bill mønt", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "∑ beløb mønt")
                M = New MyListView.ColumnStruct("∑ beløb mønt", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "∑ tid mønt")
                M = New MyListView.ColumnStruct("∑ tid mønt", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "Bill alt kort")
                M = New MyListView.ColumnStruct("Bill alt kort", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "∑ beløb alt kort")
                M = New MyListView.ColumnStruct("∑ beløb alt kort", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "∑ tid alt kort")
                M = New MyListView.ColumnStruct("∑ tid alt kort", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "Bill kort")
                M = New MyListView.ColumnStruct("Bill kort", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "∑ beløb kort")
                M = New MyListView.ColumnStruct("∑ beløb kort", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "∑ tid kort")
                M = New MyListView.ColumnStruct("∑ tid kort", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
                If mainInt.hasMobilPay Then
                    mColumnWidth = GetColumnWidth(mUserControlName, "Bill MobilePay")
                    M = New MyListView.ColumnStruct("Bill MobilePay", mColumnWidth, HorizontalAlignment.Right)
                    l.Add(M)
                    mColumnWidth = GetColumnWidth(mUserControlName, "∑ beløb MobilePay")
                    M = New MyListView.ColumnStruct("∑ beløb MobilePay", mColumnWidth, HorizontalAlignment.Right)
                    l.Add(M)
                    mColumnWidth = GetColumnWidth(mUserControlName, "∑ tid MobilePay")
                    M = New MyListView.ColumnStruct("∑ tid MobilePay", mColumnWidth, HorizontalAlignment.Right)
                    l.Add(M)
                End If
                If mainInt.hasSwipp Then
                    mColumnWidth = GetColumnWidth(mUserControlName, "Bill Swipp")
                    M = New MyListView.ColumnStruct("Bill Swipp", mColumnWidth, HorizontalAlignment.Right)
                    l.Add(M)
                    mColumnWidth = GetColumnWidth(mUserControlName, "∑ beløb Swipp")
                    M = New MyListView.ColumnStruct("∑ beløb Swipp", mColumnWidth, HorizontalAlignment.Right)
                    l.Add(M)
                    mColumnWidth = GetColumnWidth(mUserControlName, "∑ tid Swipp")
                    M = New MyListView.ColumnStruct("∑ tid Swipp", mColumnWidth, HorizontalAlignment.Right)
                    l.Add(M)
                End If
                mColumnWidth = GetColumnWidth(mUserControlName, "Bill total")
                M = New MyListView.ColumnStruct("Bill total", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "∑ beløb total")
                M = New MyListView.ColumnStruct("∑ beløb total", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
                mColumnWidth = GetColumnWidth(mUserControlName, "∑ tid total")
                M = New MyListView.ColumnStruct("∑ tid total", mColumnWidth, HorizontalAlignment.Right)
                l.Add(M)
        End Select
        ' Rows come from the bucket fields as they stand, so a redisplay shows the data of the
        ' last completed load.
        mALEconomic = InsertMin()

        listContext.ListViewShow = New MyListView(ListViewEconomic, l, mALEconomic)
        listContext.ListViewShow.Display(listContext)
        ' Total rows are found by their label. In the mixed view the label is in the second
        ' column, because the first holds the machine name; in the licence view it is in the
        ' first. The standard view colours nothing.
        Select Case showStyle
            Case ShowType.mixedCount
                For Each itm As ListViewItem In ListViewEconomic.Items
                    If itm.SubItems(1).Text = "Total" Then
                        itm.BackColor = mTotalColor
                    Else
                        itm.BackColor = mSubColor
                    End If

                Next
            Case ShowType.licensparkering
                For Each itm As ListViewItem In ListViewEconomic.Items
                    If itm.Text = "Total" Then
                        itm.BackColor = mTotalColor
                    Else
                        itm.BackColor = mSubColor
                    End If

                Next
        End Select
        LabelCount.Text = ListViewEconomic.Items.Count
        Cursor = Cursors.Default
    End Sub

#Region "Indsæt data i linier"
    ''' <summary>
    ''' Linie is a structure passed ByVal, so Add changes only this copy. Callers must assign the
    ''' returned value back to their field, or the record is lost.
    ''' </summary>
    Private Function UpdateLinie(ByVal pLinie As Linie, ByVal pTidAntal As TidAntal) As Linie
        pLinie.TidAntal.Add(pTidAntal)
        Return pLinie
    End Function
    ''' <summary>
    ''' Mode 0 buckets. 0 to 60 minutes, including 0, go in the first line, then 60-minute steps
    ''' follow: 61 goes to 61-120 and 1441 to the last line. A negative pTid fails every range and
    ''' also lands in the last line.
    ''' </summary>
    Private Sub InsertIntoMin1(ByVal pTidAntal As TidAntal)
        Dim pTid As Long = pTidAntal.pTid
        If pTid >= 0 AndAlso pTid <= 60 Then
            mMin0_60 = UpdateLinie(mMin0_60, pTidAntal)
        ElseIf pTid >= 61 AndAlso pTid <= 120 Then
            mMin61_120 = UpdateLinie(mMin61_120, pTidAntal)
        ElseIf pTid >= 61 AndAlso pTid <= 120 Then
            mMin61_120 = UpdateLinie(mMin61_120, pTidAntal)
        ElseIf pTid >= 121 AndAlso pTid <= 180 Then
            mMin121_180 = UpdateLinie(mMin121_180, pTidAntal)
        ElseIf pTid >= 181 AndAlso pTid <= 240 Then
            mMin181_240 = UpdateLinie(mMin181_240, pTidAntal)
        ElseIf pTid >= 241 AndAlso pTid <= 300 Then
            mMin241_300 = UpdateLinie(mMin241_300, pTidAntal)
        ElseIf pTid >= 301 AndAlso pTid <= 360 Then
            mMin301_360 = UpdateLinie(mMin301_360, pTidAntal)
        ElseIf pTid >= 361 AndAlso pTid <= 420 Then
            mMin361_420 = UpdateLinie(mMin361_420, pTidAntal)
        ElseIf pTid >= 421 AndAlso pTid <= 480 Then
            mMin421_480 = UpdateLinie(mMin421_480, pTidAntal)
        ElseIf pTid >= 481 AndAlso pTid <= 540 Then
            mMin481_540 = UpdateLinie(mMin481_540, pTidAntal)
        ElseIf pTid >= 541 AndAlso pTid <= 600 Then
            mMin541_600 = UpdateLinie(mMin541_600, pTidAntal)
        ElseIf pTid >= 601 AndAlso pTid <= 660 Then
            mMin601_660 = UpdateLinie(mMin601_660, pTidAntal)
        ElseIf pTid >= 661 AndAlso pTid <= 720 Then
            mMin661_720 = UpdateLinie(mMin661_720, pTidAntal)
        ElseIf pTid >= 721 AndAlso pTid <= 780 Then
            mMin721_780 = UpdateLinie(mMin721_780, pTidAntal)
        ElseIf pTid >= 781 AndAlso pTid <= 840 Then
            mMin781_840 = UpdateLinie(mMin781_840, pTidAntal)
        ElseIf pTid >= 841 AndAlso pTid <= 900 Then
            mMin841_900 = UpdateLinie(mMin841_900, pTidAntal)
        ElseIf pTid >= 901 AndAlso pTid <= 960 Then
            mMin901_960 = UpdateLinie(mMin901_960, pTidAntal)
        ElseIf pTid >= 961 AndAlso pTid <= 1020 Then
            mMin961_1020 = UpdateLinie(mMin961_1020, pTidAntal)
        ElseIf pTid >= 1021 AndAlso pTid <= 1080 Then
            mMin1021_1080 = UpdateLinie(mMin1021_1080, pTidAntal)
        ElseIf pTid >= 1081 AndAlso pTid <= 1140 Then
            mMin1081_1140 = UpdateLinie(mMin1081_1140, pTidAntal)
        ElseIf pTid >= 1141 AndAlso pTid <= 1200 Then
            mMin1141_1200 = UpdateLinie(mMin1141_1200, pTidAntal)
        ElseIf pTid >= 1201 AndAlso pTid <= 1260 Then
            mMin1201_1260 = UpdateLinie(mMin1201_1260, pTidAntal)
        ElseIf pTid >= 1261 AndAlso pTid <= 1320 Then
            mMin1261_1320 = UpdateLinie(mMin1261_1320, pTidAntal)
        ElseIf pTid >= 1321 AndAlso pTid <= 1380 Then
            mMin1321_1380 = UpdateLinie(mMin1321_1380, pTidAntal)
        ElseIf pTid >= 1381 AndAlso pTid <= 1440 Then
            mMin1381_1440 = UpdateLinie(mMin1381_1440, pTidAntal)
        Else
            mMin1441_ = UpdateLinie(mMin1441_, pTidAntal)
        End If

    End Sub
    ''' <summary>
    ''' Mode 1 buckets. A pTid of 0 matches the first branch, which stores nothing, so such records
    ''' appear in no row. 1439 goes to 1201-1439, exactly 1440 to its own row, and exactly 2880 to
    ''' its own row; anything above 2880, or negative, goes to the last row.
    ''' </summary>
    Private Sub InsertIntoMin2(ByVal pTidAntal As TidAntal)
        Dim pTid As Long = pTidAntal.pTid
        If pTid = 0 Then
            Dim antalCard As Integer = CInt(pTidAntal.AntalCard)
        ElseIf pTid >= 1 AndAlso pTid <= 60 Then
            mLinie____1___60 = UpdateLinie(mLinie____1___60, pTidAntal)
        ElseIf pTid >= 61 AndAlso pTid <= 120 Then
            mLinie___61__120 = UpdateLinie(mLinie___61__120, pTidAntal)
        ElseIf pTid >= 121 AndAlso pTid <= 180 Then
            mLinie__121__180 = UpdateLinie(mLinie__121__180, pTidAntal)
        ElseIf pTid >= 181 AndAlso pTid <= 240 Then
            mLinie__181__240 = UpdateLinie(mLinie__181__240, pTidAntal)
        ElseIf pTid >= 241 AndAlso pTid <= 300 Then
            mLinie__241__300 = UpdateLinie(mLinie__241__300, pTidAntal)
        ElseIf pTid >= 301 AndAlso pTid <= 360 Then
            mLinie__301__360 = UpdateLinie(mLinie__301__360, pTidAntal)
        ElseIf pTid >= 361 AndAlso pTid <= 420 Then
            mLinie__361__420 = UpdateLinie(mLinie__361__420, pTidAntal)
        ElseIf pTid >= 421 AndAlso pTid <= 480 Then
            mLinie__421__480 = UpdateLinie(mLinie__421__480, pTidAntal)
        ElseIf pTid >= 481 AndAlso pTid <= 540 Then
            mLinie__481__540 = UpdateLinie(mLinie__481__540, pTidAntal)
        ElseIf pTid >= 541 AndAlso pTid <= 600 Then
            mLinie__541__600 = UpdateLinie(mLinie__541__600, pTidAntal)
        ElseIf pTid >= 601 AndAlso pTid <= 720 Then
            mLinie__601__720 = UpdateLinie(mLinie__601__720, pTidAntal)
        ElseIf pTid >= 721 AndAlso pTid <= 900 Then
            mLinie__721__900 = UpdateLinie(mLinie__721__900, pTidAntal)
        ElseIf pTid >= 901 AndAlso pTid <= 1200 Then
            mLinie__901_1200 = UpdateLinie(mLinie__901_1200, pTidAntal)
        ElseIf pTid >= 1201 AndAlso pTid <= 1439 Then
            mLinie_1201_1439 = UpdateLinie(mLinie_1201_1439, pTidAntal)
        ElseIf pTid = 1440 Then
            mLinie_1440 = UpdateLinie(mLinie_1440, pTidAntal)
        ElseIf pTid >= 1441 AndAlso pTid <= 2879 Then
            mLinie_1441_2879 = UpdateLinie(mLinie_1441_2879, pTidAntal)
        ElseIf pTid = 2880 Then
            mLinie_2880 = UpdateLinie(mLinie_2880, pTidAntal)
        Else
            mLinie_2881_ = UpdateLinie(mLinie_2881_, pTidAntal)
        End If

    End Sub
    ''' <summary>
    ''' Every record counts in the all-machines group. It also counts in a per-machine group when
    ''' its id was among the selected machines; otherwise only the all-machines group sees it.
    ''' </summary>
    Private Sub InsertIntoMixed(ByVal dev As Long, ByVal pMix As MixedAntal)
        mixedGrp_All.InsertIntoMixed(pMix)
        Dim mg As MixecGrp = Nothing
        If mixedGrp_Dev.TryGetValue(dev, mg) Then
            mg.InsertIntoMixed(pMix)
        End If

    End Sub
    ''' <summary>
    ''' Month counts 1 to 12 each have a line, and anything else except 0 goes to the 13+ line. Only
    ''' positive counts reach the total, so 0 and negative values stay out of it.
    ''' </summary>
    Private Sub InsertIntoLicens(ByVal pL As LicensAntal)
        Select Case pL.pTid
            Case 0
            Case 1
                LicensLinie__1.Add(pL)
            Case 2
                LicensLinie__2.Add(pL)
            Case 3
                LicensLinie__3.Add(pL)
            Case 4
                LicensLinie__4.Add(pL)
            Case 5
                LicensLinie__5.Add(pL)
            Case 6
                LicensLinie__6.Add(pL)
            Case 7
                LicensLinie__7.Add(pL)
            Case 8
                LicensLinie__8.Add(pL)
            Case 9
                LicensLinie__9.Add(pL)
            Case 10
                LicensLinie_10.Add(pL)
            Case 11
                LicensLinie_11.Add(pL)
            Case 12
                LicensLinie_12.Add(pL)
            Case Else
                LicensLinie_13.Add(pL)
        End Select
        If pL.pTid > 0 Then
            LicensLinieTotal.Add(pL)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Turns the buckets into list rows in display order. The mixed view adds the all-machines
    ''' group only when more than one machine group exists, since with one it would repeat that
    ''' machine's rows. The standard view appends the Total row after the buckets of the current
    ''' mode.
    ''' </summary>
    Private Function InsertMin() As ArrayList
        Dim alLV As New ArrayList
        Select Case showStyle
            Case ShowType.mixedCount
                ' Before the first update mixedGrp_Dev has not been created, so a redisplay
                ' returns no rows.
                If mixedGrp_Dev Is Nothing Then
                    Return alLV
                End If

                If mixedGrp_Dev.Count > 1 Then
                    mixedGrp_All.AddToArr(alLV, mainInt)
                End If
                For Each G As MixecGrp In mixedGrp_Dev.Values
                    G.AddToArr(alLV, mainInt)
                Next
            Case ShowType.standard
                Select Case mShowtype
                    Case 0
                        alLV.Add(GetSubListArrayList(mMin0_60))
                        alLV.Add(GetSubListArrayList(mMin61_120))
                        alLV.Add(GetSubListArrayList(mMin121_180))
                        alLV.Add(GetSubListArrayList(mMin181_240))
                        alLV.Add(GetSubListArrayList(mMin241_300))
                        alLV.Add(GetSubListArrayList(mMin301_360))
                        alLV.Add(GetSubListArrayList(mMin361_420))
                        alLV.Add(GetSubListArrayList(mMin421_480))
                        alLV.Add(GetSubListArrayList(mMin481_540))
                        alLV.Add(GetSubListArrayList(mMin541_600))
                        alLV.Add(GetSubListArrayList(mMin601_660))
                        alLV.Add(GetSubListArrayList(mMin661_720))
                        alLV.Add(GetSubListArrayList(mMin721_780))
                        alLV.Add(GetSubListArrayList(mMin781_840))
                        alLV.Add(GetSubListArrayList(mMin841_900))
                        alLV.Add(GetSubListArrayList(mMin901_960))
                        alLV.Add(GetSubListArrayList(mMin961_1020))
                        alLV.Add(GetSubListArrayList(mMin1021_1080))
                        alLV.Add(GetSubListArrayList(mMin1081_1140))
                        alLV.Add(GetSubListArrayList(mMin1141_1200))
                        alLV.Add(GetSubListArrayList(mMin1201_1260))
                        alLV.Add(GetSubListArrayList(mMin1261_1320))
                        alLV.Add(GetSubListArrayList(mMin1321_1380))
                        alLV.Add(GetSubListArrayList(mMin1381_1440))
                        alLV.Add(GetSubListArrayList(mMin1441_))
                    Case 1
                        alLV.Add(GetSubListArrayList(mLinie____1___60))
                        alLV.Add(GetSubListArrayList(mLinie___61__120))
                        alLV.Add(GetSubListArrayList(mLinie__121__180))
                        alLV.Add(GetSubListArrayList(mLinie__181__240))
                        alLV.Add(GetSubListArrayList(mLinie__241__300))
                        alLV.Add(GetSubListArrayList(mLinie__301__360))
                        alLV.Add(GetSubListArrayList(mLinie__361__420))
                        alLV.Add(GetSubListArrayList(mLinie__421__480))
                        alLV.Add(GetSubListArrayList(mLinie__481__540))
                        alLV.Add(GetSubListArrayList(mLinie__541__600))
                        alLV.Add(GetSubListArrayList(mLinie__601__720))
                        alLV.Add(GetSubListArrayList(mLinie__721__900))
                        alLV.Add(GetSubListArrayList(mLinie__901_1200))
                        alLV.Add(GetSubListArrayList(mLinie_1201_1439))
                        alLV.Add(GetSubListArrayList(mLinie_1440))
                        alLV.Add(GetSubListArrayList(mLinie_1441_2879))
                        alLV.Add(GetSubListArrayList(mLinie_2880))
                        alLV.Add(GetSubListArrayList(mLinie_2881_))
                End Select

                alLV.Add(GetSubListArrayList(mTotal))
            Case ShowType.licensparkering
                alLV.Add(GetSubListArrayList(LicensLinie__1))
                alLV.Add(GetSubListArrayList(LicensLinie__2))
                alLV.Add(GetSubListArrayList(LicensLinie__3))
                alLV.Add(GetSubListArrayList(LicensLinie__4))
                alLV.Add(GetSubListArrayList(LicensLinie__5))
                alLV.Add(GetSubListArrayList(LicensLinie__6))
                alLV.Add(GetSubListArrayList(LicensLinie__7))
                alLV.Add(GetSubListArrayList(LicensLinie__8))
                alLV.Add(GetSubListArrayList(LicensLinie__9))
                alLV.Add(GetSubListArrayList(LicensLinie_10))
                alLV.Add(GetSubListArrayList(LicensLinie_11))
                alLV.Add(GetSubListArrayList(LicensLinie_12))
                alLV.Add(GetSubListArrayList(LicensLinie_13))
                alLV.Add(GetSubListArrayList(LicensLinieTotal))
        End Select
        Return alLV

    End Function
    ''' <summary>
    ''' The average box chooses between averages and sums. Both give the same row layout, so the
    ''' columns from HentOgVisData fit either way.
    ''' </summary>
    Private Function GetSubListArrayList(ByVal pLinie As Linie) As ArrayList
        If ChkBoxAvg.Checked Then
            Return GetAvgSubList(pLinie)
        Else
            Return GetSubList(pLinie)
        End If
    End Function
    ''' <summary>
    ''' Counts stay raw while amounts and minutes become per-record averages. Example: 3 coin
    ''' records with 450 hundredths and 95 minutes show 3, "1,50" (with OreInAmount) and 32.
    ''' </summary>
    Private Function GetAvgSubList(ByVal pLinie As Linie) As ArrayList
        Dim rAL As New ArrayList
        rAL.Add(pLinie.Tid)
        rAL.Add(pLinie.TidAntal.AntalCoin)
        rAL.Add(FormatAmount(pLinie.TidAntal.AvgAmountCoin))
        rAL.Add(pLinie.TidAntal.AvgTidCoin)
        rAL.Add(pLinie.TidAntal.AntalNone)
        rAL.Add(FormatAmount(pLinie.TidAntal.AvgAmountNone))
        rAL.Add(pLinie.TidAntal.AvgTidNone)
        rAL.Add(pLinie.TidAntal.AntalCard)
        rAL.Add(FormatAmount(pLinie.TidAntal.AvgAmountCard))
        rAL.Add(pLinie.TidAntal.AvgTidCard)
        If mainInt.hasMobilPay Then
            rAL.Add(pLinie.TidAntal.AntalMobilP)
            rAL.Add(FormatAmount(pLinie.TidAntal.AvgAmountMobilP))
            rAL.Add(pLinie.TidAntal.AvgTidMobilP)
        End If
        If mainInt.hasSwipp Then
            rAL.Add(pLinie.TidAntal.AntalSwipp)
            rAL.Add(FormatAmount(pLinie.TidAntal.AvgAmountSwipp))
            rAL.Add(pLinie.TidAntal.AvgTidSwipp)
        End If
        rAL.Add(pLinie.TidAntal.AntalTotal)
        rAL.Add(FormatAmount(pLinie.TidAntal.AvgAmountTotal))
        rAL.Add(pLinie.TidAntal.AvgTidTotal)

        Return rAL
    End Function
    ''' <summary>
    ''' Raw counts, amount sums in hundredths formatted by FormatAmount, and minute sums, in the
    ''' same order as the standard columns.
    ''' </summary>
    Private Function GetSubList(ByVal pLinie As Linie) As ArrayList
        Dim rAL As New ArrayList
        rAL.Add(pLinie.Tid)
        rAL.Add(pLinie.TidAntal.AntalCoin)
        rAL.Add(FormatAmount(pLinie.TidAntal.AmountCoin))
        rAL.Add(pLinie.TidAntal.TidCoin)
        rAL.Add(pLinie.TidAntal.AntalNone)
        rAL.Add(FormatAmount(pLinie.TidAntal.AmountNone))
        rAL.Add(pLinie.TidAntal.TidNone)
        rAL.Add(pLinie.TidAntal.AntalCard)
        rAL.Add(FormatAmount(pLinie.TidAntal.AmountCard))
        rAL.Add(pLinie.TidAntal.TidCard)
        If mainInt.hasMobilPay Then
            rAL.Add(pLinie.TidAntal.AntalMobilP)
            rAL.Add(FormatAmount(pLinie.TidAntal.AmountMobilP))
            rAL.Add(pLinie.TidAntal.TidMobilP)
        End If
        If mainInt.hasSwipp Then
            rAL.Add(pLinie.TidAntal.AntalSwipp)
            rAL.Add(FormatAmount(pLinie.TidAntal.AmountSwipp))
            rAL.Add(pLinie.TidAntal.TidSwipp)
        End If
        rAL.Add(pLinie.TidAntal.AntalTotal)
        rAL.Add(FormatAmount(pLinie.TidAntal.AmountTotal))
        rAL.Add(pLinie.TidAntal.TidTotal)
        Return rAL
    End Function
    ''' <summary>
    ''' Licence rows have two values, month label and licence count, matching the two licence
    ''' columns.
    ''' </summary>
    Private Function GetSubListArrayList(ByVal pMix As LicensLinie) As ArrayList
        Dim rAL As New ArrayList
        rAL.Add(pMix.tid)
        rAL.Add(pMix.antal.Antal)

        Return rAL
    End Function

#End Region

#Region "Progress bar"
    ''' <summary>
    ''' Each loader restarts the bar at 0 with its own maximum, so the bar shows one loader at a
    ''' time.
    ''' </summary>
    Private Sub InitProgressBar(ByVal pMaxCount As Integer)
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
    ''' <summary>
    ''' DoEvents processes queued input while the data loops are still running. A click on the
    ''' average box can therefore run here, in the middle of an update, and read the same lines. A
    ''' click on Opdater is ignored until the running update ends.
    ''' </summary>
    Private Sub UpdateProgressBar()
        mProgressBarValue += 1
        ' Mod keeps the value below Maximum: with Maximum 100, row 250 shows 50. Loaders with an
        ' empty list never call this, so Mod by a zero Maximum is not reached from them.
        ProgressBar1.Value = mProgressBarValue Mod ProgressBar1.Maximum
        ProgressBar1.Refresh()
        Application.DoEvents()
    End Sub
#End Region

#Region "Print & Save data.."

    ''' <summary>
    ''' Header for printing: both picker dates in short form, a "&lt;br&gt;", then the checked
    ''' machine ids separated by commas, for example "Automater : 7, 9". With no machine checked
    ''' only the date line remains.
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim builder As New StringBuilder
        builder.Append(DateTimePickerFraDato.Value.ToShortDateString & " - " & DateTimePickerTilDato.Value.ToShortDateString & "<br>")
        Dim alSelected As New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)
        alSelected = UserControlCheckedListBoxAutomater1.GetSelectedAutomater()
        For i As Integer = 0 To alSelected.Count - 1
            If i = 0 Then
                builder.Append("Automater : ")
            End If
            If i > 0 Then
                builder.Append(", ")
            End If
            Dim vAutomatID As UserControlCheckedListBoxAutomater.SelectedDeviceID = alSelected(i)
            builder.Append(vAutomatID.Device_ID)
        Next
        Return builder.ToString
    End Function

#End Region
    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

    ''' <summary>
    ''' Reloads the machine list without touching loaded data.
    ''' </summary>
    Private Sub MenuItemOpdater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)
    End Sub
    ''' <summary>
    ''' Any change in the machine list marks the selection as new. Results stay as they are until
    ''' Opdater.
    ''' </summary>
    Private Sub UserControlCheckedListBoxAutomater1_Changed() Handles UserControlCheckedListBoxAutomater1.Changed
        mNewSelection = True
    End Sub
    ''' <summary>
    ''' A change only takes effect at the next Opdater. A redisplay before that reads the other
    ''' bucket set, which the last update reset but did not fill.
    ''' </summary>
    Private Sub ComboBoxType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxType.SelectedIndexChanged
        mShowtype = Me.ComboBoxType.SelectedIndex
    End Sub

    ''' <summary>
    ''' Clears the list and re-runs Init when either the change stamp or the master differs from the
    ''' last call, then records both for the next comparison.
    ''' </summary>
    Public Function ChangeMaster(ByVal master As String, ByVal changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        If Not lastChange = changeAt Or currentMaster <> master Then
            listContext.ClearListView()
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function

    ''' <summary>
    ''' Redisplays from the stored buckets with or without averages, without querying again.
    ''' </summary>
    Private Sub ChkBoxAvg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBoxAvg.CheckedChanged
        HentOgVisData()
    End Sub
End Class
End Namespace
