' Shows one combined, time-ordered event log (coin payments, alarms, check-ins, debit and credit
' card payments, MobilePay) for the machines the user ticks, within a chosen date and time range.
' ChangeMaster clears the list and refills the machine list through Init, and the OK button runs
' HentOgVisData. HentOgVisData builds one SQL time filter, and getHaendelser runs six loaders that
' read rows into HaenData objects through the matching Select* and Parse* pairs. All loaders add
' to one SortedSet and share the count field, which stamps each row with a rising number for
' ordering. The set is then turned into list view items through MyListView, and column widths are
' stored whenever the control is hidden after having been shown.
Imports System.Text
Imports Sydalor.Util.Data
Imports Sydalor.Util.GUI

Namespace UserControls
Public Class UserControlHaendelsesLog
    Implements PrintAndSave
    Implements MainUserinterface

    ''' <summary>
    ''' Owns the list view wrapper; HentOgVisData replaces its ListViewShow on every load, and Find
    ''' and ButtonReset_Click work on whatever ListViewShow holds.
    ''' </summary>
    Private listContext As ListViewContextMenu

    ''' <summary>
    ''' Result of the last load, ordered by HaenDataComp (client time first, then load sequence
    ''' number).
    ''' </summary>
    Private mALRowsToListView As SortedSet(Of HaenData) = Nothing
    ''' <summary>
    ''' Serves both as the key under which column widths are saved and read back, and as the
    ''' PrintAndSave control name.
    ''' </summary>
    Private mUserControlName As String = "USERCONTROLHAENDELSESLOG"
    ''' <summary>
    ''' Becomes True the first time the control is shown, so widths are only saved once the list
    ''' view has actually been on screen.
    ''' </summary>
    Private mSaveColumnWidth As Boolean = False
    ''' <summary>
    ''' Supplies the display settings the Parse functions read (RegNrWithInchk, gebyrOnCard,
    ''' otherCardName, TakstTypeTxt, RabatkodeTxt) and the navigation call used by the close button.
    ''' </summary>
    Private mainInt As MainFormInterface

    ''' <summary>
    ''' listContext must be created after InitializeComponent because it reads
    ''' GroupBoxHaendelsesLog.Tag; that Tag must be set in the designer, or ToString fails and the
    ''' constructor throws.
    ''' </summary>
    Public Sub New(ByVal mi As MainFormInterface)

        ' This call is required by the Windows Form Designer.
        mainInt = mi
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        listContext = New ListViewContextMenu(ListViewHaendelsesLog, GroupBoxHaendelsesLog.Tag.ToString, Me)
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        If Me.Visible Then
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                ' Widths saved here under mUserControlName are the ones GetColumnWidth returns on
                ' the next load.
                [global].SaveColumnWidth(mUserControlName, ListViewHaendelsesLog)
            End If
        End If
        ' The base call comes last, so any VisibleChanged handlers run after the widths have been
        ' stored.
        MyBase.OnVisibleChanged(e)
    End Sub

    Private Sub PictureBoxClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        ' Closing the log only hands the right panel back to navigation; the loaded rows stay in
        ' the list view.
        mainInt.ShowNavigationInRightPanel()
    End Sub

    ''' <summary>
    ''' Called from ChangeMaster only; it refills the machine list but loads no events, so the user
    ''' must press OK afterwards.
    ''' </summary>
    Private Sub Init()

        UserControlCheckedListBoxAutomaterHaen.FillCheckedListBoxAutomater(True, Nothing)

        ' The label shows its Tag text followed by the number of machines listed, whether ticked
        ' or not; with Tag "Automater:" and 12 items it reads "Automater: 12".
        LabelAutomater.Text = LabelAutomater.Tag.ToString + " " + CStr(UserControlCheckedListBoxAutomaterHaen.CheckedListBoxAutomater.Items.Count)
    End Sub

    ''' <summary>
    ''' Shared running sequence number for one load. HentOgVisData resets it to 0, and every row any
    ''' loader accepts advances it through HaenData.Count, so it keeps rising across all six
    ''' loaders.
    ''' </summary>
    Private count As Integer

    ''' <summary>
    ''' Reads the selections, builds the column layout and the SQL time filter, loads all event
    ''' kinds into one sorted set, then rebuilds the list view from it and shows the row count.
    ''' </summary>
    Private Sub HentOgVisData()

        Dim automatList, columnList As ArrayList
        automatList = New ArrayList
        columnList = New ArrayList
        ' Restarting at 0 makes the first accepted row of this load get sequence number 1.
        count = 0
        '
        ' display a hour glass as cursor
        ' while the data are loaded and displayed
        '
        Application.DoEvents()
        ' The wait cursor is reset to the default on both exit paths: the empty selection below
        ' and the end of the method.
        Me.Cursor = Cursors.WaitCursor
        LabelCount.Text = "0"

        '
        ' get the device_id´s for the automats selected
        '
        Dim automater As List(Of Long) = UserControlCheckedListBoxAutomaterHaen.GetSelectedAutomaterID()
        ' With nothing ticked, the method returns before any query; the list view keeps its
        ' previous rows and the count label stays at "0".
        If automater.Count = 0 Then
            ' no device selected so just return
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim bredde As Integer

        ' The four columns are declared in the same order as the four values added per item below;
        ' changing one order without the other puts values under the wrong header.
        bredde = [global].GetColumnWidth(mUserControlName, "Automat")
        columnList.Add(New MyListView.ColumnStruct("Automat", bredde, HorizontalAlignment.Center))

        bredde = [global].GetColumnWidth(mUserControlName, "Hændelse")
        columnList.Add(New MyListView.ColumnStruct("Hændelse", bredde, HorizontalAlignment.Center))

        bredde = [global].GetColumnWidth(mUserControlName, "Dato")
        columnList.Add(New MyListView.ColumnStruct("Dato", bredde, HorizontalAlignment.Left))

        bredde = [global].GetColumnWidth(mUserControlName, "Tekst")
        columnList.Add(New MyListView.ColumnStruct("Tekst", bredde, HorizontalAlignment.Left))

        ' Builds one " between CONVERT(DATETIME, '<date> <time>', 102) and CONVERT(...) " fragment
        ' that every query appends after its own time column. Single quotes in the time combo box
        ' text are doubled so they stay inside the SQL string literal.
        Dim fraTilDatoTid As String = " between CONVERT(DATETIME, '" _
                                    + DateTimePickerFraDato.Value.ToString("yyyy-MM-dd") _
                                    + " " + Me.ComboBoxFraTid.Text.Replace("'", "''") + "', 102) and CONVERT(DATETIME, '" _
                                    + DateTimePickerTilDato.Value.ToString("yyyy-MM-dd") + " " _
                                    + Me.ComboBoxTilTid.Text.Replace("'", "''") + "', 102) "

        ' The returned set is already in HaenDataComp order, so the loop below adds the items
        ' chronologically.
        mALRowsToListView = getHaendelser(fraTilDatoTid, automater)

        Dim alXXXListViewItems As ArrayList = New ArrayList
        For Each xxx As HaenData In mALRowsToListView
            ' all kolonnevaerdier i rakkefoelgen fra DB sammelevret
            Dim alListViewItems As ArrayList = New ArrayList
            ' Automat, Hændelse, Dato, Tekst: same order as columnList.
            alListViewItems.Add(xxx.deviceID)
            alListViewItems.Add(xxx.type)
            alListViewItems.Add(xxx.clientTime)
            alListViewItems.Add(xxx.text)
            Dim lvItem As MyListView.ListViewItemStruct
            ' Each row gets the window background colour and the HaenData key string as its item
            ' key.
            lvItem = New MyListView.ListViewItemStruct(alListViewItems, _
                                                       Color.FromKnownColor(KnownColor.Window), _
                                                       xxx.Key)
            ' so the lvItem contains the object xxx
            ' so you can get it out by using lvItem.TagObject.method
            lvItem.TagObject = xxx
            alXXXListViewItems.Add(lvItem)
        Next

        ' A new MyListView is built on each load, replacing the previous one in listContext.
        listContext.ListViewShow =
            New MyListView(ListViewHaendelsesLog, _
                           [global].StdHeader, _
                           columnList, _
                           alXXXListViewItems, _
                           1)

        ' and nevertheless for the MyListView to know which listView it has to control
        ' you have to do the following after the MyListView object is created
        listContext.ListViewShow.Display(listContext)

        ' Counts the items actually in the list view after Display, not the rows read from the
        ' database.
        LabelCount.Text = ListViewHaendelsesLog.Items.Count.ToString
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' One log row: machine id, event kind, client time, a semicolon-joined detail text and a
    ''' private sequence number. Each Parse function reads columns by ordinal, so the column list in
    ''' its Select counterpart (or in getAlerts) must keep the same order and SQL types.
    ''' </summary>
    Private Class HaenData

        Public Sub New()

        End Sub
        Public deviceID As Int64
        Public clientTime As DateTime
        Public type As String
        Public text As String

        Private _count As Integer
        ''' <summary>
        ''' Stores c + 1 as this object's sequence number and returns it so the caller can pass it
        ''' back for the next row; it wraps to 0 past 999999, e.g. c = 5 gives 6 and c = 999999
        ''' gives 0.
        ''' </summary>
        Public Function Count(ByVal c As Integer) As Integer
            ' the idea is to be able to create/sort a unique key for every HaenData object
            '
            _count = c + 1
            If (_count > 999999) Then
                _count = 0
            End If
            Return _count
        End Function

        ''' <summary>
        ''' Masks strings longer than 10 characters: it keeps the first 6 and the last 4 and fills
        ''' the middle with X, so a 16-character number becomes 6 digits, 6 X and 4 digits. Strings
        ''' of 10 characters or fewer are returned unchanged.
        ''' </summary>
        Protected Function CardN(ByVal tStr As String) As String

            If tStr.Length > 10 Then
                Return tStr.Substring(0, 6).PadRight(tStr.Length - 4, "X"c) + tStr.Substring(tStr.Length - 4)
            Else
                Return tStr
            End If

        End Function

        ''' <summary>
        ''' Produces "yyyyMMddHHmmss_" + sequence number padded to 8 + device id padded to 8 + type
        ''' + text. Since _count stays at or below 999999 it always fits in 8 digits; a device id of
        ''' 42 becomes "00000042".
        ''' </summary>
        Public Function Key() As String
            ' the idea is to be able to create/sort a unique key for every HaenData object
            ' created at client datetime, count will guarantee that different objects 
            ' get different keys.
            Return clientTime.ToString("yyyyMMddHHmmss") + "_" + _count.ToString.PadLeft(8, "0"c) + deviceID.ToString.PadLeft(8, "0"c) + type + text
        End Function

        ''' <summary>
        ''' Expects bigint id, type text, datetime and text in columns 0 to 3, which is why
        ''' getAlerts casts the machine id to bigint.
        ''' </summary>
        Public Shared Function ParseAlert(ByVal reader As SqlClient.SqlDataReader) As HaenData
            Dim res As New HaenData With {
                .deviceID = reader.GetInt64(0),
                .type = reader.GetString(1),
                .clientTime = reader.GetDateTime(2),
                .text = reader.GetString(3)}
            Return res
        End Function

        ''' <summary>
        ''' The automater argument is the " = n" or " IN(...)" fragment from getHaendelser and is
        ''' appended right after DeviceID. The card number is masked in SQL with its first 6 and
        ''' last 4 characters kept and LEN-10 '*' in between, e.g. 6 stars for a 16-character
        ''' number.
        ''' </summary>
        Public Shared Function SelectIncheck(ByVal fraTilDatoTid As String, ByVal automater As String) As String
            Return "SELECT DeviceID AS Device_ID, N'Indcheck' AS type, TransactionTimeStampdt  AS ClientTime, " +
                "RunningNbr ,SUBSTRING(CardNbr, 1, 6) + REPLICATE('*', LEN(CardNbr) - 10) + SUBSTRING(CardNbr, LEN(CardNbr) - 3, 4) AS c, " +
                "aktiveringKode ,regnumber,[takstType],[rabatKode],[rabatType] " +
                " FROM Incheck where DeviceID" + automater + " AND (TransactionTimeStampdt " & _
                fraTilDatoTid & ")"

        End Function

        ''' <summary>
        ''' Builds text as RunningNbr; then optionally reg number; then activation name; then the
        ''' masked card or "----------"; then optional tariff, "#" discount code and discount text.
        ''' RunningNbr must be a string column for GetString(3).
        ''' </summary>
        Public Shared Function ParseIncheck(ByVal reader As SqlClient.SqlDataReader, ByVal mi As MainFormInterface, ByVal aktList As SortedList(Of Long, AktKodeData)) As HaenData
            Dim res As New HaenData
            res.deviceID = reader.GetInt64(0)
            res.type = reader.GetString(1)
            res.clientTime = reader.GetDateTime(2)
            res.text = reader.GetString(3) + ";"

            ' aktiveringskode, regnummer
            Dim s As String

            ' The reg number field is written only when the main form asks for it; a null or empty
            ' value shows as "--" so the field count stays the same.
            If mi.RegNrWithInchk Then
                Dim regnumber As String = ""
                If Not reader.IsDBNull(6) Then
                    regnumber = reader.GetString(6)
                End If
                If String.IsNullOrEmpty(regnumber) Then
                    res.text &= "--" + ";"
                Else
                    res.text &= regnumber & ";"
                End If
            End If
            ' The activation code must be a bigint for GetInt64. A code missing from the list adds
            ' nothing, not even a separator.
            If (aktList.Count > 0 And Not reader.IsDBNull(5)) Then
                Dim aktKode As AktKodeData = Nothing
                If aktList.TryGetValue(reader.GetInt64(5), aktKode) Then
                    res.text &= aktKode.Navn & ";"
                End If
            End If

            ' Ten dashes stand in for a missing card number.
            If reader.IsDBNull(4) Then
                res.text += "----------"
            Else
                res.text &= reader.GetString(4)

            End If
            If Not reader.IsDBNull(7) Then
                s = reader.GetString(7)
                If Not String.IsNullOrEmpty(s) Then
                    res.text &= ";" & mi.TakstTypeTxt(s)
                End If
            End If
            If Not reader.IsDBNull(8) Then
                s = reader.GetString(8)
                If Not String.IsNullOrEmpty(s) Then
                    res.text &= ";#" & s
                End If
            End If
            If Not reader.IsDBNull(9) Then
                s = reader.GetString(9)
                If Not String.IsNullOrEmpty(s) Then
                    res.text &= ";" & mi.RabatkodeTxt(s)
                End If
            End If
            Return res
        End Function

        ''' <summary>
        ''' Column ordinals used by ParseCoin: 0 id, 1 type, 2 time, 3 Amount, 4 ptid, 5 regnumber,
        ''' 6 start, 7 end, 8 tariff type, 9 discount code, 10 discount type.
        ''' </summary>
        Public Shared Function SelectCoin(ByVal fraTilDatoTid As String, ByVal automater As String) As String
            Return "SELECT Device_ID, N'Mønt' AS type, ClientTime, Amount,ptid,regnumber ,[startTid],[slutTid],[takstType],[rabatKode],[rabatType]" _
                    + " FROM CoinEvents where Device_ID" + automater + " AND (ClientTime " _
                    + fraTilDatoTid + ")"
        End Function

        ''' <summary>
        ''' Text starts as "Amount;ptid" with both printed as raw integers, not split into kroner
        ''' and øre as the card and MobilePay rows are.
        ''' </summary>
        Public Shared Function ParseCoin(ByVal reader As SqlClient.SqlDataReader, ByVal mi As MainFormInterface) As HaenData
            Dim res As New HaenData
            res.deviceID = reader.GetInt64(0)
            res.type = reader.GetString(1)
            res.clientTime = reader.GetDateTime(2)
            res.text = reader.GetInt64(3).ToString & ";" & reader.GetInt64(4).ToString
            Dim dt As DateTime
            Dim s As String
            If mi.RegNrWithInchk Then
                Dim regnumber As String = ""
                If Not reader.IsDBNull(5) Then
                    regnumber = reader.GetString(5)
                End If
                If String.IsNullOrEmpty(regnumber) Then
                    res.text &= ";--"
                Else
                    res.text &= ";" & regnumber
                End If
            End If
            ' Start and end times are shown only when strictly earlier than the event time; equal
            ' or later values are left out.
            If Not reader.IsDBNull(6) Then
                dt = reader.GetDateTime(6)
                If dt < res.clientTime Then
                    res.text &= ";start " & dt.ToString("dd-MM-yyyy HH:mm")
                End If
            End If
            If Not reader.IsDBNull(7) Then
                dt = reader.GetDateTime(7)
                If dt < res.clientTime Then
                    res.text &= ";slut " & dt.ToString("dd-MM-yyyy HH:mm")
                End If
            End If

            If Not reader.IsDBNull(8) Then
                s = reader.GetString(8)
                If Not String.IsNullOrEmpty(s) Then
                    res.text &= ";" & mi.TakstTypeTxt(s)
                End If
            End If
            If Not reader.IsDBNull(9) Then
                s = reader.GetString(9)
                If Not String.IsNullOrEmpty(s) Then
                    res.text &= ";#" & s
                End If
            End If
            If Not reader.IsDBNull(10) Then
                s = reader.GetString(10)
                If Not String.IsNullOrEmpty(s) Then
                    res.text &= ";" & mi.RabatkodeTxt(s)
                End If
            End If

            Return res
        End Function
        ''' <summary>
        ''' The flag picks the table: True reads TransActionTable, False reads NoneTransActionTable.
        ''' The card number keeps its first LEN-10 characters, then six '*', then its last 4; for 16
        ''' characters that is 6 + 6 + 4.
        ''' </summary>
        Public Shared Function SelectCard(ByVal isKredeitCard As Boolean, ByVal fraTilDatoTid As String, ByVal automater As String) As String
            Dim tableName As String
            If isKredeitCard Then
                tableName = "TransActionTable"
            Else
                tableName = "NoneTransActionTable"
            End If
            Return "SELECT DeviceID AS Device_ID, TransactionTimeStampdt  AS ClientTime,PaymentType, RunningNbr  ,CardFirm , " _
                 + "substring(cardnbr, 1, len(cardnbr) - 10) + REPLICATE('*', 6) + substring(cardnbr, len(cardnbr) - 3, 4) cNr," _
                + "Amount100, Gebyr100, ptid,regNumber,starttid,sluttid, takstType, rabatKode, rabatType " _
                + "FROM " + tableName + " where DeviceID " + automater + " AND (TransactionTimeStampdt  " _
                + fraTilDatoTid + ")"
        End Function

        ''' <summary>
        ''' Column ordinals: 0 id, 1 time, 2 PaymentType, 3 RunningNbr, 4 CardFirm, 5 masked number,
        ''' 6 amount in hundredths, 7 fee in hundredths, 8 ptid, 9 reg number, 10 start, 11 end, 12
        ''' to 14 tariff and discount fields.
        ''' </summary>
        Public Shared Function ParseCard(isKredeitCard As Boolean, ByVal reader As SqlClient.SqlDataReader, ByVal mi As MainFormInterface) As HaenData
            Dim res As New HaenData
            Dim bob As Boolean
            Dim TStr As String
            Dim s As String
            res.deviceID = reader.GetInt64(0)
            If isKredeitCard Then
                res.type = "Kredit kort"
            Else
                res.type = mi.otherCardName
            End If
            res.clientTime = reader.GetDateTime(1)
            'hvis slut tid er det ANPR
            bob = False
            ' bob is set only when the end time equals the event time exactly; it selects the
            ' "Anpr: " prefix and allows the start time to be shown further down.
            If Not reader.IsDBNull(11) Then
                Dim dt As Date = reader.GetDateTime(11)
                If res.clientTime.Equals(dt) Then
                    bob = True
                End If
            End If

            If reader.IsDBNull(9) Then
                TStr = ""
            Else
                TStr = reader.GetString(9)
            End If
            Dim car As Long
            ' A PaymentType starting with "0" gives "Bagud: " followed by RunningNbr and ";". The
            ' other prefixes carry no running number and no separator, so the next field follows
            ' them directly.
            If (reader.GetString(2).StartsWith("0")) Then
                res.text = "Bagud: " + reader.GetString(3) + ";"
            Else
                If (bob) Then
                    res.text = "Anpr: "
                Else
                    res.text = "Forud: "
                End If
            End If
            If mi.RegNrWithInchk Then

                If String.IsNullOrEmpty(TStr) Then
                    res.text &= "--" + ";"
                Else
                    res.text &= reader.GetString(9) & ";"
                End If
            End If
            ' Card firm and masked number are always present; a null in either column makes
            ' GetString throw and ends that loader's read loop.
            res.text = res.text & reader.GetString(4) & ";" & reader.GetString(5)
            car = reader.GetInt64(6)
            ' Amounts are stored in hundredths: 12345 becomes "123,45" and 5 becomes "0,05".
            res.text = res.text _
                & ";" & (car \ 100).ToString _
                & "," & (car Mod 100).ToString.PadLeft(2, "0"c)

            ' The fee column is shown only when the main form enables fees on card rows, which
            ' changes how many fields the text has.
            If (mi.gebyrOnCard) Then
                car = reader.GetInt64(7)
                res.text = res.text _
                    & ";" & (car \ 100).ToString _
                    & "," & (car Mod 100).ToString.PadLeft(2, "0"c)
            End If
            res.text = res.text & ";" & reader.GetString(8)
            ' The start time is added only for rows recognised as ANPR above.
            If bob And Not reader.IsDBNull(10) Then
                res.text = res.text + ";start: " _
                    + reader.GetDateTime(10).ToString("dd-MM-yyyy HH:mm")
            End If
            If Not reader.IsDBNull(12) Then
                s = reader.GetString(12)
                If Not String.IsNullOrEmpty(s) Then
                    res.text &= ";" & mi.TakstTypeTxt(s)
                End If
            End If
            If Not reader.IsDBNull(13) Then
                s = reader.GetString(13)
                If Not String.IsNullOrEmpty(s) Then
                    res.text &= ";#" & s
                End If
            End If
            If Not reader.IsDBNull(14) Then
                s = reader.GetString(14)
                If Not String.IsNullOrEmpty(s) Then
                    res.text &= ";" & mi.RabatkodeTxt(s)
                End If
            End If

            Return res
        End Function
        ''' <summary>
        ''' Ordinals used by ParseMobilPay: 0 device, 1 paytime, 2 transactionID, 3 amount in
        ''' hundredths, 4 parktime, 5 reg number, 6 start, 7 end, 8 to 10 tariff and discount
        ''' fields.
        ''' </summary>
        Public Shared Function SelectMobilPay(ByVal fraTilDatoTid As String, ByVal automater As String) As String
            Return "SELECT [device],[paytime],[transactionID],[amount100],[parktime],[regNumber] ,[startTid],[slutTid],[takstType],[rabatKode],[rabatType]" _
                    + " FROM [mobilPayment]  where Device" + automater + " AND (paytime " _
                    + fraTilDatoTid + ")"
        End Function

        ''' <summary>
        ''' Text starts as "transactionID;amount;parktime", for example "&lt;id&gt;;25,00;60" for
        ''' amount 2500 and parktime 60, followed by the same optional fields as coin rows.
        ''' </summary>
        Public Shared Function ParseMobilPay(ByVal reader As SqlClient.SqlDataReader, ByVal mi As MainFormInterface) As HaenData
            Dim res As New HaenData
            res.deviceID = reader.GetInt64(0)
            res.type = "MobilePay"
            res.clientTime = reader.GetDateTime(1)
            res.text = reader.GetString(2)
            Dim amount As Long = reader.GetInt64(3)
            res.text += ";" & (amount \ 100).ToString & "," & (amount Mod 100).ToString.PadLeft(2, "0"c)
            res.text += ";" & reader.GetInt64(4).ToString
            If mi.RegNrWithInchk Then
                Dim regnumber As String = ""
                If Not reader.IsDBNull(5) Then
                    regnumber = reader.GetString(5)
                End If
                If String.IsNullOrEmpty(regnumber) Then
                    res.text &= ";--"
                Else
                    res.text &= ";" & regnumber
                End If
            End If
            If Not reader.IsDBNull(6) Then
                Dim dt As DateTime = reader.GetDateTime(6)
                If dt < res.clientTime Then
                    res.text &= ";start " & dt.ToString("dd-MM-yyyy HH:mm")
                End If
            End If
            If Not reader.IsDBNull(7) Then
                Dim dt As DateTime = reader.GetDateTime(7)
                If dt < res.clientTime Then
                    res.text &= ";slut " & dt.ToString("dd-MM-yyyy HH:mm")
                End If
            End If
            Dim s As String
            If Not reader.IsDBNull(8) Then
                s = reader.GetString(8)
                If Not String.IsNullOrEmpty(s) Then
                    res.text &= ";" & mi.TakstTypeTxt(s)
                End If
            End If
            If Not reader.IsDBNull(9) Then
                s = reader.GetString(9)
                If Not String.IsNullOrEmpty(s) Then
                    res.text &= ";#" & s
                End If
            End If
            If Not reader.IsDBNull(10) Then
                s = reader.GetString(10)
                If Not String.IsNullOrEmpty(s) Then
                    res.text &= ";" & mi.RabatkodeTxt(s)
                End If
            End If

            Return res
        End Function
        ''' <summary>
        ''' Orders events by clientTime, then by _count, so events with the same time stay in the
        ''' order they were added. SortedSet.Add drops an item when Compare returns 0, so two items
        ''' are kept apart only while their time, _count, deviceID, type or text differ.
        ''' </summary>
        Public Class HaenDataComp
            Implements IComparer(Of HaenData)

            Public Function Compare(ByVal x As HaenData, ByVal y As HaenData) As Integer Implements IComparer(Of HaenData).Compare
                Dim res As Integer
                '
                ' return negative if x should be before y
                ' return positiv a if x should be after y
                ' return 0 if x and y are equal
                ' 
                ' first compare clientTime
                res = DateTime.Compare(x.clientTime, y.clientTime)
                ' Earlier client time sorts first, so the list reads chronologically.
                If res <> 0 Then
                    ' different
                    Return res
                End If
                '
                ' then compare count
                res = x._count - y._count
                ' Sequence numbers of one load are distinct until the counter wraps, so rows with
                ' the same time are normally decided here, in the order the loaders ran.
                If res <> 0 Then
                    ' different
                    Return res
                End If
                '
                ' then compare automat, returnement will be deviceID
                res = CInt(x.deviceID - y.deviceID)
                If res <> 0 Then
                    ' different
                    Return res
                End If
                '
                ' then compare type, returnement will be -1, 0, 1
                res = String.Compare(x.type, y.type)
                If res <> 0 Then
                    ' different
                    Return res
                End If
                '
                ' finally compare text, returnement will be -1, 0, 1
                res = x._count - y._count
                If res <> 0 Then
                    ' different
                    Return res
                End If
                ' Last, String.Compare uses the current culture's ordering of the detail text.
                Return String.Compare(x.text, y.text)

            End Function

        End Class
    End Class

    ''' <summary>
    ''' Merges every event kind for the given machines and time filter into one set ordered by
    ''' HaenDataComp.
    ''' </summary>
    Private Function getHaendelser(ByVal fraTilDatoTid As String, ByVal automater As List(Of Long)
                                   ) As SortedSet(Of HaenData)
        Dim res As New SortedSet(Of HaenData)(New HaenData.HaenDataComp)

        Dim i As Integer
        Dim automaterstring As String
        ' One id gives " = 3"; several give " IN(3,7,9)". The list must not be empty, because
        ' automater(0) is read in both branches; HentOgVisData returns early in that case.
        If (automater.Count < 2) Then
            automaterstring = " = " + automater(0).ToString
        Else
            automaterstring = " IN(" + automater(0).ToString
            For i = 1 To automater.Count - 1
                automaterstring &= "," + automater(i).ToString
            Next
            automaterstring &= ")"
        End If

        ' The calls share the rising count, so for events in the same second the set puts coins
        ' before alarms, check-ins, debit, credit and MobilePay, in that call order.
        getCoins(res, fraTilDatoTid, automaterstring)
        getAlerts(res, fraTilDatoTid, automaterstring)
        getIndcheck(res, fraTilDatoTid, automaterstring)
        getDebit(res, fraTilDatoTid, automaterstring)
        getKredit(res, fraTilDatoTid, automaterstring)
        getMobilePay(res, fraTilDatoTid, automaterstring)
        Return res
    End Function


    ''' <summary>
    ''' Reads coin events into resList and returns how many were added (callers ignore it). If no
    ''' reader could be opened it returns 0 and adds nothing.
    ''' </summary>
    Private Function getCoins(ByRef resList As SortedSet(Of HaenData),
                                 ByVal fraTilDatoTid As String, ByVal automater As String) As Int64
        Dim db As SolBase = SolBase.GetInstance()
        Dim sqlString As String = HaenData.SelectCoin(fraTilDatoTid, automater)
        Dim reader As SqlClient.SqlDataReader = db.OpenDataReader(sqlString, Nothing)
        Dim nbr As Int64 = 0
        If reader Is Nothing Then
            Return 0
        End If
        Try
            While (reader.Read())
                Dim hd As HaenData = HaenData.ParseCoin(reader, mainInt)
                If Not hd Is Nothing Then
                    ' count makes the key unique
                    ' if 2 automater generates events within same seconde, 
                    ' consider it the same event 
                    count = hd.Count(count)
                    ' SortedSet.Add skips an item that compares equal to one already in the set;
                    ' nbr is increased either way.
                    resList.Add(hd)
                    nbr += 1
                End If
            End While
        Catch ex As Exception
        Finally
            ' Closing happens in Finally, so the reader is released even when parsing stops part
            ' way, and rows added before the error stay in the set.
            reader.Close()
        End Try
        Return nbr
    End Function

    Private Function getAlerts(ByRef resList As SortedSet(Of HaenData),
                                 ByVal fraTilDatoTid As String, ByVal automater As String) As Int64
        ' Alarm text is "unit;error;status", with status taken from the sign of mErrorOn: negative
        ' Deaktiveret, positive Aktiveret, zero Advarsel. The inner joins leave out alarms whose
        ' unit or error code has no lookup row.
        Dim sqlString As String = "SELECT cast(" _
            + "AllertsTable.mMachinID as bigint) AS Device_ID, N'Alarm' AS type, " _
            + "AllertsTable.mClientTime AS ClientTime," _
            + "Kode_Enhed.enhed + N';' + Kode_fejl.fejl + N';' + " _
            + "CASE WHEN AllertsTable.mErrorOn < 0 THEN N'Deaktiveret' " _
            + "WHEN AllertsTable.mErrorOn > 0 THEN N'Aktiveret' " _
            + "WHEN AllertsTable.mErrorOn = 0 THEN N'Advarsel' END AS t " _
            + "FROM AllertsTable INNER JOIN Kode_fejl ON AllertsTable.mErrorID = Kode_fejl.kode " _
            + "INNER JOIN Kode_Enhed ON AllertsTable.mDeviceID = Kode_Enhed.kode " _
            + "where AllertsTable.mMachinID" + automater + " AND (AllertsTable.mClientTime " _
            + fraTilDatoTid + ")"

        Dim db As SolBase = SolBase.GetInstance()
        Dim reader As SqlClient.SqlDataReader = db.OpenDataReader(sqlString, Nothing)
        Dim nbr As Int64 = 0
        If reader Is Nothing Then
            Return 0
        End If
        Try
            While (reader.Read())
                Dim hd As HaenData = HaenData.ParseAlert(reader)
                If Not hd Is Nothing Then
                    ' count makes the key unique
                    ' if 2 automater generates events within same seconde, 
                    ' consider it the same event 
                    count = hd.Count(count)
                    resList.Add(hd)
                    nbr += 1
                End If
            End While
        Catch ex As Exception
            ' Errors are only written to the console; the caller cannot tell a failed load from an
            ' empty one.
            Console.WriteLine("UserControlHaendelsesLog.getAlerts " + ex.Message)
        Finally
            reader.Close()
        End Try
        Return nbr
    End Function
    Private Function getIndcheck(ByRef resList As SortedSet(Of HaenData),
                                 ByVal fraTilDatoTid As String, ByVal automater As String) As Int64
        ' The activation code list is read once per load through its own reader and handed to
        ' every ParseIncheck call.
        Dim aktKodeList As SortedList(Of Long, AktKodeData) = AktKodeData.Parse(
            SolBase.GetInstance().OpenDataReader(AktKodeData.selectStr, Nothing))

        Dim db As SolBase = SolBase.GetInstance()
        Dim sqlString As String = HaenData.SelectIncheck(fraTilDatoTid, automater)
        Dim reader As SqlClient.SqlDataReader = db.OpenDataReader(sqlString, Nothing)
        Dim nbr As Int64 = 0
        If reader Is Nothing Then
            Return 0
        End If
        Try
            While (reader.Read())
                Dim hd As HaenData = HaenData.ParseIncheck(reader, mainInt, aktKodeList)
                If Not hd Is Nothing Then
                    ' count makes the key unique
                    ' if 2 automater generates events within same seconde, 
                    ' consider it the same event 
                    count = hd.Count(count)
                    resList.Add(hd)
                    nbr += 1
                End If
            End While
        Catch ex As Exception
            Console.WriteLine("UserControlHaendelsesLog.getIndcheck:" + ex.Message)
        Finally
            reader.Close()
        End Try
        Return nbr
    End Function


    Private Function getDebit(ByRef resList As SortedSet(Of HaenData),
                             ByVal fraTilDatoTid As String, ByVal automater As String) As Int64
        Dim db As SolBase = SolBase.GetInstance()
        ' False selects NoneTransActionTable, and ParseCard then takes the type name from
        ' mainInt.otherCardName.
        Dim sqlString As String = HaenData.SelectCard(False, fraTilDatoTid, automater)
        Dim reader As SqlClient.SqlDataReader = db.OpenDataReader(sqlString, Nothing)
        If reader Is Nothing Then
            Return 0
        End If
        Dim nbr As Int64 = 0
        Try
            While (reader.Read())
                Dim hd As HaenData = HaenData.ParseCard(False, reader, mainInt)
                If Not hd Is Nothing Then
                    ' count makes the key unique
                    ' if 2 automater generates events within same seconde, 
                    ' consider it the same event 
                    count = hd.Count(count)
                    resList.Add(hd)
                End If
                ' Counts every row read, whether or not it ended up in the set.
                nbr += 1
            End While
        Catch ex As Exception
            Console.WriteLine("UserControlHaendelsesLog.getDebit:" + ex.Message)
        Finally
            reader.Close()
        End Try
        Return nbr
    End Function
    Private Function getKredit(ByRef resList As SortedSet(Of HaenData),
                         ByVal fraTilDatoTid As String, ByVal automater As String) As Int64

        Dim db As SolBase = SolBase.GetInstance()
        ' True selects TransActionTable, and ParseCard labels these rows "Kredit kort".
        Dim sqlString As String = HaenData.SelectCard(True, fraTilDatoTid, automater)
        Dim reader As SqlClient.SqlDataReader = db.OpenDataReader(sqlString, Nothing)
        If reader Is Nothing Then
            Return 0
        End If
        Dim nbr As Int64 = 0
        Try
            While (reader.Read())
                Dim hd As HaenData = HaenData.ParseCard(True, reader, mainInt)
                If Not hd Is Nothing Then
                    ' count makes the key unique
                    ' if 2 automater generates events within same seconde, 
                    ' consider it the same event 
                    count = hd.Count(count)
                    resList.Add(hd)
                End If
                nbr += 1
            End While
        Catch ex As Exception
            Console.WriteLine("UserControlHaendelsesLog.getDebit:" + ex.Message)
        Finally
            reader.Close()
        End Try
        Return nbr
    End Function
    Private Function getMobilePay(ByRef resList As SortedSet(Of HaenData),
                                 ByVal fraTilDatoTid As String, ByVal automater As String) As Int64
        Dim db As SolBase = SolBase.GetInstance()
        ' Uses the same fraTilDatoTid and automater fragments as the other loaders, applied to
        ' paytime and Device.
        Dim sqlString As String = HaenData.SelectMobilPay(fraTilDatoTid, automater)
        Dim reader As SqlClient.SqlDataReader = db.OpenDataReader(sqlString, Nothing)
        If reader Is Nothing Then
            Return 0
        End If
        Dim nbr As Int64 = 0
        Try
            While (reader.Read())
                Dim hd As HaenData = HaenData.ParseMobilPay(reader, mainInt)
                If Not hd Is Nothing Then
                    ' count makes the key unique
                    ' if 2 automater generates events within same seconde, 
                    ' consider it the same event 
                    count = hd.Count(count)
                    resList.Add(hd)
                End If
                nbr += 1
            End While
        Catch ex As Exception
            Console.WriteLine("UserControlHaendelsesLog.getMobilePay:" + ex.Message)
        Finally
            reader.Close()
        End Try
        Return nbr
    End Function
    ' *********************************************************************
    ' definition of the PrintAndSave interface  
    ' *********************************************************************
    ' Function to return the header of the the object to print/save
    Private Function MakePrintHeader() As String Implements PrintAndSave.MakePrintHeader
        ' The header is only today's date in the current culture's short format; it says nothing
        ' about the chosen machines or range.
        Dim sb As StringBuilder
        sb = New StringBuilder
        'Appending the content to Print/Save
        sb.Append(Now.ToShortDateString)
        Return sb.ToString
    End Function

    ' Property to return the name of the Named object
    Public ReadOnly Property UserControlName() As String Implements PrintAndSave.UserControlName
        Get
            ' The same value keys the saved column widths in OnVisibleChanged and HentOgVisData.
            Return mUserControlName
        End Get
    End Property


    ' *********************************************************************
    ' end of the PrintAndSave interface implementation 
    ' *********************************************************************

    ' *********************************************************************
    ' beginning of the ChangeMaster interface implementation 
    ' *********************************************************************

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' Every click queries the database again with the current pickers and machine ticks.
        HentOgVisData()
    End Sub
    ''' <summary>
    ''' Searches the loaded list view column picked in ComboBoxFelt; the combo box index is used as
    ''' the column number, so its entries must follow the Automat, Hændelse, Dato, Tekst column
    ''' order.
    ''' </summary>
    Private Sub Find()
        Dim feltNr As Integer
        Dim isEqual As Boolean
        Dim exist As Boolean

        ' With no field chosen the search does nothing.
        If ComboBoxFelt.SelectedIndex <> -1 Then

            Try
                ' Hvis Automat or Haendelse -> equalsLookup eller find -> contains
                feltNr = CType(ComboBoxFelt.SelectedIndex, Byte)
                isEqual = False
                '
                exist = listContext.ListViewShow.SearchListViewColumn(TextBoxFind.Text, feltNr, isEqual)
                If Not exist Then
                    MessageBox.Show(TextBoxFind.Text & " findes ikke i " & ComboBoxFelt.Text & ".", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If

            Catch ex As Exception
            End Try
        End If


    End Sub

    Private Sub ButtonFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFind.Click
        Find()
    End Sub


    Private Sub ButtonReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReset.Click
        ' Reset clears only the search inputs and the selection; the loaded rows remain.
        TextBoxFind.Text = ""
        ComboBoxFelt.SelectedIndex = -1
        ComboBoxFelt.Text = ""
        listContext.ListViewShow.DeselectAllListViewItems()

    End Sub

    ''' <summary>
    ''' Together with lastChange, remembers the last ChangeMaster arguments so repeated calls with
    ''' the same values keep the current list.
    ''' </summary>
    Private currentMaster As String = ""
    Private lastChange As Int64 = -1
    Public Function ChangeMaster(ByVal master As String, _
         ByVal changeAt As Int64) As UserControl Implements MainUserinterface.ChangeMaster
        ' Either a new master or a new change stamp clears the list and refills the machine list;
        ' the first call always does so unless it passes "" and -1.
        If lastChange <> changeAt Or currentMaster <> master Then
            ' change and show data
            listContext.ClearListView()
            Init()

        End If
        lastChange = changeAt
        currentMaster = master
        ' return the usercontrol which is directly main lvl called
        Return Me
    End Function
End Class
End Namespace
