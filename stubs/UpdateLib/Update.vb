' STAND-IN for the maker's updater library (ValdaVio.UpdateLib.Update) and its update server, which
' cannot be had here. It only looks whether the server offers a newer version and tells the user;
' it installs nothing, writes nothing to the registry and sends no statistics.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

''' <summary>
''' Looks for updates on a stand-in server.
''' </summary>
''' <remarks>
''' Server address: the first non-empty line of UpdateServer.txt (the updateServerFile passed to
''' New), else the first of updateServers. It is a folder URL, either file:// (e.g.
''' file:///srv/kochbuch/UpdateServer/newer/) or http on the loopback address (e.g.
''' http://127.0.0.1:8080/kochbuch/); a line that is no absolute URI is a folder path relative to
''' UpdateServer.txt. Other addresses count as not reachable: the stand-in never goes out to the
''' internet.
''' The folder offers:
'''   version.txt  its first non-empty line is the offered version, e.g. 4.1.0
'''   history.txt  optional; UTF-8 text shown as is by ShowUpdateHistoryDialog
''' </remarks>
Public Class Update

    Private ReadOnly Produkt As String
    Private ReadOnly AktuelleVersion As Version
    Private ReadOnly UpdateServerDatei As String
    Private ReadOnly UpdateServer As String()
    ' Captured here and again in SearchUpdateAsync, because the object may be made before the
    ' first form installs the Windows Forms context.
    Private ReadOnly UiKontext As SynchronizationContext
    Private Deutsch As Boolean = Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName = "de"
    Private ProduktName As String

    ''' <summary>
    ''' Never raised by the stand-in, since it installs nothing.
    ''' </summary>
    Public Event Restarting(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Raised on the UI thread when the server offers a newer version. OverlayUi shows it.
    ''' </summary>
    Friend Event UpdateFound(version As Version)

    Public Sub New(productName As String, executableName As String, currentVersion As Version, applicationPath As String, uninstallPath As String, updateServerFile As String, updateServers As String(), installationId As String)
        Produkt = productName
        ProduktName = productName
        AktuelleVersion = currentVersion
        UpdateServerDatei = updateServerFile
        UpdateServer = updateServers
        UiKontext = SynchronizationContext.Current
    End Sub

    Public Property CurrentReleaseChannel As String
    Public Property StatisticsServer As String
    Public Property ProductFlavor As String

    Public ReadOnly Property ReleaseChannels As IList(Of String) = New ReadOnlyCollection(Of String)({"stable"})

    Public Shared Function IsRunningOnMono() As Boolean
        Return Type.GetType("Mono.Runtime") IsNot Nothing
    End Function

    ''' <summary>
    ''' The stand-in installs nothing, so the program always goes on starting.
    ''' </summary>
    Public Function InstallUpdate() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Chooses German texts for "German"/"Deutsch", English ones otherwise.
    ''' </summary>
    Public Sub Translate(languageName As String, translatedProductName As String)
        Deutsch = String.Equals(languageName, "German", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(languageName, "Deutsch", StringComparison.OrdinalIgnoreCase)
        ProduktName = If(String.IsNullOrEmpty(translatedProductName), Produkt, translatedProductName)
    End Sub

    Public Sub SetUninstallInfoInRegistry(uninstallKeyName As String)
        ' Nothing to do on this machine: the stand-in installs nothing and keeps out of the registry.
    End Sub

    ''' <summary>
    ''' Fetches version.txt on a background thread and reports on the UI thread: a newer version
    ''' goes to the OverlayUi (or a message box when none listens and the user asked); when the
    ''' user asked, "no update" and "server not reachable" are shown in a message box.
    ''' </summary>
    Public Sub SearchUpdateAsync(userInitiated As Boolean)
        Dim Kontext = If(SynchronizationContext.Current, UiKontext)
        Dim Suche As New Thread(
            Sub()
                Dim Angebot As Version = Nothing
                Try
                    Angebot = Version.Parse(ErsteZeile(Lade("version.txt")))
                Catch
                    ' Not reachable, missing or unreadable: Angebot stays Nothing.
                End Try
                If Kontext Is Nothing Then
                    Melde(Angebot, userInitiated)
                Else
                    Kontext.Post(Sub(state) Melde(Angebot, userInitiated), Nothing)
                End If
            End Sub)
        Suche.IsBackground = True
        Suche.Start()
    End Sub

    ''' <summary>
    ''' Shows the server's history.txt in a small dialog, or a message when there is none.
    ''' </summary>
    Public Sub ShowUpdateHistoryDialog(owner As IWin32Window)
        Dim Verlauf As String = Nothing
        Try
            Verlauf = Lade("history.txt")
        Catch
        End Try
        If String.IsNullOrWhiteSpace(Verlauf) Then
            MessageBox.Show(owner, Texte("KeinVerlauf"), ProduktName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Using Dialog As New Form, Anzeige As New TextBox, OK As New Button
            Dialog.Text = Texte("Verlauf")
            Dialog.Size = New Size(480, 360)
            Dialog.StartPosition = FormStartPosition.CenterParent
            Dialog.MinimizeBox = False
            Dialog.MaximizeBox = False
            Dialog.ShowInTaskbar = False
            Anzeige.Multiline = True
            Anzeige.ReadOnly = True
            Anzeige.ScrollBars = ScrollBars.Vertical
            Anzeige.Dock = DockStyle.Fill
            Anzeige.Text = Verlauf.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
            OK.Text = "OK"
            OK.Dock = DockStyle.Bottom
            OK.DialogResult = DialogResult.OK
            ' Fill first, then Bottom: docking takes the last added control first.
            Dialog.Controls.Add(Anzeige)
            Dialog.Controls.Add(OK)
            Dialog.AcceptButton = OK
            Dialog.CancelButton = OK
            Anzeige.Select(0, 0)
            Dialog.ShowDialog(owner)
        End Using
    End Sub

#Region "Hilfsfunktionen"
    ''' <summary>
    ''' The text shown for a newer version, also used by OverlayUi.
    ''' </summary>
    Friend Function NeueVersionText(version As Version) As String
        Return String.Format(Texte("NeueVersion"), VersionText(version), ProduktName)
    End Function

    ''' <summary>
    ''' Runs on the UI thread with the result of the search; Nothing means not reachable.
    ''' </summary>
    Private Sub Melde(angebot As Version, userInitiated As Boolean)
        If angebot Is Nothing Then
            If userInitiated Then MessageBox.Show(Texte("NichtErreichbar"), ProduktName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf Vierstellig(angebot) > Vierstellig(AktuelleVersion) Then
            If UpdateFoundEvent IsNot Nothing Then
                RaiseEvent UpdateFound(angebot)
            ElseIf userInitiated Then
                MessageBox.Show(NeueVersionText(angebot), ProduktName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        ElseIf userInitiated Then
            MessageBox.Show(String.Format(Texte("KeinUpdate"), ProduktName, VersionText(AktuelleVersion)), ProduktName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Missing parts count as 0, so 4.0.0 and 4.0.0.0 are equal.
    ''' </summary>
    Private Shared Function Vierstellig(v As Version) As Version
        Return New Version(v.Major, v.Minor, Math.Max(v.Build, 0), Math.Max(v.Revision, 0))
    End Function

    ''' <summary>
    ''' Three parts unless the fourth is set: 4.0.0.0 is shown as 4.0.0.
    ''' </summary>
    Private Shared Function VersionText(v As Version) As String
        Dim Voll = Vierstellig(v)
        Return Voll.ToString(If(Voll.Revision = 0, 3, 4))
    End Function

    Private Shared Function ErsteZeile(text As String) As String
        For Each Zeile In text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            If Zeile.Trim <> "" Then Return Zeile.Trim
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The server folder: UpdateServer.txt's first non-empty line, else the first address passed
    ''' to New. It always ends with "/".
    ''' </summary>
    Private Function ServerAdresse() As Uri
        Dim Adresse As String = Nothing
        If Not String.IsNullOrEmpty(UpdateServerDatei) AndAlso File.Exists(UpdateServerDatei) Then
            Adresse = ErsteZeile(File.ReadAllText(UpdateServerDatei, Encoding.UTF8))
        End If
        If String.IsNullOrEmpty(Adresse) AndAlso UpdateServer IsNot Nothing AndAlso UpdateServer.Length > 0 Then Adresse = UpdateServer(0)
        If String.IsNullOrEmpty(Adresse) Then Return Nothing
        Dim Ziel As Uri = Nothing
        If Not Uri.TryCreate(Adresse, UriKind.Absolute, Ziel) Then
            Ziel = New Uri(Path.GetFullPath(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(UpdateServerDatei)), Adresse)))
        End If
        If Not Ziel.AbsoluteUri.EndsWith("/", StringComparison.Ordinal) Then Ziel = New Uri(Ziel.AbsoluteUri & "/")
        Return Ziel
    End Function

    ''' <summary>
    ''' Reads one file of the server folder. Throws when it can't be had.
    ''' </summary>
    Private Function Lade(name As String) As String
        Dim Basis = ServerAdresse()
        If Basis Is Nothing Then Throw New WebException("No update server given.")
        Dim Ziel As New Uri(Basis, name)
        If Ziel.IsFile Then Return File.ReadAllText(Ziel.LocalPath, Encoding.UTF8)
        If Ziel.IsLoopback AndAlso (Ziel.Scheme = Uri.UriSchemeHttp OrElse Ziel.Scheme = Uri.UriSchemeHttps) Then
            Using Client As New WebClient
                Client.Encoding = Encoding.UTF8
                Return Client.DownloadString(Ziel)
            End Using
        End If
        Throw New WebException("The stand-in only reads file:// and loopback addresses: " & Ziel.ToString)
    End Function

    Private Function Texte(schlüssel As String) As String
        Select Case schlüssel
            Case "NeueVersion"
                Return If(Deutsch, "Version {0} von {1} ist verfügbar.", "Version {0} of {1} is available.")
            Case "KeinUpdate"
                Return If(Deutsch, "{0} ist auf dem neuesten Stand (Version {1}).", "{0} is up to date (version {1}).")
            Case "NichtErreichbar"
                Return If(Deutsch, "Der Update-Server ist nicht erreichbar.", "The update server cannot be reached.")
            Case "Verlauf"
                Return If(Deutsch, "Update-Verlauf", "Update history")
            Case Else ' "KeinVerlauf"
                Return If(Deutsch, "Es ist kein Update-Verlauf verfügbar.", "No update history is available.")
        End Select
    End Function
#End Region

End Class
