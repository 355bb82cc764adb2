''' <summary>
''' Klasse til håndtering af Kort Prefix.
''' </summary>
Public Class KortPrefix
    
    ''' <summary>
    ''' Length that NormPre forces onto every minPre and maxPre; longer prefixes are cut to it and
    ''' shorter ones padded up to it.
    ''' </summary>
    Public Const preTestLen As Integer = 6

    ''' <summary>
    ''' Parse(SqlDataReader) matches the uppercased StoreName column against these member names with
    ''' Enum.Parse; a name with no match becomes UKENDT_KORT.
    ''' </summary>
    Public Enum KortType As Long
        UKENDT_KORT = 0
        DINERS = 304
        AMERICAN_EXPRESS = 34
        JCB = 35
        DANKORT_VISA = 4571
        VISA = 4
        MAESTRO = 50
        DANKORT = 5019
        MASTERCARD_EUROCARD = 5
        METAX = 600417
        SHELL = 7002
        CUP = 900000
        OK_SVERIGE = 701475
        Q8_SVERIGE = 70268
        HYDRO_TEXACO = 704102
        OK = 707126
        Q8 = 740580
        SYGESIKRINGKORT = 92081004
        MEDLEMSKORT = 102089
        SYDALOR_SERVICE = 102070260122
    End Enum

    Public type As KortType

    Public name As String

    Public minPre As String

    Public maxPre As String

    Public isPSAM As Boolean

    Public is3part As Boolean

    Public inx As Integer

    Public id As Long

    ''' <summary>
    ''' PSAM takes precedence, so when isPSAM and is3part are both True the result is "PSAM".
    ''' </summary>
    Public ReadOnly Property TransActionCompanyName() As String
        Get
            If Me.isPSAM Then
                TransActionCompanyName = "PSAM"
            ElseIf Is3part Then
                TransActionCompanyName = "3PART"
            Else
                TransActionCompanyName = "BASE"
            End If
        End Get
    End Property

    ''' <summary>
    ''' PSAM and 3PART prefixes share "TransActionTable"; only prefixes with neither flag set use
    ''' "NoneTransActionTable".
    ''' </summary>
    Public ReadOnly Property tableName() As String
        Get
            If Me.isPSAM Then
                tableName = "TransActionTable"
            ElseIf is3part Then
                tableName = "TransActionTable"
            Else
                tableName = "NoneTransActionTable"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The column order here must match the ordinals read in Parse(SqlDataReader), from ID at 0 to
    ''' IsPSAM at 5.
    ''' </summary>
    Public Shared Function SelectStr() As String
        Return "SELECT ID, StoreName, FullName, PrefixMin, PrefixMax, IsPSAM FROM Prefix"
    End Function


    ''' <summary>
    ''' Builds a prefix from a reader positioned on a SelectStr row; is3part is never read here, so
    ''' it stays False.
    ''' </summary>
    Public Shared Function Parse(ByVal re As SqlClient.SqlDataReader) As KortPrefix
        Dim ret As New KortPrefix
        ret.id = re.GetInt64(0)
        Try
            ' Enum.Parse throws on an unknown name; the catch logs the message and stores
            ' UKENDT_KORT, so that row still loads.
            ret.type = [Enum].Parse(GetType(KortPrefix.KortType), re.GetString(1).ToUpper)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            ret.type = KortPrefix.KortType.UKENDT_KORT
        End Try
        ret.name = re.GetString(2)
        ' Padding min with '0' and max with '9' turns a short prefix into a range, e.g. "45"
        ' becomes "450000" to "459999".
        ret.minPre = KortPrefix.NormPre(re.GetString(3), "0"c)
        ret.maxPre = KortPrefix.NormPre(re.GetString(4), "9"c)
        ret.isPSAM = re.GetBoolean(5)
        Return ret
    End Function

    ''' <summary>
    ''' Expects a tab-separated name, min and max, and ignores any extra fields; fewer than three
    ''' fields gives Nothing, and type keeps its default, UKENDT_KORT.
    ''' </summary>
    Public Shared Function Parse(ByVal da As String) As KortPrefix
        Dim ret As KortPrefix
        Dim vs() As String = da.Split(vbTab)
        If vs.Length < 3 Then
            ret = Nothing
        Else
            ret = New KortPrefix With {.name = vs(0), .minPre = NormPre(vs(1), "0"c), .maxPre = NormPre(vs(2), "9"c)}
        End If
        Return ret
    End Function

    ''' <summary>
    ''' NormPre skal være 6 cifre. Hvis en Pre er længere end de 6 cifre
    ''' afkortes den til 6 cifre, længere er den ikke, for til kode formål
    ''' er det tilstrækkeligt at kort nummeret modtages i klartekst.
    ''' </summary>
    Public Shared Function NormPre(ByVal da As String, ByVal pChar As Char) As String
        ' Example: "4571001234" is cut to "457100", while "4" padded with '0' becomes "400000".
        If da.Length > preTestLen Then
            NormPre = da.Substring(0, preTestLen)
        Else
            NormPre = da.PadRight(preTestLen, pChar)
        End If
    End Function

    ''' <summary>
    ''' Returns maxPre, the same key KortPrefixCompare sorts on first.
    ''' </summary>
    Public Overrides Function toString() As String
        Return maxPre
    End Function

End Class
