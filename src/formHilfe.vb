' Shows a help dialog whose RichTextBox loads an RTF file from the application folder, named after
' Einstellungen.ProgrammSprache, with the English file as fallback. If neither file exists, or
' loading throws, an error box is shown and the form closes itself inside the constructor.
Imports System.IO
Public Class formHilfe
	Inherits Form

	Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
		Me.Close()
	End Sub

   
	Sub New()

		' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
		InitializeComponent()

		' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

		Übersetzen.TranslateControl(Me)

		' For example, a ProgrammSprache of "Deutsch" looks for Hilfe-Deutsch.rtf next to the
		' executable.
		Dim hilfePath = Path.Combine(Application.StartupPath, "Hilfe-" & Einstellungen.ProgrammSprache & ".rtf")
		If IO.File.Exists(hilfePath) = False Then
			hilfePath = Path.Combine(Application.StartupPath, "Hilfe-English.rtf")
			If Not IO.File.Exists(hilfePath) Then
                ' The message names the language-specific file, not the English fallback that was
                ' also missing.
                MessageBox.Show(Übersetzen.Translate("HilfeNichtVorhanden", "Hilfe-" & Einstellungen.ProgrammSprache & ".rtf"), Übersetzen.Translate("Hilfe"), MessageBoxButtons.OK, MessageBoxIcon.Error)
				Me.Close()
				Return
			End If
		End If
		Try
			rtfHilfe.LoadFile(hilfePath)
		Catch ex As Exception
            MessageBox.Show(Übersetzen.Translate("Fehler", ex.Message), Übersetzen.Translate("Hilfe"), MessageBoxButtons.OK, MessageBoxIcon.Error)
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' Hides the base ShowDialog so the bounds are set before the form is shown; owner must not be
	''' Nothing, since its Bounds are read.
	''' </summary>
	Public Overloads Sub ShowDialog(ByVal owner As Form)
        Me.Bounds = ViewHelper.OptimiereFensterGröße(Me.Bounds, Screen.GetWorkingArea(owner), owner.Bounds)
		MyBase.ShowDialog(owner)
	End Sub

End Class
