' Exports the selected recipes, or the whole cookbook when no single recipe is chosen, to a LaTeX
' .tex file, or writes it to the temp folder and sends it by email. The constructor fills the path
' box from the remembered paths and proposes a file name. The export click checks the input,
' disables the form and starts a worker thread running Export. Export always finishes through
' EndExport, which moves back to the UI thread, re-enables the form and, on success, saves the
' path history.
Imports System.IO

Public Class frmExportLatex
    Private ReadOnly AuswahlRezepte As IList(Of KochbuchLib.Rezept)
    Private ReadOnly kochbuch As KochbuchLib.KochbuchData

    Public Sub New(ByVal kochbuch As KochbuchLib.KochbuchData, ByVal AuswahlRezepte As IList(Of KochbuchLib.Rezept))

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.AuswahlRezepte = AuswahlRezepte

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Übersetzen.TranslateControl(Me)
        Me.kochbuch = kochbuch

        sfdExport.Filter = Übersetzen.Translate("ExportFilterLatex") + " (*.tex)|*.tex"
        Text = Übersetzen.Translate("ExportAls", Übersetzen.Translate("ExportLatex"))
        For Each f As String In Einstellungen.ExportLetztePfadeLatex
            Me.cmbDatei.Items.Add(f)
        Next

        ' With one recipe, the file is named after it; otherwise the last used path or a
        ' translated default name is proposed. For example, a first entry C:\Docs\alt.tex and the
        ' recipe Brot give C:\Docs\Brot.tex.
        If cmbDatei.Items.Count > 0 Then
            If AuswahlRezepte IsNot Nothing AndAlso AuswahlRezepte.Count = 1 Then
                cmbDatei.Text = Path.Combine(Path.GetDirectoryName(CStr(cmbDatei.Items(0))), RemoveInvalidFileChars(AuswahlRezepte(0).Name) & ".tex")
            Else
                cmbDatei.SelectedIndex = 0
            End If
        Else
            If AuswahlRezepte IsNot Nothing AndAlso AuswahlRezepte.Count = 1 Then
                cmbDatei.Text = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), RemoveInvalidFileChars(AuswahlRezepte(0).Name) & ".tex")
            Else
                cmbDatei.Text = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), Übersetzen.Translate("KochbuchExportDatei")) & ".tex"
            End If
        End If
        If UpdateLib.Update.IsRunningOnMono() Then pgbExport.MarqueeAnimationSpeed = 1000
    End Sub


    Private Sub cmdWählen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWählen.Click
        ' GetDirectoryName can throw on a malformed path; the empty Catch then keeps the dialog's
        ' previous initial directory.
        Try
            sfdExport.InitialDirectory = IO.Path.GetDirectoryName(cmbDatei.Text)
        Catch
        End Try
        sfdExport.FileName = cmbDatei.Text
        If sfdExport.ShowDialog(Me) = DialogResult.OK Then
            cmbDatei.Text = sfdExport.FileName
        End If
    End Sub

    Private Sub cmdExport_Click(sender As Object, e As System.EventArgs) Handles cmdExport.Click
        ' The checks apply only to file mode. The export stops on a blank path, or when the file
        ' exists and the user does not confirm overwriting it.
        If chkEmail.Checked = False AndAlso (cmbDatei.Text.Trim.Length <= 0 OrElse (File.Exists(cmbDatei.Text) AndAlso MessageBox.Show(Übersetzen.Translate("ExportDateiExisiert"), Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes)) Then Exit Sub

        pgbExport.Visible = True
        ' The form stays disabled while the thread runs, which blocks a second start; EndExport
        ' enables it again.
        Enabled = False

        Dim t As New Threading.Thread(AddressOf Export)
        t.Start(cmbDatei.Text)
    End Sub

    Private Sub Export(ByVal exportDatei As Object)
        Try
            Dim pfad As String
            If chkEmail.Checked = False Then
                pfad = CStr(exportDatei)
            Else
                ' GetTempPath ends with a separator, so the name can be appended directly.
                pfad = Path.GetTempPath
                If AuswahlRezepte IsNot Nothing AndAlso AuswahlRezepte.Count = 1 Then
                    pfad &= RemoveInvalidFileChars(AuswahlRezepte(0).Name)
                Else
                    pfad &= Übersetzen.Translate("KochbuchExportDatei")
                End If
                pfad &= ".tex"
            End If

            Dim exporter As New KochbuchLib.ExportLatex(kochbuch, AuswahlRezepte, Einstellungen.KochbuchBilderPfad, Einstellungen.KochbuchBilderThumbPfad)
            exporter.Export(pfad)
            If chkEmail.Checked Then
                ' If the file is too large for email, the user is asked, with No as the default.
                ' The size is shown in MB: 3670016 bytes become 3.5.
                If exporter.IsEmailSizeOk() = True OrElse MessageBox.Show(Übersetzen.Translate("MailZuGroß", Math.Round(exporter.GetExportSize() / 1024 / 1024, 2).ToString()), Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    exporter.SendEmail(Übersetzen.Translate("EmailBodyLatex"))
                End If
            End If

            ' An empty string signals success to EndExport.
            EndExport(String.Empty)
        Catch ex As Exception
            ' The leading vbCr keeps the text non-empty even for an empty message, so EndExport
            ' still takes the error branch.
            EndExport(vbCr & ex.Message)
        End Try
    End Sub

    Private Sub EndExport(ByVal Fehler As String)
        ' Export calls this from the worker thread; Invoke runs it again on the UI thread and
        ' waits for it.
        If InvokeRequired Then
            Invoke(New dEndExport(AddressOf EndExport), New Object() {Fehler})
            Exit Sub
        End If

        pgbExport.Visible = False
        Enabled = True
        If Fehler.Length = 0 Then
            ' The current path goes first, followed by the older entries with duplicates dropped.
            ' For example, text B with items A, B is stored as B, A.
            Dim l As New List(Of String)
            If cmbDatei.Text.Length > 0 Then l.Add(cmbDatei.Text)
            For i = 0 To cmbDatei.Items.Count - 1
                Dim s = CStr(cmbDatei.Items(i))
                If l.IndexOf(s) = -1 Then l.Add(s)
            Next
            Einstellungen.ExportLetztePfadeLatex = l
            Einstellungen.Speichern()
            MessageBox.Show(Übersetzen.Translate("ExportErfolgreich"), Übersetzen.Translate("Exportieren"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            MessageBox.Show(Übersetzen.Translate("FehlerBeimExport", Fehler), Übersetzen.Translate("Exportieren"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub cmbDatei_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles cmbDatei.Validated
        ' The extension is always forced: "brot" and "brot.txt" both become "brot.tex".
        cmbDatei.Text = Path.ChangeExtension(cmbDatei.Text, ".tex")
    End Sub

    Private Sub chkEmail_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEmail.CheckedChanged
        ' In email mode the file goes to the temp folder, so the path controls are disabled.
        cmbDatei.Enabled = Not chkEmail.Checked
        Label1.Enabled = cmbDatei.Enabled
        cmdWählen.Enabled = cmbDatei.Enabled
    End Sub
End Class
