Namespace My

    'Startet das Programm mit dem Auswertungsfenster als Hauptformular
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.AuswertungsTool.AuswertungWindow
        End Sub

    End Class

End Namespace
