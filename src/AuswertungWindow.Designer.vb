<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AuswertungWindow
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AuswertungWindow))
        Me.BeendenBtn = New System.Windows.Forms.Button
        Me.BrowseBtn = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox = New System.Windows.Forms.GroupBox
        Me.DateiPfadTextBox = New System.Windows.Forms.TextBox
        Me.AuswertenBtn = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InfoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BeendenBtn
        '
        Me.BeendenBtn.Location = New System.Drawing.Point(259, 187)
        Me.BeendenBtn.Name = "BeendenBtn"
        Me.BeendenBtn.Size = New System.Drawing.Size(75, 23)
        Me.BeendenBtn.TabIndex = 0
        Me.BeendenBtn.Text = "Beenden"
        Me.BeendenBtn.UseVisualStyleBackColor = True
        '
        'BrowseBtn
        '
        Me.BrowseBtn.Location = New System.Drawing.Point(39, 132)
        Me.BrowseBtn.Name = "BrowseBtn"
        Me.BrowseBtn.Size = New System.Drawing.Size(75, 23)
        Me.BrowseBtn.TabIndex = 1
        Me.BrowseBtn.Text = "Browse"
        Me.BrowseBtn.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'GroupBox
        '
        Me.GroupBox.Controls.Add(Me.DateiPfadTextBox)
        Me.GroupBox.Location = New System.Drawing.Point(39, 43)
        Me.GroupBox.Name = "GroupBox"
        Me.GroupBox.Size = New System.Drawing.Size(295, 68)
        Me.GroupBox.TabIndex = 2
        Me.GroupBox.TabStop = False
        Me.GroupBox.Text = "Dateipfad"
        '
        'DateiPfadTextBox
        '
        Me.DateiPfadTextBox.Location = New System.Drawing.Point(15, 19)
        Me.DateiPfadTextBox.Multiline = True
        Me.DateiPfadTextBox.Name = "DateiPfadTextBox"
        Me.DateiPfadTextBox.ReadOnly = True
        Me.DateiPfadTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.DateiPfadTextBox.Size = New System.Drawing.Size(263, 39)
        Me.DateiPfadTextBox.TabIndex = 4
        Me.DateiPfadTextBox.Text = "Auf ""Browse"" klicken, um Datei auszuwählen"
        Me.DateiPfadTextBox.WordWrap = False
        '
        'AuswertenBtn
        '
        Me.AuswertenBtn.Location = New System.Drawing.Point(259, 132)
        Me.AuswertenBtn.Name = "AuswertenBtn"
        Me.AuswertenBtn.Size = New System.Drawing.Size(75, 23)
        Me.AuswertenBtn.TabIndex = 3
        Me.AuswertenBtn.Text = "Auswerten"
        Me.AuswertenBtn.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(377, 24)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoToolStripMenuItem1, Me.ToolStripMenuItem1, Me.BeendenToolStripMenuItem})
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.InfoToolStripMenuItem.Text = "Tool"
        '
        'InfoToolStripMenuItem1
        '
        Me.InfoToolStripMenuItem1.Name = "InfoToolStripMenuItem1"
        Me.InfoToolStripMenuItem1.Size = New System.Drawing.Size(127, 22)
        Me.InfoToolStripMenuItem1.Text = "Info"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(124, 6)
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.BeendenToolStripMenuItem.Text = "Beenden"
        '
        'AuswertungWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(377, 242)
        Me.Controls.Add(Me.AuswertenBtn)
        Me.Controls.Add(Me.GroupBox)
        Me.Controls.Add(Me.BrowseBtn)
        Me.Controls.Add(Me.BeendenBtn)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "AuswertungWindow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auswertungstool"
        Me.GroupBox.ResumeLayout(False)
        Me.GroupBox.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BeendenBtn As System.Windows.Forms.Button
    Friend WithEvents BrowseBtn As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents AuswertenBtn As System.Windows.Forms.Button
    Friend WithEvents DateiPfadTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents InfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BeendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
