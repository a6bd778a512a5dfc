<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DiffTextBox
    Inherits System.Windows.Forms.UserControl

    'UserControl1 überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.rtfDiff = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'rtfDiff
        '
        Me.rtfDiff.BackColor = System.Drawing.Color.White
        Me.rtfDiff.DetectUrls = False
        Me.rtfDiff.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfDiff.Location = New System.Drawing.Point(0, 0)
        Me.rtfDiff.Name = "rtfDiff"
        Me.rtfDiff.ReadOnly = True
        Me.rtfDiff.Size = New System.Drawing.Size(150, 150)
        Me.rtfDiff.TabIndex = 0
        Me.rtfDiff.Text = ""
        '
        'DiffTextBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.rtfDiff)
        Me.Name = "DiffTextBox"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents rtfDiff As System.Windows.Forms.RichTextBox

End Class
