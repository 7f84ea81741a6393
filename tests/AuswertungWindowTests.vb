Imports NUnit.Framework

'Das Hauptfenster: öffnen, Info, beide Beenden
<TestFixture> Public Class AuswertungWindowTests

    Private Fenster As AuswertungWindow

    <SetUp> Public Sub Oeffnen()
        Fenster = New AuswertungWindow
        Fenster.Show()
    End Sub

    ''' <summary>
    ''' Dispose also runs after the Beenden tests have already closed the form; a second Dispose on
    ''' a WinForms form does nothing.
    ''' </summary>
    <TearDown> Public Sub Schliessen()
        Fenster.Dispose()
    End Sub

    <Test> Public Sub FensterZeigtTitelSteuerelementeUndSymbol()
        Assert.That(Fenster.Text, [Is].EqualTo("Auswertungstool"))
        Assert.That(Fenster.Icon, [Is].Not.Null)
        For Each Knopf As String In {"BrowseBtn", "AuswertenBtn", "BeendenBtn"}
            ' Knopf is passed as the assertion message, so a failure names the hidden button.
            Assert.That(Fenster.Controls(Knopf).Visible, [Is].True, Knopf)
        Next
        ' The path box sits inside the group box, so it is found through the group box's controls,
        ' not the form's.
        Assert.That(Fenster.Controls("GroupBox").Controls("DateiPfadTextBox").Text, [Is].EqualTo("Auf ""Browse"" klicken, um Datei auszuwählen"))
        Assert.That(Fenster.MainMenuStrip.Items(0).Text, [Is].EqualTo("Tool"))
    End Sub

    <Test> Public Sub BeendenSchliesstFenster()
        CType(Fenster.Controls("BeendenBtn"), Button).PerformClick()
        Assert.That(Fenster.IsDisposed, [Is].True)
    End Sub

    <Test> Public Sub MenueBeendenSchliesstFenster()
        Menuepunkt("Beenden").PerformClick()
        Assert.That(Fenster.IsDisposed, [Is].True)
    End Sub

    <Test> Public Sub MenueInfoZeigtInfoFenster()
        Menuepunkt("Info").PerformClick()
        ' Single fails unless the menu click left exactly one InfoForm open.
        Dim Info As InfoForm = Application.OpenForms.OfType(Of InfoForm).Single
        Assert.That(Info.Text, [Is].EqualTo("Info"))
        ' The label text comes from InfoForm_Load, which puts the application title on the first
        ' line and "Version" plus the assembly version on the second.
        Assert.That(Info.Controls("InfoLabel").Text, Does.StartWith("AuswertungsTool").And.Contains("Version 1.0.0.0"))
        CType(Info.Controls("OKBtn"), Button).PerformClick()
        Assert.That(Info.IsDisposed, [Is].True)
    End Sub

    Private Function Menuepunkt(ByVal Text As String) As ToolStripItem
        ' OfType makes the non-generic DropDownItems collection usable with Single, which throws
        ' if no item or several items carry this text.
        Return CType(Fenster.MainMenuStrip.Items(0), ToolStripMenuItem).DropDownItems.OfType(Of ToolStripItem).Single(Function(i) i.Text = Text)
    End Function

End Class
