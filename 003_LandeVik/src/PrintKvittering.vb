' Produces a parking receipt as an HTML page and prints it, and holds the receipt's layout
' settings. PrintKvittering keeps one payment's values, with amounts as whole øre. saveHtml writes
' these values to print.html in the TEMP folder as table rows whose labels, colours, sizes and
' visibility come from a PrintKvitteringData. Print hands that page to ListviewParser and Test
' shows it in a dialog, while SetFee can fill the fee from the transaction table beforehand.
' PrintKvitteringData is stored as XML with the logo carried as a byte array, and ReeftLogin reads
' the 'reeft' settings from the StamdataInifile table.
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.IO
Imports Sydalor.Util.Data
Imports System.Xml
Imports System.Xml.Serialization

Public Class PrintKvittering
    Private _data As PrintKvitteringData
    ''' <summary>
    ''' DateTime(0) is 01-01-0001 00:00, and that is what the receipt shows for a date left unset.
    ''' </summary>
    Private _payTime As DateTime = New DateTime(0)
    Private _endTime As DateTime = New DateTime(0)
    Private _startTime As DateTime = New DateTime(0)
    Private _amount100 As Integer = -1
    Private _vatProcent As Integer = -1
    Private _card As String = ""
    ''' <summary>
    ''' A _runNr of -1 and an empty _regnr, _takst or _fee are the unset states that saveHtml checks
    ''' to leave those rows out.
    ''' </summary>
    Private _runNr As Integer = -1
    Private _regnr As String = ""
    Private _takst As String = ""
    Private _fee As String = ""

    Public Sub New(ByVal d As PrintKvitteringData)
        _data = d
    End Sub

    Public Property payTime As Date
        Get
            Return _payTime
        End Get
        Set(value As Date)
            _payTime = value
        End Set
    End Property

    Public Property endTime As Date
        Get
            Return _endTime
        End Get
        Set(value As Date)
            _endTime = value
        End Set
    End Property
    Public Property startTime As Date
        Get
            Return _startTime
        End Get
        Set(value As Date)
            _startTime = value
        End Set
    End Property


    Public Property fee As String
        Get
            Return _fee
        End Get
        Set(value As String)
            _fee = value
        End Set
    End Property

    Public Property amount100 As Integer
        Get
            Return _amount100
        End Get
        Set(value As Integer)
            _amount100 = value
        End Set
    End Property
    Public Property amountStr As String
        Get
            ' Shows the stored øre as kroner with a comma, e.g. 12345 gives "123,45".
            Return valStr(_amount100)
        End Get
        Set(value As String)
            ' The first two digits after the comma are the øre: "123,45" gives 12345, "12,5"
            ' gives 1250. A value with a point instead of a comma makes Integer.Parse throw.
            Dim v() As String = value.Split(","c)
            _amount100 = Integer.Parse(v(0)) * 100
            If v.Length > 1 Then _amount100 += Integer.Parse(v(1).PadRight(2, "0"c).Substring(0, 2))
        End Set
    End Property

    Public ReadOnly Property vat As Integer
        Get
            ' A negative percentage in the settings turns VAT off, so the VAT line shows 0,00.
            If _data.vatProcent < 0 Then
                Return 0
            Else
                ' Extracts the VAT contained in the gross amount: 12500 øre at 25 % gives 12500 *
                ' 25 / 125 = 2500, shown as 25,00. CInt rounds the quotient to a whole øre.
                Return CInt((_amount100 * _data.vatProcent) / (100 + _data.vatProcent))
            End If
        End Get
    End Property

    Private ReadOnly Property vatStr As String
        Get
            Return valStr(vat)
        End Get
    End Property

    Public Property runNr As Integer
        Get
            Return _runNr
        End Get
        Set(value As Integer)
            _runNr = value
        End Set
    End Property

    Public Property regNr As String
        Get
            Return _regnr
        End Get
        Set(value As String)
            _regnr = value
        End Set
    End Property

    Public Property takst As String
        Get
            Return _takst
        End Get
        Set(value As String)
            _takst = value
        End Set
    End Property

    Public Property card As String
        Get
            ' The getter returns the stored number passed through CardNbrxxxx; SetFee reads _card
            ' directly, so the database lookup uses the number exactly as it was set.
            Return CardNbrxxxx(_card)
        End Get
        Set(value As String)
            _card = value
        End Set
    End Property

    Private Function valStr(ByVal t As Integer) As String
        ' Integer division and Mod split non-negative øre into kroner and two-digit øre: 1205
        ' gives "12,05".
        Return (t \ 100).ToString & "," & (t Mod 100).ToString("0#")
    End Function


    Public Sub Print()

        Dim mWrapper As New ListviewParser

        ' Print and Test use the same file name, so each call overwrites the page written before.
        Dim tFilenavn As String = Environ("TEMP") & "\print.html"
        saveHtml(tFilenavn, False)

        mWrapper.Print(tFilenavn)
    End Sub

    Public Sub Test()
        Dim tFilenavn As String = Environ("TEMP") & "\print.html"
        saveHtml(tFilenavn, True)

        Dim frm As New FormKvitteringTest(Me)
        frm.page = tFilenavn
        frm.ShowDialog()
    End Sub

    Private Sub saveHtml(ByVal fName As String, ByVal forTest As Boolean)
        Dim fi As New System.IO.FileInfo(fName)
        Dim encoding As System.Text.Encoding = System.Text.Encoding.Unicode
        ' Append is False, so any earlier page is replaced; the text is written as UTF-16.
        Dim w As New System.IO.StreamWriter(fName, False, encoding)

        w.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
        w.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"" >")
        w.WriteLine("<head>")
        w.WriteLine("<title>DALTETEC Backoffice Base | Kvittering</title>")
        w.WriteLine("</head>")
        If forTest = True Then
            w.WriteLine("<body>")
        Else
            ' The page calls window.print() as soon as it is loaded; Test leaves this out so the
            ' preview does not print.
            w.WriteLine("<body onLoad=""window.print();"">")
        End If
        w.WriteLine("<table frame=""vsides""")
        w.WriteLine("style=""border: 1px solid #000000; font-family: Arial, Helvetica, sans-serif;""")
        w.WriteLine("cellpadding=""5""  >")

        ' The order of these calls is the receipt's line order; each AddLinie writes nothing when
        ' its TextData has doPrint False.
        AddLinie(w, _data.header)
        AddLinie(w, _data.name)
        AddLinie(w, _data.payTime, _payTime.ToString("dd-MM-yyyy HH:mm"))
        AddLinie(w)
        AddLinie(w, _data.card, card)
        AddLinie(w)
        ' Optional rows appear only after the caller has moved their value away from the initial
        ' -1 or empty string.
        If _runNr > -1 Then AddLinie(w, _data.runNr, CStr(_runNr))
        If _regnr.Length > 0 Then AddLinie(w, _data.regnr, _regnr)
        If _takst.Length > 0 Then AddLinie(w, _data.takst, _takst)
        AddLinie(w, _data.startTime, _startTime.ToString("dd-MM-yyyy HH:mm"))
        AddLinie(w, _data.endTime, _endTime.ToString("dd-MM-yyyy HH:mm"))
        ' With a fee set, the fee row sits between the amount and VAT rows; the VAT is still
        ' computed from amount100 alone.
        If _fee.Length > 0 Then
            AddLinie(w, _data.amount, amountStr & " DKK")
            AddLinie(w, _data.fee, _fee & " DKK")
            AddLinie(w, _data.vat, vatStr & " DKK")
        Else
            AddLinie(w, _data.amount, amountStr & " DKK")
            AddLinie(w, _data.vat, vatStr & " DKK")
        End If
        ' The CVR row is shown only when the VAT row is shown and a CVR number is configured. This
        ' writes into the settings object, so the changed doPrint stays there if those settings
        ' are saved later.
        _data.CVR.doPrint = _data.vat.doPrint And (_data.CVRvalue.Length > 0)
        AddLinie(w, _data.CVR, _data.CVRvalue)
        w.WriteLine("</table>")

        w.WriteLine("</body>")
        w.WriteLine("</html>")

        w.Flush()
        w.Close()
        w = Nothing
    End Sub

    ''' <summary>
    ''' Draws a separator: a 4-pixel spacer row followed by a row with only a top border, giving a
    ''' rule across all three columns.
    ''' </summary>
    Private Sub AddLinie(ByVal w As IO.StreamWriter)
        w.WriteLine("<tr style=""border: 0px solid #ffffff;"">")
        w.WriteLine("<td colspan=""3"" style=""border: 0px solid #ffffff;line-height: 1px;"" height=""4"">")
        w.WriteLine("</td></tr><tr>")
        w.WriteLine("<td colspan=""3"" style=""line-height: 1px; border-right: #000000 0px solid; border-top: #000000 1px solid; border-left: #000000 0px solid; border-bottom: #000000 0px solid; height: 5px;"">")
        w.WriteLine("</td></tr>")
    End Sub

    ''' <summary>
    ''' Opens a row styled with the line's font size in pixels and its colour as #RRGGBB; the row is
    ''' left open for the caller to add cells and close it.
    ''' </summary>
    Private Sub AddRow(ByVal w As IO.StreamWriter, ByVal d As TextData)
        w.WriteLine("<tr style=""border: 0px solid #ffffff; font-size: ")
        w.Write(d.size.ToString)
        w.Write("px; color: #")
        ' Alpha is dropped and each channel is padded to two hex digits: red 10 gives "0A", and
        ' Color.Black yields 000000.
        Dim c As Color = Color.FromArgb(d._color)
        Dim t As String = Hex(c.R)
        If t.Length < 2 Then t = "0" & t
        w.Write(t)
        t = Hex(c.G)
        If t.Length < 2 Then t = "0" & t
        w.Write(t)
        t = Hex(c.B)
        If t.Length < 2 Then t = "0" & t
        w.Write(t)
        w.WriteLine(";"">")

    End Sub

    ''' <summary>
    ''' A line with no value: its label cell spans all three columns.
    ''' </summary>
    Private Sub AddLinie(ByVal w As IO.StreamWriter, ByVal d As TextData)
        If d.doPrint Then
            AddRow(w, d)
            w.WriteLine("<td style=""border: 0px solid #ffffff;"" colspan=""3"">")
            w.WriteLine(d.text)
            w.WriteLine("</td>")
            w.WriteLine("</tr>")
        End If
    End Sub
    ''' <summary>
    ''' Label in the first column, a 10-wide spacer, and the value in the third, matching the
    ''' colspan of 3 used by the other rows.
    ''' </summary>
    Private Sub AddLinie(ByVal w As IO.StreamWriter, ByVal d As TextData, ByVal line As String)
        If d.doPrint Then
            AddRow(w, d)
            w.WriteLine("<td style=""border: 0px solid #ffffff;"">")
            w.WriteLine(d.text)
            w.WriteLine("</td>")
            w.WriteLine("<td style=""border: 0px solid #ffffff;width:10""></td>")
            w.WriteLine("<td style=""border: 0px solid #ffffff;"">")
            w.WriteLine(line)
            w.WriteLine("</td>")
            w.WriteLine("</tr>")
        End If
    End Sub

    Protected ReadOnly Property SelectGebyr100() As String
        Get
            ' TOP 1 with ORDER BY ID DESC picks the most recently inserted row when several
            ' transactions match.
            SelectGebyr100 = "SELECT TOP 1 Gebyr100 FROM TransActionTable" _
                             & " WHERE (RunningNbr = @RunningNbr)" _
                             & " AND (CardNbr = @CardNbr)" _
                             & " AND (TransactionTimeStampDT = @TransactionTimeStampDT)" _
                             & "ORDER BY ID DESC "
        End Get
    End Property

    Public Sub SetFee(ByVal comm As SqlClient.SqlCommand)
        comm.CommandText = SelectGebyr100()
        ' The run number is sent as text, and a Nothing card is sent as an empty string.
        comm.Parameters.AddWithValue("@RunningNbr", _runNr.ToString)
        comm.Parameters.AddWithValue("@CardNbr", If(_card, ""))
        ' Drops the fraction of a second from the pay time, e.g. 12:00:05.730 becomes
        ' 12:00:05.000, so the match is made at whole-second precision.
        comm.Parameters.AddWithValue("@TransactionTimeStampDT", _payTime.AddTicks(-(_payTime.Ticks Mod TimeSpan.TicksPerSecond)))
        Dim RS As SqlClient.SqlDataReader = Nothing
        Try
            ' Any exception, or a read that finds no row, leaves _fee unchanged; the fee row then
            ' appears only if _fee was already non-empty.
            RS = comm.ExecuteReader()
            ' The column must read as Int64 (øre); it is shown in kroner as the other amounts.
            If RS.Read Then _fee = valStr(CInt(RS.GetInt64(0)))
            RS.Close()
        Catch ex As Exception

        Finally
            If Not RS Is Nothing Then RS.Close()
            ' The parameters are removed even after a failure, so the same command can be passed
            ' to SetFee again without duplicate parameter names.
            comm.Parameters.RemoveAt("@RunningNbr")
            comm.Parameters.RemoveAt("@CardNbr")
            comm.Parameters.RemoveAt("@TransactionTimeStampDT")
        End Try
    End Sub

End Class

''' <summary>
''' Style and text for one receipt line: size is a font size in pixels, _color is an ARGB integer,
''' and doPrint decides whether the line is written at all.
''' </summary>
Public Class TextData
    Public text As String = ""
    Public _color As Integer = Color.Black.ToArgb
    Public size As Integer = 12
    Public doPrint As Boolean = True
End Class

Public Class PrintKvitteringData
    Protected _fileName As String
    ''' <summary>
    ''' Becomes True only when Load deserializes a non-empty existing file.
    ''' </summary>
    Protected _isValid As Boolean = False

    ''' <summary>
    ''' Read by PrintKvittering.vat; a negative value switches VAT off.
    ''' </summary>
    Public vatProcent As Integer = 25
    Public CVRvalue As String = ""

    Public header As New TextData
    Public name As New TextData
    Public payTime As New TextData
    Public card As New TextData
    Public runNr As New TextData
    Public regnr As New TextData
    Public takst As New TextData
    Public startTime As New TextData
    Public endTime As New TextData
    Public amount As New TextData
    Public fee As New TextData
    Public vat As New TextData
    Public CVR As New TextData
    Public doPrintLogo As Boolean
    Public nameAsMaster As Boolean

    ''' <summary>
    ''' Sets the Danish default labels, and name has no default text. XmlSerializer runs this
    ''' constructor before applying stored values, so a label missing from a file keeps its default.
    ''' </summary>
    Public Sub New()
        header.text = "Kvittering"
        payTime.text = "Betalingsdato:"
        card.text = "Kortnummer:"
        runNr.text = "Kontrolnummer:"
        regnr.text = "Registreringsnummer:"
        takst.text = "Type:"
        startTime.text = "Parkering startet:"
        endTime.text = "Parkering afsluttet:"
        amount.text = "Beløb:"
        fee.text = "Gebyr:"
        vat.text = "Heraf moms:"
        CVR.text = "CVR:"
        nameAsMaster = True
    End Sub

    Public ReadOnly Property isValid As Boolean
        Get
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' True only when the flag is set and a bitmap is loaded.
    ''' </summary>
    Public ReadOnly Property PrintLogo As Boolean
        Get
            Return doPrintLogo And (Not logo Is Nothing)
        End Get
    End Property

    Private _logo As Bitmap = Nothing
    ''' <summary>
    ''' The bitmap is kept out of the XML; LogoArray carries it instead.
    ''' </summary>
    <XmlIgnore()> Public Property logo As Bitmap
        Get
            Return _logo
        End Get
        Set(value As Bitmap)
            _logo = value
        End Set
    End Property
    <XmlElement("Logo")> Public Property LogoArray() As Byte()
        Get
            If _logo Is Nothing Then Return Nothing
            ' The type converter turns the bitmap into its encoded image bytes, which
            ' XmlSerializer writes as base64 in the Logo element.
            Return DirectCast(System.ComponentModel.TypeDescriptor.GetConverter(_logo.GetType()).ConvertTo(_logo, GetType(Byte())), Byte())
        End Get
        Set(ByVal value As Byte())
            If value Is Nothing Then
                _logo = Nothing
                Return
            End If
            ' The stream is left open because GDI+ needs the source stream to stay open for the
            ' life of a bitmap built from it.
            Dim ms = New System.IO.MemoryStream(value)
            _logo = New Bitmap(ms)
        End Set
    End Property

    Public Sub BackUp()
        ' File.Copy without an overwrite flag throws if the .bak file already exists; _fileName is
        ' set only by LoadData.
        System.IO.File.Copy(_fileName, _fileName + ".bak")
    End Sub

    Private Sub Save(ByVal fName As String)
        ' XmlSerializer stores public fields and read-write properties; isValid, PrintLogo and the
        ' protected fields are not written.
        Dim serializer As New XmlSerializer(GetType(PrintKvitteringData))
        Dim writer As TextWriter = New StreamWriter(fName)
        serializer.Serialize(writer, Me)
        writer.Close()
    End Sub

    Public Sub Export(ByVal fName As String)
        ' A missing .xml ending is added, ignoring case, and a name with no backslash is passed to
        ' IniFile.DataPath.GetDataPath.
        If Not fName.ToLower.EndsWith(".xml") Then fName = fName + ".xml"
        If fName.IndexOf("\") < 0 Then fName = IniFile.DataPath.GetDataPath(fName)
        Console.WriteLine("file=\'" & fName & "\'")
        Save(fName)
    End Sub

    Public Sub SaveData()
        ' Writes to the path that LoadData resolved.
        Save(_fileName)
    End Sub

    ''' <summary>
    ''' fName is ByRef, so the caller gets back the name after the .xml ending and data path are
    ''' applied; LoadData stores that resolved path.
    ''' </summary>
    Private Shared Function Load(ByRef fName As String) As PrintKvitteringData
        If Not fName.ToLower.EndsWith(".xml") Then fName = fName + ".xml"
        If fName.IndexOf("\") < 0 Then fName = IniFile.DataPath.GetDataPath(fName)
        Console.WriteLine("file=\'" & fName & "\'")

        Dim serializer As New XmlSerializer(GetType(PrintKvitteringData))
        ' Unknown elements and attributes are only logged, so a file with extra content still
        ' loads its known fields.
        AddHandler serializer.UnknownNode, AddressOf serializer_UnknownNode
        AddHandler serializer.UnknownAttribute, AddressOf serializer_UnknownAttribute
        Dim o As PrintKvitteringData = Nothing
        If System.IO.File.Exists(fName) Then
            Dim fs As New FileStream(fName, FileMode.Open)
            If fs.Length > 0 Then o = CType(serializer.Deserialize(fs), PrintKvitteringData)
            If o IsNot Nothing Then o._isValid = True
            fs.Close()
        End If
        ' A missing or empty file gives a fresh default object with isValid False, never Nothing.
        If o Is Nothing Then o = New PrintKvitteringData
        Return o
    End Function

    Public Shared Function LoadData(ByVal fileName As String) As PrintKvitteringData
        Dim o As PrintKvitteringData = Load(fileName)
        o._fileName = fileName
        Return o
    End Function

    ''' <summary>
    ''' Copies another file's settings into this instance but keeps _fileName, so a later SaveData
    ''' writes them to the current file. takst and nameAsMaster keep this instance's values, and the
    ''' TextData objects are taken over from the loaded object rather than copied.
    ''' </summary>
    Public Function Import(ByVal fileName As String) As PrintKvitteringData
        Dim d As PrintKvitteringData = Load(fileName)
        header = d.header
        name = d.name
        payTime = d.payTime
        card = d.card
        runNr = d.runNr
        startTime = d.startTime
        endTime = d.endTime
        amount = d.amount
        fee = d.fee
        vat = d.vat
        CVR = d.CVR
        CVRvalue = d.CVRvalue
        doPrintLogo = d.doPrintLogo
        vatProcent = d.vatProcent
        regnr = d.regnr
        If d._logo Is Nothing Then
            _logo = Nothing
        Else
            ' A new Bitmap gives this instance its own copy, apart from the loaded object's
            ' stream.
            _logo = New Bitmap(d._logo)
        End If
        Return Me
    End Function

    Protected Shared Sub serializer_UnknownNode(ByVal sender As Object, ByVal e As XmlNodeEventArgs)
        Console.WriteLine("Unknown Node:" + e.Name + "\t" + e.Text)
    End Sub

    Protected Shared Sub serializer_UnknownAttribute(ByVal sender As Object, ByVal e As XmlAttributeEventArgs)
        Dim attr As System.Xml.XmlAttribute = e.Attr
        Console.WriteLine("Unknown attribute " + attr.Name + "='" + attr.Value + "'")
    End Sub
End Class

Public Class ReeftLogin
    Public location As Long = 0
    Public checklistAdr As String
    Public checklistUser As String
    Public checklistKode As String

    Public Shared Function SelectStr() As String
        ' Reads each row of the 'reeft' section: column 1 is the key name and column 2 its value.
        Return "SELECT SectionName, KeyName, ValueString FROM StamdataInifile WHERE  (SectionName = N'reeft')"
    End Function

    Public Shared Function Reef() As ReeftLogin
        Dim r As New ReeftLogin
        Dim DataReader As SqlClient.SqlDataReader
        Dim sBase As SolBase = SolBase.GetInstance
        Dim mSelect As String
        Dim v As ArrayList = Nothing
        mSelect = SelectStr()
        DataReader = sBase.OpenDataReader(mSelect, v)
        ' Without a reader the defaults come back: location 0 and the strings Nothing.
        If DataReader Is Nothing Then Return r

        Dim k As String
        Do While DataReader.Read
            ' Keys are compared ignoring case, unknown keys are skipped, and for a repeated key
            ' the last row read wins.
            k = DataReader.GetString(1).ToLower
            Select Case k
                Case "location"
                    Try
                        ' A value that does not parse as Long leaves location as it was.
                        r.location = Long.Parse(DataReader.GetString(2))
                    Catch ex As Exception

                    End Try
                Case "checklistadr"
                    r.checklistAdr = DataReader.GetString(2)

                Case "checklistuser"
                    r.checklistUser = DataReader.GetString(2)

                Case "checklistkode"
                    r.checklistKode = DataReader.GetString(2)

                Case Else

            End Select
        Loop
        DataReader.Close()

        Return r
    End Function
End Class
