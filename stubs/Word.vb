' Stand-in for Microsoft Word as AuswertungWindow.vb drives it through Office interop: Word is a
' host program that can't run here. Only AusgabeDoc uses it, and nothing calls AusgabeDoc; the
' document is plain text, written to the file on SaveAs.
Namespace Microsoft.Office.Interop.Word

    Public Enum WdSaveFormat
        wdFormatDocument = 0
    End Enum

    Public Class Application
        Public Property Visible As Boolean
        Public ReadOnly Property Documents As New Documents
    End Class

    Public Class Documents
        Public Function Add() As Document
            Return New Document
        End Function
    End Class

    Public Class Document
        Friend ReadOnly Content As New System.Text.StringBuilder

        Public Function Range(Optional ByVal Start As Integer = 0) As Range
            Return New Range(Me, Start)
        End Function

        Public Sub SaveAs(ByVal FileName As String, ByVal FileFormat As WdSaveFormat)
            System.IO.File.WriteAllText(FileName, Content.ToString)
        End Sub
    End Class

    Public Class Range
        Private ReadOnly Document As Document
        Private ReadOnly Start As Integer

        Friend Sub New(ByVal Document As Document, ByVal Start As Integer)
            Me.Document = Document
            Me.Start = Start
        End Sub

        'Fügt den Text an der Startposition ein
        Public WriteOnly Property Text As String
            Set(ByVal value As String)
                Document.Content.Insert(Math.Min(Start, Document.Content.Length), value)
            End Set
        End Property

        Public Sub [Select]()
        End Sub
    End Class

End Namespace
