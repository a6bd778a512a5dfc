<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formHilfe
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
		Me.rtfHilfe = New System.Windows.Forms.RichTextBox()
		Me.cmdClose = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'rtfHilfe
		'
		Me.rtfHilfe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.rtfHilfe.Location = New System.Drawing.Point(12, 12)
		Me.rtfHilfe.Name = "rtfHilfe"
		Me.rtfHilfe.ReadOnly = True
		Me.rtfHilfe.Size = New System.Drawing.Size(577, 415)
		Me.rtfHilfe.TabIndex = 0
		Me.rtfHilfe.Text = ""
		'
		'cmdClose
		'
		Me.cmdClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdClose.Location = New System.Drawing.Point(263, 433)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(75, 23)
		Me.cmdClose.TabIndex = 1
		Me.cmdClose.Tag = "Schließen"
		Me.cmdClose.Text = "Schließen"
		Me.cmdClose.UseVisualStyleBackColor = True
		'
		'formHilfe
		'
		Me.AcceptButton = Me.cmdClose
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.cmdClose
		Me.ClientSize = New System.Drawing.Size(601, 468)
		Me.Controls.Add(Me.cmdClose)
		Me.Controls.Add(Me.rtfHilfe)
		Me.Name = "formHilfe"
		Me.ShowIcon = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Tag = "Hilfe"
		Me.Text = "Hilfe"
		Me.ResumeLayout(False)

	End Sub

	Private WithEvents rtfHilfe As System.Windows.Forms.RichTextBox
	Private WithEvents cmdClose As System.Windows.Forms.Button
End Class
