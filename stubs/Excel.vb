' Stand-in for Microsoft Excel as AuswertungWindow.vb drives it through Office interop: Excel is a
' host program that can't run here. It reads the workbook through ExcelDataReader and has only the
' members that AuswertungWindow.vb calls.
Imports System.IO
Imports System.Runtime.InteropServices
Imports ExcelDataReader

Namespace Microsoft.Office.Interop.Excel

    'CreateObject("Excel.Application") findet die Klasse über die ProgId
    <ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks

        'Gestartete und noch nicht mit Quit beendete Instanzen, wie die Excel-Prozesse im Task-Manager
        Public Shared Property Laufend As Integer

        Public Sub New()
            Laufend += 1
        End Sub

        Public Sub Quit()
            Laufend -= 1
        End Sub
    End Class

    Public Class Workbooks

        ''' <summary>
        ''' Reads all sheets of an .xls or .xlsx file and keeps the one that was active when it was
        ''' saved. A file that is not a workbook throws, as Excel fails on it.
        ''' </summary>
        Public Function Open(ByVal Filename As String) As Workbook
            Using stream As Stream = File.OpenRead(Filename), reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                Dim book As New Workbook
                Do
                    Dim rows As New List(Of Object())
                    While reader.Read()
                        Dim row(reader.FieldCount - 1) As Object
                        For i As Integer = 0 To reader.FieldCount - 1
                            row(i) = reader.GetValue(i)
                        Next
                        rows.Add(row)
                    End While
                    If book.ActiveSheet Is Nothing OrElse reader.IsActiveSheet Then book.ActiveSheet = New Worksheet(rows)
                Loop While reader.NextResult()
                Return book
            End Using
        End Function
    End Class

    Public Class Workbook
        Public Property ActiveSheet As Worksheet
    End Class

    Public Class Worksheet
        Private ReadOnly Rows As List(Of Object())

        Friend Sub New(ByVal Rows As List(Of Object()))
            Me.Rows = Rows
        End Sub

        'Zellinhalt, 1-basiert; Nothing für leere Zellen und alles außerhalb der Daten
        Friend Function CellValue(ByVal Row As Integer, ByVal Column As Integer) As Object
            If Row < 1 OrElse Row > Rows.Count OrElse Column < 1 OrElse Column > Rows(Row - 1).Length Then Return Nothing
            Return Rows(Row - 1)(Column - 1)
        End Function

        Public ReadOnly Property Cells(ByVal Row As Integer, ByVal Column As Integer) As Range
            Get
                Return New Range(Me, Row, Column, Row, Column)
            End Get
        End Property

        'Eine Zelle in A1-Schreibweise, z.B. "A1" oder "$Q$12"
        Public Function Range(ByVal Cell As String) As Range
            Dim letters As String = New String(Cell.Where(Function(c) Char.IsLetter(c)).ToArray).ToUpperInvariant
            Dim column As Integer = 0
            For Each c As Char In letters
                column = column * 26 + AscW(c) - AscW("A"c) + 1
            Next
            Dim row As Integer = CInt(New String(Cell.Where(Function(c) Char.IsDigit(c)).ToArray))
            Return New Range(Me, row, column, row, column)
        End Function
    End Class

    Public Class Range
        Private ReadOnly Sheet As Worksheet
        Private ReadOnly FirstRow, FirstColumn, LastRow, LastColumn As Integer

        Friend Sub New(ByVal Sheet As Worksheet, ByVal FirstRow As Integer, ByVal FirstColumn As Integer, ByVal LastRow As Integer, ByVal LastColumn As Integer)
            Me.Sheet = Sheet
            Me.FirstRow = FirstRow
            Me.FirstColumn = FirstColumn
            Me.LastRow = LastRow
            Me.LastColumn = LastColumn
        End Sub

        'Wert der ersten Zelle: Double, String oder Nothing
        Public ReadOnly Property Value As Object
            Get
                Return Sheet.CellValue(FirstRow, FirstColumn)
            End Get
        End Property

        ''' <summary>
        ''' The block around the range that is bounded by empty rows and columns: it grows while any
        ''' cell next to it, corners included, is filled.
        ''' </summary>
        Public ReadOnly Property CurrentRegion As Range
            Get
                Dim top As Integer = FirstRow, left As Integer = FirstColumn, bottom As Integer = LastRow, right As Integer = LastColumn
                Dim grown As Boolean = True
                While grown
                    grown = False
                    If Filled(top - 1, left - 1, top - 1, right + 1) Then top -= 1 : grown = True
                    If Filled(bottom + 1, left - 1, bottom + 1, right + 1) Then bottom += 1 : grown = True
                    If Filled(top - 1, left - 1, bottom + 1, left - 1) Then left -= 1 : grown = True
                    If Filled(top - 1, right + 1, bottom + 1, right + 1) Then right += 1 : grown = True
                End While
                Return New Range(Sheet, top, left, bottom, right)
            End Get
        End Property

        Private Function Filled(ByVal Row1 As Integer, ByVal Column1 As Integer, ByVal Row2 As Integer, ByVal Column2 As Integer) As Boolean
            For r As Integer = Math.Max(Row1, 1) To Row2
                For c As Integer = Math.Max(Column1, 1) To Column2
                    If Sheet.CellValue(r, c) IsNot Nothing Then Return True
                Next
            Next
            Return False
        End Function

        'Absolute Adresse wie in Excel: "$A$1:$Q$1234", für eine einzelne Zelle "$A$1"
        Public ReadOnly Property Address As String
            Get
                Dim first As String = CellAddress(FirstRow, FirstColumn)
                If FirstRow = LastRow AndAlso FirstColumn = LastColumn Then Return first
                Return first & ":" & CellAddress(LastRow, LastColumn)
            End Get
        End Property

        Private Shared Function CellAddress(ByVal Row As Integer, ByVal Column As Integer) As String
            Dim letters As String = ""
            While Column > 0
                letters = ChrW(AscW("A"c) + (Column - 1) Mod 26) & letters
                Column = (Column - 1) \ 26
            End While
            Return "$" & letters & "$" & Row
        End Function
    End Class

End Namespace
