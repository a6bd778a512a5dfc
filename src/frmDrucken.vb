' Shows a print-options dialog for a list of recipes and keeps every option in the shared
' Einstellungen settings. The constructor translates the form, picks a title and copies the
' current settings into the controls. After that, each control's change handler writes its value
' back right away. Print and preview each build a new Drucken object from the shared DruckenView
' document, font and the recipe list. The settings are only persisted in FormClosed, so they are
' saved whether the dialog ends with OK or Cancel.
Imports ValdaVio.KochbuchLib
Imports System.Drawing.Printing

Public Class frmDrucken

    Private ReadOnly Rezeptliste As List(Of integer)
    Private ReadOnly kochbuch As KochbuchData 'Kochbuchdaten
    Private ReadOnly druck As DruckenView 'Druckeinstellungen
    ''' <summary>
    ''' IstRezeptablage only affects the title. The other arguments are kept for building Drucken in
    ''' print and preview.
    ''' </summary>
    Public Sub New(Rezeptliste As List(Of Integer), IstRezeptablage As Boolean, kochbuch As KochbuchData, druck as DruckenView)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Rezeptliste = Rezeptliste
        Me.kochbuch = kochbuch
        Me.druck = druck



        'Formülare übersetzen
        Übersetzen.TranslateControl(Me)

        'Titel dieses Formulars passend setzen
        If IstRezeptablage Then
            Me.Text = Übersetzen.Translate("DruckTitel", Rezeptliste.Count.ToString())
        Else
            ' A single recipe gets a title without a count. Otherwise the count is passed in, e.g.
            ' 3 recipes gives Translate("DruckTitelRezepte", "3").
            If Rezeptliste.Count = 1 Then
                Me.Text = Übersetzen.Translate("DruckTitelRezept")
            Else
                Me.Text = Übersetzen.Translate("DruckTitelRezepte", Rezeptliste.Count.ToString())
            End If
        End If
        Me.Icon = My.Resources.Printers_And_Faxes


        'Bildausrichtung vorbereiten
        cmbBildPosition.Items.Clear()
        ' Item order must match EDruckPosition, because the index is cast to and from that enum in
        ' this constructor and in cmbBildPosition_SelectedIndexChanged.
        cmbBildPosition.Items.Add(Übersetzen.Translate("RechtsOben"))
        cmbBildPosition.Items.Add(Übersetzen.Translate("UntenDrunter"))

        'Aktuelle Einstellungen eintragen
        chkKategorie.Checked = Einstellungen.DruckenKategorie
        chkRezeptInfos.Checked = Einstellungen.DruckenRezeptInfos
        ' Any stored alignment other than Center shows as unchecked.
        chkRezeptNamenZentrieren.Checked = Einstellungen.DruckenRezeptNamePosition = StringAlignment.Center
        chkTrennstrich.Checked = Einstellungen.DruckenTrennstrich
        chkEinRezept.Checked = Einstellungen.DruckenEinRezeptProSeite
        chkBild.Checked = Einstellungen.DruckenBild
        chkBildGröße.Checked = Einstellungen.DruckenBildManuellGröße
        cmbBildPosition.SelectedIndex = CInt(Einstellungen.DruckenBildPosition)
        ' Width and height are shown with one or two decimals and a unit, e.g. 6 becomes "6.0 cm"
        ' and 7.25 becomes "7.25 cm", using the current culture's decimal separator.
        txtBildBreite.Text = Einstellungen.DruckenBildBreite.ToString("0.0# cm")
        txtBildHöhe.Text = Einstellungen.DruckenBildHöhe.ToString("0.0# cm")
        chkZutaten.Checked = Einstellungen.DruckenZutaten
        chkZubereitung.Checked = Einstellungen.DruckenZubereitung
        chkSeitennummer.Checked = Einstellungen.DruckenSeitenzahl
        chkDatum.Checked = Einstellungen.DruckenDatum


        'Wenn der Drucker noch nicht eingerichtet wurde, dann geht es natürlich nicht:)
        If Not druck.DruckDokument.PrinterSettings.IsValid Then
            ' Only the printer-settings button stays usable, so the user can pick a valid printer.
            ' cmdDruckeinstellungen_Click enables the other buttons again.
            cmdDrucken.Enabled = False
            cmdDruckvorschau.Enabled = False
            cmdSeiteeinrichten.Enabled = False
        End If

    End Sub

    Private Sub cmdDruckeinstellungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDruckeinstellungen.Click
        'Drucker einrichten
        druck.DruckEinstellungen.ShowDialog(Me)

        'Wenn der Drucker richtig eingestellt ist, werden die Buttons aktiviert
        If Not druck.DruckDokument.PrinterSettings.IsValid Then Exit Sub

        ' A disabled print button marks that the printer was invalid before this dialog. Only then
        ' are the default margins replaced.
        If Not cmdDrucken.Enabled Then
            'Default Werte von 2cm für Seitenränder setzen, wenn Drucker zuvor nicht initialisiert war
            Dim intMargin As Integer = PrinterUnitConvert.Convert(200, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.Display)
            druck.DruckDokument.DefaultPageSettings.Margins = New Margins(intMargin, intMargin, intMargin, intMargin)
        End If
        ' Reached only with a valid printer, so all three buttons are enabled together.
        cmdDrucken.Enabled = True
        cmdDruckvorschau.Enabled = True
        cmdSeiteeinrichten.Enabled = True

        'Minimale Seitenränder einstellen
        With druck.DruckDokument.PrinterSettings
            ' Read after the settings dialog, so the values belong to the printer just chosen.
            Dim prntArea As RectangleF = .DefaultPageSettings.PrintableArea
            Dim MyPaperSize As PaperSize = .DefaultPageSettings.PaperSize
            ' Each minimum margin is the distance from the paper edge to the printable area. For
            ' example, with a paper width of 827 and a printable right edge of 802, the right
            ' minimum is 25.
            ' An empty printable area (Mono under CUPS reports none) gives no minimum margins.
            If Not prntArea.IsEmpty Then druck.DruckSeiteEinstellung.MinMargins = New Margins(CInt(prntArea.Left), CInt(MyPaperSize.Width - prntArea.Right), CInt(prntArea.Top), CInt(MyPaperSize.Height - prntArea.Bottom))
        End With
    End Sub

    ''' <summary>
    ''' The preview leaves this dialog open. Options changed afterwards take effect in the next
    ''' preview or print.
    ''' </summary>
    Private Sub cmdDruckvorschau_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDruckvorschau.Click
        'Druckvorschau
        Dim Drucken As New Drucken(druck.DruckDokument.DefaultPageSettings, druck.DruckDokument.DocumentName, druck.DruckDokument.PrinterSettings, druck.DruckFont, Rezeptliste, kochbuch)
        Drucken.PrintPreview(Me)
    End Sub

    Private Sub chkBild_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBild.CheckedChanged
        'Einstellung speichern
        fraBild.Enabled = chkBild.Checked
        Einstellungen.DruckenBild = chkBild.Checked
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes the modal form. FormClosed still saves the settings.
    ''' </summary>
    Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        'Druckdialog abbrechen
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The document is built from the current page settings, printer, font and recipes at the
    ''' moment of the click.
    ''' </summary>
    Private Sub cmdDrucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrucken.Click
        'Rezeptdruck starten
        Dim Drucken As New Drucken(druck.DruckDokument.DefaultPageSettings, druck.DruckDokument.DocumentName, druck.DruckDokument.PrinterSettings, druck.DruckFont, Rezeptliste, kochbuch)
        Drucken.Print()

        'Dialog als okay schließen
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' This is the single point where all settings changed in this dialog are persisted.
    ''' </summary>
    Private Sub frmDrucken_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Einstellungen speichern
        Einstellungen.Speichern()
    End Sub

    Private Sub chkBildGröße_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBildGröße.CheckedChanged
        'Einstellung speichern
        fraBildGröße.Enabled = chkBildGröße.Checked
        Einstellungen.DruckenBildManuellGröße = chkBildGröße.Checked
    End Sub

    ''' <summary>
    ''' The stored width is the parsed value. The box is then rewritten in the standard format, so
    ''' "7,5cm" or "7.5 cm" ends up as the formatted 7.5 cm.
    ''' </summary>
    Private Sub txtBildBreite_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBildBreite.Validated
        'Bildbreite speichern
        Einstellungen.DruckenBildBreite = GetValidGröße(txtBildBreite.Text)
        txtBildBreite.Text = Einstellungen.DruckenBildBreite.ToString("0.0# cm")
    End Sub

    ''' <summary>
    ''' Turns free text into a size. Unparseable text falls back to 6.
    ''' </summary>
    Private Shared Function GetValidGröße(Text As String) As Double
        'Zahlenteil extrahieren
        Dim Result As Double
        Try
            ' Everything except digits, commas and periods is removed, and CDbl parses the rest
            ' with the current culture. For example, "abc" leaves an empty string, which makes
            ' CDbl throw.
            Result = CDbl(System.Text.RegularExpressions.Regex.Replace(Text, "[^0-9\,\.]*", String.Empty))
        Catch
            'Ohne Komma oder Punkt probieren
            Try
                ' Only reached when the first parse fails. Separators are dropped here, so the
                ' digits are read as one whole number.
                Result = CDbl(System.Text.RegularExpressions.Regex.Replace(Text, "[^0-9]*", String.Empty))
            Catch ex As Exception
                'Default 6
                Result = 6
            End Try
        End Try
        'Auf 2 Nachkommastellen runden
        Return Math.Round(Result, 2)
    End Function

    ''' <summary>
    ''' Same normalisation as for the width, applied to the height.
    ''' </summary>
    Private Sub txtBildHöhe_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBildHöhe.Validated
        'Bildhöhe speichern
        Einstellungen.DruckenBildHöhe = GetValidGröße(txtBildHöhe.Text)
        txtBildHöhe.Text = Einstellungen.DruckenBildHöhe.ToString("0.0# cm")
    End Sub

    Private Sub chkRezeptInfos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRezeptInfos.CheckedChanged
        'Einstellung speichern
        Einstellungen.DruckenRezeptInfos = chkRezeptInfos.Checked
    End Sub

    Private Sub chkKategorie_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKategorie.CheckedChanged
        'Einstellung speichern
        Einstellungen.DruckenKategorie = chkKategorie.Checked
    End Sub

    Private Sub chkTrennstrich_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTrennstrich.CheckedChanged
        'Einstellung speichern
        Einstellungen.DruckenTrennstrich = chkTrennstrich.Checked
    End Sub

    ''' <summary>
    ''' The cast relies on the combo items being added in enum order in the constructor.
    ''' </summary>
    Private Sub cmbBildPosition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBildPosition.SelectedIndexChanged
        'Einstellung speichern
        Einstellungen.DruckenBildPosition = CType(cmbBildPosition.SelectedIndex, EDruckPosition)
    End Sub

    Private Sub chkEinRezept_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEinRezept.CheckedChanged
        'Einstellung speichern
        Einstellungen.DruckenEinRezeptProSeite = chkEinRezept.Checked
    End Sub

    ''' <summary>
    ''' The printer may have changed since the dialog opened. So the minimum margins are recomputed
    ''' from the current printable area before the page dialog is shown, using the same rule as in
    ''' cmdDruckeinstellungen_Click.
    ''' </summary>
    Private Sub cmdSeiteeinrichten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSeiteeinrichten.Click
        'Drucker einrichten mit Dialog
        'Minimale Seitenränder einstellen
        With druck.DruckDokument.PrinterSettings
            Dim prntArea As RectangleF = .DefaultPageSettings.PrintableArea
            Dim MyPaperSize As PaperSize = .DefaultPageSettings.PaperSize
            If Not prntArea.IsEmpty Then druck.DruckSeiteEinstellung.MinMargins = New Margins(CInt(prntArea.Left), CInt(MyPaperSize.Width - prntArea.Right), CInt(prntArea.Top), CInt(MyPaperSize.Height - prntArea.Bottom))
            ' Only an OK from the page dialog copies its results into Einstellungen. Cancel leaves
            ' the stored values as they were.
            If druck.DruckSeiteEinstellung.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Einstellungen.DruckenRandLinks = druck.DruckDokument.DefaultPageSettings.Margins.Left
                Einstellungen.DruckenRandRechts = druck.DruckDokument.DefaultPageSettings.Margins.Right
                Einstellungen.DruckenRandOben = druck.DruckDokument.DefaultPageSettings.Margins.Top
                Einstellungen.DruckenRandUnten = druck.DruckDokument.DefaultPageSettings.Margins.Bottom
                Einstellungen.DruckenQuer = druck.DruckDokument.DefaultPageSettings.Landscape
                ' Paper size is stored by RawKind, not by object.
                Einstellungen.DruckenPaperSize = druck.DruckDokument.DefaultPageSettings.PaperSize.RawKind
                ' The paper source is stored only when the printer reports at least one source.
                ' Otherwise the previous setting is kept.
                If druck.DruckDokument.PrinterSettings.PaperSources.Count > 0 Then
                    Einstellungen.DruckenPaperSource = druck.DruckDokument.DefaultPageSettings.PaperSource.RawKind
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' The dialog result is ignored. On Cancel the dialog's Font is unchanged, so the same font is
    ''' stored again.
    ''' </summary>
    Private Sub cmdSchriftart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSchriftart.Click
        'Rezeptfont auswählen
        druck.DruckFont.ShowDialog(Me)
        Einstellungen.DruckenFont = druck.DruckFont.Font
    End Sub

    Private Sub chkZutaten_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkZutaten.CheckedChanged
        'Einstellung speichern
        Einstellungen.DruckenZutaten = chkZutaten.Checked
    End Sub


    ''' <summary>
    ''' Each checkbox handler below writes straight into Einstellungen. Nothing is kept on the form
    ''' itself.
    ''' </summary>
    Private Sub chkZubereitung_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkZubereitung.CheckedChanged
        'Einstellung speichern
        Einstellungen.DruckenZubereitung = chkZubereitung.Checked

    End Sub

    Private Sub chkSeitennummer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSeitennummer.CheckedChanged
        'Einstellung speichern
        Einstellungen.DruckenSeitenzahl = chkSeitennummer.Checked

    End Sub

    Private Sub chkRezeptNamenZentrieren_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRezeptNamenZentrieren.CheckedChanged
        'Einstellung speichern
        If chkRezeptNamenZentrieren.Checked Then
            ' Checked maps to Center and unchecked to Near, matching how the constructor reads
            ' this setting back.
            Einstellungen.DruckenRezeptNamePosition = StringAlignment.Center
        Else
            Einstellungen.DruckenRezeptNamePosition = StringAlignment.Near
        End If

    End Sub

    ''' <summary>
    ''' Like the other options, the date setting is saved to disk only in frmDrucken_FormClosed.
    ''' </summary>
    Private Sub chkDatum_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatum.CheckedChanged
        'Einstellung speichern
        Einstellungen.DruckenDatum = chkDatum.Checked

    End Sub
End Class
