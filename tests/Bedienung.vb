Imports System.Reflection

'Bedient das Programm wie ein Anwender: Knöpfe klicken, den Dateidialog beantworten, Meldungen schließen
Module Bedienung

    'Klickt den Knopf; jedes Fenster, das er dabei öffnet (Dialog, Meldung), geht an Antwort
    Sub Bedienen(ByVal Fenster As Form, ByVal Knopf As String, ByVal Antwort As Action(Of Form))
        Using Zeitgeber As New Timer With {.Interval = 100}
            AddHandler Zeitgeber.Tick, Sub()
                                           For Each Offen As Form In Application.OpenForms.OfType(Of Form).Where(Function(f) f IsNot Fenster).ToList
                                               Antwort(Offen)
                                           Next
                                       End Sub
            Zeitgeber.Start()
            CType(Fenster.Controls(Knopf), Button).PerformClick()
        End Using
    End Sub

    'Klickt den Knopf, schließt jede Meldung und gibt ihre Texte zurück
    Function Klicken(ByVal Fenster As Form, ByVal Knopf As String) As List(Of String)
        Dim Meldungen As New List(Of String)
        Bedienen(Fenster, Knopf, Sub(Meldung)
                                     Meldungen.Add(CStr(Meldung.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Meldung)))
                                     Meldung.Close()
                                 End Sub)
        Return Meldungen
    End Function

    'Wählt die Datei über Browse im Dateidialog aus und gibt den Titel des Dialogs zurück
    Function DateiWaehlen(ByVal Fenster As Form, ByVal Pfad As String) As String
        Dim Titel As String = Nothing
        Bedienen(Fenster, "BrowseBtn", Sub(Dialog)
                                           Titel = Dialog.Text
                                           Dialog.Controls.OfType(Of ComboBox).First(Function(c) c.Text = "OpenFileDialog1").Text = Pfad
                                           Dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                                       End Sub)
        Return Titel
    End Function

End Module
