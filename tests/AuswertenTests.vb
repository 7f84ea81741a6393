Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports NUnit.Framework

'Browse und Auswerten auf kleinen Arbeitsmappen aus tests/data; was in einer Mappe steht, sagt der Kommentar am Test
<TestFixture> Public Class AuswertenTests

    'Der Hinweis nach einem Fehler, gefolgt von dessen Meldung
    Const Hinweis As String = "Bitte beachten Sie, dass für die Auswertung eine Excel-Datei ausgewählt werden muss." & vbNewLine & vbNewLine

    'Die vier Anteile und ihre Summe für die Daten von Handel.xlsx
    Private Shared ReadOnly Anteile As String() = {
        " 40.00% - Warenexporte innerhalb der Gruppe der Industrieländer",
        " 20.00% - Warenexporte von Industrieländern in Entwicklungs- & Schwellenländer",
        " 30.00% - Warenexporte innerhalb der Gruppe der Entwicklungs- & Schwellenländer",
        " 10.00% - Warenexporte von Entwicklungs- & Schwellenländer in Industrieländer",
        "-------",
        "100.00%"}

    Private Fenster As AuswertungWindow
    Private Ordner As String
    Private ExcelVorher As Integer

    <SetUp> Public Sub Vorbereiten()
        'Dezimalpunkt im Bericht, wie auch immer der Rechner eingestellt ist
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Ordner = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        Directory.CreateDirectory(Ordner)
        ExcelVorher = Microsoft.Office.Interop.Excel.Application.Laufend
        Fenster = New AuswertungWindow
        Fenster.Show()
    End Sub

    <TearDown> Public Sub Aufraeumen()
        Fenster.Dispose()
        Directory.Delete(Ordner, True)
    End Sub

    Private Function Kopieren(ByVal Mappe As String) As String
        Dim Pfad As String = Path.Combine(Ordner, Mappe)
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "data", Mappe), Pfad)
        Return Pfad
    End Function

    'Wählt die Datei über Browse, wertet aus und gibt die Meldungen zurück
    Private Function Auswerten(ByVal Pfad As String) As List(Of String)
        DateiWaehlen(Fenster, Pfad)
        Return Klicken(Fenster, "AuswertenBtn")
    End Function

    'Jedes Auswerten beendet das Excel, das es gestartet hat
    Private Sub ExcelBeendet()
        Assert.That(Microsoft.Office.Interop.Excel.Application.Laufend, [Is].EqualTo(ExcelVorher))
    End Sub

    Private Function Bericht(ByVal Mappe As String) As String
        Return Path.Combine(Ordner, Path.GetFileNameWithoutExtension(Mappe) & "-Auswertung.txt")
    End Function

    ' Handel.xlsx, Jahr 2019: WL→WL 2000 (Teiler), EUR→EUR 300, EUR→NAX 150, EUR→MX 50, EUR→CN 150,
    ' AFR→CN 300, AFR→EUR 100. Von Hand: innerhalb der Industrieländer 300 + (150 - 50, MX aus NAX
    ' herausgerechnet) = 400, Industrie- in Entwicklungsländer 50 + 150 = 200, innerhalb der
    ' Entwicklungsländer 300, Entwicklungs- in Industrieländer 100; von 1000 sind das 40, 20, 30, 10 %.
    <Test> Public Sub AuswertenSchreibtBericht()
        File.WriteAllText(Bericht("Handel.xlsx"), "alter Bericht")
        'Process.Start scheitert unter Mono 6.8 erst, nachdem der Bericht geschrieben ist
        Assert.That(Auswerten(Kopieren("Handel.xlsx")), [Is].EqualTo({Hinweis & "Access denied"}))
        Dim Zeilen As String() = File.ReadAllLines(Bericht("Handel.xlsx"))
        Assert.That(Zeilen(0), [Is].EqualTo("Auswertung für das Jahr 2019"))
        Assert.That(Zeilen.Skip(3).Take(6), [Is].EqualTo(Anteile))
        ExcelBeendet()
    End Sub

    <Test> Public Sub BrowseZeigtGewaehltenPfad()
        Dim Pfad As String = Kopieren("Handel.xlsx")
        Assert.That(DateiWaehlen(Fenster, Pfad), [Is].EqualTo("Datei auswählen!!!"))
        Assert.That(Fenster.Controls("GroupBox").Controls("DateiPfadTextBox").Text, [Is].EqualTo(Pfad))
    End Sub

    'Regeln und Fehlerwege

    <Test> Public Sub OhneDateiNurMeldung()
        Assert.That(Klicken(Fenster, "AuswertenBtn"), [Is].EqualTo({"Sie haben keine Datei ausgewählt !!!"}))
        ExcelBeendet()
    End Sub

    'OhneReporter.xlsx: Handel.xlsx, die erste Spalte heißt "Land"
    <Test> Public Sub OhneReporterSpalteKeinBericht()
        Assert.That(Auswerten(Kopieren("OhneReporter.xlsx")), [Is].EqualTo({"Bitte beachten Sie, es ist keine Spalte ""Reporter_code"" vorhanden."}))
        Assert.That(File.Exists(Bericht("OhneReporter.xlsx")), [Is].False)
        ExcelBeendet()
    End Sub

    <Test> Public Sub KeineArbeitsmappeKeinBericht()
        Dim Pfad As String = Path.Combine(Ordner, "Text.xlsx")
        File.WriteAllText(Pfad, "keine Arbeitsmappe")
        Assert.That(Auswerten(Pfad), [Is].EqualTo({Hinweis & "Invalid file signature."}))
        Assert.That(File.Exists(Bericht("Text.xlsx")), [Is].False)
        ExcelBeendet()
    End Sub

    'Spalte15.xlsx: Handel.xlsx ohne "Value" und "Year"; die Werte stehen in Spalte 15 unter der Überschrift 2015
    <Test> Public Sub OhneValueGiltSpalte15UndIhrJahr()
        Auswerten(Kopieren("Spalte15.xlsx"))
        Dim Zeilen As String() = File.ReadAllLines(Bericht("Spalte15.xlsx"))
        Assert.That(Zeilen(0), [Is].EqualTo("Auswertung für das Jahr 2015"))
        Assert.That(Zeilen.Skip(3).Take(6), [Is].EqualTo(Anteile))
    End Sub

    'OhneJahr.xlsx: Handel.xlsx ohne die Spalte "Year"
    <Test> Public Sub OhneJahrSpalteXXXX()
        Assert.That(Auswerten(Kopieren("OhneJahr.xlsx")), [Is].EqualTo({Hinweis & "Access denied"}))
        Assert.That(File.ReadAllLines(Bericht("OhneJahr.xlsx"))(0), [Is].EqualTo("Auswertung für das Jahr XXXX"))
    End Sub

    'Leerzeile.xlsx: Handel.xlsx, dann eine leere Zeile und EUR→EUR 5000, das die Anteile verschöbe
    <Test> Public Sub LeerzeileBeendetDaten()
        Auswerten(Kopieren("Leerzeile.xlsx"))
        Assert.That(File.ReadAllLines(Bericht("Leerzeile.xlsx")).Skip(3).Take(6), [Is].EqualTo(Anteile))
    End Sub

End Class
