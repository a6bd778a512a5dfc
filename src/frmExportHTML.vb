''' <summary>
''' Dialog that exports a cookbook or chosen recipes as an HTML website into a chosen folder,
''' optionally zipped. The constructor creates the exporter once, fills the path list from saved
''' recent paths and proposes a target. The export button asks before overwriting, disables the form
''' and passes the path to Export on a new thread. EndExport then returns to the UI thread,
''' re-enables the form and, on success, saves the used path first in the recent list. Image quality
''' and resolution live in fields that the compression dialog sets and the exporter receives.
''' </summary>
Public Class frmExportHTML

    ''' <summary>
    ''' A value of -1 means no recompression was chosen; any value above -1 makes the large-image
    ''' label show "..." instead of a size.
    ''' </summary>
    Private Qualität As Integer = -1
    Private Auflösung As Drawing.Size

    ''' <summary>
    ''' Byte total from GetPictureSize(True), read once in the constructor and shown in MiB on the
    ''' large-image checkbox.
    ''' </summary>
    Private ReadOnly ExportBilderGröße As Long
    Private ReadOnly exporter As KochbuchLib.ExportHtml

    Private Sub cmdWählen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWählen.Click

        fbdWebseite.SelectedPath = cmbDatei.Text
        If fbdWebseite.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            cmbDatei.Text = fbdWebseite.SelectedPath
        End If

    End Sub

    Public Sub New(ByVal kochbuch As KochbuchLib.KochbuchData, ByVal auswahlRezepte As IList(Of KochbuchLib.Rezept))

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        ' Übersetzen
        Übersetzen.TranslateControl(Me)
        Text = Übersetzen.Translate("ExportAls", Übersetzen.Translate("ExportWebseite"))

        exporter = New KochbuchLib.ExportHtml(kochbuch, auswahlRezepte, Einstellungen.KochbuchBilderPfad, Einstellungen.KochbuchBilderThumbPfad)

        'Größe der Bilder im Webordner
        ExportBilderGröße = exporter.GetPictureSize(True)
        ' Bytes are divided by 1024^2 and rounded to two decimals, e.g. 1,572,864 bytes gives 1.5.
        chkGroßBilder.Text = Übersetzen.Translate("HtmlGroßeBilder", Math.Round(ExportBilderGröße / 1024 ^ 2, 2).ToString())

        For Each Exportpfad As String In Einstellungen.ExportLetztePfadeHTML
            cmbDatei.Items.Add(Exportpfad)
        Next

        ' With recent paths, a single chosen recipe gets its cleaned name under the parent
        ' directory of the newest path; otherwise the newest path itself is selected.
        If cmbDatei.Items.Count > 0 Then
            If auswahlRezepte IsNot Nothing AndAlso auswahlRezepte.Count = 1 Then
                'Namen des Rezeptes
                cmbDatei.Text = IO.Path.Combine(IO.Path.GetDirectoryName(cmbDatei.Items(0)), RemoveInvalidFileChars(auswahlRezepte(0).Name))
            Else
                cmbDatei.SelectedIndex = 0
            End If
        Else
            If auswahlRezepte IsNot Nothing AndAlso auswahlRezepte.Count = 1 Then
                'Namen des Rezeptes im Desktop
                cmbDatei.Text = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), RemoveInvalidFileChars(auswahlRezepte(0).Name))
            Else
                cmbDatei.Text = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), Übersetzen.Translate("KochbuchExportDatei"))
            End If
        End If

        ' When running on Mono, the marquee animation speed is set to 1000.
        If UpdateLib.Update.IsRunningOnMono() Then
            pgbExport.MarqueeAnimationSpeed = 1000
        End If

    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click

        ' A path of only spaces does nothing, with no message.
        If cmbDatei.Text.Trim().Length > 0 Then

            ' The path is treated as a folder: zip mode checks for "Kochbuch Webseite.zip" in it,
            ' otherwise for index.htm.
            If (chkZip.Checked AndAlso IO.File.Exists(IO.Path.Combine(cmbDatei.Text, "Kochbuch Webseite.zip"))) OrElse _
               (Not chkZip.Checked AndAlso IO.File.Exists(IO.Path.Combine(cmbDatei.Text, "index.htm"))) Then
                'Datei überschreiben?
                If MessageBox.Show(Übersetzen.Translate("ExportDateiExisiert"), Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            pgbExport.Visible = True
            ' Export reads the text box and checkboxes while it runs, so the disabled form keeps
            ' them from being changed until EndExport re-enables it.
            Enabled = False

            ' Thread with a parameterized start, hence Export takes Object and casts it back to
            ' String.
            Dim t As New Threading.Thread(AddressOf Export)
            t.Start(cmbDatei.Text)
        End If

    End Sub

    Private Sub Export(ByVal exportPfad As Object)
        Try
            exporter.ExportHTML(DirectCast(exportPfad, String), txtÜberschrift.Text, chkInhaltsverzeichnis.Checked, chkBilder.Checked, chkGroßBilder.Checked, Qualität, Auflösung, chkZip.Checked)
            ' An empty string tells EndExport the run succeeded.
            EndExport(String.Empty)

        Catch ex As Exception
            ' The leading carriage return puts the exception text on its own line in the error
            ' message.
            EndExport(vbCr & ex.Message)
        End Try
    End Sub

    Private Sub EndExport(ByVal Fehler As String)
        'Controls gehören zu einem anderen Thread
        If Me.InvokeRequired Then
            ' Re-enters EndExport on the UI thread through the dEndExport delegate.
            Me.Invoke(New dEndExport(AddressOf EndExport), Fehler)

        Else
            pgbExport.Visible = False
            Enabled = True

            If Fehler.Length = 0 Then
                'Erfolgreich	

                'Pfad speichern
                Dim Pfade As New List(Of String)
                ' The current path goes first, then earlier entries not already listed; e.g. text
                ' "C:\b" with items {"C:\a","C:\b"} saves {"C:\b","C:\a"}.
                If cmbDatei.Text.Length > 0 Then
                    Pfade.Add(cmbDatei.Text)
                End If
                For i As Integer = 0 To cmbDatei.Items.Count - 1
                    Dim Item As String = DirectCast(cmbDatei.Items(i), String)
                    If Pfade.IndexOf(Item) = -1 Then
                        Pfade.Add(Item)
                    End If
                Next
                Einstellungen.ExportLetztePfadeHTML = Pfade
                Einstellungen.Speichern()

                MessageBox.Show(Übersetzen.Translate("ExportErfolgreich"), Übersetzen.Translate("Exportieren"), MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' Setting DialogResult closes the modal dialog.
                DialogResult = Windows.Forms.DialogResult.OK
            Else
                'Fehler
                MessageBox.Show(Übersetzen.Translate("FehlerBeimExport", Fehler), Übersetzen.Translate("Exportieren"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End If
    End Sub

    Private Sub chkBilder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBilder.CheckedChanged

        ' Unchecking images also disables the large-image option and the compression button.
        chkGroßBilder.Enabled = chkBilder.Checked
        cmdKompression.Enabled = chkGroßBilder.Enabled AndAlso chkGroßBilder.Checked

    End Sub

    Private Sub cmdKompression_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKompression.Click

        Using f As New frmBildKompression(Qualität, Auflösung)
            If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Auflösung = f.Auflösung
                Qualität = f.Qualität

                If Qualität > -1 Then
                    'Endgröße unbekannt
                    chkGroßBilder.Text = Übersetzen.Translate("HtmlGroßeBilder", "...")
                Else
                    'Endgröße
                    chkGroßBilder.Text = Übersetzen.Translate("HtmlGroßeBilder", Math.Round(ExportBilderGröße / 1024 ^ 2, 2).ToString())
                End If
            End If
        End Using

    End Sub

    Private Sub chkGroßBilder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGroßBilder.CheckedChanged

        ' chkGroßBilder is disabled while images are off, so this handler only runs while images
        ' are included.
        cmdKompression.Enabled = chkGroßBilder.Checked

    End Sub

End Class
