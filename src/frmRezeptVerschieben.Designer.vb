<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRezeptVerschieben
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstKategorien = New System.Windows.Forms.ListBox()
        Me.cmdAbbrechen = New System.Windows.Forms.Button()
        Me.cmdVerschieben = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lstKategorien
        '
        Me.lstKategorien.FormattingEnabled = True
        Me.lstKategorien.Location = New System.Drawing.Point(12, 12)
        Me.lstKategorien.Name = "lstKategorien"
        Me.lstKategorien.Size = New System.Drawing.Size(249, 277)
        Me.lstKategorien.TabIndex = 0
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAbbrechen.Location = New System.Drawing.Point(186, 295)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.cmdAbbrechen.TabIndex = 2
        Me.cmdAbbrechen.Tag = "Abbrechen"
        Me.cmdAbbrechen.Text = "Ab&brechen"
        Me.cmdAbbrechen.UseVisualStyleBackColor = True
        '
        'cmdVerschieben
        '
        Me.cmdVerschieben.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdVerschieben.Location = New System.Drawing.Point(12, 295)
        Me.cmdVerschieben.Name = "cmdVerschieben"
        Me.cmdVerschieben.Size = New System.Drawing.Size(84, 23)
        Me.cmdVerschieben.TabIndex = 1
        Me.cmdVerschieben.Tag = "Verschieben"
        Me.cmdVerschieben.Text = "Verschieben"
        Me.cmdVerschieben.UseVisualStyleBackColor = True
        '
        'frmRezeptVerschieben
        '
        Me.AcceptButton = Me.cmdVerschieben
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdAbbrechen
        Me.ClientSize = New System.Drawing.Size(273, 330)
        Me.Controls.Add(Me.cmdVerschieben)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.lstKategorien)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRezeptVerschieben"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = ""
        Me.Text = "Rezept verschieben"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lstKategorien As System.Windows.Forms.ListBox
    Private WithEvents cmdAbbrechen As System.Windows.Forms.Button
    Private WithEvents cmdVerschieben As System.Windows.Forms.Button
End Class
