' Exports the given recipes to a .reze or .zip file, or to a zip in the temp folder that is then
' sent by email. The constructor fills the path box from the saved recent paths and measures the
' picture size once. The checkbox handlers keep the file extension and the enabled controls in
' step with the chosen options. The export button starts a background thread running Export, which
' reports back through EndExport on the UI thread. EndExport saves the recent paths and closes the
' dialog with OK on success.
Imports System.IO
Imports System.Threading
Imports ValdaVio.KochbuchLib

Public Class frmExport

    Private ReadOnly AuswahlRezepte As IList(Of Rezept)
    Private ReadOnly kochbuch As KochbuchData
    ''' <summary>
    ''' -1 means no picture compression was chosen; cmdKompression_Click sets it together with
    ''' Auflösung, and both are handed unchanged to ExportReze.
    ''' </summary>
    Private Qualität As Integer = -1
    Private Auflösung As Size
    ''' <summary>
    ''' Picture size in bytes, measured once in the constructor and shown in megabytes in the
    ''' chkBilder label.
    ''' </summary>
    Private ReadOnly ExportBilderGröße As Long

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        ' Without email an empty or blank path aborts silently; with email the path box is
        ' ignored, because Export builds its own temp path.
        If chkEmail.Checked = False AndAlso cmbDatei.Text.Trim.Length <= 0 Then Return
        If chkEmail.Checked = False AndAlso IO.File.Exists(cmbDatei.Text) Then
            If MessageBox.Show(Übersetzen.Translate("ExportDateiExisiert"), Me.Text, MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Return
        End If
        pgbExport.Visible = True
        ' The form stays disabled while Export reads the checkbox states; EndExport re-enables it
        ' on both success and failure.
        Me.Enabled = False
        Dim ThreadExport As New Thread(AddressOf Export)
        ' The path travels as the single Object argument that a parameterized thread start
        ' accepts.
        ThreadExport.Start(cmbDatei.Text)
    End Sub

    Private Sub Export(ByVal exportDatei As Object)
        Dim DateiExporte As String
        If chkEmail.Checked = False Then
            DateiExporte = DirectCast(exportDatei, String)
        Else
            ' For email the zip goes to the temp folder and is named after the recipe when exactly
            ' one is given, otherwise after the translated default name.
            DateiExporte = IO.Path.GetTempPath()
            If AuswahlRezepte IsNot Nothing AndAlso AuswahlRezepte.Count = 1 Then
                DateiExporte &= RemoveInvalidFileChars(AuswahlRezepte(0).Name)
            Else
                DateiExporte &= Übersetzen.Translate("KochbuchExportDatei")
            End If
            DateiExporte &= ".zip"
        End If
        Try
            Dim Exporter As New ExportReze(kochbuch, AuswahlRezepte, Einstellungen.KochbuchBilderPfad,
                                         Einstellungen.KochbuchBilderThumbPfad)
            Exporter.ExportReze(DateiExporte, chkMenüs.Checked, chkBilder.Checked, Auflösung, Qualität, chkZip.Checked)
            If chkEmail.Checked Then
                ' The size question is only shown when IsEmailSizeOk is false; e.g. 5,242,880
                ' bytes / 1024 / 1024 = 5 MB. No is the default button.
                If Exporter.IsEmailSizeOk OrElse
                        MessageBox.Show(Übersetzen.Translate("MailZuGroß",
                                New String() {Math.Round(Exporter.GetExportSize/1024/1024, 2).ToString}), Me.Text,
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) =
                        Windows.Forms.DialogResult.Yes Then
                    Exporter.SendEmail(Übersetzen.Translate("EmailBodyReze"))
                End If
            End If
            ' An empty string tells EndExport that the export succeeded.
            EndExport(String.Empty)
        Catch ex As SaveKochbuchException
            ' Only SaveKochbuchException becomes an error dialog; vbCr puts its message on its own
            ' line inside the translated text.
            EndExport(vbCr & ex.Message)
        End Try
    End Sub

    Private Sub EndExport(ByVal Fehler As String)
        If Me.InvokeRequired Then
            ' Called from the export thread, this re-enters EndExport on the UI thread with the
            ' same argument.
            Me.Invoke(New dEndExport(AddressOf EndExport), New Object() {Fehler})
        Else
            pgbExport.Visible = False
            Me.Enabled = True
            If Fehler.Length = 0 Then
                ' The current path goes first, then the older entries without duplicates, so item
                ' 0 is the newest path; the constructor uses it as the next default.
                Dim Pfade As New List(Of String)
                If cmbDatei.Text.Length > 0 Then
                    Pfade.Add(cmbDatei.Text)
                End If
                For Index As Integer = 0 To cmbDatei.Items.Count - 1
                    Dim Eintrag As String = DirectCast(cmbDatei.Items(Index), String)
                    If Pfade.IndexOf(Eintrag) = -1 Then
                        Pfade.Add(Eintrag)
                    End If
                Next
                Einstellungen.ExportLetztePfadeREZE = Pfade
                Einstellungen.Speichern()
                MessageBox.Show(Übersetzen.Translate("ExportErfolgreich"), Übersetzen.Translate("Exportieren"),
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Setting DialogResult closes the modal dialog.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                MessageBox.Show(Übersetzen.Translate("FehlerBeimExport", Fehler), Übersetzen.Translate("Exportieren"),
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    Private Sub cmdWählen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdWählen.Click
        Try
            ' GetDirectoryName throws on malformed path text; the error is swallowed and the
            ' dialog keeps its previous folder.
            sfdExport.InitialDirectory = Path.GetDirectoryName(cmbDatei.Text)
        Catch
        End Try
        sfdExport.FileName = cmbDatei.Text
        ' Filter 1 is *.reze and filter 2 is *.zip, matching the filter string built in the
        ' constructor.
        If chkZip.Checked Then
            sfdExport.FilterIndex = 2
        Else
            sfdExport.FilterIndex = 1
        End If
        If sfdExport.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            cmbDatei.Text = sfdExport.FileName
            ' Setting chkZip here fires CheckFileExtension, which rewrites the extension to match
            ' the chosen filter.
            Select Case sfdExport.FilterIndex
                Case 1
                    chkZip.Checked = False
                Case 2
                    chkZip.Checked = True
            End Select
        End If
    End Sub

    Sub New(ByVal AuswahlRezepte As IList(Of Rezept), ByVal kochbuch As KochbuchData)
        InitializeComponent()
        Me.kochbuch = kochbuch
        Me.AuswahlRezepte = AuswahlRezepte
        Übersetzen.TranslateControl(Me)
        sfdExport.Filter =
            Übersetzen.Translate("ImportFilterKochbuchDateien") & " (*.reze)|*.reze|" &
            Übersetzen.Translate("ImportFilterZipDateien") & " (*.zip)|*.zip"
        Me.Text = Übersetzen.Translate("ExportAls", Übersetzen.Translate("ExportKochbuchDatei"))
        Dim ExportBilder As New ExportReze(kochbuch, AuswahlRezepte, Einstellungen.KochbuchBilderPfad,
                                           Einstellungen.KochbuchBilderThumbPfad)
        ExportBilderGröße = ExportBilder.GetPictureSize(False)
        chkBilder.Text = Übersetzen.Translate("BilderExportieren", Math.Round(ExportBilderGröße/2 ^ 20, 2).ToString)
        For Each Pfad As String In Einstellungen.ExportLetztePfadeREZE
            cmbDatei.Items.Add(Pfad)
        Next
        If cmbDatei.Items.Count > 0 Then
            If AuswahlRezepte IsNot Nothing AndAlso AuswahlRezepte.Count = 1 Then
                ' With a path history, a single recipe is placed in the folder of the newest path;
                ' otherwise the newest path is reused with .reze, e.g. "C:\x\Buch.zip" becomes
                ' "C:\x\Buch.reze".
                cmbDatei.Text = Path.Combine(Path.GetDirectoryName(CStr(cmbDatei.Items(0))),
                                             RemoveInvalidFileChars(AuswahlRezepte(0).Name) & ".reze")
            Else
                cmbDatei.Text = Path.ChangeExtension(CStr(cmbDatei.Items(0)), ".reze")
            End If
        ElseIf AuswahlRezepte IsNot Nothing AndAlso AuswahlRezepte.Count = 1 Then
            ' Without a history the file goes to the desktop.
            cmbDatei.Text = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & Path.DirectorySeparatorChar _
                  & RemoveInvalidFileChars(AuswahlRezepte(0).Name) & ".reze"
        Else
            cmbDatei.Text = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & Path.DirectorySeparatorChar _
                & Übersetzen.Translate("KochbuchExportDatei") & ".reze"
        End If
        If ValdaVio.UpdateLib.Update.IsRunningOnMono() Then
            ' The marquee speed is only changed when running on Mono.
            pgbExport.MarqueeAnimationSpeed = 1000
        End If
    End Sub

    Private Sub chkEmail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEmail.CheckedChanged
        If chkEmail.Checked Then
            ' Email always sends a zip, so the zip option and the file controls are locked while
            ' it is checked.
            chkZip.Checked = True
        End If
        chkZip.Enabled = Not chkEmail.Checked
        cmbDatei.Enabled = Not chkEmail.Checked
        Label1.Enabled = Not chkEmail.Checked
        cmdWählen.Enabled = Not chkEmail.Checked
    End Sub

    ''' <summary>
    ''' Runs on validation of the path box and on every zip toggle; ChangeExtension replaces only
    ''' the last extension, e.g. "a.reze" becomes "a.zip".
    ''' </summary>
    Private Sub CheckFileExtension(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatei.Validated, chkZip.CheckedChanged
        If chkZip.Checked Then
            cmbDatei.Text = Path.ChangeExtension(cmbDatei.Text, ".zip")
        Else
            cmbDatei.Text = Path.ChangeExtension(cmbDatei.Text, ".reze")
        End If
    End Sub

    Private Sub cmdKompression_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdKompression.Click
        Using frm As New frmBildKompression(Qualität, Auflösung)
            If frm.ShowDialog(Me) = DialogResult.OK Then
                Auflösung = frm.Auflösung
                Qualität = frm.Qualität
                ' Once compression is chosen the output size is unknown, so "..." is shown;
                ' resetting to -1 restores the measured size.
                If Qualität > -1 Then
                    chkBilder.Text = Übersetzen.Translate("BilderExportieren", "...")
                Else
                    chkBilder.Text = Übersetzen.Translate("BilderExportieren", Math.Round(ExportBilderGröße/2 ^ 20, 2).ToString)
                End If
            End If
        End Using
    End Sub

    Private Sub chkBilder_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles chkBilder.CheckedChanged
        ' Compression settings only matter when pictures are exported.
        cmdKompression.Enabled = chkBilder.Checked
    End Sub
End Class
