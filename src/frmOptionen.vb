' Options dialog that copies a clsEinstellungen object into its controls when built, lets the user
' edit them, and writes them back only when OK is pressed. The constructor fills the controls
' through SetControlValues and fills the language combo from the sorted language list. cmdOk_Click
' maps the controls back, reloads the translations if the language changed, saves, and closes with
' OK. The font size is held on the trackbar in hundredths, and the textbox, trackbar and owner
' preview are kept in step on every change.
Imports ValdaVio.TranslationLib
Public Class frmOptionen
    Private ReadOnly einstellungen As clsEinstellungen
    ''' <summary>
    ''' Kept in the same order as the combo items, so SelectedIndex can index straight into this
    ''' list.
    ''' </summary>
    Private ReadOnly languages As IList(Of Language)
    Public Sub New(ByVal einstellungen As clsEinstellungen)
        InitializeComponent()
        Me.einstellungen = einstellungen
        'Das Icon wird der Icon-Eigenschaft zugewiesen.
        Me.Icon = Icon.FromHandle(My.Resources.OptionenNeu.GetHicon)
        'Formular übersetzen
        mdlKochbuch.Übersetzen.TranslateControl(Me)
        'Überprüfen, ob ein Update aktiviert ist
        chkAutoUpdates.Visible = mdlKochbuch.UpdateEnabled
        'Einstellungen in Controls eintragen
        SetControlValues(einstellungen)
        'Programmsprache in Combobox eintragen
        Dim selectedLanguage As Integer = -1
        languages = Übersetzen.GetLanguagesSorted
        For Each lang As Language In languages
            cmbProgrammSprache.Items.Add(lang.EnglishName & " (" & lang.TranslatedName & ")")
            ' Matching is by English name; if nothing matches, selectedLanguage stays -1, the
            ' combo shows no selection, and OK leaves ProgrammSprache unchanged.
            If lang.EnglishName = einstellungen.ProgrammSprache Then selectedLanguage = cmbProgrammSprache.Items.Count - 1
        Next
        cmbProgrammSprache.SelectedIndex = selectedLanguage
    End Sub
    Private Sub SetControlValues(ByVal einstellungen As clsEinstellungen)
        chkIntro.Checked = einstellungen.Intro
        chkPositionSpeichern.Checked = einstellungen.PositionSpeichern
        ' Any value above -1 selects the last-recipe option; otherwise ErsteKategorieAuswählen
        ' chooses between the other two.
        If einstellungen.LetztesRezeptAuswählen > -1 Then
            optLetztesRezept.Checked = True
        ElseIf einstellungen.ErsteKategorieAuswählen Then
            optErsteKategorie.Checked = True
        Else
            optAlleRezepte.Checked = True
        End If
        chkSonderzeichen.Checked = einstellungen.Sonderzeichen
        chkAutoUpdates.Checked = einstellungen.AutoUpdate
        ' The trackbar works in hundredths, so 1.25 becomes 125, which must lie within the
        ' trackbar's Minimum and Maximum.
        trbSchriftgröße.Value = CInt(einstellungen.KochbuchSchriftGröße * 100)
        txtSchriftGröße.Text = einstellungen.KochbuchSchriftGröße.ToString
        chkKategorienImportieren.Checked = einstellungen.RKMMKategorienImportieren
        chkStartReadonly.Checked = einstellungen.WiederSchreibgeschütztÖffnen
    End Sub
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        'Einstellungen eintragen
        einstellungen.Intro = chkIntro.Checked
        einstellungen.PositionSpeichern = chkPositionSpeichern.Checked
        If optLetztesRezept.Checked Then
            ' Here 0 only marks the option as on, and ErsteKategorieAuswählen keeps its old value.
            einstellungen.LetztesRezeptAuswählen = 0
        ElseIf optErsteKategorie.Checked Then
            einstellungen.LetztesRezeptAuswählen = -1
            einstellungen.ErsteKategorieAuswählen = True
        ElseIf optAlleRezepte.Checked Then
            einstellungen.LetztesRezeptAuswählen = -1
            einstellungen.ErsteKategorieAuswählen = False
        End If
        einstellungen.Sonderzeichen = chkSonderzeichen.Checked
        einstellungen.AutoUpdate = chkAutoUpdates.Checked
        ' Turns hundredths back into the size, so a value of 125 gives 1.25.
        einstellungen.KochbuchSchriftGröße = trbSchriftgröße.Value / 100
        einstellungen.RKMMKategorienImportieren = chkKategorienImportieren.Checked
        einstellungen.WiederSchreibgeschütztÖffnen = chkStartReadonly.Checked
        'Wenn Programmsprache geändert, neu laden
        If cmbProgrammSprache.SelectedIndex > -1 AndAlso einstellungen.ProgrammSprache <> languages(cmbProgrammSprache.SelectedIndex).EnglishName Then
            Dim newLanguage As String = languages(cmbProgrammSprache.SelectedIndex).EnglishName
            Übersetzen.Load(newLanguage)
            einstellungen.ProgrammSprache = newLanguage
        End If
        ' Speichern persists the changes, and setting DialogResult closes the modal dialog with
        ' OK.
        einstellungen.Speichern()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdSpeicherung_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSpeicherung.Click
        OpenWithShell(IO.Path.GetFullPath(Speicherung))
    End Sub

    Private Sub trbSchriftgröße_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles trbSchriftgröße.Scroll
        Dim neu As Double = (trbSchriftgröße.Value / 100)
        txtSchriftGröße.Text = neu.ToString
        SetzeSchriftgrößenVorschau(neu)
    End Sub

    Private Sub txtSchriftGröße_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtSchriftGröße.Validated
        Dim neu As Double
        'Überprüfen, ob Input gültig
        If Not Double.TryParse(txtSchriftGröße.Text.Trim, neu) OrElse CInt(neu * 100) < trbSchriftgröße.Minimum OrElse CInt(neu * 100) > trbSchriftgröße.Maximum Then
            txtSchriftGröße.Text = (trbSchriftgröße.Value / 100).ToString
            Return
        End If
        ' CInt rounds, so "1.234" shows as 1.23 and sets the trackbar to 123, while the preview
        ' gets 1.234.
        txtSchriftGröße.Text = Math.Round(neu, 2).ToString
        trbSchriftgröße.Value = CInt(neu * 100)
        SetzeSchriftgrößenVorschau(neu)
    End Sub
    Private Sub cmdVoreinstellungen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdVoreinstellungen.Click
        ' A new clsEinstellungen supplies the defaults, and only the controls change until OK is
        ' pressed.
        Dim neu As New clsEinstellungen
        SetControlValues(neu)
        SetzeSchriftgrößenVorschau(neu.KochbuchSchriftGröße)
    End Sub

    Private Sub SetzeSchriftgrößenVorschau(ByVal größe As Double)
        ' The preview only works when the owner is a formKochbuch; for any other owner, or none,
        ' nothing happens.
        Dim form As formKochbuch = TryCast(Owner, formKochbuch)
        If Not form Is Nothing Then form.SchriftGrößeÄndern(größe)
    End Sub

    Private Sub lnkÜbersetzen_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkÜbersetzen.LinkClicked
        OpenWithShell("https://www.translate-help.example/xx/translation/")
    End Sub
End Class
