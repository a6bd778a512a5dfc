' Exports the selected recipes as an RTF file, or as a temporary RTF file that is then sent by
' email. The constructor prefills the target path from the remembered export paths or from the
' desktop. The export button starts a background thread running Export, which builds an ExportRTF
' with the chosen picture options and passes either an empty string or an error text to EndExport.
' EndExport switches back to the UI thread, re-enables the form and, on success, stores the used
' path at the top of the recent-path list.
Imports ValdaVio.KochbuchLib
Imports ValdaVio.UpdateLib

Public Class frmExportRTF
    Private ReadOnly AuswahlRezepte As IList(Of Rezept)
    Private ReadOnly kochbuch As KochbuchData

    ''' <summary>
    ''' Unless the compression dialog is confirmed, this -1 and the default Size are handed to
    ''' ExportRTF.Export as they are.
    ''' </summary>
    Private Qualität As Integer = -1
    Private Auflösung As Size
    Public Sub New(kochbuch As KochbuchData, AuswahlRezepte As IList(Of Rezept))
        InitializeComponent()

        Me.AuswahlRezepte = AuswahlRezepte

        Übersetzen.TranslateControl(Me)

        Me.kochbuch = kochbuch
        sfdExport.Filter = Übersetzen.Translate("ExportFilterRTF") + " (*.rtf)|*.rtf"
        Text = Übersetzen.Translate("ExportAls", Übersetzen.Translate("ExportRTF"))

        ' EndExport saves the last used path first, so item 0 is always the most recent one.
        For Each Pfad As String In Einstellungen.ExportLetztePfadeRTF
            cmbDatei.Items.Add(Pfad)
        Next

        ' For a single recipe, the file name is built from the recipe name in the folder of the
        ' most recent path, e.g. recent "C:\Export\Alle.rtf" and recipe "Suppe" give
        ' "C:\Export\Suppe.rtf".
        If cmbDatei.Items.Count > 0 Then
            ' Gibt es eine zuletzt benutzte Datei?

            If (AuswahlRezepte IsNot Nothing AndAlso AuswahlRezepte.Count = 1) Then
                ' Nur ein Rezept ausgewählt
                cmbDatei.Text = IO.Path.Combine(IO.Path.GetDirectoryName(CStr(cmbDatei.Items(0))),
                                                RemoveInvalidFileChars(AuswahlRezepte(0).Name) + ".rtf")
            Else
                ' Mehre Rezepte ausgewählt oder kein vorheriges Rezept
                cmbDatei.SelectedIndex = 0
            End If

        Else
            ' Keine zuletzt benutzen Dateien

            If (AuswahlRezepte IsNot Nothing AndAlso AuswahlRezepte.Count = 1) Then
                ' Nur ein Rezept ausgewählt
                cmbDatei.Text = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), RemoveInvalidFileChars(AuswahlRezepte(0).Name)) + ".rtf"
            Else
                ' Mehre Rezepte ausgewählt oder kein vorheriges Rezept
                cmbDatei.Text = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), Übersetzen.Translate("KochbuchExportDatei")) + ".rtf"
            End If

        End If

        If UpdateLib.Update.IsRunningOnMono() Then
            pgbExport.MarqueeAnimationSpeed = 1000
        End If
    End Sub

    Private Sub cmdWählen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWählen.Click
        ' GetDirectoryName throws on a malformed path; the empty Catch then leaves the previous
        ' initial directory in place.
        Try
            sfdExport.InitialDirectory = IO.Path.GetDirectoryName(cmbDatei.Text)
        Catch
        End Try
        sfdExport.FileName = cmbDatei.Text
        If sfdExport.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then _
            cmbDatei.Text = sfdExport.FileName
    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        ' Export goes ahead when emailing, where the path is ignored, or when the path is not
        ' blank and either does not exist or the user agrees to overwrite it.
        If chkEmail.Checked OrElse (cmbDatei.Text.Trim.Length > 0 AndAlso
                (Not IO.File.Exists(cmbDatei.Text) OrElse
                 MessageBox.Show(Übersetzen.Translate("ExportDateiExisiert"), Text,
                                 MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes)) Then
            pgbExport.Visible = True
            ' Disabling the form blocks input while the thread runs; only EndExport enables it
            ' again.
            Enabled = False

            ' The path is read here on the UI thread and passed as the thread argument.
            Dim Thread As New Threading.Thread(AddressOf Export)
            Thread.Start(cmbDatei.Text)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Any exception is turned into its message, prefixed with a
    ''' carriage return, and passed to EndExport as an error.
    ''' </summary>
    Private Sub Export(ByVal ExportDatei As Object)
        Try
            Dim dateiName As String
            If Not chkEmail.Checked Then
                dateiName = CStr(ExportDatei)
            Else
                ' GetTempPath ends with a separator, so appending the name gives e.g.
                ' "<temp>\Suppe.rtf".
                dateiName = IO.Path.GetTempPath()
                If (AuswahlRezepte IsNot Nothing AndAlso AuswahlRezepte.Count = 1) Then
                    dateiName += RemoveInvalidFileChars(AuswahlRezepte(0).Name)
                Else
                    dateiName += Übersetzen.Translate("KochbuchExportDatei")
                End If
                dateiName += ".rtf"
            End If

            Dim rtfExport As New ExportRTF(kochbuch, AuswahlRezepte, Einstellungen.KochbuchBilderPfad, Einstellungen.KochbuchBilderThumbPfad)
            rtfExport.Export(dateiName, chkBilderExportieren.Checked, Auflösung, Qualität,
                          chkOnlyFirstPicture.Checked, chkPicturesLast.Checked)

            ' An oversized mail is only sent if the user agrees, and No is the default button. The
            ' size is shown in MB rounded to two places, e.g. 5,767,168 bytes / 1024 / 1024 = 5.5.
            If chkEmail.Checked AndAlso
               (rtfExport.IsEmailSizeOk() OrElse MessageBox.Show(Übersetzen.Translate("MailZuGroß", (Math.Round(rtfExport.GetExportSize() / 1024 / 1024, 2)).ToString()), Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) Then
                rtfExport.SendEmail(Übersetzen.Translate("EmailBodyRTF"))
            End If

            EndExport(String.Empty)
        Catch ex As Exception
            EndExport(vbCr + ex.Message)
        End Try
    End Sub

    Private Sub EndExport(ByVal Fehler As String)
        If InvokeRequired Then
            ' Re-enters this method on the UI thread; Invoke waits until it has finished.
            Invoke(New dEndExport(AddressOf EndExport), New Object() {Fehler})
        Else
            pgbExport.Visible = False
            Enabled = True
            ' An empty string means success.
            If Fehler.Length = 0 Then
                Dim ExportDateien As New List(Of String)
                ' The current path goes first. Older entries are appended after it, skipping exact
                ' duplicates, so the list stays ordered from most recent to oldest.
                If cmbDatei.Text.Length > 0 Then
                    ExportDateien.Add(cmbDatei.Text)
                End If
                For i As Integer = 0 To cmbDatei.Items.Count - 1
                    Dim Datei As String = CStr(cmbDatei.Items(i))
                    If ExportDateien.IndexOf(Datei) = -1 Then _
                        ExportDateien.Add(Datei)
                Next
                Einstellungen.ExportLetztePfadeRTF = ExportDateien
                Einstellungen.Speichern()
                MessageBox.Show(Übersetzen.Translate("ExportErfolgreich"), Übersetzen.Translate("Exportieren"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Setting DialogResult closes the modal dialog.
                DialogResult = Windows.Forms.DialogResult.OK
            Else
                MessageBox.Show(Übersetzen.Translate("FehlerBeimExport", Fehler), Übersetzen.Translate("Exportieren"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    Private Sub cmbDatei_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatei.Validated
        ' ChangeExtension replaces any extension or adds one, e.g. "rezepte.txt" becomes
        ' "rezepte.rtf".
        cmbDatei.Text = IO.Path.ChangeExtension(cmbDatei.Text, ".rtf")
    End Sub

    Private Sub chkEmail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEmail.CheckedChanged
        ' The target file is ignored in email mode, so its controls are disabled.
        cmbDatei.Enabled = Not chkEmail.Checked
        Label1.Enabled = Not chkEmail.Checked
        cmdWählen.Enabled = Not chkEmail.Checked
    End Sub

    Private Sub chkBilderExportieren_CheckedChanged(sender As Object, e As EventArgs) Handles chkBilderExportieren.CheckedChanged
        cmdKompression.Enabled = chkBilderExportieren.Checked
        chkOnlyFirstPicture.Enabled = chkBilderExportieren.Checked
        chkPicturesLast.Enabled = chkBilderExportieren.Checked
    End Sub

    Private Sub cmdKompression_Click(sender As Object, e As EventArgs) Handles cmdKompression.Click
        ' The current values are passed in so the dialog starts from them; they are only changed
        ' when the dialog returns OK.
        Using frm As New frmBildKompression(Qualität, Auflösung)
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Auflösung = frm.Auflösung
                Qualität = frm.Qualität
            End If
        End Using
    End Sub
End Class
