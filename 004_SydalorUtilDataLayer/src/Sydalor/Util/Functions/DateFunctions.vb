' Builds fixed-width, zero-padded date and time strings from a Date, and checks or converts short
' date-time texts. FormatDateTime joins FormatDate and FormatTime with a chosen separator. The
' Get* and Format* shortcuts call these with preset formats, and the Get* ones use the current
' local time from Now. Each formatting method turns a Delimiter value into a separator character
' with its own Select Case, so a member that a method does not list gives no separator there. The
' parsing helpers read texts at fixed character positions and convert the rebuilt text with the VB
' string-to-DateTime conversion, which follows the current culture.
Imports Sydalor.Util.DataLayer
Namespace Global.Sydalor.Util.Functions
Public Class DateFunctions

    Public Enum DateFormat
        DDMMYYYY
        YYYYMMDD
        YYMMDD
        DDMMYY
    End Enum
    Public Enum TimeFormat
        HH
        HHMM
        HHMMSE
        HHMMSEMM
        HHMMSE_MM
    End Enum
    ''' <summary>
    ''' Each alias has the same value as the member it names, so Dash and Minus take the '-' branch,
    ''' Dot the '.' branch and Colon the ':' branch wherever a method handles them.
    ''' </summary>
    Public Enum Delimiter
        None
        Space
        Semikolon
        UnderScore
        Bindestreg
        Punkt
        Slash
        Dash = Bindestreg
        Minus = Bindestreg
        Dot = Punkt
        Colon = Semikolon
    End Enum

    Shared Function FormatDateTime(
        ByVal pDate As Date,
        ByVal pDateFormat As DateFormat,
        ByVal pTimeFormat As TimeFormat,
        Optional ByVal pDateAndTimeDelimiter As Delimiter = Delimiter.None,
        Optional ByVal pDateDelimiter As Delimiter = Delimiter.None,
        Optional ByVal pTimeDelimiter As Delimiter = Delimiter.None) As String

        Dim sl As String
        ' Punkt, Slash and Dot are not listed here and fall to Case Else, so they put no separator
        ' between date and time.
        Select Case pDateAndTimeDelimiter
            Case Functions.DateFunctions.Delimiter.Bindestreg
                sl = "-"
            Case Functions.DateFunctions.Delimiter.None
                sl = ""
            Case Functions.DateFunctions.Delimiter.Semikolon
                sl = ":"
            Case Functions.DateFunctions.Delimiter.Space
                sl = " "
            Case Functions.DateFunctions.Delimiter.UnderScore
                sl = "_"
            Case Else
                sl = ""
        End Select
        ' Example: 5 March 2024 14:05:09 with YYYYMMDD, HHMM, Space, Bindestreg and Semikolon
        ' gives '2024-03-05 14:05'.
        Return FormatDate(pDate, pDateFormat, pDateDelimiter) & sl & FormatTime(pDate, pTimeFormat, pTimeDelimiter)

    End Function


    Shared Function FormatDate(ByVal pDate As Date,
                                ByVal pDateFormat As DateFormat,
                                Optional ByVal pDateDelimiter As Delimiter = Delimiter.None) As String
        Dim pYear, pMonth, pDay As String
        Dim sl As String
        pYear = pDate.Year.ToString
        pMonth = pDate.Month.ToString
        pDay = pDate.Day.ToString
        Select Case pDateDelimiter
            Case Functions.DateFunctions.Delimiter.Bindestreg
                sl = "-"
            Case Functions.DateFunctions.Delimiter.None
                sl = ""
            Case Functions.DateFunctions.Delimiter.Semikolon
                sl = ":"
            Case Functions.DateFunctions.Delimiter.Space
                sl = " "
            Case Functions.DateFunctions.Delimiter.Punkt
                sl = "."
            Case Functions.DateFunctions.Delimiter.Slash
                sl = "/"
            Case Functions.DateFunctions.Delimiter.UnderScore
                sl = "_"
            Case Else
                sl = ""
        End Select
        ' Month and day are left-padded to two digits so every date part has a fixed width, e.g.
        ' month 3 becomes '03'.
        If Len(pMonth) < 2 Then pMonth = "0" & pMonth
        If Len(pDay) < 2 Then pDay = "0" & pDay
        Select Case pDateFormat
            Case Functions.DateFunctions.DateFormat.DDMMYY
                ' The two-digit year is characters 2-3 of the year text, so 2024 gives '24' and 5
                ' March 2024 with Bindestreg gives '05-03-24'.
                Return pDay & sl & pMonth & sl & pYear.Substring(2, 2)
            Case Functions.DateFunctions.DateFormat.DDMMYYYY
                Return pDay & sl & pMonth & sl & pYear
            Case Functions.DateFunctions.DateFormat.YYMMDD
                Return pYear.Substring(2, 2) & sl & pMonth & sl & pDay
            Case Functions.DateFunctions.DateFormat.YYYYMMDD
                Return pYear & sl & pMonth & sl & pDay
            ' A value outside the four DateFormat members returns an empty string.
            Case Else
                Return ""
        End Select
    End Function


    Shared Function FormatTime(ByVal pDate As Date,
                                ByVal pTimeFormat As TimeFormat,
                                Optional ByVal pTimeDelimiter As Delimiter = Delimiter.None) As String
        Dim pTime, pHH, pMM, pSE, pMS As String
        Dim sl As String
        pHH = pDate.Hour.ToString
        pMM = pDate.Minute.ToString
        pSE = pDate.Second.ToString
        pMS = pDate.Millisecond.ToString

        ' Hour, minute and second are padded to two digits so the concatenated forms keep fixed
        ' positions.
        If Len(pHH) < 2 Then pHH = "0" & pHH
        If Len(pMM) < 2 Then pMM = "0" & pMM
        If Len(pSE) < 2 Then pSE = "0" & pSE
        ' Milliseconds are padded to three digits in two steps: 7 becomes '007' on the first line,
        ' 45 is caught only by the second and becomes '045', and 123 stays unchanged.
        If Len(pMS) < 2 Then pMS = "00" & pMS
        If Len(pMS) < 3 Then pMS = "0" & pMS

        ' Only None, Bindestreg, Semikolon, Space and UnderScore, with their aliases, map to a
        ' character here; Punkt and Slash give none.
        Select Case pTimeDelimiter
            Case Functions.DateFunctions.Delimiter.Bindestreg
                sl = "-"
            Case Functions.DateFunctions.Delimiter.None
                sl = ""
            Case Functions.DateFunctions.Delimiter.Semikolon
                sl = ":"
            Case Functions.DateFunctions.Delimiter.Space
                sl = " "
            Case Functions.DateFunctions.Delimiter.UnderScore
                sl = "_"
            Case Else
                sl = ""
        End Select
        Select Case pTimeFormat
            Case Functions.DateFunctions.TimeFormat.HH
                Return pHH
            Case Functions.DateFunctions.TimeFormat.HHMM
                Return pHH & sl & pMM
            Case Functions.DateFunctions.TimeFormat.HHMMSE
                Return pHH & sl & pMM & sl & pSE
            Case Functions.DateFunctions.TimeFormat.HHMMSEMM
                ' Example: 14:05:09.045 with Semikolon gives '14:05:09:045'.
                Return pHH & sl & pMM & sl & pSE & sl & pMS
            Case Functions.DateFunctions.TimeFormat.HHMMSE_MM
                ' This form puts the separator only before the milliseconds: 14:05:09.045 with
                ' UnderScore gives '140509_045'.
                Return pHH & pMM & pSE & sl & pMS
            Case Else
                Return ""
        End Select
    End Function

    Shared Function GetDateTime(
        ByVal pDateFormat As DateFormat,
        ByVal pTimeFormat As TimeFormat,
        Optional ByVal pDateAndTimeDelimiter As Delimiter = Delimiter.None,
        Optional ByVal pDateDelimiter As Delimiter = Delimiter.None,
        Optional ByVal pTimeDelimiter As Delimiter = Delimiter.None) As String

        ' Now is read once and passed down, so the date and time parts come from the same instant.
        Return FormatDateTime(Now, pDateFormat, pTimeFormat, pDateAndTimeDelimiter, pDateDelimiter, pTimeDelimiter)

    End Function
    ''' <summary>
    ''' At 5 March 2024 14:05:09.045 this gives '240305_140509_045'.
    ''' </summary>
    Shared Function GetDateTimeYYMMDD_HHMMSE_MS() As String

        Return FormatDateTime(Now,
                            DateFormat.YYMMDD,
                            TimeFormat.HHMMSE_MM,
                            Delimiter.UnderScore,
                            Delimiter.None,
                            Delimiter.UnderScore)

    End Function
    ''' <summary>
    ''' Same as the method above but without the time separator, giving '240305_140509045' for the
    ''' same instant.
    ''' </summary>
    Shared Function GetDateTimeYYMMDD_HHMMSEMS() As String

        Return FormatDateTime(Now, DateFormat.YYMMDD, TimeFormat.HHMMSE_MM, Delimiter.UnderScore, Delimiter.None, Delimiter.None)

    End Function
    ''' <summary>
    ''' Gives '240305_1405' for the same instant.
    ''' </summary>
    Shared Function GetDateTimeYYMMDD_HHMM() As String

        Return FormatDateTime(Now, DateFormat.YYMMDD, TimeFormat.HHMM, Delimiter.UnderScore, Delimiter.None, Delimiter.None)

    End Function
    Shared Function FormatTimeHH_MM(ByVal pDate As Date,
                                    ByVal pTimeDelimiter As Delimiter) As String

        Return FormatTime(pDate,
                            TimeFormat.HHMM,
                            pTimeDelimiter)
    End Function

    ''' <summary>
    ''' The separator defaults to '-', giving e.g. '05-03-24'.
    ''' </summary>
    Shared Function FormatDateDD_MM_YY(ByVal pDate As Date,
                                    Optional ByVal pDateDelimiter As Delimiter = Delimiter.Bindestreg) As String

        Return FormatDate(pDate,
                        DateFormat.DDMMYY,
                        pDateDelimiter)

    End Function


    Shared Function FormatDateDD_MM_YYYY(ByVal pDate As Date,
                                    Optional ByVal pDateDelimiter As Delimiter = Delimiter.Bindestreg) As String

        Return FormatDate(pDate, DateFormat.DDMMYYYY, pDateDelimiter)

    End Function
    Shared Function FormatDateYYMMDD(ByVal pDate As Date) As String

        Return FormatDate(pDate, DateFormat.YYMMDD, Delimiter.None)

    End Function


    Shared Function FormatDateYYYYMMDD(ByVal pDate As Date) As String

        Return FormatDate(pDate, DateFormat.YYYYMMDD, Delimiter.None)

    End Function

    ''' <summary>
    ''' Gives e.g. '2024-03-05'.
    ''' </summary>
    Shared Function FormatDate2YYYY_MM_DD(ByVal pDate As Date) As String

        Return FormatDate(pDate, DateFormat.YYYYMMDD, Delimiter.Bindestreg)

    End Function
    ''' <summary>
    ''' Only six-character input is considered. The first two characters are taken as the day, the
    ''' middle two as the month and the last two as the year, so '050324' is checked as 5 March of
    ''' year 24. The pieces are rebuilt as 'YY-MM-DD' and converted, and any conversion failure
    ''' returns False; the converted value itself is discarded.
    ''' </summary>
    Shared Function IsDato(ByVal pYYMMDD As String) As Boolean
        Dim pDay, pMonth, pYear As String
        If pYYMMDD.Length <> 6 Then
            Return False
        End If
        pDay = pYYMMDD.Substring(0, 2)
        pMonth = pYYMMDD.Substring(2, 2)
        pYear = pYYMMDD.Substring(4, 2)
        Try
            Dim testDate As DateTime = CType(pYear & "-" & pMonth & "-" & pDay, DateTime)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Exactly four characters are required and read as HHMM. The hour must be 0-23 and the minute
    ''' 0-59, so '0930' passes and '2460' fails.
    ''' </summary>
    Shared Function IsTime(ByVal pHHMM As String) As Boolean
        Dim pHH, pMM As Integer
        If pHHMM.Length <> 4 Then
            Return False
        End If
        pHH = pHHMM.Substring(0, 2)
        pMM = pHHMM.Substring(2, 2)
        If pHH < 0 Or pHH > 23 Then
            Return False
        ElseIf pMM < 0 Or pMM > 59 Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' The text is parsed by YYMMDD_HHMM2Datetime and compared with the local clock. DateDiff gives
    ''' now minus the parsed moment in seconds, so the result is negative, and the method returns
    ''' True, only when the moment lies ahead. A parse failure leaves seconds at 0 and returns
    ''' False.
    ''' </summary>
    Shared Function IsDateInFuture(ByVal pDateYYMMDD_HHMM As String) As Boolean
        Dim pDate1, pDate2 As DateTime
        Dim seconds As Long = 0

        Try
            pDate1 = YYMMDD_HHMM2Datetime(pDateYYMMDD_HHMM)
            pDate2 = DateAndTime.Now()
            seconds = DateAndTime.DateDiff(DateInterval.Second, pDate1, pDate2)

        Catch ex As Exception
        End Try
        Return seconds < 0
    End Function
    ''' <summary>
    ''' The first text is cut to its first 16 characters and converted directly, so '2024-03-05
    ''' 14:05:30' becomes '2024-03-05 14:05'. The second text goes through YYMMDD_HHMM2Datetime.
    ''' DateDiff gives the second moment minus the first, so the method returns True only when the
    ''' first moment is later than the second. Any conversion failure leaves seconds at 0 and
    ''' returns False.
    ''' </summary>
    Shared Function IsDateOlder(ByVal pDateYYYY_MM_DD_HH_MM As String,
                                ByVal pDateYYMMDD_HHMM As String) As Boolean
        Dim pDate1, pDate2 As DateTime
        Dim seconds As Long = 0
        Dim pDateYYYY_MM_DD_HH_MM_SS As String = pDateYYYY_MM_DD_HH_MM
        If pDateYYYY_MM_DD_HH_MM_SS.Length > 16 Then
            pDateYYYY_MM_DD_HH_MM_SS = pDateYYYY_MM_DD_HH_MM.Substring(0, 16)
        End If

        Try
            pDate1 = CType(pDateYYYY_MM_DD_HH_MM_SS, DateTime)
            pDate2 = YYMMDD_HHMM2Datetime(pDateYYMMDD_HHMM)
            seconds = DateAndTime.DateDiff(DateInterval.Second, pDate1, pDate2)

        Catch ex As Exception
        End Try
        Return seconds < 0
    End Function
    ''' <summary>
    ''' The text is read at fixed positions: day 0-1, month 2-3, year 4-5, character 6 skipped as a
    ''' separator, hour 7-8 and minute 9-10. For example, '050324_1405' becomes '24-03-05 14:05'
    ''' before conversion. Input shorter than 11 characters makes Substring throw.
    ''' </summary>
    Shared Function YYMMDD_HHMM2Datetime(ByVal pDateYYMMDD_HHMM As String) As DateTime
        Dim pDay, pMonth, pYear, pHour, pMinute As String
        pDay = pDateYYMMDD_HHMM.Substring(0, 2)
        pMonth = pDateYYMMDD_HHMM.Substring(2, 2)
        pYear = pDateYYMMDD_HHMM.Substring(4, 2)
        pHour = pDateYYMMDD_HHMM.Substring(7, 2)
        pMinute = pDateYYMMDD_HHMM.Substring(9, 2)
        Return CType(pYear & "-" & pMonth & "-" & pDay & " " & pHour & ":" & pMinute, DateTime)
    End Function

    ''' <summary>
    ''' The input is read by position: day 0-1, month 3-4, year 6-9, hour 11-12, minute 14-15 and
    ''' second 17-18. The separator characters between them are ignored. '05-03-2024 14:05:09'
    ''' becomes '2024-03-05 14:05:09', and at least 19 characters are needed or Substring throws.
    ''' </summary>
    Shared Function YYMMDD_HHMM2SQLDato(ByVal pDD_MM_YYYY_HH_MM_SS As String) As String
        Dim pDay, pMonth, pYear, pHour, pMinute, pSecond As String
        With pDD_MM_YYYY_HH_MM_SS
            pYear = .Substring(6, 4)
            pMonth = .Substring(3, 2)
            pDay = .Substring(0, 2)
            pHour = .Substring(11, 2)
            pMinute = .Substring(14, 2)
            pSecond = .Substring(17, 2)
            Return pYear & "-" & pMonth & "-" & pDay & " " & pHour & ":" & pMinute & ":" & pSecond
        End With
    End Function
End Class
End Namespace
