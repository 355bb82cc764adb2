' Queries check-in records for the chosen devices and date/time range, matches them with
' settlement records by running number and card, and can compute price amounts from a price table
' before showing everything in a list view with a grey total row. The host calls ShowState to set
' the display flags and then ChangeMaster, which runs Init to fill the combo boxes. ButtonOK runs
' HentOgVisData, which fills indData and then calls ShowData. ShowData, through ListAdder, turns
' indData into columns and rows, filtered by cbType and cbHotel. The column order in SetComboBox,
' ListAdder.AddData, ShowData and the total row must stay the same, because Find uses the search
' combo's index as the column index.
Imports System.Text
Imports Sydalor.Util.Config
Imports System.Data.SqlClient
Imports SBSXMLCommon
Imports System.Windows.Forms.CheckedListBox

Imports Sydalor.About
Imports Microsoft.Win32
Imports Sydalor.Util.Log
Imports Sydalor.Util.Data

Namespace UserControls
Public Class UserControlStatistikMaxtime
    Inherits System.Windows.Forms.UserControl
    Implements PrintAndSave
    Implements MainUserinterface

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' Set by the selection-change handlers and cleared at the end of ShowData.
    ''' </summary>
    Private mNewSelection As Boolean
    ''' <summary>
    ''' Key under which GetColumnWidth and SaveColumnWidth store column widths; UserControlName also
    ''' returns it.
    ''' </summary>
    Private mUserControlName As String = "USERCONTROLSTATISTIKINCHECKMAXTIME"
    ''' <summary>
    ''' Becomes True the first time the control is shown, so widths are saved on hide only after the
    ''' list has been visible.
    ''' </summary>
    Dim mSaveColumnWidth As Boolean = False
    ''' <summary>
    ''' Display flags set by ShowState. Each one adds or swaps a column, which moves the position of
    ''' every column after it.
    ''' </summary>
    Dim mShowAktKode As Boolean = False
    Dim mShowAktKodeMaxAmount As Boolean
    Dim mShowRegNum As Boolean = False


    ''' <summary>
    ''' Wraps the list view. Its ListViewShow holds the MyListView that ShowData last built and that
    ''' Find and Reset work on.
    ''' </summary>
    Dim listContext As ListViewContextMenu
    ''' <summary>
    ''' Activation codes keyed by code, used to turn a row's code into a name. Init loads it when
    ''' codes are shown and otherwise leaves it empty.
    ''' </summary>
    Dim aktList As SortedList(Of Long, AktKodeData)

    ''' <summary>
    ''' One list row: a check-in record, possibly merged with a settlement record. It is also used
    ''' as an accumulator for sums through Add. An amount of -1 and a Date of zero ticks mean "no
    ''' value".
    ''' </summary>
    Private Class Data
        Public indID, nonID As Long
        Public IndAutomat As Long
        Public nr As Long
        Public regNr As String
        Public indTid, maxTid As Date
        Public maxAmout As Long
        Public udAmout As Long
        Public aktivTid, afregnTid, betalTid As Date
        Public afregnAmout, calcAmout As Long
        Public card As String
        Public process, autoDeaktiv As Boolean
        Public aktKode As Long
        ''' <summary>
        ''' Duration in whole minutes; 0 means no paid time was known.
        ''' </summary>
        Public varighed As Long = 0

        ''' <summary>
        ''' Formats minutes as hours:minutes, so 125 gives "2:05". Zero or a negative value gives "-
        ''' -".
        ''' </summary>
        Public ReadOnly Property varighedStr() As String
            Get
                If varighed > 0 Then
                    Return (varighed \ 60).ToString & ":" & (varighed Mod 60).ToString("0#")
                Else
                    Return "- -"
                End If
            End Get
        End Property
        ''' <summary>
        ''' Joins the running number and card with "aa" so rows from both tables match the same key;
        ''' for example, 17 and card "X" give "17aaX".
        ''' </summary>
        Public Shared Function Key(ByVal n As Long, ByVal c As String) As String
            Return n.ToString() & "aa" & c
        End Function
        Public Shared Function Key(ByVal d As Data) As String
            Return Key(d.nr, d.card)
        End Function
        Public Function Key() As String
            Return Key(nr, card)
        End Function

        ''' <summary>
        ''' Dates are passed as dd-mm-yyyy text, which matches CONVERT style 105, and single quotes
        ''' in them are doubled. dev is pasted in unchanged and must be a whole comparison, such as
        ''' " = 5" or " IN( 1,2 ) ". An aktKodeI above 0 keeps only that code, 0 keeps rows with any
        ''' code, and a negative value adds no code filter.
        ''' </summary>
        Public Shared Function selectIndData(ByVal tid1 As String, ByVal tid2 As String, ByVal dev As String, ByVal aktKodeI As Long) As String
            selectIndData = _
 "SELECT " _
& "ID, " _
& "DeviceID, " _
& "CardNbr, " _
& "TransactionTimeStampDT, " _
& "maxTime, " _
& "Processed, " _
& "PayTime, " _
& "ReturnCode, " _
& "ReturnText, " _
& "RunningNbr, " _
& "TransactionID,aktiveringKode, regnumber " _
& "FROM Incheck " _
& "WHERE (TransactionTimeStampDT BETWEEN  CONVERT(DATETIME, '" _
& tid1.Replace("'", "''") _
& "', 105) AND CONVERT(DATETIME, '" _
& tid2.Replace("'", "''") _
& "', 105)) " _
& " AND  (DeviceID " _
& dev _
& ")"

            If aktKodeI > 0 Then
                selectIndData = selectIndData & "and (aktiveringKode =" & aktKodeI.ToString & ")"
            ElseIf aktKodeI = 0 Then
                selectIndData = selectIndData & " and (NOT (aktiveringKode IS NULL))"
            End If
            Return selectIndData
        End Function
        ''' <summary>
        ''' Reads the columns by their position in selectIndData; column 8 is not read.
        ''' </summary>
        Public Shared Function ParseIndcheck(ByVal re As SqlDataReader) As Data
            Dim d As New Data
            Dim s As String
            ' Marks amounts and times as missing, so that Add skips them and AddData shows "- -".
            d.udAmout = -1
            d.aktivTid = New Date(0)
            d.afregnTid = New Date(0)
            d.betalTid = New Date(0)
            d.afregnAmout = -1
            d.calcAmout = -1
            d.indID = re.GetInt64(0)
            d.IndAutomat = re.GetInt64(1)
            d.card = re.GetString(2)
            d.indTid = re.GetDateTime(3)
            If re.IsDBNull(4) Then
                d.maxTid = New Date(0)
            Else
                d.maxTid = re.GetDateTime(4)
            End If
            If re.IsDBNull(5) Then
                d.process = False
            Else
                d.process = re.GetBoolean(5)
            End If
            If re.IsDBNull(6) Then
                d.betalTid = New Date(0)
            Else
                d.betalTid = re.GetDateTime(6)
            End If
            ' The activation time comes from the text column and is parsed only when the text is
            ' longer than 15 characters. Otherwise aktivTid stays at zero ticks, which means "not
            ' activated".
            If Not re.IsDBNull(7) Then
                s = re.GetString(7)
                If s.Length > 15 Then
                    d.aktivTid = Date.Parse(s)
                End If
            End If
            ' RunningNbr is stored as text. Text that is not a number throws here and ends the
            ' read loop.
            d.nr = Long.Parse(re.GetString(9))

            If Not re.IsDBNull(10) Then
                s = re.GetString(10)
                ' autoDeaktiv is True only when the text is exactly "MASTER".
                d.autoDeaktiv = (s = "MASTER")
            End If

            If re.IsDBNull(11) Then
                d.aktKode = -1
            Else
                d.aktKode = re.GetInt64(11)
            End If
            If re.IsDBNull(12) Then
                d.regNr = ""
            Else
                d.regNr = re.GetString(12)
            End If
            ' The duration is counted only when a paid time exists, from check-in to payment, and
            ' is rounded to whole minutes on assignment. For example, in at 10:00 and paid at
            ' 12:05 gives 125.
            If d.betalTid.Ticks > 0 Then
                d.varighed = (New TimeSpan(d.betalTid.Ticks - d.indTid.Ticks)).TotalMinutes
            End If
            Return d
        End Function
        ''' <summary>
        ''' Settlement records in the range, with no device filter. The caller widens the end date
        ''' by one month.
        ''' </summary>
        Public Shared Function selectNonPayData(ByVal tid1 As String, ByVal tid2 As String) As String
            selectNonPayData = _
 "select " _
& "ID, " _
& "CardNbr, " _
& "TransactionTimeStampDT, " _
& "RunningNbr, " _
& "Amount100  " _
& "FROM NoneTransActionTable " _
& "WHERE (TransactionTimeStampDT BETWEEN  CONVERT(DATETIME, '" _
& tid1.Replace("'", "''") _
& "', 105) AND CONVERT(DATETIME, '" _
& tid2.Replace("'", "''") _
& "', 105)) "
        End Function
        ''' <summary>
        ''' Only the ID, card, time, running number and amount are filled. maxAmout stays 0 and
        ''' udAmout stays -1.
        ''' </summary>
        Public Shared Function ParseNonPayData(ByVal re As SqlDataReader) As Data
            Dim d As New Data
            d.udAmout = -1
            d.aktivTid = New Date(0)
            d.afregnTid = New Date(0)
            d.betalTid = New Date(0)
            d.calcAmout = -1
            d.nonID = re.GetInt64(0)
            d.card = re.GetString(1)
            If re.IsDBNull(2) Then
                d.afregnTid = New Date(0)
            Else
                d.afregnTid = re.GetDateTime(2)
            End If
            d.nr = Long.Parse(re.GetString(3))
            ' Amount100 is divided by 100 with integer division, so fractions are dropped: 1250
            ' becomes 12.
            d.afregnAmout = re.GetInt64(4) \ 100
            Return d
        End Function

        ''' <summary>
        ''' Adds another row's amounts into this accumulator and skips any -1 value. A new Data
        ''' starts its sums at 0, so the totals never hold -1.
        ''' </summary>
        Public Sub Add(ByVal d As Data)
            If d.maxAmout > -1 Then maxAmout += d.maxAmout
            If d.udAmout > -1 Then udAmout += d.udAmout
            If d.afregnAmout > -1 Then afregnAmout += d.afregnAmout
            If d.calcAmout > -1 Then calcAmout += d.calcAmout
            varighed += d.varighed
        End Sub
    End Class
    ''' <summary>
    ''' Builds the row list for ShowData and three sums: all rows kept, activated rows and rows not
    ''' activated. Its flag copies must match the control's flags so that the cells line up with the
    ''' columns.
    ''' </summary>
    Private Class ListAdder
        Public arr As New ArrayList
        Public totalSum As New Data
        Public autoDeakSum As New Data
        Public sum As New Data
        Dim mShowAktKode As Boolean = False
        Dim mShowAktKodeMaxAmount As Boolean
        Dim mShowRegNum As Boolean = False
        Public Sub New(ByVal sAkt As Boolean, ByVal sAktMax As Boolean, ByVal sReg As Boolean)
            mShowAktKode = sAkt
            mShowAktKodeMaxAmount = sAktMax
            mShowRegNum = sReg
        End Sub
        ''' <summary>
        ''' Type 1, taken from cbType's index, skips rows with no activation time. When codes are
        ''' shown and a specific code (AkKode &gt; 0) is chosen, rows with another code are skipped.
        ''' ak is read only when mShowAktKode is set, so it may be Nothing otherwise.
        ''' </summary>
        Public Sub AddData(ByVal dx As Data, ByVal type As Integer, ByVal ak As AktKodeData, ByVal aktList As SortedList(Of Long, AktKodeData))
            If type = 1 And dx.aktivTid.Ticks < 10 Then Exit Sub
            If mShowAktKode AndAlso ak.AkKode > 0 AndAlso dx.aktKode <> ak.AkKode Then
                Exit Sub
            End If

            totalSum.Add(dx)
            ' A time counts as present only above 10 ticks, which matches the zero-tick "missing"
            ' marker set by the parsers.
            If dx.aktivTid.Ticks > 10 Then
                sum.Add(dx)
            Else
                autoDeakSum.Add(dx)
            End If
            ' The cells are added in the same order as the columns built in ShowData; optional
            ' cells appear only under the same flags.
            Dim arrA As New ArrayList
            arrA.Add(dx.IndAutomat)
            arrA.Add(dx.nr)
            If mShowRegNum Then arrA.Add(dx.regNr)
            arrA.Add(dx.indTid)
            If mShowAktKodeMaxAmount Then arrA.Add(dx.maxAmout)
            If dx.betalTid.Ticks > 10 Then
                arrA.Add(dx.betalTid)
            Else
                arrA.Add("- -")
            End If
            If dx.aktivTid.Ticks > 10 Then
                arrA.Add(dx.aktivTid)
            ElseIf dx.autoDeaktiv Then
                arrA.Add("Automatisk deaktiveret")
            Else
                arrA.Add("Venter aktivering")
            End If
            If dx.afregnTid.Ticks > 10 Then
                arrA.Add(dx.afregnTid)
            Else
                arrA.Add("- -")
            End If
            arrA.Add(dx.varighedStr)
            If dx.afregnAmout < 0 Then
                arrA.Add("- -")
            Else
                arrA.Add(dx.afregnAmout)
            End If
            ' The last cell shows either the code's name (the bare number when the code is not in
            ' aktList, blank when the code is below 1) or the calculated amount.
            If mShowAktKode Then
                If dx.aktKode < 1 Then
                    arrA.Add("")
                Else
                    Dim a As AktKodeData = Nothing
                    If aktList.TryGetValue(dx.aktKode, a) Then
                        arrA.Add(a.Navn)
                    Else
                        arrA.Add(dx.aktKode)
                    End If
                End If
            Else
                If dx.calcAmout < 0 Then
                    arrA.Add("- -")
                Else
                    arrA.Add(dx.calcAmout)
                End If
            End If
            Dim listStruct As New MyListView.ListViewItemStruct(arrA, System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Window), "")
            ' The row keeps its Data in TagObject for later use by the list view.
            listStruct.TagObject = dx
            arr.Add(listStruct)
        End Sub
    End Class
    ''' <summary>
    ''' Price calculator built from the prisCalc table. pc is the single 'pay' rate, the 'unline'
    ''' rows form a ladder of price caps by duration, and max is the longest step. The SQL converts
    ''' tid from hours to seconds.
    ''' </summary>
    Public Class CalcPris
        Private Class DataP
            Public tid As Long = 0
            Public pris As Long = 0
        End Class
        Private pc, max As DataP
        Private priceList As New List(Of DataP)
        Public Sub New(ByVal sBase As Sydalor.Util.Data.SolBase)
            Load(sBase)
        End Sub
        Private Sub Load(ByVal sBase As Sydalor.Util.Data.SolBase)
            Dim oRead As SqlDataReader
            oRead = sBase.OpenDataReader("Select pris,tid*3600 from prisCalc where type=N'pay'", Nothing)
            ' With no 'pay' row, both pc and max stay Nothing. Because max is loaded only after
            ' pc, pc is always set whenever max is set.
            If Not oRead.Read Then
                oRead.Close()
                Exit Sub
            End If
            pc = New DataP
            pc.pris = oRead.GetInt64(0)
            pc.tid = oRead.GetInt64(1)
            oRead.Close()
            ' The 'unline' row with the largest tid becomes the full-period price.
            oRead = sBase.OpenDataReader("Select top 1 pris,tid*3600 from prisCalc where type=N'unline' order by tid DESC", Nothing)
            If Not oRead.Read Then
                oRead.Close()
                Exit Sub
            End If
            max = New DataP
            max.pris = oRead.GetInt64(0)
            max.tid = oRead.GetInt64(1)
            oRead.Close()
            Dim d As New DataP
            ' Steps are loaded in ascending tid order, which the search loop in Pris relies on.
            oRead = sBase.OpenDataReader("Select pris,tid*3600 from prisCalc where type=N'unline' order by tid", Nothing)
            While oRead.Read
                d = New DataP
                d.pris = oRead.GetInt64(0)
                d.tid = oRead.GetInt64(1)
                Console.WriteLine("CalcPris.Load d.pris=" & d.pris.ToString & " d.tid=" & d.tid.ToString)
                priceList.Add(d)
            End While
            oRead.Close()
        End Sub
        ''' <summary>
        ''' Charges whole max periods at max.pris each. The remaining seconds are priced by the pay
        ''' rate on top of the step below, capped at the price of the next step up. Example with pay
        ''' (10, 3600 s) and steps (3600 s, 10), (10800 s, 25), (86400 s, 50): 26 hours gives 1×50
        ''' with 7200 s left; the loop stops at l=(3600,10) and l2=(10800,25); rPris =
        ''' 3600×10\3600+10 = 20, which is below 25, so the result is 70.
        ''' </summary>
        Public Function Pris(ByVal start As Date, ByVal slut As Date) As Integer
            Dim startT As Long = New TimeSpan(start.Ticks).TotalSeconds
            Dim slutT As Long = New TimeSpan(slut.Ticks).TotalSeconds
            Dim rest As Long = slut.Subtract(start).TotalSeconds
            ' Returns 0 when no price table was loaded.
            If max Is Nothing Then Return 0
            Dim antal As Long = rest \ max.tid
            Dim restAntal As Long = antal * max.tid
            Dim maxCPris As Long = max.pris * antal
            rest -= restAntal
            If rest = 0 Then
                Return maxCPris
            End If
            If priceList.Count = 0 Then
                Return maxCPris
            End If
            ' l starts at zero time and price, so a remainder below the first step is priced from
            ' zero. The fields are copied into l so that entries in priceList are never changed.
            Dim l, l2 As New DataP
            Dim done As Boolean = True
            Dim i As Integer = 0
            ' Stops at the first step whose tid reaches the remainder. Because max is the largest
            ' step and the remainder is below max.tid, such a step always exists.
            While i < priceList.Count And done
                l.pris = l2.pris
                l.tid = l2.tid
                l2 = priceList(i)
                If l2.tid >= rest Then
                    done = False
                End If
                i += 1
            End While
            antal = rest - l.tid
            Dim rPris As Long = antal * pc.pris \ pc.tid + l.pris
            If rPris < l2.pris Then
                maxCPris += rPris
            Else
                maxCPris += l2.pris
            End If
            Return maxCPris

        End Function
    End Class

    ''' <summary>
    ''' Rows from the last query in read order. ShowData re-renders from here, so filter changes
    ''' need no new query.
    ''' </summary>
    Private indData As New List(Of Data)
    Private mProgressBarValue As Integer
    Private currentMaster As String = ""
    Private mainInt As MainFormInterface
    ''' <summary>
    ''' -1 makes the first ChangeMaster call always run Init.
    ''' </summary>
    Private lastChange As Long = -1
    ''' <summary>
    ''' Rebuilt for each query, so changes to the price table are picked up.
    ''' </summary>
    Private calc As CalcPris
#Region "interface implementation"
    ''' <summary>
    ''' listContext is created after InitializeComponent because it needs the list view and the
    ''' group box's Tag.
    ''' </summary>
    Public Sub New(ByVal mi As MainFormInterface)
        mainInt = mi
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        listContext = New ListViewContextMenu(ListViewAktiveringsstatistik, GroupBoxAktiveringsstatistik.Tag.ToString, Me)
    End Sub
    ''' <summary>
    ''' Must be called before Init and the first query. SetComboBox fills the search fields only
    ''' while the combo is empty, so later flag changes do not update that list.
    ''' </summary>
    Public Sub ShowState(ByVal aktKode As Boolean, ByVal aktKodeMaxAmount As Boolean, ByVal regNum As Boolean)
        mShowAktKode = aktKode
        mShowAktKodeMaxAmount = aktKodeMaxAmount
        mShowRegNum = regNum
    End Sub
    ''' <summary>
    ''' Saves the column widths when the control is hidden, but only after it has been shown at
    ''' least once.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            mSaveColumnWidth = True 'aktiverer klassen
        Else
            If mSaveColumnWidth Then
                SaveColumnWidth(mUserControlName, Me.ListViewAktiveringsstatistik)
            End If
        End If
    End Sub

    Private Sub PictureBoxClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

#End Region


#End Region

    ''' <summary>
    ''' Fills the hotel combo with "alle" (code 0) followed by every loaded code, moves the type
    ''' controls to fit the bottom panel's height, and restores the last chosen type from the
    ''' registry. Changing the combo selections raises their handlers and so calls ShowData.
    ''' </summary>
    Private Sub Init()
        cbHotel.Items.Clear()
        cbHotel.SelectedIndex = -1
        Dim aktKodeI As AktKodeData
        If mShowAktKode Then
            aktList = AktKodeData.Parse(SolBase.GetInstance.OpenDataReader(AktKodeData.selectStr, Nothing))
            aktKodeI = New AktKodeData
            aktKodeI.Navn = "alle"
            aktKodeI.AkKode = 0
            cbHotel.Items.Add(aktKodeI)
            For Each aktKodeI In aktList.Values
                cbHotel.Items.Add(aktKodeI)
            Next
            cbHotel.SelectedIndex = 0
            PanelBottom.Height = 100
            lbStatus.Location = New Point(4, 10)
            cbType.Location = New Point(47, 10)
        Else
            aktList = New SortedList(Of Long, AktKodeData)
            PanelBottom.Height = 70
            lbStatus.Location = New Point(465, 10)
            cbType.Location = New Point(508, 10)
        End If
        cbHotel.Visible = mShowAktKode
        lblAktData.Visible = mShowAktKode


        UserControlCheckedListBoxAutomater1.FillCheckedListBoxAutomater(False, Nothing)
        LabelAutomater.Text = LabelAutomater.Tag.ToString & " " & UserControlCheckedListBoxAutomater1.CheckedListBoxAutomater.Items.Count.ToString
        SetComboBox()
        Dim s As String
        ' If the saved value is no longer in the list, SelectedItem stays Nothing and the first
        ' entry is chosen instead.
        s = Application.UserAppDataRegistry.GetValue("UserControlStatistikMaxTime_Type")
        If s IsNot Nothing Then cbType.SelectedItem = s
        If cbType.SelectedItem Is Nothing Then
            cbType.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Saves the chosen type so the next Init can restore it, then runs the query.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Application.UserAppDataRegistry.SetValue("UserControlStatistikMaxTime_Type", cbType.SelectedItem)
        HentOgVisData()
    End Sub
    ''' <summary>
    ''' Lists the field names in column order, so the chosen index is the column that Find searches.
    ''' </summary>
    Private Sub SetComboBox()
        If ComboBoxFelt.Items.Count = 0 Then
            With ComboBoxFelt.Items
                .Add("Automat ID")
                .Add("Nr")
                If mShowRegNum Then .Add("Reg. nr.")
                .Add("Tid ind")
                If mShowAktKodeMaxAmount Then .Add("Valgt beløb")
                .Add("Udcheck tid")
                .Add("Aktivering")
                .Add("Afregn. tid")
                .Add("Varighed")
                .Add("Afregn. beløb")
                If mShowAktKode Then
                    .Add("Hotel")
                Else
                    .Add("Beregn. beløb")
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Reads check-ins for the selected devices, keys them with Data.Key, merges in matching
    ''' settlements and computes the price amounts, then calls ShowData.
    ''' </summary>
    Private Sub HentOgVisData()
        Application.DoEvents()
        Cursor = Cursors.WaitCursor
        LabelCount.Text = "0"
        SetComboBox()
        Dim listY As New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)
        listY = UserControlCheckedListBoxAutomater1.GetSelectedAutomater

        ' With no device selected, nothing is queried and the list is left as it was.
        If listY.Count = 0 Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        Dim listItem As UserControlCheckedListBoxAutomater.SelectedDeviceID
        ' Formatted as dd-MM-yyyy so the text matches CONVERT style 105 in the queries.
        Dim tid1 As String = DateTimePickerFraDato.Value.ToString("dd-MM-yyyy") & " " & ComboBoxFraTid.Text
        Dim tid2 As String = DateTimePickerTilDato.Value.ToString("dd-MM-yyyy") & " " & ComboBoxTilTid.Text
        Dim devStr As String
        Dim dl As SortedList(Of String, Data) = New SortedList(Of String, Data)

        ' One device gives " = 5"; several give " IN( 1,2,3 ) ".
        If listY.Count = 1 Then
            devStr = " = "
            For Each listItem In listY
                devStr &= listItem.Device_ID.ToString
            Next
        Else
            devStr = " IN( "
            Dim first As Boolean = True
            For Each listItem In listY
                If first Then
                    first = False
                Else
                    devStr &= ","
                End If
                devStr &= listItem.Device_ID.ToString
            Next
            devStr &= " ) "
        End If

        indData.Clear()
        SolBase.GetInstance()
        calc = New CalcPris(SolBase.GetInstance)

        ' -1 applies no code filter; 0 keeps only rows that have any code.
        Dim aktKodeI As Long = -1 ' All
        If mShowAktKode Then aktKodeI = 0 'only payed
        Dim oRead As SqlDataReader = Nothing
        oRead = SolBase.GetInstance.OpenDataReader(Data.selectIndData(tid1, tid2, devStr, aktKodeI), Nothing)
        If Not oRead Is Nothing Then
            Try
                While oRead.Read
                    Dim d As Data = Data.ParseIndcheck(oRead)
                    ' The chosen amount is the price from check-in to the maximum time.
                    If mShowAktKodeMaxAmount AndAlso d.maxTid.Ticks > 0 Then
                        d.maxAmout = calc.Pris(d.indTid, d.maxTid)
                    End If
                    ' With duplicate keys, the later row replaces the earlier one in dl, but both
                    ' stay in indData, so only the later row receives settlement data.
                    dl.Item(d.Key) = d
                    indData.Add(d)
                End While
            Catch
                Cursor = Cursors.Default
                Throw
            Finally
                oRead.Close()
            End Try
        End If

        If dl.Count > 0 Then
            ' The end is widened by one month so that settlements made after the range still match
            ' check-ins inside it.
            tid2 = DateTimePickerTilDato.Value.AddMonths(1).ToString("dd-MM-yyyy") & " " & ComboBoxTilTid.Text
            oRead = SolBase.GetInstance.OpenDataReader(Data.selectNonPayData(tid1, tid2), Nothing)
            If Not oRead Is Nothing Then
                While oRead.Read
                    Dim d As Data = Data.ParseNonPayData(oRead)
                    Dim d2 As Data = Nothing
                    ' Settlements with no matching check-in are ignored.
                    If dl.TryGetValue(d.Key, d2) Then
                        d2.afregnAmout = d.afregnAmout
                        d2.afregnTid = d.afregnTid
                        If mShowAktKodeMaxAmount Then
                            ' The calculated amount is the price from check-in to settlement,
                            ' never lower than the chosen amount.
                            d2.calcAmout = calc.Pris(d2.indTid, d2.afregnTid)
                            If d2.calcAmout < d2.maxAmout Then d2.calcAmout = d2.maxAmout
                        End If
                    End If
                End While
                oRead.Close()
            End If

        End If
        ShowData()
    End Sub
    ''' <summary>
    ''' Builds the columns with their saved widths, the rows through ListAdder filtered by cbType
    ''' and cbHotel, and a total row, then hands them to a new MyListView. With no data and a list
    ''' view not in Details view, it only resets the cursor.
    ''' </summary>
    Private Sub ShowData()
        If indData.Count < 1 And ListViewAktiveringsstatistik.View <> View.Details Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        Application.DoEvents()
        Cursor = Cursors.WaitCursor
        LabelCount.Text = "0"

        InitProgressBar(indData.Count)

        Dim arrTot As ArrayList
        Dim listToAdd As New ArrayList
        Dim colWidth As Integer


        colWidth = GetColumnWidth(mUserControlName, "Automat ID")
        listToAdd.Add(New MyListView.ColumnStruct("Automat ID", colWidth, HorizontalAlignment.Left))
        colWidth = GetColumnWidth(mUserControlName, "Nr")
        listToAdd.Add(New MyListView.ColumnStruct("Nr", colWidth, HorizontalAlignment.Left))
        If mShowRegNum Then
            colWidth = GetColumnWidth(mUserControlName, "Reg. nr.")
            listToAdd.Add(New MyListView.ColumnStruct("Reg. nr.", colWidth, HorizontalAlignment.Left))
        End If
        colWidth = GetColumnWidth(mUserControlName, "Tid ind")
        listToAdd.Add(New MyListView.ColumnStruct("Tid ind", colWidth, HorizontalAlignment.Left))
        If mShowAktKodeMaxAmount Then
            colWidth = GetColumnWidth(mUserControlName, "Valgt beløb")
            listToAdd.Add(New MyListView.ColumnStruct("Valgt beløb", colWidth, HorizontalAlignment.Left))
        End If
        colWidth = GetColumnWidth(mUserControlName, "Udcheck tid")
        listToAdd.Add(New MyListView.ColumnStruct("Udcheck tid", colWidth, HorizontalAlignment.Left))
        colWidth = GetColumnWidth(mUserControlName, "Aktivering")
        listToAdd.Add(New MyListView.ColumnStruct("Aktivering", colWidth, HorizontalAlignment.Center))
        colWidth = GetColumnWidth(mUserControlName, "Afregn. tid")
        listToAdd.Add(New MyListView.ColumnStruct("Afregn. tid", colWidth, HorizontalAlignment.Center))
        colWidth = GetColumnWidth(mUserControlName, "Varighed")
        listToAdd.Add(New MyListView.ColumnStruct("Varighed", colWidth, HorizontalAlignment.Center))
        colWidth = GetColumnWidth(mUserControlName, "Afregn. beløb")
        listToAdd.Add(New MyListView.ColumnStruct("Afregn. beløb", colWidth, HorizontalAlignment.Center))
        If mShowAktKode Then
            colWidth = GetColumnWidth(mUserControlName, "Hotel")
            listToAdd.Add(New MyListView.ColumnStruct("Hotel", colWidth, HorizontalAlignment.Center))
        Else
            colWidth = GetColumnWidth(mUserControlName, "Beregn. beløb")
            listToAdd.Add(New MyListView.ColumnStruct("Beregn. beløb", colWidth, HorizontalAlignment.Center))
        End If

        Dim listViewItemToAdd As MyListView.ListViewItemStruct
        Dim adder As New ListAdder(mShowAktKode, mShowAktKodeMaxAmount, mShowRegNum)


        ' When codes are hidden, cbHotel is empty and ak is Nothing, which AddData accepts.
        Dim ak As AktKodeData = DirectCast(cbHotel.SelectedItem, AktKodeData)
        For Each d As Data In indData
            adder.AddData(d, cbType.SelectedIndex, ak, aktList)
            UpdateProgressBar()
        Next

        ' The count is taken before the total row is added, so it counts only data rows.
        LabelCount.Text = adder.arr.Count.ToString

        ' Total row cells fill the same column positions as the data rows: the label, blanks, the
        ' optional chosen-amount sum, the total duration, the settlement sum, and a last cell that
        ' is blank or the calculated sum.
        arrTot = New ArrayList
        arrTot.Add("Total sum")
        arrTot.Add("")
        arrTot.Add("")
        If mShowRegNum Then arrTot.Add("")
        If mShowAktKodeMaxAmount Then arrTot.Add(adder.totalSum.maxAmout)
        arrTot.Add("")
        arrTot.Add("")
        arrTot.Add("")
        arrTot.Add(adder.totalSum.varighedStr)
        arrTot.Add(adder.totalSum.afregnAmout)
        If mShowAktKode Then
            arrTot.Add("")
        Else
            arrTot.Add(adder.totalSum.calcAmout)
        End If
        listViewItemToAdd = New MyListView.ListViewItemStruct(arrTot, Color.LightGray, "")
        listViewItemToAdd.TagObject = adder.totalSum
        adder.arr.Add(listViewItemToAdd)

        listContext.ListViewShow = New MyListView(ListViewAktiveringsstatistik, StdHeader, listToAdd, adder.arr, 1)
        listContext.ListViewShow.Display(listContext)

        ExitProgressBar()
        mNewSelection = False
        Cursor = Cursors.Default
    End Sub
#Region "ProgressBar Methods"

    ''' <summary>
    ''' Sets the bar's range to the row count; UpdateProgressBar then steps it once per row.
    ''' </summary>
    Private Sub InitProgressBar(ByVal pMaxCount As Int32)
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

    Private Sub UpdateProgressBar()
        mProgressBarValue += 1
        TextBoxCount.Text = mProgressBarValue.ToString
        ProgressBar1.Value = mProgressBarValue
        ProgressBar1.Refresh()
        TextBoxCount.Refresh()
        ' Lets the window repaint and handle input during the row loop.
        Application.DoEvents()
    End Sub

    Private Sub ProgressBarVisible(ByVal pVisible As Boolean)
        ProgressBar1.Visible = pVisible
        TextBoxCount.Visible = pVisible
        TextBoxAfMax.Visible = pVisible
    End Sub

#End Region

#Region "Find/Reset Methods"
    Private Sub ButtonFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFind.Click
        Find()
    End Sub

    ''' <summary>
    ''' The field combo's index is passed as the column index. A missing match or any error is shown
    ''' in a message box.
    ''' </summary>
    Private Sub Find()
        If ComboBoxFelt.SelectedIndex <> -1 Then
            Try
                If Not listContext.ListViewShow.SearchListViewColumn(TextBoxFind.Text, CByte(ComboBoxFelt.SelectedIndex), False) Then
                    MessageBox.Show(Me, TextBoxFind.Text & " findes ikke i " & ComboBoxFelt.Text & ".", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            Catch ex As Exception
                MessageBox.Show(Me, ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Clears the search text and field and deselects every row.
    ''' </summary>
    Private Sub ButtonReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReset.Click
        TextBoxFind.Text = ""
        ComboBoxFelt.SelectedIndex = -1
        ComboBoxFelt.Text = ""
        listContext.ListViewShow.DeselectAllListViewItems()
    End Sub

    Private Sub TextBoxFind_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxFind.KeyDown
        If e.KeyCode = Keys.Enter Then Find()
    End Sub

#End Region

#Region "PrintAndSave Interface implementation"

    ''' <summary>
    ''' Builds the print header from the date and time range, then "Automater : " followed by the
    ''' selected device IDs separated by commas.
    ''' </summary>
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        Dim printtext As New StringBuilder
        printtext.Append(DateTimePickerFraDato.Value.ToShortDateString & " " & ComboBoxFraTid.Text & " - " & DateTimePickerTilDato.Value.ToShortDateString & " " & ComboBoxTilTid.Text & "<br>")
        Dim listY As New List(Of UserControlCheckedListBoxAutomater.SelectedDeviceID)
        listY = UserControlCheckedListBoxAutomater1.GetSelectedAutomater
        Dim cnt As Integer
        For cnt = 0 To listY.Count - 1
            If cnt = 0 Then printtext.Append("Automater : ")
            If cnt > 0 Then printtext.Append(", ")
            Dim listItem As UserControlCheckedListBoxAutomater.SelectedDeviceID
            listItem = listY(cnt)
            printtext.Append(listItem.Device_ID)
        Next
        Return printtext.ToString
    End Function

    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            Return mUserControlName
        End Get
    End Property

    ''' <summary>
    ''' This handler and the ones below only set mNewSelection.
    ''' </summary>
    Private Sub UserControlCheckedListBoxAutomater1_Changed() Handles UserControlCheckedListBoxAutomater1.Changed
        mNewSelection = True
    End Sub

    Private Sub DateTimePickerFraDato_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePickerFraDato.ValueChanged
        mNewSelection = True
    End Sub

    Private Sub DateTimePickerTilDato_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePickerTilDato.ValueChanged
        mNewSelection = True
    End Sub

    Private Sub ComboBoxFraTid_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxFraTid.SelectedValueChanged
        mNewSelection = True
    End Sub

    Private Sub ComboBoxTilTid_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxTilTid.SelectedValueChanged
        mNewSelection = True
    End Sub

#End Region

    Private Sub ListViewAlarmStatistik_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewAktiveringsstatistik.MouseMove
    End Sub

    ''' <summary>
    ''' Clears the list and runs Init when the master or change stamp differs from the last call,
    ''' then stores both values and returns this control for the host to show.
    ''' </summary>
    Public Function ChangeMaster(ByVal master As String, ByVal changeAt As Long) As System.Windows.Forms.UserControl Implements MainUserinterface.ChangeMaster
        If lastChange <> changeAt Or currentMaster <> master Then
            listContext.ClearListView()
            Init()
        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function

    ''' <summary>
    ''' Re-renders from indData with the new type filter, without a new query.
    ''' </summary>
    Private Sub cbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbType.SelectedIndexChanged
        ShowData()
    End Sub

    ''' <summary>
    ''' Re-renders from indData with the chosen code, without a new query.
    ''' </summary>
    Private Sub cbHotel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbHotel.SelectedIndexChanged
        ShowData()
    End Sub
End Class
End Namespace
