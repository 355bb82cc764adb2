''' <summary>
''' About box that lists the release history and builds its title when it loads. The designer sets
''' ButtonCancel as both AcceptButton and CancelButton, with DialogResult.Cancel. When the form is
''' shown with ShowDialog, Enter and Esc both close it. The text box has TabStop off, so focus
''' starts on the button.
''' </summary>
Public Class FormAbout

    ''' <summary>
    ''' Separator placed after each release entry in GenerateVersion. It is Shared and read-only and
    ''' returns the same literal on every call. Its width is fixed and has no link to the text box
    ''' width. The multiline box wraps long lines rather than scrolling sideways, so a separator
    ''' wider than the box continues on the next line.
    ''' </summary>
    Private Shared ReadOnly Property Streg() As String
        Get
            ' The separator is one literal with no computation, and every entry calls Streg rather
            ' than holding its own dashes. Editing this one literal therefore changes the line
            ' under every entry in the history at once. It contains only hyphens, so it cannot be
            ' mistaken for a header or a description line when the source is read.
            Return "---------------------------------------------------------------------------------------------------------------------------------------------------------"

        End Get
    End Property

    ''' <summary>
    ''' Builds the whole history as one string, newest release first. Each entry is a header line
    ''' with the version, then zero or more description lines, then a Streg line. For example, an
    ''' entry with two description lines adds four lines. Every line ends with vbCrLf because a
    ''' multiline TextBox starts a new line only on carriage return plus line feed; a lone vbLf
    ''' would not break the line. The function is Shared, so it can be called without creating the
    ''' form.
    ''' </summary>
    Public Shared Function GenerateVersion() As String
        ' A StringBuilder collects all the lines and makes one string at the end. A chain of &
        ' concatenations would copy the growing text again at every step.
        Dim strVersionText As New System.Text.StringBuilder
        ' New releases go above this line to keep the list newest first. The displayed order is
        ' exactly the order of the Append calls, because nothing sorts the entries. Headers are
        ' free text, so their format is not checked anywhere in this method.
        strVersionText.Append("4.0.41 14-04-2021" & vbCrLf)
        ' Danish letters sit directly in the literals. The source file must be saved in an
        ' encoding that keeps them, or they come out changed in the built program.
        strVersionText.Append("Rettet fejl i søgning i bagudbetalingsoversigt" & vbCrLf)
        ' Streg closes the entry. The vbCrLf after it makes the next header start on its own line.
        strVersionText.Append(Streg & vbCrLf)

        ' Each later release follows the same pattern as the block above: a header Append, its
        ' description Appends, then a Streg Append. The blank source lines between blocks only
        ' group the code and add nothing to the output. On screen, entries are separated only by
        ' the Streg line and the line breaks inside the literals.
        strVersionText.Append("4.0.40 07-12-2020" & vbCrLf)
        ' Indentation comes only from spaces typed into the literals, and the box shows them
        ' exactly as typed. Sub-items must use the same number of leading spaces to line up under
        ' their heading.
        strVersionText.Append("  Manuelt udtjek:" & vbCrLf)
        ' Sub-items use four leading spaces and their headings use two. For example, this line
        ' starts two columns to the right of the heading above it. Removing or adding a space in
        ' one literal shifts only that line, because no shared indent value is applied.
        strVersionText.Append("    - Udtjekning ved angivelse af maks beløb regner korrekt" & vbCrLf)
        strVersionText.Append("    - Tydeligere beskrivelse af udtjekningsforløb" & vbCrLf)
        strVersionText.Append("  Mobilepay oversigt:" & vbCrLf)
        ' This sub-item has no leading dash, unlike the two under the previous heading. Bullets
        ' are plain characters in each literal, so each group looks however its literals are
        ' typed.
        strVersionText.Append("    betalingstid formatteret korrekt" & vbCrLf)
        strVersionText.Append("  SMS Alarm:" & vbCrLf)
        strVersionText.Append("    Redigering af vagtplan rettet" & vbCrLf)
        strVersionText.Append("  Opdatering:" & vbCrLf)
        ' This line is longer than most and will often wrap in the box. A wrapped continuation
        ' starts at the left edge of the box, not under the four typed spaces, so only the first
        ' visual line of a long item is indented.
        strVersionText.Append("    Ved opstart kontrolleres for om der er en nyere verson af softwaren tilgængelig" & vbCrLf)
        ' An entry with nested headings is closed by a Streg line just like a flat entry. This
        ' block has one header, eight indented lines and one separator, so it adds ten lines to
        ' the text.
        strVersionText.Append(Streg & vbCrLf)

        ' The header is a version, a space and a second value, with no colon. Many older headers
        ' further down use a space, a colon and a space instead. The text shows each header
        ' exactly as typed, and nothing makes the formats match.
        strVersionText.Append("4.0.39 15-05-2020" & vbCrLf)
        strVersionText.Append("Visning af rabatkoder og -typer i statistikker" & vbCrLf)
        strVersionText.Append("Visning af taksttyper på multitakst pladser i statistikker" & vbCrLf)
        ' A description line can be long and can use any mix of upper and lower case. Nothing
        ' changes its case, and nothing shortens it to fit the box, so it appears exactly as
        ' written and wraps as needed.
        strVersionText.Append("I søg indcheckninger vises betalingstypen mønt, MobilPay eller kort i stedet For forud" & vbCrLf)
        strVersionText.Append("SBS Base fejler ved udskrift af kvittering rettet" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        ' This header holds only the version and a trailing space before vbCrLf. The space cannot
        ' be seen in the box but is part of the string, so a search for the exact version text
        ' still matches.
        strVersionText.Append("4.0.38 " & vbCrLf)
        ' The trailing space before vbCrLf is kept in the output just like the one in the header
        ' above. Trailing spaces have no visible effect unless the text is copied out of the box.
        strVersionText.Append("Entydig visning af ankomsttidspunkt i indcheck-, forud kortbetaling- og mønt p-tid lister. " & vbCrLf)
        ' Single quotes need no escaping inside a VB string literal, so they are shown exactly as
        ' typed. Only a double quote would have to be doubled.
        strVersionText.Append("Hændelseslog viser kortbetalinger på anpr-pladser som 'Anpr:'" & vbCrLf)
        ' This entry has two description lines, so it adds four lines to the text: header, two
        ' descriptions and this separator.
        strVersionText.Append(Streg & vbCrLf)

        ' With a single description line, the entry adds three lines: header, description and
        ' separator. Most of the older blocks follow this smallest pattern.
        strVersionText.Append("4.0.37 " & vbCrLf)
        strVersionText.Append("Fejlrettelse: formatteringsfejl i statistik-transaktioner på pladser med visning af ørebeløb" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.36 " & vbCrLf)
        strVersionText.Append("Fejlrettelse: manglende visning af indcheck i hændelseslog" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.35 " & vbCrLf)
        strVersionText.Append("Fejlrettelse: nebrud ved bagudbetalingsoversigt" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        ' This is the largest flat entry near the top. It has six description lines, so it adds
        ' eight lines: one header, six descriptions and one Streg. Each description gets its own
        ' Append call, so each becomes its own line.
        strVersionText.Append("4.0.34 10-05-2019" & vbCrLf)
        strVersionText.Append("Fejlrettelse i visning af Mobilepay betalinger" & vbCrLf)
        strVersionText.Append("Fejlrettelse i visning af historik for døråbningskoder" & vbCrLf)
        strVersionText.Append("Stabilitetsforbedring ved skift mellem pladser" & vbCrLf)
        strVersionText.Append("Stabilitetsforbedring ved administration af sms-alarmer" & vbCrLf)
        strVersionText.Append("Stabilitetsforbedring ved manuel udtjek af parkanter" & vbCrLf)
        strVersionText.Append("Ny funktion: stop/pause for automatisk udcheckning" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.33 18-10-2018" & vbCrLf)
        strVersionText.Append("Fejlrettelse i kommunikation" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.32 02-08-2018" & vbCrLf)
        strVersionText.Append("Fejlrettelse i statistik transaktion" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.31 28-06-2018" & vbCrLf)
        strVersionText.Append("Fejlrettelse vedr. MobilePay i statistikker" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.30 20-10-2017" & vbCrLf)
        strVersionText.Append("SMS funktion til ANPR dør funktioner" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.29 07-07-2017" & vbCrLf)
        strVersionText.Append("Fejl i søge mulighed for registreringsnumre rettet" & vbCrLf)
        strVersionText.Append("Kriteriet for antal kortbetaling beskrives" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.28 14-03-2017" & vbCrLf)
        strVersionText.Append("Manglende søge mulighed for registreringsnumre rettet" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.27 04-10-2016" & vbCrLf)
        strVersionText.Append("Fejl i periode statikstik rettet" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.26 08-04-2016" & vbCrLf)
        strVersionText.Append("Fejl dobbelt inchecking rettet" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.25 07-04-2016" & vbCrLf)
        strVersionText.Append("Fejl i søg inchecking rettet" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.24 04-04-2016" & vbCrLf)
        strVersionText.Append("Søgning på registreringsnumre i søg inchecking med tager forudbetaling" & vbCrLf)
        strVersionText.Append("Fejl i statistik alle transaktioner rettet" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        ' Description text is added exactly as typed, with no spelling or wording check. Whatever
        ' a literal holds is what the box shows.
        strVersionText.Append("4.0.23 15-02-2016" & vbCrLf)
        strVersionText.Append("Tilføjet p-tid til statistik transtioner" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.22 25-01-2016" & vbCrLf)
        strVersionText.Append("Tilføjet MobilePay til statistikker" & vbCrLf)
        strVersionText.Append("Rettet problemmer ved søgning i 'Hændelseslog'" & vbCrLf)
        strVersionText.Append("Rettet problemmer ved udskriv kvittering" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.21 18-12-2015" & vbCrLf)
        ' This description line begins with a digit, just as headers do. The text is only
        ' displayed and never parsed, so headers and descriptions are told apart only by where
        ' they sit in the sequence.
        strVersionText.Append("0 kroners regninger på kort er med i 'Alle transaktioner'" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.20 03-12-2015" & vbCrLf)

        strVersionText.Append("4.0.19 27-11-2015" & vbCrLf)
        strVersionText.Append("Rettet gebyr transaktioner." & vbCrLf)
        strVersionText.Append("Rettet fejl ved spærring af benzinkort." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.18 26-10-2015" & vbCrLf)

        strVersionText.Append("4.0.17 12-08-2015" & vbCrLf)
        strVersionText.Append("Ændring til gebyr på mønt." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.16 12-08-2015" & vbCrLf)
        strVersionText.Append("Gebyr på mønt." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.15 01-08-2015" & vbCrLf)
        strVersionText.Append("Parkeringstype ved indcheckninger mm." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.14 21-05-2015" & vbCrLf)
        strVersionText.Append("Ændret aktiveringsstatistik" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.13 22-04-2015" & vbCrLf)
        strVersionText.Append("Ændret aktiveringsstatistik" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.12 03-02-2015" & vbCrLf)
        strVersionText.Append("Registringsnumre i forud betalte kort, mønt p-tid og incheckninger" & vbCrLf)
        strVersionText.Append("Kvitteringer fra forud betalte kort" & vbCrLf)
        strVersionText.Append("Fejl rettet i hændelseslog" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.11 21-11-2014" & vbCrLf)
        strVersionText.Append("Forbedret hastighed" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.10 23-10-2014" & vbCrLf)
        strVersionText.Append("Statistikker rettet formatering i statistikker" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.9 25-09-2014" & vbCrLf)
        strVersionText.Append("Statistikker med registringsnumre" & vbCrLf)
        strVersionText.Append("Ekstra funktioner til statistikker" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.8 19-08-2014" & vbCrLf)
        strVersionText.Append("Justering af statistikker" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.7 12-08-2014" & vbCrLf)
        strVersionText.Append("Ny statistik dagsomsætning" & vbCrLf)
        strVersionText.Append("Ny statistik tidsinterval antal" & vbCrLf)
        strVersionText.Append("Ny statistik licensparkering" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.6 05-08-2014" & vbCrLf)
        strVersionText.Append("Registringsnumre i statistikker" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.4 16-06-2014" & vbCrLf)
        strVersionText.Append("Fejl ved gem i mappe rettet" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.3 22-05-2014" & vbCrLf)

        strVersionText.Append("4.0.2 08-05-2014" & vbCrLf)
        strVersionText.Append("Registreringnumre i medtaget i indcheckliste" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("4.0.1 22-04-2014" & vbCrLf)
        strVersionText.Append("Problemer efter konvertering rettet" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        ' The leading number changes here, from the 4.0 series to the 3.0 series. The method
        ' treats this block like any other. Series boundaries get no extra spacing or heading,
        ' only the usual Streg line.
        strVersionText.Append("3.0.1 20-01-2014" & vbCrLf)
        strVersionText.Append("Konverteret til .net framework 4" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.71 18-11-2013" & vbCrLf)
        strVersionText.Append("Tilføjet Aktiveringsstatistik" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.70 21-08-2013" & vbCrLf)
        strVersionText.Append("Tilføjet udskrift af kvittering på kortbetaling" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.69 19-06-2013" & vbCrLf)
        strVersionText.Append("Optimeret hentning af bagudbtalingsoversigt" & vbCrLf)
        strVersionText.Append("Tilføjet eksport i Excel" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.68 02-05-2013" & vbCrLf)
        strVersionText.Append("Tilføjet søgning af indcheckning" & vbCrLf)
        strVersionText.Append("Tilføjet belægning" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.67 17-12-2012" & vbCrLf)
        strVersionText.Append("Rettelse i tømmestatistik" & vbCrLf)
        strVersionText.Append("Rettelse i statistik tidsinterval" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.66 08-10-2012" & vbCrLf)
        strVersionText.Append("Rettelse checkmenuer" & vbCrLf)
        strVersionText.Append("Redigering ventende manuel og automatisk udcheckning" & vbCrLf)
        strVersionText.Append("Forbedret varestatistik" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.65 29-07-2012" & vbCrLf)
        strVersionText.Append("Rettelse i statistikker" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.64 14-06-2012" & vbCrLf)
        strVersionText.Append("Statistikker nul-stilles ved stift mellem forskelling mastere" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.63 07-12-2011" & vbCrLf)
        strVersionText.Append("Udvidet tømmestatistik" & vbCrLf)
        strVersionText.Append("Dynamisk linieafstand i statistikker" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        ' This header has a colon directly after the version, with no space before it. The header
        ' just below has a space on both sides of the colon. The box shows both forms as typed.
        strVersionText.Append("2.0.62: 26-10-2011" & vbCrLf)
        strVersionText.Append("Korttype statistik tilføjet" & vbCrLf)
        strVersionText.Append("Ventendebetalinger vises i dobbelt indcheckning" & vbCrLf)
        strVersionText.Append("Udvidet status for automater" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.61 : 03-10-2011" & vbCrLf)
        strVersionText.Append("Rettelse til hændelseslog" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.60 : 09-08-2011" & vbCrLf)
        strVersionText.Append("Ændret bagudbetalingsoversigt" & vbCrLf)
        strVersionText.Append("Gebyr statistik" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.59 : 06-06-2011" & vbCrLf)
        strVersionText.Append("Forud betalte kort med søgning" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.58 : 09-03-2011" & vbCrLf)
        strVersionText.Append("Varestatistik" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        ' This entry has zero description lines. It still gets its closing Streg, so it adds
        ' exactly two lines: the header followed directly by the separator.
        strVersionText.Append("2.0.57 : 28-12-2010" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.56 : 21-05-2010" & vbCrLf)
        strVersionText.Append("Hændelse log" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.55 : 21-05-2010" & vbCrLf)

        strVersionText.Append("2.0.54 : 21-05-2010" & vbCrLf)
        strVersionText.Append("Opdateret og udvidet tømmestatistik Telneto" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.53 : 21-01-2010" & vbCrLf)
        strVersionText.Append("Opdateret wellness bankbog, tilføjet bruger detaljer" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.52 : 25-11-2009" & vbCrLf)
        strVersionText.Append("Opdateret indsæt point i wellness bankbog" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.51 : 25-10-2009" & vbCrLf)
        strVersionText.Append("Tømmestatistk Telneto" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.50 : 02-09-2009" & vbCrLf)
        strVersionText.Append("Tilføjet belød tider i statistik tidsinterval" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.49 : 01-04-2009" & vbCrLf)
        strVersionText.Append("Opdatering af bagbetelingsoversigt vedligeholder betalingstid i indcheckninger" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        ' Two neighbouring headers can carry the same second value. Their order is set only by the
        ' order of these Append calls, so moving a block moves it on screen.
        strVersionText.Append("2.0.48 : 01-04-2009" & vbCrLf)
        strVersionText.Append("Statestik dobbelt indcheckninger" & vbCrLf)
        strVersionText.Append("Tidsforskel mellem ind- og udcheckning i bagudbetalingsoversigt" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.47 : 26-02-2009" & vbCrLf)
        strVersionText.Append("Statestik tidsinterval 2 typer" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.46 : 27-01-2009" & vbCrLf)
        strVersionText.Append("Fjernet ODBC" & vbCrLf)
        strVersionText.Append("Rettet Vagt udstyr liste (chipkortlæser)." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.45 : 17-10-2008" & vbCrLf)
        strVersionText.Append("Rettet udskriv/ gem fejl sysgesikring statestik." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.44 : 02-10-2008" & vbCrLf)
        strVersionText.Append("Vis wellness billeder i usercontrol." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.43 : 26-09-2008" & vbCrLf)
        strVersionText.Append("Kabine redigering." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        ' This description repeats the text of the entry just above, word for word. Nothing checks
        ' for or removes duplicate text, so identical lines appear once for each time they are
        ' appended.
        strVersionText.Append("2.0.41 : 31-07-2008" & vbCrLf)
        strVersionText.Append("Kabine redigering." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.40 : 21-07-2008" & vbCrLf)
        strVersionText.Append("Bruger oversigt i Wellness rettet bruger fornavnm efternavn (øvrige)." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.39 : 16-07-2008" & vbCrLf)
        strVersionText.Append("Bruger oversigt i Wellness rettet (Indsæt point)." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.38 : 11-07-2008" & vbCrLf)
        strVersionText.Append("Bruger oversigt i Wellness rettet." & vbCrLf)
        strVersionText.Append("Scroll vareautomat liste rettet." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.37 : 04-07-2008" & vbCrLf)
        strVersionText.Append("Bruger oversigt i Wellness rettet." & vbCrLf)
        strVersionText.Append("Standard tid rettelse gennemført." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.36 : 09-06-2008" & vbCrLf)
        strVersionText.Append("Ændring i konfiguration af Wellness kabine og stander." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.35 : 31-03-2008" & vbCrLf)
        strVersionText.Append("Check ud: Check på devices_ID rettet" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.34 : 19-03-2008" & vbCrLf)
        strVersionText.Append("Staststik: Wellness" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.33 : 17-03-2008" & vbCrLf)
        strVersionText.Append("Stander: Bonus Sol" & vbCrLf)
        strVersionText.Append("Statistik: Sygesikringskort" & vbCrLf)
        strVersionText.Append("Stander: Bankbog" & vbCrLf)
        strVersionText.Append("Statistik trafik: Biler" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.32 : 12-02-2008" & vbCrLf)
        strVersionText.Append("Tømmestatistik: Sum på kolonner." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.31 : 28-01-2008" & vbCrLf)
        ' A description can begin with a short label and a colon, giving a heading-like look on a
        ' single line. This is done entirely inside the literal; it is not the two-space
        ' indentation used in the top entries.
        strVersionText.Append("Bagudbetalingsoversigt: Opdatering tager højde for stjerner midt i kortnummer." & vbCrLf)
        strVersionText.Append("Check ud: Opdateret." & vbCrLf)
        strVersionText.Append("SMS Alarm: Stavefejl i chipkort rettet." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.30 : 18-12-2007" & vbCrLf)
        strVersionText.Append("Bagudbetalingsoversigt: Udviddet find søge feltet." & vbCrLf)
        strVersionText.Append("Historik: Oversæt globale kommandoer til beskrivelser." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.29 : 01-11-2007" & vbCrLf)
        strVersionText.Append("Trafik Information Statistik: Oprettet." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.28 : 25-10-2007" & vbCrLf)
        strVersionText.Append("Bagudbetalingsoversigt: Hent og kopier Transaktions ID." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.27 : 22-10-2007" & vbCrLf)
        strVersionText.Append("Main: Ændre startup bruger." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.26 : 15-10-2007" & vbCrLf)
        strVersionText.Append("Bagudbetalingsoversigt: Opdater kun udfra dato." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.25 : 25-09-2007" & vbCrLf)
        strVersionText.Append("Trafik information: Zone og timepris." & vbCrLf)
        strVersionText.Append("Bus information: Oprettet." & vbCrLf)
        strVersionText.Append("Trafik information: Max antal pladser." & vbCrLf)
        strVersionText.Append("Trafik information: Vis kun plads devices." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.24 : 11-07-2007" & vbCrLf)
        strVersionText.Append("Alletransaktioner detaljer: Fjern mønt og vis korttyper" & vbCrLf)
        strVersionText.Append("Redigeringer: Fejl i gem benzinkort redigering" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.23 : 30-05-2007" & vbCrLf)
        strVersionText.Append("Alle transaktioner: Gem kolonne bredde" & vbCrLf)
        strVersionText.Append("Transaktioner: Blå farve på grandtotal" & vbCrLf)
        strVersionText.Append("Benzin transaktioner: Blå farve på grandtotal" & vbCrLf)
        strVersionText.Append("Mønt transaktioner: Blå farve på grandtotal" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.22 : 21-05-2007" & vbCrLf)
        strVersionText.Append("Alle transaktioner: Blå farve på grandtotal" & vbCrLf)
        strVersionText.Append("Statistik trafik: Fodgængere" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.21 : 08-05-2007" & vbCrLf)
        strVersionText.Append("Bagudbetalingsoversigt: Brugeradgang tilretning" & vbCrLf)
        strVersionText.Append("Fakturering benzinkort: Fortryd optælling af filnummer" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.20 : 01-05-2007" & vbCrLf)
        strVersionText.Append("Bagudbetalingsoversigt: Rediger korttransaktion" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.19 : 19-04-2007" & vbCrLf)
        strVersionText.Append("Alle transaktioner: Detalje visning af transaktioner ud fra Pay_Parm" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.18 : 12-04-2007" & vbCrLf)
        strVersionText.Append("Alle transaktioner: Detalje visning af transaktioner " & vbCrLf)
        strVersionText.Append("Historik: Historik for en bestemt klient på en bestemt dag " & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.17 : 09-02-2007" & vbCrLf)
        strVersionText.Append("SBS Traffic: Opsætning SMS" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.16 : 15-11-2006" & vbCrLf)
        strVersionText.Append("SBS Traffic." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.15 : 05-10-2006" & vbCrLf)
        strVersionText.Append("Periode statistik. Ny kolonne ialt pr. zone." & vbCrLf)
        strVersionText.Append("Generelt. Timeout periode øget." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.14 : 23-08-2006" & vbCrLf)
        strVersionText.Append("Mp104 Kommandoer. Ny form til vedligeholdelse af MP104 kommandoer." & vbCrLf)
        strVersionText.Append("Frikommandoer. Ændret til kun at sende kommandoer. Vedligeholdelse se Indstillinger MP104 Kommandoer." & vbCrLf)
        strVersionText.Append("Log statistik. Ny funktion til at se log fra Service Base." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.13 : 04-07-2006" & vbCrLf)
        strVersionText.Append("Brugerrettigheder. Rettet fejl i opslag af menugrupper." & vbCrLf)
        strVersionText.Append("Periode statistik. Vis data uge for uge." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.12 : 19-06-2006" & vbCrLf)
        strVersionText.Append("Automat. Vælg automat." & vbCrLf)
        strVersionText.Append("Propertypage. OFFLINE besked." & vbCrLf)
        strVersionText.Append("Bagudbetalingsoversigt. Kun een bruger adgangen kan opdatere." & vbCrLf)
        strVersionText.Append("Kort status. Ingen handel med kort => 0." & vbCrLf)
        strVersionText.Append("Kredit kort. Til og fra dato må ikke være i dag eller ud i fremtiden." & vbCrLf)
        strVersionText.Append("Indstillinger Automatisk fast udcheckning." & vbCrLf)
        strVersionText.Append("Indstillinger gratis dage." & vbCrLf)
        strVersionText.Append("Bagudbetalingsoversigt: Søg på hele kortnummer (eksakt)." & vbCrLf)
        strVersionText.Append("Periode statistik: Grupper og gruppemedlemmer." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.11 : 24-03-2006" & vbCrLf)
        strVersionText.Append("Opret alle 16 kanaler i møntstatus." & vbCrLf)
        strVersionText.Append("Gem kolonne bredde. Gemmer ved luk el. skift til nyt modul." & vbCrLf)
        strVersionText.Append("Alarm/Mønt p-tid/Indcheck. Vælg automater." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.10 : 15-02-2006" & vbCrLf)
        strVersionText.Append("Mønt status. Slet rækker." & vbCrLf)
        strVersionText.Append("Opdater eftertidsbetaling. Optimering af find incheck." & vbCrLf)
        strVersionText.Append("Check ud. Vis indchecktid." & vbCrLf)
        strVersionText.Append("Check ud. Tag højde for EB clienter (altid MASTER) ved ud check på tid." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.9 : 31-01-2006" & vbCrLf)
        strVersionText.Append("Fejl i hent tømmedata. Filen overholder ikke standard med 10 posistioner til navn" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.8 : 26-01-2006" & vbCrLf)
        strVersionText.Append("Nye kort typer tilføjet" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.7 : 24-01-2006" & vbCrLf)
        strVersionText.Append("Statistik benzinkort betalinger: kr. 0 betalinger indgår i statistik" & vbCrLf)
        strVersionText.Append("Eftertidsbetalingsoversigt: Viser kun Master automater og EB automater" & vbCrLf)
        strVersionText.Append("Label over automatlister tilføjet antal automater i listen" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.6 : 23-01-2006" & vbCrLf)
        strVersionText.Append("Brugernavn og Navn rettelser" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.5 : 20-01-2006" & vbCrLf)
        strVersionText.Append("Optimering af brugerrettigheder" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.4 : 18-01-2006" & vbCrLf)
        strVersionText.Append("Alle online forespørgsler kan kun bruges på aktive klienter" & vbCrLf)
        strVersionText.Append("Incheck : Dobbelklik på incheck -> Checkud" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.3 : 12-01-2006" & vbCrLf)
        strVersionText.Append("Bagudbetalingsoversigt: Vælg automat kun master automater" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.2 : 02-01-2006" & vbCrLf)
        strVersionText.Append("Bagudbetalingsoversigt: Vælg automat" & vbCrLf)
        strVersionText.Append("Kort-/benzintransaktioner: Ialt pr. kortselskab." & vbCrLf)
        strVersionText.Append("Afregning benzinkort: Ryd skærm ved skift af selskab." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.1 : 05-10-2005" & vbCrLf)
        strVersionText.Append("Forbedringer i Checkud" & vbCrLf)
        strVersionText.Append("Fejl i datoformat i forbindelse med hastighedsopdatering" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("2.0.0 : 27-09-2005" & vbCrLf)
        strVersionText.Append("Tømmebilletter hent/statistik" & vbCrLf)
        strVersionText.Append("Hastigheds optimering" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.1.15 : 31-08-2005" & vbCrLf)
        strVersionText.Append("Statistik tidsinterval ændret" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.1.14 : 04-07-2005" & vbCrLf)
        strVersionText.Append("Mobilnr tilføjet i SMSAlarm" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.1.13 : 04-07-2005" & vbCrLf)
        strVersionText.Append("Hintboks tilrettelser" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.1.12 : 16-06-2005" & vbCrLf)
        strVersionText.Append("Bredde på kolonner i udskriv faktura" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.1.11 : 31-05-2005" & vbCrLf)
        strVersionText.Append("Rettet fejl i søg Bagudbetalingsoversigt" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.1.10 : 25-05-2005" & vbCrLf)
        strVersionText.Append("Faktura nummer" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.1.9 : 18-05-2005" & vbCrLf)
        strVersionText.Append("Indstillinger og Udskriv faktura PelnoLix" & vbCrLf)
        strVersionText.Append("Kort og møntstatus ensrettet" & vbCrLf)
        strVersionText.Append("Ny vælg metode i Alarmstatistik" & vbCrLf)
        strVersionText.Append("Påmindelse om opdatering ved kopiering" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.1.8 : 21-04-2005" & vbCrLf)
        strVersionText.Append("Rettelser til ny bruger" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.1.7 : 19-04-2005" & vbCrLf)
        strVersionText.Append("Dobbeltklik på indcheck og udcheck" & vbCrLf)
        strVersionText.Append("Rettelser til redigering af Benzinkorttransaktioner" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.1.6 : 06-04-2005" & vbCrLf)
        strVersionText.Append("Redigering af Benzinkorttransaktioner" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.1.5 : 01-04-2005" & vbCrLf)
        ' These two description lines are repeated word for word in the next entry. Each Append
        ' call adds its own copy, so both entries show the same pair of lines.
        strVersionText.Append("Genvalg af gruppe fejlrettet. Mappenavn tilføjet til automatnavn. (SMSAlarm og status mønter/kort)" & vbCrLf)
        strVersionText.Append("Vagtplan sorteret efter dato og tid. Minutter og sekunder til føjet i fra/til tid." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.1.4 : 17-03-2005" & vbCrLf)
        strVersionText.Append("Mappenavn tilføjet til automatnavn. (SMSAlarm og status mønter/kort)" & vbCrLf)
        strVersionText.Append("Vagtplan sorteret efter dato og tid. Minutter og sekunder til føjet i fra/til tid." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.1.3 : 02-03-2005" & vbCrLf)
        strVersionText.Append("Alarmer og transaktioner" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.1.2 : 17-02-2005" & vbCrLf)
        strVersionText.Append("Tæller felt i mønt,kort,status Connect DB i CtreeView" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.1.1 : 03-02-2005" & vbCrLf)
        strVersionText.Append("Rettet fejl i gem bemærkning" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        ' The four-part block ends here. The headers below go back to three-part numbers.
        strVersionText.Append("1.0.1.0 : 17-01-2005" & vbCrLf)
        strVersionText.Append("Nye sikkerhedsrutiner" & vbCrLf)
        strVersionText.Append("Kortstatus" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.14 : 03-01-2005" & vbCrLf)
        ' The arrow made of a hyphen and a greater-than sign is plain text inside the literal and
        ' does nothing. The line also carries extra text after its main sentence, and it is shown
        ' as one line that wraps in the box.
        strVersionText.Append("Hvis der er foretaget ændringer i Statistik transkaktioner-> meddelelse Husk at opdatere. 05-01-2005" & vbCrLf)
        strVersionText.Append("Bagudbetalingsoversigt,Mønter p-tid og alarm statistik : søgefunktion søger kun i valgte kolonne." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.13 : 22-12-2004" & vbCrLf)
        strVersionText.Append("Nyt VIEW databaseadgang" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.12 : 15-12-2004" & vbCrLf)
        strVersionText.Append("Brugerrettigheder" & vbCrLf)
        strVersionText.Append("Sortering i Automatlister i SMSAlarm, Statistik tidsinterval og Statistik transaktioner" & vbCrLf)
        ' This line is display text only. The method names in it are part of the literal and are
        ' never called.
        strVersionText.Append("Encoding.ASCII.GetString vs. Encoding.Default.GetString" & vbCrLf)
        strVersionText.Append("Alarm statistik tilføjet hændelse" & vbCrLf)
        strVersionText.Append("Gem listView og Listbox tilføjet print header" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.11 : 25-11-2004" & vbCrLf)
        strVersionText.Append("Print indstillinger implementeret" & vbCrLf)
        strVersionText.Append("Tilføj menupunkt i leftmenu" & vbCrLf)
        strVersionText.Append("Status rettet i PostPayment" & vbCrLf)
        strVersionText.Append("Copy fra ListView" & vbCrLf)
        strVersionText.Append("Ingen formatering af tal i statistik" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.10 : 01-10-2004" & vbCrLf)
        ' Several items are joined with commas inside a single literal instead of separate Append
        ' calls. They appear as one logical line that wraps, not as separate lines.
        strVersionText.Append("Ny Leftmenu Outlook, Ved reconnect close client, Headertekster i print funktioner" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.9 : 28-09-2004" & vbCrLf)
        ' This is the longest literal in the method. Semicolons, commas and parentheses in it are
        ' just characters in the text. The box wraps it over several visual lines, and it is still
        ' one line ending in a single vbCrLf.
        strVersionText.Append("FilerClearDisplay(), Skiftkunde menupunkt ser i ny DB, Status ændret 1,1; Møntstatus og status : automat svarede ikke; Postpayment; CoinPtid; Alarm Statistik;TrayIcon; EconomicStatistik;Gem og udskriv fra alle UserControl; Statistik tidsinterval; xxxx i kortnr;Save cls ændret så æøå også kan indlæses fra Excel" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.8 : 28-07-2004" & vbCrLf)
        strVersionText.Append("Flyt cursor fra Brugernavn til Adgangskode ved login, Funktion SetGlbIsConnected(), Disconnect ved exit appl., min. freesize" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.7 : 15-06-2004" & vbCrLf)
        strVersionText.Append("Oprydning i hukommelse hvert 10 min. + rettelse af Pelnolix fil (AfsenderIni). Tid i UserControlTransaction." & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.6 : 11-06-2004" & vbCrLf)
        strVersionText.Append("Skift master DB fra fælles DB SBS BASE" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.5 : 01-06-2004" & vbCrLf)
        ' The ampersands and single quotes here sit inside the string literal, so they are text.
        ' They are not the concatenation operator; only the & outside the quotes, before vbCrLf,
        ' joins strings.
        strVersionText.Append("Henter Benzinkort, statistik fejl i udtræk rettet dd = '0' & md rettet til dd = '0' & dd" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.4 : 15-03-2004" & vbCrLf)
        strVersionText.Append("Skift User og Statistik kort og mønter" & vbCrLf)
        strVersionText.Append(Streg & vbCrLf)

        strVersionText.Append("1.0.3 : 15-03-2004" & vbCrLf)
        strVersionText.Append("Inifile til benzinkort implementeret" & vbCrLf)
        ' This separator closes the oldest entry, which is the last block in the text. New
        ' releases belong at the top, not after this line, or the newest-first order is lost.
        strVersionText.Append(Streg & vbCrLf)

        ' Builds a new string on every call, and nothing is cached. The last Streg also ends with
        ' vbCrLf, so the text ends with a line break and the caret can sit on an empty last line.
        Return strVersionText.ToString
    End Function

    ''' <summary>
    ''' Fills the history box and the window title before the form is first shown. The title takes
    ''' its version from glbVersion, while the top history entry is a literal in GenerateVersion.
    ''' Changing one does not change the other.
    ''' </summary>
    Private Sub FormAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GenerateVersion is Shared and is called here without a class prefix. It runs once per
        ' form instance, because Load is raised once for each instance, so each new FormAbout
        ' builds the string again. Setting Text in code is not limited by the TextBox MaxLength,
        ' which applies only to typing, so the whole history is placed in the box.
        Me.TextBoxAbout.Text = GenerateVersion()
        ' A second StringBuilder, separate from the one in GenerateVersion, joins the three title
        ' pieces in the order they are appended. Nothing is inserted between them except the
        ' spaces typed into the literals.
        Dim stbTitleText As New System.Text.StringBuilder
        ' Application.ProductName reads the product name from the running assembly's product
        ' attribute. It therefore follows the project's assembly settings, not anything on this
        ' form. The appended space keeps the name apart from the next piece.
        stbTitleText.Append(Application.ProductName & " ")
        ' The trailing space separates the maker text from "Version". With ProductName "P" and
        ' glbVersion "V", the title reads "P © " plus the maker text, then "Version : V".
        stbTitleText.Append("© Sydalor ")
        ' The label and glbVersion are joined with & before the Append. If glbVersion is Nothing,
        ' the VB & operator treats it as an empty string, so the title then ends with the label
        ' and nothing after it.
        stbTitleText.Append("Version : " & glbVersion)
        ' Replaces the title set in the designer, so the designer value is seen only until Load
        ' runs.
        Me.Text = stbTitleText.ToString
    End Sub
    ''' <summary>
    ''' Writes a console line and nothing else. e.Handled is never set, so the key is processed as
    ''' normal.
    ''' </summary>
    Private Sub FormAbout_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' A form raises its own KeyPress for keys that reach the form itself. Whether keys typed
        ' while the text box or button has focus also reach this handler depends on the form's
        ' KeyPreview setting.
        Console.WriteLine("FormAbout_KeyPress")
    End Sub
    ''' <summary>
    ''' Writes a console line on every key that reaches the form's KeyDown. e.Handled is never set,
    ''' so the key still reaches its normal target.
    ''' </summary>
    Private Sub FormAbout_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' The trailing space inside the literal is part of the written line. This handler receives
        ' a KeyEventArgs, so it sees every key, including modifiers, arrows and function keys, not
        ' only keys that produce characters.
        Console.WriteLine("FormAbout_KeyDown ")
        If e.Alt = True And e.Shift = True And e.KeyCode = Keys.I Then
            ' When the key combination matches, the only effect is this extra console line. No
            ' other state changes, and the key is not marked as handled.
            Console.WriteLine("FormAbout_KeyDown ++")
        End If

    End Sub
    ''' <summary>
    ''' A read-only TextBox still raises key events. The message names both the form and the
    ''' control, so its output can be told apart from the form-level handler.
    ''' </summary>
    Private Sub TextBoxAbout_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxAbout.KeyDown
        ' Whether this handler or the form-level KeyDown runs first depends on KeyPreview. With
        ' KeyPreview on, the form sees the key before the text box. With it off, the form-level
        ' handler does not see keys pressed while the text box has focus.
        Console.WriteLine("FormAbout_KeyDown TextBoxAbout_KeyDown")
    End Sub
    ''' <summary>
    ''' Logs only. Read-only already blocks edits, so this handler has no effect on the text.
    ''' </summary>
    Private Sub TextBoxAbout_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxAbout.KeyPress
        ' KeyPress is raised for keys that produce a character, so arrow or Page keys used to
        ' scroll the read-only box show up only through the KeyDown handler above.
        Console.WriteLine("FormAbout_KeyPress TextBoxAbout_KeyPress")
    End Sub
End Class
