''' <summary>
''' Shows a web info page in a dialog only after a background check finds it online, either for a
''' named document (sync info) or for an Advent day. Both ShowIfOnline overloads store the owner
''' form and page name, then start a BackgroundWorker. Worker_DoWork tries the page in the program
''' language, then the page without language suffix, and returns the URL that answered.
''' Worker_Completed saves settings, navigates and opens the form modally; if both requests fail the
''' form stays hidden. syncroInfo picks which flag the do-not-show box sets.
''' </summary>
Public Class frmAdvent
    Private kochbuchForm As formKochbuch
    Private document As String
    Private adventIndex As Integer
    Private syncroInfo As Boolean

    Public Sub New()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Übersetzen.TranslateControl(Me)
    End Sub

    Public Sub ShowIfOnline(Parent As formKochbuch, document As String)
        kochbuchForm = Parent
        Me.document = document
        syncroInfo = True

        Dim worker As ComponentModel.BackgroundWorker = New ComponentModel.BackgroundWorker()
        AddHandler worker.DoWork, AddressOf Worker_DoWork
        AddHandler worker.RunWorkerCompleted, AddressOf Worker_Completed
        worker.RunWorkerAsync()
    End Sub

    Public Sub ShowIfOnline(parent As formKochbuch, adventIndex As Integer)
        kochbuchForm = parent
        Me.adventIndex = adventIndex
        ' Index 3, for example, gives the page name advent3.
        document = "advent" & adventIndex.ToString
        syncroInfo = False

        cmdSyncro.Visible = False
        Label1.Visible = False

        Dim worker As ComponentModel.BackgroundWorker = New ComponentModel.BackgroundWorker()
        AddHandler worker.DoWork, AddressOf Worker_DoWork
        AddHandler worker.RunWorkerCompleted, AddressOf Worker_Completed
        worker.RunWorkerAsync()
    End Sub

    Private Sub Worker_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs)
        'Test, ob Infoseite online
        Dim wClient As New Net.WebClient()
        Dim url As String

        ' The language is lowercased, so a setting of DE asks for the page name followed by
        ' _de.htm.
        url = "https://app.rezeptdienst.example/" & document & "_" & Einstellungen.ProgrammSprache.ToLowerInvariant & ".htm"

        Try
            wClient.OpenRead(url).Close()
        Catch ex As Net.WebException
            'Sprachdatei nicht vorhanden - Standard-Syncro-Info anzeigen
            url = "https://app.rezeptdienst.example/" & document & ".htm"
            ' An exception here is not caught, so it reaches Worker_Completed as e.Error and no
            ' dialog appears.
            wClient.OpenRead(url).Close()
        End Try

        e.Result = url
    End Sub

    Private Sub Worker_Completed(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        If Not e.Cancelled Then
            ' Any error from the worker, including one from the first request that is not a
            ' WebException, skips the dialog.
            If e.Error Is Nothing Then
                Dim url As String = DirectCast(e.Result, String)

                ' Stores the year times ten plus the index, so index 3 adds 3. A page opened for a
                ' document leaves the Advent progress as it is.
                If Not syncroInfo Then Einstellungen.Advent = Date.Now.Year * 10 + adventIndex
                Einstellungen.Speichern()

                WebBrowser1.Navigate(url)
                ' Opened modally over the main form; ShowIfOnline has already returned, as it only
                ' starts the worker.
                ShowDialog(Me.kochbuchForm)
            End If
        End If
    End Sub

    Private Sub cmdSyncro_Click(sender As System.Object, e As System.EventArgs) Handles cmdSyncro.Click
        kochbuchForm.ShowServerSettings()
    End Sub

    Private Sub WebBrowser1_Navigating(sender As System.Object, e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating
        ' Pages on the info host load in the browser; every other target is cancelled, and only
        ' http, https and mailto links go to OpenWithShell, so other schemes do nothing.
        If Not e.Url.Host = "www.infoseite.example" Then
            e.Cancel = True
            If e.Url.Scheme = Uri.UriSchemeHttp OrElse e.Url.Scheme = Uri.UriSchemeHttps OrElse e.Url.Scheme = Uri.UriSchemeMailto Then
                OpenWithShell(e.Url.AbsoluteUri)
            End If
        End If
    End Sub

    Private Sub frmAdvent_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The tick hides only the kind of page shown: the sync hint or the Advent pages.
        If chkDoNotShowAgain.Checked Then
            If syncroInfo Then
                Einstellungen.HideSyncroHinweis = True
            Else
                Einstellungen.HideAdvent = True
            End If
            Einstellungen.Speichern()
        End If
    End Sub
End Class
