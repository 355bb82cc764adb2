Imports Sydalor.Util.DataLayer
Imports Sydalor.Util.Functions
Imports Xunit

''' <summary>The rules the SQL texts of the data layer are built on.</summary>
Public Class RulesTests

    ''' <summary>
    ''' SqlTekst inherits BasicData only to reach its sqlVal helper; Val passes both arguments
    ''' straight through so the tests can check the SQL literals it builds.
    ''' </summary>
    Private Class SqlTekst
        Inherits BasicData
        Public Function Val(ByVal v As Object, Optional ByVal asString As Boolean = False) As String
            Return sqlVal(v, asString)
        End Function
    End Class

    <Fact>
    Public Sub SqlValSkriverVaerdierSomSqlLiteraler()
        Dim s As New SqlTekst
        Assert.Equal("NULL", s.Val(Nothing))
        ' The single quote inside the text is doubled, so O'Brien stays one string literal.
        Assert.Equal("'O''Brien'", s.Val("O'Brien"))
        Assert.Equal("1", s.Val(True))
        Assert.Equal("42", s.Val(42L))
        ' The VB literal #3/5/2024# is 5 March, and it comes out day-first as '05-03-2024' under
        ' CONVERT style 105.
        Assert.Equal("CONVERT(DATETIME, '05-03-2024 07:08:09', 105)", s.Val(#3/5/2024 7:08:09 AM#))
        Assert.Equal("N'05-03-2024 07:08:09'", s.Val(#3/5/2024 7:08:09 AM#, True))
        ' Date.MinValue gives lowercase null, not the "NULL" that Nothing gives, and with asString
        ' it gives an empty N''.
        Assert.Equal("null", s.Val(Date.MinValue))
        Assert.Equal("N''", s.Val(Date.MinValue, True))
    End Sub

    <Fact>
    Public Sub DatoerFormateresMedDeSkilletegnSkaermeneBeder()
        Dim d As Date = #3/5/2024 7:08:09 AM#
        ' March 5 gives day, month and a two-digit year, and only the separator changes between
        ' these three calls.
        Assert.Equal("05-03-24", DateFunctions.FormatDateDD_MM_YY(d, DateFunctions.Delimiter.Dash))
        Assert.Equal("05.03.24", DateFunctions.FormatDateDD_MM_YY(d, DateFunctions.Delimiter.Dot))
        Assert.Equal("05/03/24", DateFunctions.FormatDateDD_MM_YY(d, DateFunctions.Delimiter.Slash))
        Assert.Equal("07:08", DateFunctions.FormatTimeHH_MM(d, DateFunctions.Delimiter.Colon))
        Assert.Equal("20240305", DateFunctions.FormatDateYYYYMMDD(d))
    End Sub

End Class
