' Reads a trade table from an Excel workbook the user picks, builds a region-by-region matrix from
' it and writes four export shares as a text report with an ASCII chart. The evaluate handler
' drives a fixed order of steps. It finds the reporter, partner and value columns in row 1 and
' builds the code list whose order fixes the matrix indices. It then fills the matrix from the
' sheet rows, derives the output path and the year, rescales cells to percent of the world cell
' and applies fixed corrections. Finally it sums the four shares and writes the file. The matrix
' is a String array, so all arithmetic relies on late-bound conversion between text and numbers.
' Excel is started invisibly on each click and quit at the end of that click.
Imports Microsoft.Office.Interop
''' <summary>
''' The form has no fields of its own; the only state the routines share is
''' OpenFileDialog1.FileName, which the browse handler sets and the evaluate handler and
''' AusgabeDateiName read.
''' </summary>
Public Class AuswertungWindow

    'Button Browse auf Klick
    Private Sub BrowseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseBtn.Click

        'Titelangabe des Dialogfeldes
        With OpenFileDialog1
            .Title = "Datei auswählen!!!"
        End With

        'Ausgewählten Pfad in der Textbox anzeigen
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Only the text box shows the path; the evaluation reads OpenFileDialog1.FileName
            ' directly, so text typed into the box by hand is not what gets evaluated.
            DateiPfadTextBox.Text = OpenFileDialog1.FileName
        End If

    End Sub

    'Button Beenden auf Click
    Private Sub BeendenBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenBtn.Click
        Me.Close()
    End Sub

    'Button Auswerten bei auf Klick
    Private Sub AuswertenBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AuswertenBtn.Click

        Const ExcelDaten As String = "Excel.Application"

        Dim ExcelApp As Excel.Application
        ' CreateObject starts a separate Excel process through COM with the ProgID above; the Quit
        ' at the end of this handler is its only shutdown, and it is reached on every path because
        ' the Catch does not rethrow.
        ExcelApp = CreateObject(ExcelDaten)

        'Eingabedatei anzeige unterdrücken
        ExcelApp.Visible = False

        'variablen schon mal deklarieren:
        Dim XlBook As Excel.Workbook
        Dim XlSheet As Excel.Worksheet
        Dim XlRange As Excel.Range

        'Spaltenindex im Excel Suchen
        Dim IndexReporterCode As Integer = 0
        ' Column numbers are 1-based like Excel cell columns; 0 means the header was not found.
        Dim IndexPartnerCode As Integer = 0
        Dim IndexValueCode As Integer = 0

        Dim Staatenliste As New List(Of String)


        ' The four shares start as the text "0" and are passed ByRef; VierImportExportWerte adds
        ' its sums onto this start value and leaves the final percentages in them.
        Dim Export_Inter_Developed_Trade As String = "0"
        Dim Export_Developed_To_Developing As String = "0"
        Dim Export_Inter_Developing_Trade As String = "0"
        Dim Export_Developing_To_Developed As String = "0"

        ' The dialog's FileName is compared with the literal text "OpenFileDialog1"; any other
        ' value counts as a chosen file and is opened.
        If OpenFileDialog1.FileName = "OpenFileDialog1" Then
            MessageBox.Show("Sie haben keine Datei ausgewählt !!!", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' Every failure below ends in this one Catch, which shows the hint about choosing an
            ' Excel file together with the message of the exception, e.g. for a region code missing
            ' from the list or an unreadable row count.
            Try
                'Oefnen Excelfile als objekt XlBook
                XlBook = ExcelApp.Workbooks.Open(OpenFileDialog1.FileName)

                'binden erstes Tabellenblatt an XlSheet 
                XlSheet = XlBook.ActiveSheet

                Dim PfadEingabeDatei As String = OpenFileDialog1.FileName
                Dim Jahr As String = ""
                ' SpalteGefunden must start False, because GetReporterCodeNr does not reset it;
                ' each later search runs only if the previous one set it True.
                Dim SpalteGefunden As Boolean = False

                'Spaltenüberschrift aus Excel File suchen und Spaltenindex holen 
                GetReporterCodeNr(XlSheet, IndexReporterCode, SpalteGefunden)
                If SpalteGefunden Then
                    GetPartnerCodeNr(XlSheet, IndexPartnerCode, SpalteGefunden)
                End If
                If SpalteGefunden Then
                    GetValueCodeNr(XlSheet, IndexValueCode, SpalteGefunden)
                End If
                If SpalteGefunden Then

                    'listeErstellen mit den fixen Staatenkürzeln
                    Call ListeErstellen(Staatenliste)

                    ' VB sizes an array by upper bound, so this gives indices 0 to Count in both
                    ' dimensions and every index IndexOf can return for the 23 codes (0 to 22)
                    ' fits.
                    Dim MatrixAuswertung(Staatenliste.Count, Staatenliste.Count) As String

                    'InterneMatrixbefuellen
                    Call InterneMatrixbefuellen(XlSheet, IndexReporterCode, IndexPartnerCode, IndexValueCode, Staatenliste, MatrixAuswertung)

                    'Die Ausgabedatei DateiName-Auswertung.txt kommt in das gleiche Verzeichnis wie die Ausgangsdatei
                    Call AusgabeDateiName(PfadEingabeDatei)

                    'Jahr der Auswertung aus der Excel-Datei holen
                    Call JahrAuswertungsdatei(XlSheet, Jahr)

                    'Zellen in Prozent umrechnen und Transithandel korrigieren
                    Call MatrixProzent(MatrixAuswertung)

                    'die 4 Prozentzahlen ermitteln
                    Call VierImportExportWerte(MatrixAuswertung, Export_Inter_Developed_Trade, Export_Developed_To_Developing, Export_Inter_Developing_Trade, Export_Developing_To_Developed)

                    'Ausgabe in die Textdatei
                    Call AusgabeTxt(MatrixAuswertung, PfadEingabeDatei, Export_Inter_Developed_Trade, Export_Developed_To_Developing, Export_Inter_Developing_Trade, Export_Developing_To_Developed, Jahr)

                    'alles beenden und leeren
                    XlRange = Nothing
                    XlSheet = Nothing
                    XlBook = Nothing

                End If

            Catch ex As Exception
                MessageBox.Show("Bitte beachten Sie, dass für die Auswertung eine Excel-Datei ausgewählt werden muss." & vbNewLine & vbNewLine & ex.Message, "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End Try

        End If

        'Excel auf jedem Weg beenden, auch ohne Datei, ohne Spalte oder nach einem Fehler
        ExcelApp.Quit()
        ExcelApp = Nothing

    End Sub

    ''' <summary>
    ''' Scans row 1 from column 1 to column 24 for the exact header "Reporter_code" and returns its
    ''' column through ReporterCode, or 0 with a warning box. Unlike the two sibling searches it
    ''' does not clear gefunden first, so its loop only runs when the caller passes False. A cell
    ''' whose comparison throws, such as an error value, is skipped.
    ''' </summary>
    Private Sub GetReporterCodeNr(ByVal worksheet As Excel.Worksheet, ByRef ReporterCode As Integer, ByRef gefunden As Boolean)

        Dim IndexReporterCode As Integer = 1
        ReporterCode = 0

        While gefunden = False And IndexReporterCode < 25
            Try
                If worksheet.Cells(1, IndexReporterCode).value = "Reporter_code" Then
                    ReporterCode = IndexReporterCode
                    gefunden = True
                End If
                ' The index also advances after a match, but the loop ends because gefunden is now
                ' True, and ReporterCode already holds the matched column.
                IndexReporterCode += 1
            Catch ex As Exception
                IndexReporterCode += 1
            End Try
        End While

        If ReporterCode = 0 Then
            MessageBox.Show("Bitte beachten Sie, es ist keine Spalte ""Reporter_code"" vorhanden.", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    ''' <summary>
    ''' Same search for "Partner_code". It clears gefunden first, so the True left by the reporter
    ''' search does not end this loop before it starts. worksheet is a late-bound Object here, so
    ''' Cells and value are resolved at run time.
    ''' </summary>
    Private Sub GetPartnerCodeNr(ByVal worksheet As Object, ByRef PartnerCode As Integer, ByRef gefunden As Boolean)

        gefunden = False

        Dim IndexPartnerCode As Integer = 1
        PartnerCode = 0

        While gefunden = False And IndexPartnerCode < 25
            Try
                If worksheet.Cells(1, IndexPartnerCode).value = "Partner_code" Then
                    PartnerCode = IndexPartnerCode
                    gefunden = True
                End If
                IndexPartnerCode += 1
            Catch ex As Exception
                IndexPartnerCode += 1
            End Try
        End While

        If PartnerCode = 0 Then
            MessageBox.Show("Bitte beachten Sie, es ist keine Spalte ""Partner_code"" vorhanden.", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    ''' <summary>
    ''' Searches columns 1 to 24 for the header "Value". If none is found, it falls back to column
    ''' 15 when that header cell holds a number above 1999. If that cell is empty or not above 1999,
    ''' gefunden stays False, the caller skips the evaluation and no message appears. The warning is
    ''' shown only when the comparison itself throws, e.g. for a text header that cannot be
    ''' converted to a number.
    ''' </summary>
    Private Sub GetValueCodeNr(ByVal worksheet As Object, ByRef ValueCode As Integer, ByRef gefunden As Boolean)

        gefunden = False

        Dim IndexValueCode As Integer = 1
        ValueCode = 0

        While gefunden = False And IndexValueCode < 25
            Try
                If worksheet.cells(1, IndexValueCode).value = "Value" Then
                    ValueCode = IndexValueCode
                    gefunden = True
                End If
                IndexValueCode += 1
            Catch ex As Exception
                IndexValueCode += 1
            End Try
        End While

        If ValueCode = 0 Then
            Try
                If worksheet.cells(1, 15).value > 1999 Then
                    ValueCode = 15
                    gefunden = True
                End If
            Catch ex As Exception
                MessageBox.Show("Bitte beachten Sie, es ist keine Spalte ""VALUE"" vorhanden.", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Returns the year as text. It takes the row-2 value under the first "Year" header in columns
    ''' 1 to 24. Otherwise it takes the header of column 15 itself when that is a number above 1999,
    ''' and otherwise it keeps the preset "XXXX". The message box appears only when the column-15
    ''' comparison throws; a plain miss keeps "XXXX" without a message.
    ''' </summary>
    Private Sub JahrAuswertungsdatei(ByVal worksheet As Object, ByRef Jahr As String)

        Dim gefunden As Boolean = False
        Dim IndexJahr As Integer = 1
        Jahr = "XXXX"

        While gefunden = False And IndexJahr < 25
            Try

                If worksheet.cells(1, IndexJahr).value = "Year" Then
                    ' Only row 2 is read, so the first data row's year stands for the whole table;
                    ' a numeric cell is converted to String on assignment to the ByRef parameter.
                    Jahr = worksheet.cells(2, IndexJahr).value
                    gefunden = True
                End If
                IndexJahr += 1
            Catch ex As Exception
                IndexJahr += 1

            End Try
        End While

        If gefunden = False Then
            Try
                If worksheet.cells(1, 15).value > 1999 Then
                    Jahr = worksheet.cells(1, 15).value
                    gefunden = True
                End If
            Catch ex As Exception
                MsgBox("es ist KEINE Spalte ""Year"" vorhanden, somit wird das Jahr mit XXXX angegeben")
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Fills the list whose positions serve as matrix indices everywhere below. DUMMY takes index
    ''' 0, so the codes run from AFR at 1 to ZA at 22, with WL at 10, JP at 12, MX at 13, RU at 14
    ''' and US at 15. The hard-coded indices in MatrixProzent and VierImportExportWerte depend on
    ''' this exact order. The list is appended to, not cleared.
    ''' </summary>
    Private Sub ListeErstellen(ByRef Staatenliste As List(Of String))

        Dim DUMMY As String = "DUMMY"
        Dim Africa As String = "AFR"
        Dim Asia As String = "ASI"
        Dim AustraliaAndNewZealand As String = "ANZ"
        Dim CIS As String = "CIS"
        Dim EuropeanUnion28 As String = "EUR"
        Dim NewlyIndustrializedAsianCountries As String = "NI4"
        Dim MiddleEastCountries As String = "MEA"
        Dim NorthAmerica As String = "NAX"
        Dim CombinedSpecialCodes As String = "CSC"
        Dim World As String = "WL"

        'Einzelne Staaten
        Dim Brasilien As String = "BR"
        Dim Japan As String = "JP"
        Dim Mexico As String = "MX"
        Dim Rußland As String = "RU"
        Dim USA As String = "US"

        'China, Indien, Suedafrika...

        Dim OtherAfricanCountries As String = "OAF"
        Dim OtherAsianCountries As String = "OAS"
        Dim CentralAmericaCountries As String = "CIO"
        Dim OtherEuropeCountries As String = "OEU"
        Dim China = "CN"
        Dim Indien = "IN"
        Dim Südafrika = "ZA"


        ' Cell values are matched against these codes with IndexOf, which compares exactly, so a
        ' sheet value such as "wl" or "WL " does not match any entry.
        Staatenliste.Add(DUMMY)
        Staatenliste.Add(Africa)
        Staatenliste.Add(Asia)
        Staatenliste.Add(AustraliaAndNewZealand)
        Staatenliste.Add(CIS)
        Staatenliste.Add(EuropeanUnion28)
        Staatenliste.Add(NewlyIndustrializedAsianCountries)
        Staatenliste.Add(MiddleEastCountries)
        Staatenliste.Add(NorthAmerica)
        Staatenliste.Add(CombinedSpecialCodes)
        Staatenliste.Add(World)


        'WICHTIG, nur in der Reihenfolge gans unten einfügen (gleicher Index)
        Staatenliste.Add(Brasilien)
        Staatenliste.Add(Japan)
        Staatenliste.Add(Mexico)
        Staatenliste.Add(Rußland)
        Staatenliste.Add(USA)

        Staatenliste.Add(OtherAfricanCountries)
        Staatenliste.Add(OtherAsianCountries)
        Staatenliste.Add(CentralAmericaCountries)
        Staatenliste.Add(OtherEuropeCountries)
        Staatenliste.Add(China)
        Staatenliste.Add(Indien)
        Staatenliste.Add(Südafrika)

    End Sub

    ''' <summary>
    ''' Derives the last table row from the address of the block around A1. The loop remembers the
    ''' position after the last "$", and the text from there is parsed as the row, e.g.
    ''' "$A$1:$O$250" gives 250. Index 0 is skipped because the address begins with "$". A fully
    ''' blank row or column ends CurrentRegion, so rows below such a gap are not counted.
    ''' </summary>
    Private Sub TabLaengeErmitteln(ByVal worksheet As Excel.Worksheet, ByRef laenge As Integer)

        'zur Ermittlung der auszuwertenden Tabellentiefe
        Dim TabAdresse As String = worksheet.Range("A1").CurrentRegion.Address

        Dim LastRowStart As Integer = TabAdresse.Length()
        Dim LastRow As String = ""

        For i = 1 To TabAdresse.Length - 1
            If TabAdresse(i) = "$" Then
                LastRowStart = i + 1
            End If
        Next

        ' LastRowStart keeps its start value, the string length, only if no "$" follows index 0;
        ' LastRow then stays empty and CInt("") throws, which ends the evaluation in the caller's
        ' Catch after this box.
        If LastRowStart = TabAdresse.Length Then
            MsgBox("FEHLER - Letzte Eintrag in Excel-Tab konnte nicht ermittelt werden - Formatierung der Excel-Tab möglicherweise nicht korrekt")
        Else
            LastRow = TabAdresse.Substring(LastRowStart)
        End If

        laenge = CInt(LastRow)

    End Sub

    ''' <summary>
    ''' Reads each sheet row from 2 to the last row and stores its Value cell at (reporter index,
    ''' partner index), both looked up in the code list, so rows of the matrix are reporters and
    ''' columns are partners. A later row with the same pair overwrites the earlier one, and pairs
    ''' that never occur stay Nothing.
    ''' </summary>
    Private Sub InterneMatrixbefuellen(ByVal worksheet As Excel.Worksheet, ByVal ReporterCode As Integer, ByVal PartnerCode As Integer, ByVal ValueCode As Integer, ByVal StaatenListe As List(Of String), ByRef InterneMatrix As String(,))

        ' The 2 is only a start value; TabLaengeErmitteln either overwrites it or throws.
        Dim TabLength_letzte_Zeile As Integer = 2
        TabLaengeErmitteln(worksheet, TabLength_letzte_Zeile)

        For x As Integer = 2 To TabLength_letzte_Zeile

            Dim indexList_ReporterCode As Integer = StaatenListe.IndexOf(worksheet.Cells(x, ReporterCode).value)
            Dim indexList_PartnerCode As Integer = StaatenListe.IndexOf(worksheet.Cells(x, PartnerCode).value)

            InterneMatrix(indexList_ReporterCode, indexList_PartnerCode) = worksheet.Cells(x, ValueCode).value

        Next

    End Sub

    ''' <summary>
    ''' Builds the report path from OpenFileDialog1.FileName rather than from the incoming Pfad,
    ''' which is only overwritten. It keeps everything before the last "." and appends
    ''' "-Auswertung.txt", e.g. "C:\Daten\Handel.xlsx" becomes "C:\Daten\Handel-Auswertung.txt".
    ''' Without any dot, LastIndexPoint stays 0, Left returns an empty string and the result is just
    ''' "-Auswertung.txt", relative to the working directory.
    ''' </summary>
    Private Sub AusgabeDateiName(ByRef Pfad As String)

        'Dem Dateinamen der Importdatei wird -Auswertung.txt angehaengt
        Dim AuswertungsDatei As String = OpenFileDialog1.FileName

        Dim DateiPfad As String
        Dim Anhang As String

        Dim LastIndexPoint As Integer

        Dim StringLaenge As Integer = AuswertungsDatei.Length()
        Dim WertGefunden As Boolean = False

        ' The loop walks from the end and WertGefunden keeps the first dot it meets, which is the
        ' last one in the path, so "a.b.xlsx" keeps "a.b".
        For i As Integer = (StringLaenge - 1) To 0 Step -1
            If (AuswertungsDatei(i) = "." And WertGefunden = False) Then
                LastIndexPoint = i
                WertGefunden = True
            End If
        Next

        DateiPfad = Strings.Left(AuswertungsDatei, LastIndexPoint)
        Anhang = "-Auswertung.txt"

        Pfad = DateiPfad + Anhang

    End Sub

    ''' <summary>
    ''' Rewrites the matrix in place. Cells become percent of Matrix(10,10), the WL-to-WL cell.
    ''' Next, the MX row and column (13) are taken out of NAX cells (row and column 8). Only after
    ''' that are the ANZ, NI4 and JP rows (3, 6, 12) taken out of the ASI row (2) for a set of
    ''' columns. Later steps read values that earlier steps already changed, so the order of the
    ''' blocks decides the results.
    ''' </summary>
    Private Sub MatrixProzent(ByRef Matrix As String(,))

        ' Row 10 and columns 1, 10, 18 and 19 are skipped, and rows 16 to 22 lie outside the loop,
        ' so those cells stay unscaled. Row 10 must stay raw because its (10,10) cell is the
        ' divisor for every other cell, e.g. 500 against a world value of 2000 becomes 25.
        For x As Integer = 1 To 15 'deshalb 15 der wert 16 oder 17 sind schon die benutzen Flächen
            For y As Integer = 1 To 22
                If x = 10 Or y = 1 Or y = 10 Or y = 18 Or y = 19 Then Continue For
                ' Dividing two Strings is done as Double division through late-bound conversion,
                ' and the quotient is stored back as text.
                Matrix(x, y) = Matrix(x, y) / Matrix(10, 10) * 100
            Next
        Next

        'nur die Transithandelszahlen korrigieren
        Matrix(3, 8) = Matrix(3, 8) - Matrix(3, 13)

        Matrix(5, 8) = Matrix(5, 8) - Matrix(5, 13)
        Matrix(6, 8) = Matrix(6, 8) - Matrix(6, 13)

        Matrix(12, 8) = Matrix(12, 8) - Matrix(12, 13)
        ' From here the MX row is subtracted from the NAX row for each listed column, except at
        ' (8,8), where the MX column is subtracted instead.
        Matrix(8, 20) = Matrix(8, 20) - Matrix(13, 20)
        Matrix(8, 5) = Matrix(8, 5) - Matrix(13, 5)
        Matrix(8, 6) = Matrix(8, 6) - Matrix(13, 6)
        Matrix(8, 21) = Matrix(8, 21) - Matrix(13, 21)
        Matrix(8, 7) = Matrix(8, 7) - Matrix(13, 7)
        Matrix(8, 8) = Matrix(8, 8) - Matrix(8, 13)
        Matrix(8, 16) = Matrix(8, 16) - Matrix(13, 16)
        Matrix(8, 22) = Matrix(8, 22) - Matrix(13, 22)
        Matrix(8, 9) = Matrix(8, 9) - Matrix(13, 9)

        Matrix(4, 8) = Matrix(4, 8) - Matrix(4, 13)
        Matrix(7, 8) = Matrix(7, 8) - Matrix(7, 13)
        Matrix(9, 8) = Matrix(9, 8) - Matrix(9, 13)

        ' For the listed columns, the ANZ, NI4 and JP rows are subtracted from the ASI row; in
        ' column 8 these rows already carry the MX correction above.
        For x As Integer = 1 To 22
            If x = 3 Or x = 20 Or x = 4 Or x = 5 Or x = 6 Or x = 21 Or x = 12 _
            Or x = 13 Or x = 7 Or x = 8 Or x = 16 Or x = 17 Or x = 22 Or x = 9 Then
                Matrix(2, x) = Matrix(2, x) - Matrix(3, x) - Matrix(6, x) - Matrix(12, x)
            End If
        Next

        ' Column 12 is in the loop's set, so the loop also subtracted JP-to-JP from ASI-to-JP;
        ' this adds that cell back. CDbl forces numeric addition, because + between two Strings
        ' would join the texts.
        Matrix(2, 12) = CDbl(Matrix(2, 12)) + CDbl(Matrix(12, 12))
        ' This runs after the loop, so both ASI-row cells already hold their reduced values when
        ' column 13 is subtracted from column 8.
        Matrix(2, 8) = Matrix(2, 8) - Matrix(2, 13)


    End Sub

    ''' <summary>
    ''' Sums four blocks of the percent matrix and rescales them to shares of their total. Row set
    ''' 3, 5, 6, 8, 12 is ANZ, EUR, NI4, NAX, JP; row set 1, 2, 4, 7, 9, 13 is AFR, ASI, CIS, MEA,
    ''' CSC, MX. The column sets are list indices in the same way. Each result is accumulated onto
    ''' the value passed in, "0" from the caller, and returned as text.
    ''' </summary>
    Private Sub VierImportExportWerte(ByVal Matrix As String(,), ByRef Inter_Developed_Trade As String, ByRef Developed_To_Developing As String, ByRef Inter_Developing_Trade As String, ByRef Developing_To_Developed As String)

        Dim Summe As String = "0"

        For x As Integer = 1 To 15
            If x = 3 Or x = 5 Or x = 6 Or x = 8 Or x = 12 Then
                For y As Integer = 1 To 22
                    If y = 3 Or y = 5 Or y = 6 Or y = 8 Or y = 12 Then
                        ' The leading 0 + makes the expression numeric: Integer + String converts
                        ' the text to a number, whereas "0" + "12.5" alone would give "012.5".
                        Inter_Developed_Trade = 0 + Inter_Developed_Trade + Matrix(x, y)
                    End If
                Next
            End If
        Next

        ' The double loop included JP-to-JP (12,12); it is removed again here.
        Inter_Developed_Trade = 0 + Inter_Developed_Trade - Matrix(12, 12)

        'Developed_To_Developing
        For x As Integer = 1 To 15
            If x = 3 Or x = 5 Or x = 6 Or x = 8 Or x = 12 Then
                For y As Integer = 1 To 22
                    If y = 4 Or y = 7 Or y = 9 Or y = 13 Or y = 16 Or y = 17 Or y = 20 Or y = 21 Then
                        Developed_To_Developing = 0 + Developed_To_Developing + Matrix(x, y)
                    End If
                Next
            End If
        Next

        ' ANZ-to-RU and NI4-to-RU (column 14) are added outside the loops; no other row of the set
        ' gets a column-14 term.
        Developed_To_Developing = 0 + Developed_To_Developing + Matrix(3, 14)
        Developed_To_Developing = 0 + Developed_To_Developing + Matrix(6, 14)

        'Inter_Developing_Trade 
        For x As Integer = 1 To 15
            If x = 1 Or x = 2 Or x = 4 Or x = 7 Or x = 9 Or x = 13 Then
                For y As Integer = 1 To 22
                    If y = 4 Or y = 7 Or y = 9 Or y = 13 Or y = 16 Or y = 17 Or y = 20 Or y = 21 Then
                        Inter_Developing_Trade = 0 + Inter_Developing_Trade + Matrix(x, y)
                    End If
                Next
            End If
        Next

        ' MX-to-MX is removed, then MX-to-RU is added.
        Inter_Developing_Trade = 0 + Inter_Developing_Trade - Matrix(13, 13)
        Inter_Developing_Trade = 0 + Inter_Developing_Trade + Matrix(13, 14)

        'Developing_To_Developed
        For x As Integer = 1 To 15
            If x = 1 Or x = 2 Or x = 4 Or x = 7 Or x = 9 Or x = 13 Then
                For y As Integer = 1 To 22
                    If y = 3 Or y = 5 Or y = 6 Or y = 8 Or y = 12 Or y = 22 Then
                        Developing_To_Developed = 0 + Developing_To_Developed + Matrix(x, y)
                    End If
                Next
            End If
        Next

        ' MX-to-NAX is removed and MX-to-US (column 15) is added.
        Developing_To_Developed = 0 + Developing_To_Developed - Matrix(13, 8)
        Developing_To_Developed = 0 + Developing_To_Developed + Matrix(13, 15)

        'aufsummieren
        Summe = 0 + Inter_Developed_Trade + Developed_To_Developing + Inter_Developing_Trade + Developing_To_Developed
        ' Each sum becomes its share of the total, e.g. 15, 10, 5 and 20 with Summe 50 give 30,
        ' 20, 10 and 40, so the four results add up to 100.
        Inter_Developed_Trade = Inter_Developed_Trade * 100 / Summe
        Developed_To_Developing = Developed_To_Developing * 100 / Summe
        Inter_Developing_Trade = Inter_Developing_Trade * 100 / Summe
        Developing_To_Developed = Developing_To_Developed * 100 / Summe

    End Sub

    ''' <summary>
    ''' Writes the report to Pfad, replacing any existing file, and then opens it with the program
    ''' associated with its file type. The shares are converted to Double and formatted with a
    ''' literal leading space and at least two integer digits, e.g. 7.456 gives " 07.46".
    ''' </summary>
    Private Sub AusgabeTxt(ByVal Matrix As String(,), ByVal Pfad As String, ByVal Inter_Developed_Trade As String, ByVal Developed_To_Developing As String, ByVal Inter_Developing_Trade As String, ByVal Developing_To_Developed As String, ByVal Jahr As String)

        Dim Export_Inter_Developed_Trade As Double = Inter_Developed_Trade
        Dim Export_Developed_To_Developing As Double = Developed_To_Developing
        Dim Export_Inter_Developing_Trade As Double = Inter_Developing_Trade
        Dim Export_Developing_To_Developed As Double = Developing_To_Developed

        Dim Export_Inter_Developed_TradeSTR As String = Format(Export_Inter_Developed_Trade, " 00.00")
        Dim Export_Developed_To_DevelopingSTR As String = Format(Export_Developed_To_Developing, " 00.00")
        Dim Export_Inter_Developing_TradeSTR As String = Format(Export_Inter_Developing_Trade, " 00.00")
        Dim Export_Developing_To_DevelopedSTR As String = Format(Export_Developing_To_Developed, " 00.00")
        ' The check total adds the already rounded texts, so it can fall short of 100, e.g.
        ' 33.333, 33.333, 33.334 and 0 give 33.33 three times plus 0 and print "099.99".
        Dim Test_Vier_STR As String = Format(0 + Export_Inter_Developed_TradeSTR + Export_Developed_To_DevelopingSTR + Export_Inter_Developing_TradeSTR + Export_Developing_To_DevelopedSTR, "000.00")


        ' A StreamWriter opened on a path creates or overwrites the file as UTF-8, so the umlauts
        ' in the labels are written as such.
        Using writer As New IO.StreamWriter(Pfad)

            'Ueberschrift mit dem Jahr
            writer.WriteLine("Auswertung für das Jahr " & Jahr)
            writer.WriteLine("============================")
            writer.WriteLine("")

            'Verschachtelte Teilergenisse
            writer.WriteLine(Export_Inter_Developed_TradeSTR & "% - Warenexporte innerhalb der Gruppe der Industrieländer")
            writer.WriteLine(Export_Developed_To_DevelopingSTR & "% - Warenexporte von Industrieländern in Entwicklungs- & Schwellenländer")
            writer.WriteLine(Export_Inter_Developing_TradeSTR & "% - Warenexporte innerhalb der Gruppe der Entwicklungs- & Schwellenländer")
            writer.WriteLine(Export_Developing_To_DevelopedSTR & "% - Warenexporte von Entwicklungs- & Schwellenländer in Industrieländer")
            writer.WriteLine("-------")
            'Gesamtprozentzahl
            writer.WriteLine(Test_Vier_STR & "%")

            writer.WriteLine("")
            'Grafik
            writer.WriteLine("GRAFIK")
            writer.WriteLine("------")
            writer.WriteLine(" ")
            writer.WriteLine("                --------------------------------                     ")
            ' Lines that carry a value are split into Write calls around it. The frame lines up
            ' only while the value text is six characters; a share of 100 formats as " 100.00",
            ' seven characters, and shifts the right edge.
            writer.Write("                |           ")
            writer.Write(Export_Developing_To_DevelopedSTR)
            writer.WriteLine("%            |                     ")
            writer.WriteLine("               \|/                             |                     ")
            writer.WriteLine("          --------------             --------------------            ")
            writer.WriteLine(" -------->|            |             |                  |---------   ")
            writer.Write(" |")
            writer.Write(Export_Inter_Developed_TradeSTR)
            writer.Write("% | Industrie- |             | Entwicklungs- &  |")
            writer.Write(Export_Inter_Developing_TradeSTR)
            writer.WriteLine("% | ")
            writer.WriteLine(" |        |  länder    |             | Schwellenländer  |        |   ")
            writer.WriteLine(" ---------|            |             |                  |<--------   ")
            writer.WriteLine("          --------------             --------------------            ")
            writer.WriteLine("                |                             /|\                    ")
            writer.Write("                |           ")
            writer.Write(Export_Developed_To_DevelopingSTR)
            writer.WriteLine("%            |                     ")
            writer.WriteLine("                --------------------------------                     ")
            writer.WriteLine("")
            'Bemerkung
            writer.WriteLine("Bemerkung")
            writer.WriteLine("---------")
            writer.WriteLine("")
            writer.WriteLine("Diese Prozentsätze sind Näherungen.")
            writer.WriteLine("Die Einteilung der Länder in Entwicklungs- & Schwellenländer und Industrieländer")
            writer.WriteLine("erfolgt auf Basis der Klassifikation der WTO im Jahr 2008.")

            ' Closing flushes the text to disk before the file is handed to the shell; the later
            ' Dispose of the Using block on the closed writer adds nothing.
            writer.Close()

            ' Process.Start returns once the viewer is launched, so the handler goes on to quit
            ' Excel while the report stays open.
            System.Diagnostics.Process.Start(Pfad)
        End Using

    End Sub

    ''' <summary>
    ''' Creates a new Word document and inserts a fixed chart into it piece by piece, tracking the
    ''' insertion point in pos. After each text, pos grows by that text's length; after each line
    ''' break, it grows by one. The document is saved to Pfad, then Word is made visible and left
    ''' running for the user.
    ''' </summary>
    Private Sub AusgabeDoc(ByVal Matrix As String(,), ByVal Pfad As String)

        Dim word As New Microsoft.Office.Interop.Word.Application
        Dim doc As Microsoft.Office.Interop.Word.Document = word.Documents.Add

        Dim pos As Integer
        Dim WordText As String
        Dim format As Microsoft.Office.Interop.Word.Range

        pos = 0
        WordText = "Überschrift"
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos = WordText.Length
        WordText = vbNewLine
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += 1
        WordText = " "
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = vbNewLine
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += 1
        WordText = "                              --------------------------------                     "
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = vbNewLine
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += 1
        WordText = "                              |           "
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = "xx.xx%"
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = "                 |                     "
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = vbNewLine
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += 1
        WordText = "                            \|/                                      |                     "
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = vbNewLine
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += 1
        WordText = "                    ----------------              --------------------------            "
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = vbNewLine
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += 1
        WordText = " ------------>|                   |             |                                |------------   "
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = vbNewLine
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += 1
        WordText = " |"
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = " xx.xx%"
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = "   | Industrie- |             | Entwicklungs- &  |"
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = " xx.xx%"
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = "  | "
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = vbNewLine
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += 1
        WordText = " |                |  länder      |             | Schwellenländer |               |   "
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = vbNewLine
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += 1
        WordText = " -------------|                    |             |                                |<----------   "
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = vbNewLine
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += 1
        WordText = "                   -----------------              --------------------------            "
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = vbNewLine
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += 1
        WordText = "                           |                                       /|\                    "
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = vbNewLine
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += 1
        WordText = "                           |           "
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = " xx.xx%"
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = "                 |                     "
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = vbNewLine
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += 1
        WordText = "                           --------------------------------                     "
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += WordText.Length
        WordText = vbNewLine
        format = doc.Range(pos)
        format.Text = WordText
        format.Select()

        pos += 1
        ' wdFormatDocument saves in Word's binary document format, whatever extension Pfad
        ' carries.
        doc.SaveAs(Pfad, Microsoft.Office.Interop.Word.WdSaveFormat.wdFormatDocument)


        word.Visible = True

    End Sub

    Private Sub InfoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoToolStripMenuItem1.Click
        ' Show opens InfoForm without blocking this window.
        InfoForm.Show()
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        ' Closes this window, the same as the Beenden button.
        Me.Close()
    End Sub


End Class
