' Turns the columns and rows of a ListView into a printable HTML 4.01 table with an optional logo,
' heading, document title, per-column sums and extra footer lines. SetListview copies the column
' captions and cell texts into HeaderArray and DataArray, indexed column first and then row, and
' rebuilds ColSumArray, the per-column settings table. Sum, alignment and subtotal settings must
' therefore be made after SetListview, or they are wiped. SaveHTML writes the page from these
' arrays and the Set* values, adding up column sums as it writes the data rows. StartPrinting
' saves the page to the temp folder and loads it; the page calls window.print() when it loads.
Imports System.Text

Public Class ListviewParser
    Dim MyListview As ListView
    ''' <summary>
    ''' Column count of the ListView, captured by SetListview; it bounds the 1-based column
    ''' arguments and sets the colspan of full-width rows.
    ''' </summary>
    Dim MaxCols As Long
    Dim MaxRows As Long
    Dim HeaderArray() As String
    ''' <summary>
    ''' Cell texts indexed (column, row), so GetLength(0) is the column count and GetLength(1) the
    ''' row count.
    ''' </summary>
    Dim DataArray(,) As String
    ''' <summary>
    ''' Index 0 is never filled by AppendLine; SaveHTML overwrites it with a non-breaking space so
    ''' the appended lines start after an empty spacer row.
    ''' </summary>
    Dim AppendArray() As String
    Dim DocTitle As String
    ''' <summary>
    ''' One row per column, with seven slots: 0 sum enabled, 1 decimal digits, 2 unit text, 3
    ''' running total, 4 all-cells-numeric flag, 5 HTML align value, 6 subtotal override text.
    ''' </summary>
    Dim ColSumArray(,) As Object
    ''' <summary>
    ''' Picks the HTML heading tag (h1 to h3) used for the header text in WriteLogoHeaderAndTitle.
    ''' </summary>
    Public Enum Heading
        h1 = 1
        h2 = 2
        h3 = 3
    End Enum
    ''' <summary>
    ''' Converted by SetColAlignment into the align attribute value stored in ColSumArray slot 5.
    ''' </summary>
    Public Enum ColAlignment
        AlignLeft = 1
        AlignCenter = 2
        AlignRight = 3
    End Enum

    Private mProgramTitle As String = ""
    Private mLogo As String = ""
    Private mLogoAlignment As HorizontalAlignment = HorizontalAlignment.Right
    Private mHeader As String
    Private mHeaderAlignment As HorizontalAlignment = HorizontalAlignment.Center

    ''' <summary>
    ''' Values outside h1 to h3 fall back to h1 when the header is written.
    ''' </summary>
    Private mHeaderSize As Heading = Heading.h1
    Private mHeaderUnderline As Boolean = False
    Private mPrintColumHeader As Boolean = True


    ''' <summary>
    ''' When False, SaveHTML skips the caption row and gives the first data row the top border
    ''' instead.
    ''' </summary>
    Public Property PrintColumHeader() As Boolean
        Get
            PrintColumHeader = mPrintColumHeader
        End Get
        Set(ByVal Value As Boolean)
            mPrintColumHeader = Value
        End Set
    End Property
    Public WriteOnly Property SetProgramTitle() As String
        Set(ByVal Value As String)
            mProgramTitle = Value
        End Set
    End Property
    ''' <summary>
    ''' The first call creates a one-element array and then grows it to two, so the first line lands
    ''' at index 1. Each later call adds one slot at the end. Example: after two calls the array has
    ''' length 3, with the lines at indexes 1 and 2.
    ''' </summary>
    Public Sub AppendLine(ByVal param_NewLine As String)
        If AppendArray Is Nothing Then ReDim AppendArray(0)
        ReDim Preserve AppendArray(AppendArray.GetLength(0))
        AppendArray(AppendArray.GetLength(0) - 1) = param_NewLine
    End Sub
    Public Sub SetDocTitle(ByVal param_DocTitle As String)
        DocTitle = param_DocTitle
    End Sub
    Public WriteOnly Property SetLogo() As String
        Set(ByVal Value As String)
            mLogo = Value
        End Set
    End Property
    Public WriteOnly Property SetLogoAlignment() As HorizontalAlignment
        Set(ByVal Value As HorizontalAlignment)
            mLogoAlignment = Value
        End Set
    End Property

    Public WriteOnly Property SetHeader() As String
        Set(ByVal Value As String)
            mHeader = Value
        End Set
    End Property

    Public WriteOnly Property SetHeaderAlignment() As HorizontalAlignment
        Set(ByVal Value As HorizontalAlignment)
            mHeaderAlignment = Value
        End Set
    End Property

    Public WriteOnly Property SetHeaderSize() As Heading
        Set(ByVal Value As Heading)
            mHeaderSize = Value
        End Set
    End Property

    Public WriteOnly Property SetHeaderUnderline() As Boolean
        Set(ByVal Value As Boolean)
            mHeaderUnderline = Value
        End Set

    End Property

    ''' <summary>
    ''' param_Col is 1-based, and values outside 1 to MaxCols are ignored. The call enables the sum
    ''' for the column, stores the digits and unit, and zeroes the total. Because it writes into
    ''' ColSumArray, it only lasts until the next SetListview rebuilds that array.
    ''' </summary>
    Public Sub MakeSumOfCol(ByVal param_Col As Integer, ByVal param_Digits As Integer, ByVal param_Unit As String)
        ' And evaluates both sides without short-circuit. Both sides are simple comparisons, so
        ' nothing is skipped or thrown.
        If param_Col > 0 And param_Col < MaxCols + 1 Then
            ColSumArray(param_Col - 1, 0) = True
            ColSumArray(param_Col - 1, 1) = param_Digits
            ColSumArray(param_Col - 1, 2) = param_Unit
            ColSumArray(param_Col - 1, 3) = CDbl(0)
            ColSumArray(param_Col - 1, 4) = True
        End If
    End Sub

    ''' <summary>
    ''' Same 1-based range check as MakeSumOfCol. The stored string is written straight into the
    ''' ALIGN attribute of the data and sum cells for that column.
    ''' </summary>
    Public Sub SetColAlignment(ByVal param_Col As Integer, ByVal param_Alignment As ColAlignment)
        If param_Col > 0 And param_Col < MaxCols + 1 Then
            Select Case param_Alignment
                Case Is = ColAlignment.AlignLeft
                    ColSumArray(param_Col - 1, 5) = "left"
                Case Is = ColAlignment.AlignCenter
                    ColSumArray(param_Col - 1, 5) = "center"
                Case Is = ColAlignment.AlignRight
                    ColSumArray(param_Col - 1, 5) = "right"
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The override text replaces the computed sum in the sum row, and it also fills that row for
    ''' columns that have no sum enabled.
    ''' </summary>
    Public Sub SetSubtotalOverride(ByVal param_Col As Integer, ByVal param_OverrideStr As String)
        If param_Col > 0 And param_Col < MaxCols + 1 Then
            ' Appending "X" before trimming makes Nothing, empty and whitespace-only strings all
            ' reduce to "X", so any of them clears the override.
            If Trim$(param_OverrideStr + "X") <> "X" Then
                ColSumArray(param_Col - 1, 6) = param_OverrideStr
            Else
                ColSumArray(param_Col - 1, 6) = ""
            End If

        End If
    End Sub


    ''' <summary>
    ''' Raised by SetListview after loading, with the column and row counts.
    ''' </summary>
    Public Event Listview_OK(param_Cols As Long, param_Rows As Long)
    Public Event Parsing_OK(param_Success As Boolean)
    ''' <summary>
    ''' Raised with the exception when loading the ListView fails in SetListview, GetHeaders or
    ''' GetData.
    ''' </summary>
    Public Event ListViewError(param_Exception As Exception)
    ''' <summary>
    ''' Passed ByRef, so a handler can replace or edit the array that SaveHTML will later write.
    ''' </summary>
    Public Event Headers_OK(ByRef HeaderArray() As String)
    Public Event Data_OK(ByRef DataArray(,) As String)

    ''' <summary>
    ''' The order matters. The counts are read first because InitSumArray, GetHeaders and GetData
    ''' all size their arrays from them. GetHeaders and GetData catch their own exceptions, so
    ''' Listview_OK is still raised after they fail. Only errors while reading the counts or in
    ''' InitSumArray reach the Catch here.
    ''' </summary>
    Public Sub SetListview(ByRef param_Listview As ListView)
        Try

            MyListview = param_Listview
            MaxCols = MyListview.Columns.Count
            MaxRows = MyListview.Items.Count

            InitSumArray()

            GetHeaders()
            GetData()

            RaiseEvent Listview_OK(MaxCols, MaxRows)
        Catch ex As Exception
            RaiseEvent ListViewError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the optional logo and heading row, then the optional document title row and a spacer
    ''' row. The logo and filler cells span 1 column, or 2 when MaxCols exceeds 6. The heading cell
    ''' spans what is left. Example: with MaxCols = 8, a right logo and a centred heading give
    ''' filler 2, heading 4 and logo 2. With a left heading the filler is dropped, giving heading 6
    ''' and logo 2.
    ''' </summary>
    Private Sub WriteLogoHeaderAndTitle(ByRef Writer As System.IO.StreamWriter)
        Dim LogoStr As String = ""
        Dim MergeHeaderCols As Integer = CInt(MaxCols)
        Dim HeaderColspan As String = " COLSPAN='" & "1" & "'"

        ' The row is written if a logo path is set or the header is non-blank. A logo path whose
        ' file does not exist leaves LogoStr empty, so only the heading cell is written, spanning
        ' all MaxCols.
        If mLogo <> "" Or Trim$(mHeader + "X") <> "X" Then

            If mLogo <> "" Then
                If IO.File.Exists(mLogo) Then
                    Dim LogoAlign As String
                    Select Case mLogoAlignment
                        Case Is = HorizontalAlignment.Left
                            LogoAlign = "left"
                        Case Is = HorizontalAlignment.Right
                            LogoAlign = "right"
                        Case Else
                            LogoAlign = "center"
                    End Select
                    LogoStr = "<img src=" & Chr(34) & mLogo & Chr(34) & " alt=" & Chr(34) & Chr(34) & " border=" & Chr(34) & "0" & Chr(34) & " " & _
                              "align=" & Chr(34) & LogoAlign & Chr(34) & ">"

                    If MaxCols > 6 Then
                        If (mLogoAlignment = HorizontalAlignment.Right And mHeaderAlignment = HorizontalAlignment.Left And Trim$(mHeader + "X") <> "X") Or
                            (mLogoAlignment = HorizontalAlignment.Left And mHeaderAlignment = HorizontalAlignment.Right And Trim$(mHeader + "X") <> "X") Then
                            ' Logo and heading sit on opposite sides, so no filler cell is needed
                            ' and only the logo's two columns are taken off.
                            MergeHeaderCols = MaxCols - 2
                        Else
                            ' Otherwise a two-column filler cell goes opposite the logo, so four
                            ' columns are taken off the heading.
                            MergeHeaderCols = MaxCols - 4
                        End If
                        HeaderColspan = " COLSPAN='" & "2" & "'"
                    Else

                        If (mLogoAlignment = HorizontalAlignment.Right And mHeaderAlignment = HorizontalAlignment.Left And Trim$(mHeader + "X") <> "X") Or
                           (mLogoAlignment = HorizontalAlignment.Left And mHeaderAlignment = HorizontalAlignment.Right And Trim$(mHeader + "X") <> "X") Then
                            MergeHeaderCols = MaxCols - 1
                        Else
                            MergeHeaderCols = MaxCols - 2
                        End If
                        ' Clamped to 1 for narrow tables. Example: MaxCols = 2 with a centred
                        ' heading gives 2 - 2 = 0, which becomes 1. The filler is skipped because
                        ' MaxCols is not above 2, so the row is heading 1 plus logo 1.
                        If MergeHeaderCols < 1 Then MergeHeaderCols = 1
                    End If
                End If
            End If

            Writer.WriteLine("<TR>")

            Dim HeaderRowSpan As String = "ROWSPAN='" & "1" & "'"
            If LogoStr <> "" Then

                ' When a document title follows, the logo and filler cells span two rows so the
                ' title row sits beside them under the heading.
                If Trim$(DocTitle + "X") <> "X" Then HeaderRowSpan = "ROWSPAN='" & "2" & "'"

                If mLogoAlignment = HorizontalAlignment.Left Then
                    Writer.WriteLine("<TD" & HeaderColspan & " " & HeaderRowSpan & ">" & LogoStr & "</TD>")
                Else
                    ' A right-aligned logo normally gets a blank filler cell on the left to
                    ' balance it, except when the heading itself is left-aligned and fills that
                    ' side.
                    If Not (mLogoAlignment = HorizontalAlignment.Right And mHeaderAlignment = HorizontalAlignment.Left And Trim$(mHeader + "X") <> "X") Then
                        If MaxCols > 2 Then
                            Writer.WriteLine("<TD" & HeaderColspan & " " & HeaderRowSpan & ">" & "&nbsp;" & "</TD>")
                        End If
                    End If
                End If
            End If

            ' The heading cell is always written, with a blank cell in place of empty header text,
            ' so the logo cells keep their position.
            If Trim$(mHeader + "X") <> "X" Then
                Dim HeaderTextAlign As String
                Select Case mHeaderAlignment
                    ' Centre alignment is written as the value "middle".
                    Case Is = HorizontalAlignment.Center
                        HeaderTextAlign = "middle"
                    Case Is = HorizontalAlignment.Left
                        HeaderTextAlign = "left"
                    Case Is = HorizontalAlignment.Right
                        HeaderTextAlign = "right"
                    Case Else
                        HeaderTextAlign = "middle"
                End Select


                Dim HeaderSizeS As String
                Select Case mHeaderSize
                    Case Is = Heading.h1
                        HeaderSizeS = "h1"
                    Case Is = Heading.h2
                        HeaderSizeS = "h2"
                    Case Is = Heading.h3
                        HeaderSizeS = "h3"
                    Case Else
                        HeaderSizeS = "h1"
                End Select
                Dim HeaderText As String = mHeader
                If mHeaderUnderline = True Then HeaderText = "<u>" & HeaderText & "</u>"

                If (mLogoAlignment = HorizontalAlignment.Right And mHeaderAlignment = HorizontalAlignment.Left) Or
                    (mLogoAlignment = HorizontalAlignment.Left And mHeaderAlignment = HorizontalAlignment.Right) Then
                    Writer.WriteLine("<TD COLSPAN=" & Chr(34) & MergeHeaderCols & Chr(34) & " align=" & Chr(34) & HeaderTextAlign & Chr(34) &
                                       "><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & "><" & HeaderSizeS & ">" &
                                       HeaderText & "</" & HeaderSizeS & "></FONT></TD>")

                Else
                    Writer.WriteLine("<TD COLSPAN=" & Chr(34) & MergeHeaderCols & Chr(34) & " align=" & Chr(34) & HeaderTextAlign & Chr(34) &
                                          "><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & "><" & HeaderSizeS & ">" &
                                          HeaderText & "</" & HeaderSizeS & "></FONT></TD>")
                End If
            Else
                Writer.WriteLine("<TD COLSPAN=" & Chr(34) & MergeHeaderCols & Chr(34) & ">" & "&nbsp;" & "</TD>")
            End If

            If LogoStr <> "" Then
                If mLogoAlignment = HorizontalAlignment.Right Then
                    Writer.WriteLine("<TD" & HeaderColspan & " " & HeaderRowSpan & ">" & LogoStr & "</TD>")
                Else
                    ' Mirror of the left-side filler check: a left-aligned logo gets a blank cell
                    ' on the right unless a right-aligned heading already occupies it.
                    If Not (mLogoAlignment = HorizontalAlignment.Left And mHeaderAlignment = HorizontalAlignment.Right And Trim$(mHeader + "X") <> "X") Then
                        If MaxCols > 2 Then
                            Writer.WriteLine("<TD" & HeaderColspan & " " & HeaderRowSpan & ">" & "&nbsp;" & "</TD>")
                        End If
                    End If
                End If
            End If
            Writer.WriteLine("</TR>")
        End If

        ' The title row uses MergeHeaderCols, so when a two-row logo cell is present the title
        ' fits into the columns beside it.
        If Trim$(DocTitle + "X") <> "X" Then
            Writer.WriteLine("<TR>") 'Text
            Writer.WriteLine("<TD VALIGN=" & Chr(34) & "middle" & Chr(34) & " ALIGN=" & Chr(34) & "center" & Chr(34) & " COLSPAN=" & Chr(34) & MergeHeaderCols & Chr(34) & "><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "3" & Chr(34) & "><B>" & DocTitle & "</B></FONT></TD>")
            Writer.WriteLine("</TR>")

            Writer.WriteLine("<TR>")
            ' A one-column table with a logo or header is treated as two columns wide, matching
            ' the extra logo cell in the heading row.
            If MaxCols <= 1 And (mLogo <> "" Or Trim(mHeader + "X") <> "X") Then
                Writer.WriteLine("<TD COLSPAN=" & Chr(34) & "2" & Chr(34) & "><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & ">" & "&nbsp;" & "</FONT></TD>")
            Else
                Writer.WriteLine("<TD COLSPAN=" & Chr(34) & MaxCols & Chr(34) & "><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & ">" & "&nbsp;" & "</FONT></TD>")
            End If
            Writer.WriteLine("</TR>")
        End If
    End Sub
    ''' <summary>
    ''' Always overwrites pFileName, writing UTF-16 text with a byte order mark because
    ''' Encoding.Unicode is used. HeaderArray and DataArray must already be filled by SetListview,
    ''' or the loops below fail on Nothing.
    ''' </summary>
    Public Sub SaveHTML(ByVal pFileName As String)
        Dim FI As New IO.FileInfo(pFileName)
        Dim enc = System.Text.Encoding.Unicode

        Dim Writer As System.IO.StreamWriter
        Writer = New System.IO.StreamWriter(pFileName, False, enc)

        Writer.WriteLine("<!DOCTYPE HTML PUBLIC " & Chr(34) & "-//W3C//DTD HTML 4.01 Transitional//EN" & Chr(34) & ">")
        If mProgramTitle <> "" Then
            Writer.WriteLine("<HTML><HEAR><TITLE>" & mProgramTitle & "</TITLE></HEAD>")
        Else
            ' Fallback page title used when SetProgramTitle was never given a non-empty value.
            Writer.WriteLine("<HTML><HEAR><TITLE>SDOS Statistik</TITLE></HEAD>")
        End If

        ' The onLoad handler makes the page open the print dialog as soon as it is displayed,
        ' which StartPrinting and Print rely on.
        Writer.WriteLine("<BODY BGCOLOR=" & Chr(34) & "#FFFFFF" & Chr(34) & " TEXT=" & Chr(34) & "#000000" & Chr(34) & " LINK=" & Chr(34) & "#000000" & Chr(34) & " VLINK=" & Chr(34) & "#000000" & Chr(34) & " ALINK=" & Chr(34) & "#000000" & Chr(34) & " onLoad=" & Chr(34) & "window.print();" & Chr(34) & ">")
        Writer.WriteLine("<TABLE ALIGN=" & Chr(34) & "center" & Chr(34) & " WIDTH=" & Chr(34) & "100%" & Chr(34) & " CELLSPACING=" & Chr(34) & "0" & Chr(34) & " CELLPADDING=" & Chr(34) & "2" & Chr(34) & " BORDER=" & Chr(34) & "0" & Chr(34) & ">")

        WriteLogoHeaderAndTitle(Writer)

        Dim i, j, k As Long
        Dim ColSpan As String = ""
        ' In a one-column table with a logo or header, every caption, data and sum cell spans 2
        ' columns so the table lines up with the heading row.
        If MaxCols <= 1 And (mLogo <> "" Or Trim(mHeader + "X") <> "X") Then
            ColSpan = " COLSPAN='" & "2" & "'"
        End If

        Dim BorderStyle As String
        ' Every cell gets bottom and left borders, and the last column also gets a right border,
        ' so adjacent cells never draw a double line. Caption cells also carry the top border.
        If mPrintColumHeader Then
            'Print Headlines
            Writer.WriteLine("<TR>")
            For i = HeaderArray.GetLowerBound(0) To HeaderArray.GetLength(0) - 1
                If i = HeaderArray.GetLength(0) - 1 Then
                    BorderStyle = " STYLE=" & Chr(34) & "border-bottom: 1 solid Black; border-left: 1 solid Black; border-top: 1 solid Black; border-right: 1 solid Black;" & Chr(34)
                Else
                    BorderStyle = " STYLE=" & Chr(34) & "border-bottom: 1 solid Black; border-left: 1 solid Black; border-top: 1 solid Black;" & Chr(34)
                End If
                Writer.WriteLine("<TD " & ColSpan & " ALIGN=" & Chr(34) & "center" & Chr(34) & " " & BorderStyle & "><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & "><B>" & _
                HeaderArray(i) & "</B>&nbsp;</FONT></TD>")
            Next i
            Writer.WriteLine("</TR>")
        End If
        ' The totals and numeric flags are reset before each run, so saving twice does not double
        ' the sums. A column's flag starts True only if its sum is enabled.
        For i = DataArray.GetLowerBound(0) To DataArray.GetLength(0) - 1
            ColSumArray(i, 3) = CDbl(0)
            ColSumArray(i, 4) = ColSumArray(i, 0)
        Next i
        'Print Data

        For j = DataArray.GetLowerBound(1) To DataArray.GetLength(1) - 1
            Writer.WriteLine("<TR>")
            For i = DataArray.GetLowerBound(0) To DataArray.GetLength(0) - 1
                If mPrintColumHeader Then
                    If i = DataArray.GetLength(0) - 1 Then
                        BorderStyle = " STYLE=" & Chr(34) & "border-bottom: 1 solid Black; border-left: 1 solid Black; border-right: 1 solid Black;" & Chr(34)
                    Else
                        BorderStyle = " STYLE=" & Chr(34) & "border-bottom: 1 solid Black; border-left: 1 solid Black;" & Chr(34)
                    End If
                Else
                    ' Without a caption row, the first data row takes the top border the caption
                    ' row would otherwise have drawn.
                    If j = DataArray.GetLowerBound(1) Then
                        If i = DataArray.GetLength(0) - 1 Then
                            BorderStyle = " STYLE=" & Chr(34) & "border-bottom: 1 solid Black; border-left: 1 solid Black; border-top: 1 solid Black;border-right: 1 solid Black;" & Chr(34)
                        Else
                            BorderStyle = " STYLE=" & Chr(34) & "border-bottom: 1 solid Black; border-left: 1 solid Black;border-top: 1 solid Black;" & Chr(34)
                        End If
                    Else
                        If i = DataArray.GetLength(0) - 1 Then
                            BorderStyle = " STYLE=" & Chr(34) & "border-bottom: 1 solid Black; border-left: 1 solid Black; border-right: 1 solid Black;" & Chr(34)
                        Else
                            BorderStyle = " STYLE=" & Chr(34) & "border-bottom: 1 solid Black; border-left: 1 solid Black;" & Chr(34)
                        End If
                    End If
                End If
                ' Blank cells were stored as "" by GetData, and IsNumeric rejects them. So one
                ' empty or non-numeric cell clears the flag, and that column's sum is printed as a
                ' placeholder.
                If IsNumeric(DataArray(i, j)) Then
                    ColSumArray(i, 3) = CDbl(ColSumArray(i, 3)) + CDbl(DataArray(i, j))
                Else
                    ColSumArray(i, 4) = False
                End If
                Writer.WriteLine("<TD " & ColSpan & " VALIGN=" & Chr(34) & "top" & Chr(34) & " ALIGN=" & Chr(34) & ColSumArray(i, 5) & Chr(34) & " " & "NOWRAP" & BorderStyle & "><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & ">" & DataArray(i, j) & "&nbsp;</FONT></TD>")
            Next i
            Writer.WriteLine("</TR>")
        Next j

        Writer.WriteLine("<TR>")
        For i = DataArray.GetLowerBound(0) To DataArray.GetLength(0) - 1
            ' The sum row is always written, with a blank cell for each column that has neither an
            ' override nor an enabled sum. An override takes precedence over any computed sum.
            If Trim(ColSumArray(i, 6) & "X") <> "X" Then
                Writer.WriteLine("<TD " & ColSpan & " VALIGN=" & Chr(34) & "top" & Chr(34) & " ALIGN=" & Chr(34) & ColSumArray(i, 5) & Chr(34) & " " & "NOWRAP><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & ">" & ColSumArray(i, 6) & "&nbsp;</FONT></TD>")
            Else
                If ColSumArray(i, 0) = True Then
                    Dim printString As String
                    If ColSumArray(i, 4) = True Then
                        ' The total is formatted with the stored digit count and the current
                        ' culture's separators. Example: cells "2.5" and "3" with 2 digits give
                        ' "5.50", and unit "kg" then makes it "5.50 kg".
                        printString = FormatNumber(ColSumArray(i, 3), CInt(ColSumArray(i, 1)))
                    Else
                        printString = "#####.##"
                    End If
                    If ColSumArray(i, 2) <> "" Then
                        printString = printString & " " & ColSumArray(i, 2)
                    End If
                    Writer.WriteLine("<TD " & ColSpan & " VALIGN=" & Chr(34) & "top" & Chr(34) & " ALIGN=" & Chr(34) & ColSumArray(i, 5) & Chr(34) & " " & "NOWRAP><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & ">" & printString & "&nbsp;</FONT></TD>")
                Else
                    Writer.WriteLine("<TD " & ColSpan & " VALIGN=" & Chr(34) & "top" & Chr(34) & " ALIGN=" & Chr(34) & ColSumArray(i, 5) & Chr(34) & " " & "NOWRAP><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & ">&nbsp;</FONT></TD>")
                End If
            End If
        Next i
        Writer.WriteLine("</TR>")

        If Not AppendArray Is Nothing Then
            ' After any AppendLine call the length is at least 2, so the spacer at index 0 and all
            ' appended lines are written as full-width rows.
            If AppendArray.GetLength(0) > 1 Then
                AppendArray(0) = "&nbsp;"
                For k = 0 To AppendArray.GetLength(0) - 1
                    Writer.WriteLine("<TR>")
                    ' Uses the same two-column width rule for narrow tables with a logo or header
                    ' as the spacer row under the title.
                    If MaxCols <= 1 And (mLogo <> "" Or Trim(mHeader + "X") <> "X") Then
                        Writer.WriteLine("<TD VALIGN=" & Chr(34) & "top" & Chr(34) & " COLSPAN=" & Chr(34) & "2" & Chr(34) & "><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & ">" & AppendArray(k) & "&nbsp;</FONT></TD>")
                    Else
                        Writer.WriteLine("<TD VALIGN=" & Chr(34) & "top" & Chr(34) & " COLSPAN=" & Chr(34) & MaxCols & Chr(34) & "><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & ">" & AppendArray(k) & "&nbsp;</FONT></TD>")
                    End If
                    Writer.WriteLine("</TR>")
                Next k
            End If
        End If
        Writer.WriteLine("</TABLE>")
        Writer.WriteLine("</BODY></HTML>")
        Writer.Flush()
        Writer.Close()
        Writer = Nothing
    End Sub

    ''' <summary>
    ''' The page is always written to print.html in the folder named by the TEMP environment
    ''' variable, replacing any earlier one, before it is handed to WebBrowser1.Navigate. The page's
    ''' onLoad handler then starts printing.
    ''' </summary>
    Public Sub StartPrinting()
        Dim myPrun As String = Environ$("TEMP") & "\print.html"
        SaveHTML(myPrun)

        WebBrowser1.Navigate("file://" & myPrun)
    End Sub
    ''' <summary>
    ''' Loads an existing file as a file URL. A page made by SaveHTML prints itself when it loads.
    ''' </summary>
    Public Sub Print(ByVal MyFileName As String)
        WebBrowser1.Navigate("file://" & MyFileName)
    End Sub


    ''' <summary>
    ''' The column captions are joined with the "|,|" marker and then split apart again, giving one
    ''' HeaderArray entry per joined caption.
    ''' </summary>
    Private Sub GetHeaders()
        Try

            Dim TempStr As String = ""
            For i As Integer = 0 To MaxCols - 1
                If TempStr <> "" Then TempStr = TempStr & "|,|"
                TempStr = TempStr & MyListview.Columns(i).Text
            Next i
            HeaderArray = Split(TempStr, "|,|")
            RaiseEvent Headers_OK(HeaderArray)
        Catch ex As Exception
            RaiseEvent ListViewError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cells are read row by row. SubItems(0) holds the item's own text, so column 0 is the first
    ''' column's value. Rows with fewer subitems than columns get "" in the missing cells.
    ''' </summary>
    Private Sub GetData()
        Try

            ReDim DataArray(MaxCols - 1, MaxRows - 1)

            For j As Integer = 0 To MaxRows - 1
                For i As Integer = 0 To MaxCols - 1
                    If i < MyListview.Items(j).SubItems.Count Then
                        Dim CellText As String = MyListview.Items(j).SubItems(i).Text
                        ' Whitespace-only cells are stored as "", so they print as blank and count
                        ' as non-numeric in sums.
                        If Trim$(CellText + "X") = "X" Then CellText = ""
                        DataArray(i, j) = CellText
                    Else
                        DataArray(i, j) = ""
                    End If
                Next i
            Next j

            ' Passed ByRef, so a handler can change cell texts before SaveHTML writes them.
            RaiseEvent Data_OK(DataArray)
        Catch ex As Exception
            RaiseEvent ListViewError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sized with MaxCols as the upper bound, so it has MaxCols + 1 rows. Every row starts with the
    ''' sum disabled, left alignment and no override.
    ''' </summary>
    Private Sub InitSumArray()
        ReDim ColSumArray(MaxCols, 6)
        For i As Integer = ColSumArray.GetLowerBound(0) To ColSumArray.GetLength(0) - 1
            ColSumArray(i, 0) = False
            ColSumArray(i, 1) = 0
            ColSumArray(i, 2) = ""
            ColSumArray(i, 3) = CDbl(0)
            ColSumArray(i, 4) = False
            ColSumArray(i, 5) = "left"
            ColSumArray(i, 6) = ""
        Next i
    End Sub

    ''' <summary>
    ''' Writes the same table without the logo and heading block or the onLoad print call, and
    ''' always prints the caption row. It adds onto whatever totals ColSumArray holds, which
    ''' MakeSumOfCol sets to zero, and does not do the reset SaveHTML does before its data loop.
    ''' </summary>
    Public Sub SaveHTML_OLD(ByVal pFileName As String)
        Dim LocalFileName As String = pFileName

        Dim FI As New IO.FileInfo(LocalFileName)
        Dim enc = System.Text.Encoding.Unicode

        Dim Writer As System.IO.StreamWriter
        Writer = New System.IO.StreamWriter(LocalFileName, False, enc)

        Writer.WriteLine("<!DOCTYPE HTML PUBLIC " & Chr(34) & "-//W3C//DTD HTML 4.01 Transitional//EN" & Chr(34) & ">")
        If mProgramTitle <> "" Then
            Writer.WriteLine("<HTML><HEAR><TITLE>" & mProgramTitle & "</TITLE></HEAD>")
        Else
            Writer.WriteLine("<HTML><HEAR><TITLE>SDOS Statistik</TITLE></HEAD>")
        End If

        Writer.WriteLine("<BODY BGCOLOR=" & Chr(34) & "#FFFFFF" & Chr(34) & " TEXT=" & Chr(34) & "#000000" & Chr(34) & " LINK=" & Chr(34) & "#000000" & Chr(34) & " VLINK=" & Chr(34) & "#000000" & Chr(34) & " ALINK=" & Chr(34) & "#000000" & Chr(34) & ">")
        Writer.WriteLine("<TABLE ALIGN=" & Chr(34) & "center" & Chr(34) & " WIDTH=" & Chr(34) & "100%" & Chr(34) & " CELLSPACING=" & Chr(34) & "0" & Chr(34) & " CELLPADDING=" & Chr(34) & "2" & Chr(34) & " BORDER=" & Chr(34) & "0" & Chr(34) & ">")
        ' The title and spacer rows span all MaxCols, because this layout has no logo column to
        ' share the width with.
        If Trim$(DocTitle + "X") <> "X" Then
            Writer.WriteLine("<TR>")
            Writer.WriteLine("<TD VALIGN=" & Chr(34) & "middle" & Chr(34) & " ALIGN=" & Chr(34) & "center" & Chr(34) & " COLSPAN=" & Chr(34) & MaxCols & Chr(34) & "><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "3" & Chr(34) & "><B>" & DocTitle & "</B></FONT></TD>")
            Writer.WriteLine("</TR>")
            Writer.WriteLine("<TR>")
            Writer.WriteLine("<TD COLSPAN=" & Chr(34) & MaxCols & Chr(34) & "><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & ">" & "&nbsp;" & "</FONT></TD>")
            Writer.WriteLine("</TR>")
        End If
        Dim i, j, k As Long
        'Print Headlines

        Dim BorderStyle As String
        Writer.WriteLine("<TR>")
        For i = HeaderArray.GetLowerBound(0) To HeaderArray.GetLength(0) - 1
            If i = HeaderArray.GetLength(0) - 1 Then
                BorderStyle = " STYLE=" & Chr(34) & "border-bottom: 1 solid Black; border-left: 1 solid Black; border-top: 1 solid Black; border-right: 1 solid Black;" & Chr(34)
            Else
                BorderStyle = " STYLE=" & Chr(34) & "border-bottom: 1 solid Black; border-left: 1 solid Black; border-top: 1 solid Black;" & Chr(34)
            End If
            Writer.WriteLine("<TD ALIGN=" & Chr(34) & "center" & Chr(34) & " " & BorderStyle & "><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & "><B>" & _
            HeaderArray(i) & "</B>&nbsp;</FONT></TD>")
        Next i
        Writer.WriteLine("</TR>")

        'Print Data

        For j = DataArray.GetLowerBound(1) To DataArray.GetLength(1) - 1
            Writer.WriteLine("<TR>")
            For i = DataArray.GetLowerBound(0) To DataArray.GetLength(0) - 1
                If i = DataArray.GetLength(0) - 1 Then
                    BorderStyle = " STYLE=" & Chr(34) & "border-bottom: 1 solid Black; border-left: 1 solid Black; border-right: 1 solid Black;" & Chr(34)
                Else
                    BorderStyle = " STYLE=" & Chr(34) & "border-bottom: 1 solid Black; border-left: 1 solid Black;" & Chr(34)
                End If
                ' Same rule as SaveHTML: one blank or non-numeric cell clears the flag, and the
                ' sum prints as a placeholder.
                If IsNumeric(DataArray(i, j)) Then
                    ColSumArray(i, 3) = CDbl(ColSumArray(i, 3)) + CDbl(DataArray(i, j))
                Else
                    ColSumArray(i, 4) = False
                End If
                Writer.WriteLine("<TD VALIGN=" & Chr(34) & "top" & Chr(34) & " ALIGN=" & Chr(34) & ColSumArray(i, 5) & Chr(34) & " " _
                                     & "NOWRAP" & BorderStyle & "><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & ">" & DataArray(i, j) _
                                     & "&nbsp;</FONT></TD>")
            Next i
            Writer.WriteLine("</TR>")
        Next j
        Writer.WriteLine("<TR>")
        For i = DataArray.GetLowerBound(0) To DataArray.GetLength(0) - 1
            ' An override text takes precedence over the computed sum, just as in SaveHTML.
            If Trim(ColSumArray(i, 6) & "X") <> "X" Then
                Writer.WriteLine("<TD VALIGN=" & Chr(34) & "top" & Chr(34) & " ALIGN=" & Chr(34) & ColSumArray(i, 5) & Chr(34) & " " _
                                 & "NOWRAP><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & ">" & ColSumArray(i, 6) _
                                 & "&nbsp;</FONT></TD>")
            Else
                If ColSumArray(i, 0) = True Then
                    Dim printString As String
                    If ColSumArray(i, 4) = True Then
                        printString = FormatNumber(ColSumArray(i, 3), CInt(ColSumArray(i, 1)))
                    Else
                        printString = "#####.##"
                    End If
                    If ColSumArray(i, 2) <> "" Then
                        printString = printString & " " & ColSumArray(i, 2)
                    End If
                    Writer.WriteLine("<TD VALIGN=" & Chr(34) & "top" & Chr(34) & " ALIGN=" & Chr(34) & ColSumArray(i, 5) & Chr(34) & " " _
                                     & "NOWRAP><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & ">" & printString _
                                     & "&nbsp;</FONT></TD>")
                Else
                    Writer.WriteLine("<TD VALIGN=" & Chr(34) & "top" & Chr(34) & " ALIGN=" & Chr(34) & ColSumArray(i, 5) & Chr(34) & " " _
                                     & "NOWRAP><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & ">" _
                                     & "&nbsp;</FONT></TD>")
                End If
            End If
        Next i
        Writer.WriteLine("</TR>")

        If Not AppendArray Is Nothing Then
            If AppendArray.GetLength(0) > 1 Then
                ' Index 0 is never set by AppendLine; it becomes the blank spacer row before the
                ' appended lines.
                AppendArray(0) = "&nbsp;"
                For k = 0 To AppendArray.GetLength(0) - 1
                    Writer.WriteLine("<TR>")
                    Writer.WriteLine("<TD VALIGN=" & Chr(34) & "top" & Chr(34) & " COLSPAN=" & Chr(34) & MaxCols & Chr(34) & "><FONT FACE=" & Chr(34) & "Verdana,Arial,Tahoma" & Chr(34) & " SIZE=" & Chr(34) & "1" & Chr(34) & ">" & AppendArray(k) & "&nbsp;</FONT></TD>")
                    Writer.WriteLine("</TR>")
                Next k
            End If
        End If

        Writer.WriteLine("</TABLE>")
        Writer.WriteLine("</BODY></HTML>")
        Writer.Flush()
        Writer.Close()
        Writer = Nothing
    End Sub

End Class
