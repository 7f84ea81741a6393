Public Class InfoForm

    'Titel und Version des Programms anzeigen
    Private Sub InfoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InfoLabel.Text = My.Application.Info.Title & vbNewLine & "Version " & My.Application.Info.Version.ToString
    End Sub

    'Button OK auf Klick
    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Me.Close()
    End Sub

End Class
