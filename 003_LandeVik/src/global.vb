' Holds the client's application-wide state and helpers. It keeps the settings for the central
' database and, once SetCustomerOptions has looked up the access row for this client's hash and
' initial key, the settings for the customer database. SetCustomerOptions must run before anything
' builds a customer connection string or a per-user ini section, because those read the CUSTOMER_
' values, and the ini helpers also need glbUserLogedOn. Column widths, row heights and control
' values are kept in listview.ini under a section built from the catalog, the user name and the
' control name. Grid helpers copy a list into unbound DataGridView rows and back again. Card
' helpers mask card numbers using the prefix list that LoadTransActionCompany loads.
Imports IniFile
Imports Sydalor.Util.DataLayer
Imports System.Text
Imports Sydalor.Util.Data
Imports System.Windows.Forms.Control
Imports System.ComponentModel
Imports Sydalor.Util
Imports System.Net
Imports Sydalor.Util.IO
Imports Sydalor.Action

Public Module [global]
#Region "  The Constants"
    ''' <summary>
    ''' Credentials for the central catalog, used by OpenDBLandeVik, SetCustomerOptions and
    ''' LoadTransActionCompany.
    ''' </summary>
    Public Const LANDEVIK_USERID As String = "<DB_USER>"
    Public Const LANDEVIK_PASSWORD As String = "<DB_PASSWORD>"

    Public Const LANDEVIK_INITIALCATALOG As String = "SBS BASE"
    ''' <summary>
    ''' Unlike its neighbours this is a field, not a Const, so it can be changed at run time before
    ''' a connection is opened.
    ''' </summary>
    Public LANDEVIK_DATASOURCE As String = "sql1.dbhost.example"

    Public Const SMS_INITIALCATALOG As String = "SMS_GateWay"

#End Region
#Region "Assign name error"
    Public Sub ErrorHandler(ByVal e As String, ByVal m As String)
    End Sub
#End Region
    ''' <summary>
    ''' Resolves this machine's own host name through DNS and returns the name the resolver gives
    ''' back, which may be fully qualified.
    ''' </summary>
    Public Function GetLocalHostname() As String
        Dim yHost As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName())
        Return yHost.HostName
    End Function

    ''' <summary>
    ''' Picks the first local address whose text is shorter than 16 characters. Every dotted IPv4
    ''' text fits, since it is at most 15 characters, and only short IPv6 texts such as ::1 also
    ''' fit. Returns an empty string when nothing matches.
    ''' </summary>
    Public Function GetLocalIpAdress() As String
        Dim yHost As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(GetLocalHostname())
        ' The function name serves as the result variable, and starting it empty lets the length
        ' test below keep only the first match.
        GetLocalIpAdress = ""
        For Each yIP As System.Net.IPAddress In yHost.AddressList
            If yIP.ToString.Length < 16 And GetLocalIpAdress.Length < 1 Then GetLocalIpAdress = yIP.ToString
        Next
    End Function

    ''' <summary>
    ''' Returns the endpoint built once when the module starts: the first resolved address of this
    ''' host, on port 10000.
    ''' </summary>
    Public Function GetIpEndPoint() As System.Net.IPEndPoint
        Return _IpEndPoint
    End Function
    Public Function GetIpEndPoint(ByVal mPort As Integer) As System.Net.IPEndPoint
        ' AddressList(0) is whatever the resolver lists first, so it can be an IPv4 or an IPv6
        ' address.
        Dim yIpEndPoint As New System.Net.IPEndPoint(System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList(0), mPort)
        Return yIpEndPoint
    End Function

#Region "Generelle get functions og utlity funtions - start"

    Public ReadOnly Property StdHeader() As String
        Get
            Return glbStdHeader
        End Get
    End Property

    ''' <summary>
    ''' Laver teksten om til at skulle bruges i html til masterlink
    ''' </summary>
    ''' <param name="pUserControlName"></param>
    ''' <returns></returns>
    Public Function GetPrintHeaderToSave(ByVal pUserControlName As String) As String
        ' For example, a control named Alarms reads section PRINT_Alarms, key Header.
        Dim ySectionKey As String = "PRINT_" & pUserControlName
        Dim yForefindTest As String = glbNewIniFile.GetValueBySectionAndKey(ySectionKey, "Header")

        ' The header follows glbStdHeader after a "<br>"; glbStdHeader itself is left as it is.
        If yForefindTest <> "" Then
            Return glbStdHeader & "<br>" & glbNewIniFile.GetValueBySectionAndKey(ySectionKey, "Header")
        End If
        Return glbStdHeader
    End Function
    ''' <summary>
    ''' Sendes der ikke et headerText med saa skal der loves at iniFIlen er korrekt sat op.
    ''' </summary>
    ''' <param name="pListBox"></param>
    ''' <param name="pHeaderText"></param>
    ''' <param name="pTotal"></param>
    ''' <param name="pTextBetweenUserControlNameAndHeaderText">Hvis den skal, som default, være " : "</param>
    Public Sub PrintListBox(ByVal pUserControlName As String, ByVal pListBox As ListBox, Optional ByVal pHeaderText As String = "", Optional ByVal pTotal As String = "", Optional ByVal pTextBetweenUserControlNameAndHeaderText As String = "")
        ' Copies each list box item's ToString text into a one-column ListView so the ListView
        ' printing routine can print it.
        Dim yListView As New ListView
        Dim i As Integer
        For i = 0 To pListBox.Items.Count - 1
            With pListBox
                yListView.Items.Add(pListBox.Items(i).ToString)
            End With
        Next

        ' A width of -1 makes the WinForms column size itself to its longest item.
        yListView.Columns.Add("Data", -1, HorizontalAlignment.Left)
        MyListView.PrintAListView(pUserControlName, yListView, pHeaderText, pTextBetweenUserControlNameAndHeaderText)
    End Sub

    ''' <summary>
    ''' Opens the central catalog on the shared SolBase instance. The SyncLock on that instance
    ''' serialises this with CloseDBLandeVik when they run on different threads.
    ''' </summary>
    Public Function OpenDBLandeVik() As Boolean
        Dim yRetVal As Boolean
        SyncLock (glbSolBaseLandeVik)
            yRetVal = glbSolBaseLandeVik.Open(LANDEVIK_DATASOURCE, LANDEVIK_INITIALCATALOG, LANDEVIK_USERID, LANDEVIK_PASSWORD)
        End SyncLock
        Return yRetVal
    End Function
    ''' <summary>
    ''' Closes the central database. The one shared connection reopens the last catalog it had, so
    ''' the customer's is opened again for the screens that follow.
    ''' </summary>
    Public Sub CloseDBLandeVik()
        SyncLock (glbSolBaseLandeVik)
            glbSolBaseLandeVik.Close()
        End SyncLock
        OpenDBCustomer()
    End Sub

    ''' <summary>
    ''' Looks up this client's database access row in the central catalog using
    ''' glbSBS_KLIENT_HASHCODE and initKey. It then stores the master address, port and key in the
    ''' per-user application registry, fills the CUSTOMER_ connection fields and creates the
    ''' per-catalog ini files. glbAdgangTilSQL ends up True only when that row is found.
    ''' </summary>
    Public Sub SetCustomerOptions(ByVal initKey As String)
        Dim oSolBase As SolBase = SolBase.GetInstance
        If oSolBase.Open(LANDEVIK_DATASOURCE, LANDEVIK_INITIALCATALOG, LANDEVIK_USERID, LANDEVIK_PASSWORD) = False Then
            glbAdgangTilSQL = False
            oSolBase.Close()
            Exit Sub
        End If
        ' Set True once the central open succeeds, then turned back to False if the lookup throws
        ' or finds no row.
        glbAdgangTilSQL = True

        Dim yDBAdgang As VIEWDataBaseAdgangNy = Nothing
        Try
            yDBAdgang = VIEWDataBaseAdgangNy.HentFraKlientHashANDInitialKey(glbSBS_KLIENT_HASHCODE, initKey)
        Catch ex As Exception
            yDBAdgang = Nothing
            glbAdgangTilSQL = False
            MessageBox.Show("Ingen Kommunkation med SQL-server", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try
        ' The central connection is closed before the result is checked, so it is released whether
        ' or not access was found.
        oSolBase.Close()

        If yDBAdgang Is Nothing Then
            glbAdgangTilSQL = False
            MessageBox.Show("Adgang nægtet.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        With yDBAdgang
            ' These values go to the per-user registry key that WinForms derives from the
            ' application's company, product and version.
            Application.UserAppDataRegistry.SetValue("SBS MASTER IP", .SBS_MASTER_IP.ToString())
            Application.UserAppDataRegistry.SetValue("SBS PORTNR", .SBS_PORTNR.ToString())
            Application.UserAppDataRegistry.SetValue("INIKEY", .InitialKey)

            ' These fields feed ConnectionString, GetConnectionString, OpenDBCustomer and every
            ' listview.ini section key; on an early exit above they keep their earlier values.
            CUSTOMER_DATASOURCE = .DB_DATASOURCE
            CUSTOMER_USERID = .DB_BRUGERNAVN
            CUSTOMER_PASSWORD = .DB_ADGANGSKODE
            CUSTOMER_INITIALCATALOG = .DB_INITIALCATALOG
            CUSTOMER_DATABASEID = .databaseID
            glbSBS_MASTER_IP = .SBS_MASTER_IP
            glbSBS_PORTNR = .SBS_PORTNR
            MasterType(.MasterType)
        End With

        ' Each file name is the catalog name joined straight to the suffix with no separator; for
        ' catalog CAT the first file becomes CATHydroTexaco.ini, resolved through
        ' DataPath.GetDataPath.
        glbHydroTexacoIniFile = New Sydalor.Util.IO.IniFile(IniFile.DataPath.GetDataPath(CUSTOMER_INITIALCATALOG + "HydroTexaco.ini"))
        glbMetaxIniFile = New Sydalor.Util.IO.IniFile(IniFile.DataPath.GetDataPath(CUSTOMER_INITIALCATALOG + "Metax.ini"))
        glbOKIniFile = New Sydalor.Util.IO.IniFile(IniFile.DataPath.GetDataPath(CUSTOMER_INITIALCATALOG + "OK.ini"))
        glbQ8IniFile = New Sydalor.Util.IO.IniFile(IniFile.DataPath.GetDataPath(CUSTOMER_INITIALCATALOG + "Q8.ini"))

        ' Only sets glbCryptKeyID to -1; the catalog passed in is not read.
        LoadCryptographicInfo(CUSTOMER_INITIALCATALOG)

    End Sub


    Private Sub LoadCryptographicInfo(ByVal sInitialCatalog As String)
        glbCryptKeyID = -1
    End Sub
    ''' <summary>
    ''' Filled by LoadTransActionCompany. IsBenzinKort, GetCreditCardTypes and CardNbrxxxx look card
    ''' numbers up in it, so they rely on it having been loaded first.
    ''' </summary>
    Dim glb_kortPrefix As New KortPrefixList
    ''' <summary>
    ''' Tager dataene i MBCustomerPrefix i Klientens database. Denne tabel kommer fra LandeVik databasen.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadTransActionCompany()
        ' Uses its own SqlConnection to the central catalog rather than SolBase, and reads the
        ' rows of KortPrefix.SelectStr into glb_kortPrefix.
        Dim cnn As New SqlClient.SqlConnection()
        Dim ConnectionSting As String = "data source=" & LANDEVIK_DATASOURCE & ";" & _
                                        "initial catalog=" & LANDEVIK_INITIALCATALOG & ";" & _
                                        "user id=" & LANDEVIK_USERID & ";" & _
                                        "password=" & LANDEVIK_PASSWORD & ";" & _
                                        "packet size=4096;" & _
                                        "persist security info=False"

        cnn.ConnectionString = ConnectionSting
        Dim cmd As New SqlClient.SqlCommand()
        cmd.Connection = cnn
        cmd.CommandText = KortPrefix.SelectStr
        ' The open sits outside the Try, so a connection failure reaches the caller instead of
        ' being written to the console.
        cmd.Connection.Open()
        Try
            Dim reader As SqlClient.SqlDataReader = cmd.ExecuteReader
            glb_kortPrefix.Add(reader)
            reader.Close()
        Catch ex As Exception
            Console.WriteLine(ex.Message, "frmMain:LoadTransActionCompany load")
        Finally
            ' The Finally closes the connection even when reading or adding the rows throws.
            cmd.Connection.Close()
        End Try
    End Sub
    Public Function IsBenzinKort(ByVal pCardNbr As String) As Boolean
        ' True when the prefix entry found for the number is not marked PSAM; CardNbrxxxx shows
        ' such numbers unmasked.
        Return Not glb_kortPrefix.FindPrefix(pCardNbr).isPSAM
    End Function
    Public Function GetCreditCardTypes(ByVal pCardNum As String) As KortPrefix.KortType
        Return glb_kortPrefix.FindPrefix(pCardNum).type
    End Function

#Region "Initialfil"
    'Funktioner til at læse og skrive til initialfilen.
    Public glbNewIniFile As New IniFile.IniFile("inifile.ini", False, True)
    ''' <summary>
    ''' Section names for glbNewIniFile.
    ''' </summary>
    Public glbSydalorSection As String = "SYDALOR"
    Public glbSettingsSection As String = "VALUES"
    Public glbGeneralSection As String = "GENEREL"

#End Region
#Region "Listview, bredde"
    ''' <summary>
    ''' Per-user display settings. Every method below keys its section as catalog_user_control, for
    ''' example CAT_user1_Alarms for catalog CAT, user user1 and control Alarms.
    ''' </summary>
    Public glbListViewIniFile As New IniFile.IniFile("listview.ini", False, True)
    ''' <summary>
    ''' Stores each column's width under its header text, so two columns with the same header share
    ''' one key and the later one wins. Does nothing without a logged-on user or when the list has
    ''' no columns.
    ''' </summary>
    Public Sub SaveColumnWidth(ByVal pUserControl As String, ByVal pListView As ListView)
        If glbUserLogedOn Is Nothing Then Exit Sub
        If pListView.Columns.Count = 0 Then Exit Sub
        Dim ySectionKey As String = CUSTOMER_INITIALCATALOG & "_" & glbUserLogedOn.Brugernavn & "_" & pUserControl
        Dim yWidth As Integer
        Dim ykey As String
        For Each YColumnheader As ColumnHeader In pListView.Columns
            yWidth = YColumnheader.Width
            ykey = YColumnheader.Text
            ' A column titled "id" in any letter case is stored as width 0, matching
            ' GetColumnWidth, which returns 0 for such columns.
            If ykey.ToLower = "id" Then yWidth = 0
            glbListViewIniFile.AddKey(ykey, yWidth.ToString, ySectionKey, False, Nothing)
        Next
        ' The file is saved once, after all the columns have been added.
        glbListViewIniFile.Save()
    End Sub
    ''' <summary>
    ''' Stores one named value for a control and saves the file straight away.
    ''' </summary>
    Public Sub SaveControlData(ByVal pUserControl As String, ByVal pControlOption As String, ByVal value As String)
        If glbUserLogedOn Is Nothing Then Exit Sub
        Dim ySectionKey As String = CUSTOMER_INITIALCATALOG & "_" & glbUserLogedOn.Brugernavn & "_" & pUserControl

        glbListViewIniFile.AddKey(pControlOption, value, ySectionKey, False, Nothing)
        glbListViewIniFile.Save()
    End Sub
    ''' <summary>
    ''' Requires a logged-on user, because glbUserLogedOn is read here without a check, unlike the
    ''' two save methods above.
    ''' </summary>
    Public Function GetRowHeight(ByVal pUserControl As String) As Integer
        Dim ySectionKey As String = CUSTOMER_INITIALCATALOG & "_" & glbUserLogedOn.Brugernavn & "_" & pUserControl
        ' The key text "rowheiht" must match the one SaveRowHeight writes, or the stored height is
        ' never found.
        Dim yRowHeightStr As String = glbListViewIniFile.GetValueBySectionAndKey(ySectionKey, "rowheiht")

        'Gets first time
        If yRowHeightStr = "" Then yRowHeightStr = "14"

        Dim YRowHeigth As Integer
        Try
            ' A missing value was already replaced by "14", and text that will not parse also
            ' falls back to 14, so the result is always either a parsed number or 14.
            YRowHeigth = Integer.Parse(yRowHeightStr)
        Catch ex As Exception
            YRowHeigth = 14
        End Try

        Return YRowHeigth
    End Function
    Public Sub SaveRowHeight(ByVal pUserControl As String, ByVal rowHeight As Integer)
        Dim ySectionKey As String = CUSTOMER_INITIALCATALOG & "_" & glbUserLogedOn.Brugernavn & "_" & pUserControl
        ' Writes under the same "rowheiht" key that GetRowHeight reads.
        glbListViewIniFile.AddKey("rowheiht", rowHeight.ToString, ySectionKey, False, Nothing)
    End Sub

    ''' <summary>
    ''' Returns 0 for "id" columns, -1 when nothing is stored or the text will not convert, and
    ''' otherwise the stored width. A -1 width applied to a ListView column sizes it to its content.
    ''' </summary>
    Public Function GetColumnWidth(ByVal pUserControl As String, ByVal pLabel As String) As Integer
        Dim ySectionKey As String = CUSTOMER_INITIALCATALOG & "_" & glbUserLogedOn.Brugernavn & "_" & pUserControl
        Dim yWidthStr As String = glbListViewIniFile.GetValueBySectionAndKey(ySectionKey, pLabel)
        Dim yWidth As Integer
        If pLabel.ToLower = "id" Then Return 0
        If yWidthStr = "" Then Return -1
        Try
            yWidth = CInt(yWidthStr)
        Catch ex As Exception
            yWidth = -1
        End Try
        Return yWidth
    End Function
    ''' <summary>
    ''' Returns the stored text without parsing it; callers must check for an empty result
    ''' themselves.
    ''' </summary>
    Public Function GetControlData(ByVal pUserControl As String, ByVal pControlOption As String) As String
        Dim ySectionKey As String = CUSTOMER_INITIALCATALOG & "_" & glbUserLogedOn.Brugernavn & "_" & pUserControl
        Dim yValue As String = glbListViewIniFile.GetValueBySectionAndKey(ySectionKey, pControlOption)
        Return yValue
    End Function

#End Region
#Region "Conectionstring og lignende"
    ''' <summary>
    ''' Builds the customer connection string from the CUSTOMER_ fields; before SetCustomerOptions
    ''' they are empty. It holds the same keys as GetConnectionString in a different order, and
    ''' SqlClient ignores key order, so both give the same connection.
    ''' </summary>
    Public Function ConnectionString() As String
        Dim ySB As New StringBuilder
        ySB.Append("packet size=4096;")
        ySB.Append("user id=" & CUSTOMER_USERID & ";")
        ySB.Append("password=" & CUSTOMER_PASSWORD & ";")
        ySB.Append("data source=" & CUSTOMER_DATASOURCE & ";")
        ySB.Append("persist security info=False;")
        ySB.Append("initial catalog=" & CUSTOMER_INITIALCATALOG)
        Return ySB.ToString
    End Function
    Public Function AdgangTilMenuPunkt(ByVal pMenuPunkt_ID As Long) As Boolean
        ' This reads glbUserLogedOn before the special-access check, so a logged-on user is
        ' required even for SYDALOR.
        Dim yBrugerID As Long = glbUserLogedOn.ID
        If glb_SpecialAdgang = "SYDALOR" Then Return True

        ' Needs MakeALBrugerMenuPunktAdgang to have loaded the list; IndexOfKey gives -1 for a
        ' menu ID the user lacks.
        Return glb_ALBrugerMenuPunktAdgang.IndexOfKey(pMenuPunkt_ID) > -1
    End Function
    ''' <summary>
    ''' Builds a filter such as INITIALCATALOG = 'CAT' AND Bruger_ID = 7, where the column names
    ''' come from the enum names' ToString. It loads the logged-on user's menu access rows for the
    ''' current catalog.
    ''' </summary>
    Public Sub MakeALBrugerMenuPunktAdgang()
        Dim ySB As New StringBuilder

        With ySB
            .Append(BrugerMenuPunktAdgang.Variable.INITIALCATALOG.ToString + " = '" + CUSTOMER_INITIALCATALOG + "' ")
            .Append("AND ")
            .Append(BrugerMenuPunktAdgang.Variable.Bruger_ID.ToString + " = ")
            .Append(glbUserLogedOn.ID)
        End With

        ' Replaces the whole list, so it reflects whichever user and catalog were current when
        ' this ran.
        glb_ALBrugerMenuPunktAdgang = BrugerMenuPunktAdgang.HentAlle(ySB.ToString)

    End Sub
    ''' <summary>
    ''' Get ConnectionString
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetConnectionString() As String
        Dim ySQLConnectionstring As New StringBuilder
        ySQLConnectionstring.Append("data source=" & CUSTOMER_DATASOURCE & ";")
        ySQLConnectionstring.Append("initial catalog=" & CUSTOMER_INITIALCATALOG & ";")

        ySQLConnectionstring.Append("user id=" & CUSTOMER_USERID & ";")
        ySQLConnectionstring.Append("password=" & CUSTOMER_PASSWORD & ";")

        ySQLConnectionstring.Append("packet size=4096;persist security info=False")
        Return ySQLConnectionstring.ToString
    End Function
#End Region

#Region "Checks"
    ''' <summary>
    ''' Accepts only non-empty text that IsNumeric allows, that CInt fits into an Integer, and that
    ''' is not negative. For example "12" gives True, "-3" gives False and "3000000000" gives False
    ''' through overflow. "2.5" gives True, because CInt rounds it to 2.
    ''' </summary>
    Public Function IsNumericFieldValid(ByVal pText As String) As Boolean
        If pText = "" Then
            Return False
        End If
        If Not IsNumeric(pText) Then
            Return False
        End If
        Dim i As Integer
        Try
            i = CInt(pText)
        Catch ex As Exception
            Return False
        End Try
        If i < 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The date of a box with the mask "00/00/0000", read as day/month/year as the mask shows it,
    ''' or Nothing when it is not a date, as ValidateText gives it (Mono has no ValidateText).
    ''' </summary>
    Public Function MaskeDato(ByVal pBox As MaskedTextBox) As Object
        Dim lDato As Date
        ' In the format, "/" stands for the current culture's date separator, just as it does in
        ' the MaskedTextBox mask, so the two agree in any culture. A box with blank positions
        ' fails to parse and gives Nothing.
        If Date.TryParseExact(pBox.Text, "dd/MM/yyyy", Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, lDato) Then Return lDato
        Return Nothing
    End Function
#End Region

#Region "Gitter"
    ' Mono's DataGridView throws when the new row of a grid bound to a list is typed into, or when
    ' the list grows while bound: such grids show their list unbound, each row holding its item in
    ' Tag and the values of the columns' DataPropertyName.

    ''' <summary>Shows the items of the list as the grid's rows.</summary>
    Public Sub VisIGitter(ByVal pGitter As DataGridView, ByVal pListe As IList)
        ' Every column needs a DataPropertyName naming a readable property of the items, because
        ' each cell is filled by a late-bound property read through CallByName. Existing rows are
        ' cleared first.
        pGitter.Rows.Clear()
        For Each lItem As Object In pListe
            ' Rows.Add() returns the new row's index, which is then used to fetch the row itself.
            Dim lRaekke As DataGridViewRow = pGitter.Rows(pGitter.Rows.Add())
            lRaekke.Tag = lItem
            For Each lKolonne As DataGridViewColumn In pGitter.Columns
                ' Mono's combo cell with a value member shows the raw value: it gets the shown text.
                lRaekke.Cells(lKolonne.Index).Value = ComboOpslag(lKolonne, CallByName(lItem, lKolonne.DataPropertyName, CallType.Get), True)
            Next
        Next
    End Sub

    ''' <summary>
    ''' For a combo column with a data source: the shown text of a value (pVis), or the value of a
    ''' shown text; anything else is returned as it is.
    ''' </summary>
    Private Function ComboOpslag(ByVal pKolonne As DataGridViewColumn, ByVal pVaerdi As Object, ByVal pVis As Boolean) As Object
        Dim lValg As DataGridViewComboBoxColumn = TryCast(pKolonne, DataGridViewComboBoxColumn)
        ' Non-combo columns, null values and combos without a data source return the value
        ' unchanged.
        If pVaerdi Is Nothing OrElse lValg Is Nothing OrElse lValg.DataSource Is Nothing Then Return pVaerdi
        For Each lMulig As Object In DirectCast(lValg.DataSource, IList)
            ' With pVis set, the value is compared with each option's ValueMember and the
            ' DisplayMember is returned; otherwise the reverse. Equals needs matching types, so an
            ' Integer 3 does not match a Long 3. The first match wins, and an unmatched value
            ' comes back unchanged.
            If pVaerdi.Equals(CallByName(lMulig, If(pVis, lValg.ValueMember, lValg.DisplayMember), CallType.Get)) Then
                Return CallByName(lMulig, If(pVis, lValg.DisplayMember, lValg.ValueMember), CallType.Get)
            End If
        Next
        Return pVaerdi
    End Function

    ''' <summary>Fills the list from the grid's rows, in their order; a typed row gets a new item.</summary>
    Public Sub LaesFraGitter(ByVal pGitter As DataGridView, ByVal pListe As IList, ByVal pNyt As Func(Of Object))
        ' Commits the cell being edited, so its value is included when the rows are read.
        pGitter.EndEdit()
        ' The list is rebuilt from scratch, so rows deleted in the grid drop out and the list
        ' follows the grid's row order.
        pListe.Clear()
        For Each lRaekke As DataGridViewRow In pGitter.Rows
            If lRaekke.IsNewRow Then Continue For
            ' A row typed in by the user has no Tag. The item made by pNyt is stored in the Tag,
            ' so a later call reuses it instead of making another.
            If lRaekke.Tag Is Nothing Then lRaekke.Tag = pNyt()
            For Each lKolonne As DataGridViewColumn In pGitter.Columns
                Dim lVaerdi As Object = lRaekke.Cells(lKolonne.Index).Value
                ' An empty cell leaves the property as it was, so clearing a cell does not reset
                ' the value on an existing item.
                If lVaerdi Is Nothing Then Continue For
                ' Mono leaves the shown text of a combo with a value member in the cell.
                lVaerdi = ComboOpslag(lKolonne, lVaerdi, False)
                CallByName(lRaekke.Tag, lKolonne.DataPropertyName, CallType.Let, lVaerdi)
            Next
            ' The item is added even when all of its cells were empty.
            pListe.Add(lRaekke.Tag)
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Masks a card number for display: fewer than 10 characters gives the text KORTNR FEJL, and
    ''' numbers whose prefix is not PSAM are returned in full.
    ''' </summary>
    Public Function CardNbrxxxx(ByVal pCardNbr As String) As String
        If String.IsNullOrEmpty(pCardNbr) Then Return "KORTNR FEJL"
        If pCardNbr.Length < 10 Then Return "KORTNR FEJL"
        If IsBenzinKort(pCardNbr) Then Return pCardNbr
        If pCardNbr.Length > 13 Then
            ' For 16 characters this keeps the first 6, writes 16 - 10 = 6 x's and keeps the last
            ' 4, so the length stays the same.
            Return pCardNbr.Substring(0, 6) + New String("x"c, pCardNbr.Length - 10) + pCardNbr.Substring(Len(pCardNbr) - 4, 4)
        ElseIf pCardNbr.Length > 10 Then
            ' Covers 11 to 13 characters: keeps the first length - 8, then xxxx, then the last 4.
            ' For example, 12 characters become 4 + xxxx + 4.
            Return pCardNbr.Substring(0, pCardNbr.Length - 8) + "xxxx" + pCardNbr.Substring(Len(pCardNbr) - 4, 4)
        Else
            ' Exactly 10 characters become the first 3, then xxxx, then the last 3.
            Return pCardNbr.Substring(0, 3) + "xxxx" + pCardNbr.Substring(pCardNbr.Length - 3, 3)
        End If
    End Function
    ''' <summary>
    ''' Try to parse text as Int32. Remember to trim the Text 
    ''' </summary>
    ''' <param name="Text"></param>
    ''' <param name="defaultVal"></param>
    ''' <returns></returns>
    Function ParseInt32(ByVal Text As String, ByVal defaultVal As Int32) As Int32

        Try
            Return Int32.Parse(Text)
        Catch ex As Exception
            Return defaultVal
        End Try
    End Function

#End Region

#Region " Enumerations"
    Public Enum AlarmHaendelse
        Advarsel = 1
        Alarm = 2
    End Enum
    Public Enum AlarmHaendelseStatus
        Deaktiveret = 0
        Aktiveret = 1
    End Enum
    ''' <summary>
    ''' The values are explicit so stored numbers keep their meaning; Ingen_Adgang is 9, not the
    ''' next number in sequence.
    ''' </summary>
    Public Enum UserPermission
        System_administrator = 0
        Administrator = 1
        Statistik_bruger = 2
        Alarm_bruger = 3
        Kreditkort_bruger = 4
        Drift = 5
        Ingen_Adgang = 9
    End Enum
#End Region
    Public glbInikey As String

    ''' <summary>
    ''' Set by SetCustomerOptions from the access row, alongside the copies it stores in the
    ''' registry.
    ''' </summary>
    Public glbSBS_MASTER_IP As String
    Public glbSBS_PORTNR As Integer

#Region " global var2 description for actions tree"
    Public glbTN As TreeNoteInterface
    Public glbNI As NiveauImage

#End Region


#Region "Sol_base"
    ''' <summary>
    ''' The central catalog's SolBase instance, which also serves as the lock in OpenDBLandeVik and
    ''' CloseDBLandeVik.
    ''' </summary>
    Private glbSolBaseLandeVik As SolBase = SolBase.GetInstance
#End Region

#Region "TCP IP"
    ''' <summary>
    ''' Evaluated when the module is first used, so a failed DNS lookup here makes initialisation of
    ''' the whole module fail.
    ''' </summary>
    Private _IpEndPoint As System.Net.IPEndPoint = New System.Net.IPEndPoint(System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList(0), 10000)
#End Region

#Region "Events - Actions, FunctionEvaluator, Handler"
    Public glbExecutor As New ActionExecutor

#End Region

    ''' <summary>
    ''' These four are Nothing until SetCustomerOptions creates them for the customer's catalog.
    ''' </summary>
    Public glbHydroTexacoIniFile As Sydalor.Util.IO.IniFile

    Public glbMetaxIniFile As Sydalor.Util.IO.IniFile
    Public glbOKIniFile As Sydalor.Util.IO.IniFile
    Public glbQ8IniFile As Sydalor.Util.IO.IniFile

    ''' <summary>
    ''' The trailing separator lets a file name be appended directly to these paths.
    ''' </summary>
    Public glbPathToBgImage As String = System.IO.Path.Combine(Application.StartupPath, "bgImages") + System.IO.Path.DirectorySeparatorChar
    Public glbPathToIcons As String = System.IO.Path.Combine(Application.StartupPath, "iconImages") + System.IO.Path.DirectorySeparatorChar

#Region "Put Incomming Result Into This UserControl"
    Public glbPutIncomminResultIntoThisUserControl As String

#End Region

    Public glbUserPermission As UserPermission

    Public glbVersion As String
    Public glbCustomerFolder As String

    ''' <summary>
    ''' False until SetCustomerOptions finds the access row.
    ''' </summary>
    Public glbAdgangTilSQL As Boolean

    Public glb_Global_Commands As Classes.Global_Commands
    ' Bør rummes i Sydalor.Util.Data.DB_Device
    Public glbCryptKeys As New Hashtable

    '  CurrentKey 
    Public glbCryptKeyID As Long

    Public glb_ALStatusDeviceDescription As ArrayList
    ''' <summary>
    ''' Keyed by menu point ID; MakeALBrugerMenuPunktAdgang fills it and AdgangTilMenuPunkt reads
    ''' it.
    ''' </summary>
    Public glb_ALBrugerMenuPunktAdgang As SortedList(Of Long, BrugerMenuPunktAdgang)

    Public glb_GotForeCast As Boolean
    Public glb_ForceGetForeCast As Boolean


#Region "Header for Sydalor sendt til masterlink - start"
    ''' <summary>
    ''' While this is empty, GetPrintHeaderToSave returns "&lt;br&gt;" followed by the ini header.
    ''' </summary>
    Public glbStdHeader As String = ""
    Public glb_useKvittering As Boolean = False


#End Region

End Module
