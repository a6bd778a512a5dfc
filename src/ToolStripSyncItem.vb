' Shows the synchronization state of a recipe book's server as a tool strip item whose icon,
' tooltip and context menu follow the server's events. AttachSyncServer takes a KochbuchManager
' and picks up its current server through the same handler that later follows ServerChanged;
' replacing or clearing the WithEvents server field stops the old server's events. RefreshImage
' picks an icon and stores a translation key in serverStateText, which RefreshTooltip translates
' afterwards, so the image is refreshed before the tooltip. Menu actions go back to the host
' through the three delegates passed to the constructor.
Imports System.Text
Imports ValdaVio.KochbuchLib

Public Class ToolStripSyncItem
    Private Shadows WithEvents kochbuch As KochbuchManager
    ''' <summary>
    ''' Untranslated key for the tooltip's state line, set by RefreshImage; empty when logged in and
    ''' not near expiry, which leaves that line out.
    ''' </summary>
    Private serverStateText As String

    Private ReadOnly selectRecipes As RefreshAndSelectRecipesDelegate
    ''' <summary>
    ''' Allows the context menu to select a recipe (e.g. when the first conflict is selected).
    ''' </summary>
    Private ReadOnly selectRezept As SelectRezeptDelegate

    ''' <summary>
    ''' Shows a dialog with settings for the synchronization server.
    ''' </summary>
    Private ReadOnly showServerSettings As ShowServerSettingsDelegate

    Private WithEvents server As KochbuchServer

    Public Sub New(ByVal selectRecipes As RefreshAndSelectRecipesDelegate, ByVal selectRezept As SelectRezeptDelegate, ByVal showServerSettings As ShowServerSettingsDelegate)
        InitializeComponent()
        ' Hidden until a manager with an enabled server is attached; RefreshVisibility decides
        ' from then on.
        Visible = False
        Me.selectRecipes = selectRecipes
        Me.selectRezept = selectRezept
        Me.showServerSettings = showServerSettings
    End Sub

    Public Sub AttachSyncServer(ByVal kochbuch As KochbuchManager)
        If kochbuch Is Nothing Then
            Throw New ArgumentNullException("kochbuch")
        End If

        DetachServer()
        Me.kochbuch = kochbuch
        ' Runs the ServerChanged handler by hand, since no event fires for the server the manager
        ' already has.
        kochbuch_ServerChanged(kochbuch.Server)
    End Sub

    Public Sub DetachServer()
        If kochbuch IsNot Nothing Then
            kochbuch = Nothing
            server = Nothing
            RefreshVisibility()
        End If
    End Sub

    Private Sub RefreshVisibility()
        Me.Visible = (kochbuch IsNot Nothing AndAlso server IsNot Nothing AndAlso server.Enabled)
    End Sub

    Public Sub ÜbersetzeSyncIcon()
        ' Only the tooltip holds translated text and serverStateText keeps the key, so
        ' retranslating needs no image refresh.
        If kochbuch IsNot Nothing Then RefreshTooltip()
    End Sub

    Private Sub server_EnabledChanged(ByVal enabled As Boolean) Handles server.EnabledChanged
        ' Passes False for loggedIn, so an online server near expiry shows the expiry icon and
        ' otherwise the connecting icon.
        RefreshImage(server.ServerState, False)
        RefreshTooltip()
        RefreshVisibility()
    End Sub

    Private Sub server_LoginResult(ByVal token As String, ByVal loggedIn As Boolean, ByVal [error] As Exception) Handles server.LoginResult
        RefreshImage(server.ServerState, loggedIn)
        RefreshTooltip()

        ' A DaysLeft of Nothing compares to Nothing here, which counts as False.
        If server.DaysLeft < 0 OrElse server.PushDisabled Then
            Dim hinweisZeit = mdlKochbuch.Einstellungen.SyncLetzterAbgelaufenHinweis
            Dim now As Date = Date.Now
            ' Shows the dialog at most once every five days, e.g. last shown on the 1st, a login
            ' on the 4th stays quiet and one on the 7th shows it again; a stored time in the
            ' future also counts as due.
            If now < hinweisZeit OrElse now > hinweisZeit.AddDays(5) Then
                mdlKochbuch.Einstellungen.SyncLetzterAbgelaufenHinweis = now
                mdlKochbuch.Einstellungen.Speichern()
                Using form As New frmSyncroExpired(server)
                    ' Abort in the dialog turns synchronization off in the settings.
                    If form.ShowDialog() = DialogResult.Abort Then
                        mdlKochbuch.Einstellungen.SyncEnabled = False
                        mdlKochbuch.Einstellungen.Speichern()
                    End If
                End Using
            End If
        End If
    End Sub

    Private Sub server_StateChanged(ByVal serverState As ValdaVio.KochbuchLib.NetworkState) Handles server.ServerStateChanged
        RefreshImage()
        RefreshTooltip()
        mnuDeletedRecipes.Enabled = serverState = NetworkState.Online
    End Sub

    Private Sub RefreshImage() Handles server.RefreshComplete, server.NewConflict
        If server IsNot Nothing Then
            RefreshImage(server.ServerState, server.LoggedIn)
        Else
            ' Without a server this takes the Offline case, which never reads server; the Online
            ' case reads server.DaysLeft.
            RefreshImage(NetworkState.Offline, False)
        End If
    End Sub

    Private Sub RefreshImage(ByVal serverState As NetworkState, ByVal loggedIn As Boolean)
        Dim img As Image
        Select Case serverState
            Case NetworkState.Online
                ' Expiry wins over login state: DaysLeft 3 gives SyncLäuftBaldAb, -1 gives
                ' SyncAbgelaufen, both with the SyncAblauf icon.
                If server.DaysLeft.HasValue AndAlso server.DaysLeft < 5 Then
                    If server.DaysLeft < 0 Then
                        serverStateText = "SyncAbgelaufen"
                    Else
                        serverStateText = "SyncLäuftBaldAb"
                    End If
                    img = My.Resources.SyncAblauf
                ElseIf loggedIn Then
                    serverStateText = String.Empty
                    img = My.Resources.SyncOk
                Else
                    serverStateText = "VerbindungsAufbau"
                    img = My.Resources.SyncVerbinden
                End If
            Case NetworkState.Offline
                serverStateText = "KeinInternet"
                img = My.Resources.SyncKeineVerbindung
            ' Any state other than Online and Offline counts as the server being unreachable.
            Case Else
                serverStateText = "ServerNichtErreichbar"
                img = My.Resources.SyncServerDown
        End Select

        ' With open conflicts the conflict icon is drawn unscaled over the top-left corner of the
        ' chosen image.
        If server IsNot Nothing AndAlso server.RecipeConflictCount() > 0 Then
            Using g = Graphics.FromImage(img), konflikt = My.Resources.SyncKonflikt
                g.DrawImageUnscaled(konflikt, 0, 0)
            End Using
        End If
        Me.Image = img
    End Sub

    Private Sub RefreshTooltip() Handles server.RefreshComplete, server.NewConflict
        Dim builder As New StringBuilder
        If Not String.IsNullOrEmpty(serverStateText) Then builder.Append(Übersetzen.Translate(serverStateText)).Append(Environment.NewLine & Environment.NewLine)

        If server IsNot Nothing Then
            Dim lastSuccess = server.LastSuccessfulRefresh
            ' Zero ticks, the default Date, means no successful refresh yet.
            If lastSuccess.Ticks > 0 Then
                builder.Append(Übersetzen.Translate("LetzteSynchronisierung")).Append(" ")
                lastSuccess = lastSuccess.ToLocalTime()
                ' The date is added only when the last refresh was not today: yesterday at 14:05
                ' shows date and time, today only the time.
                If Date.Now.Date <> lastSuccess.Date Then
                    builder.Append(lastSuccess.ToShortDateString()).Append(" ")
                End If
                builder.AppendLine(lastSuccess.ToShortTimeString())
            Else
                builder.AppendLine(Übersetzen.Translate("NochNichtSynchronisiert"))
            End If

            Dim conflictCount = server.RecipeConflictCount()
            If conflictCount > 0 Then
                ' The conflict entry is visible exactly while the count is above zero.
                mnuKonflikt.Visible = True
                builder.AppendFormat(Übersetzen.Translate("SynchronisierenKonflikte"), conflictCount)
            Else
                mnuKonflikt.Visible = False
            End If
        End If

        Me.ToolTipText = builder.ToString()
    End Sub

    Private Sub mnuSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSync.Click
        server.SynchronizeNow()
    End Sub

    Private Sub mnuKonflikt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKonflikt.Click
        Dim rezept = server.GetRecipeWithConflict()
        ' No conflicting recipe is left although the entry was visible; hiding it and rebuilding
        ' the tooltip matches both to the current count.
        If rezept Is Nothing Then
            mnuKonflikt.Visible = False
            RefreshTooltip()
        Else
            selectRezept.Invoke(rezept)
        End If
    End Sub

    Private Sub mnuEinstellungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEinstellungen.Click
        showServerSettings.Invoke()
    End Sub

    Private Sub mnuDeletedRecipes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeletedRecipes.Click
        Using frm As New frmDeletedRecipes(kochbuch)
            If frm.ShowDialog() = DialogResult.OK Then
                ' Restored recipes go back to the host with a category key of 0.
                selectRecipes.Invoke(frm.RestoredRecipes, 0)
            End If
        End Using
    End Sub

    Private Sub kochbuch_ServerChanged(ByVal server As ValdaVio.KochbuchLib.KochbuchServer) Handles kochbuch.ServerChanged
        Me.server = server
        RefreshVisibility()
        RefreshImage()
        RefreshTooltip()
        ' Same online rule as server_StateChanged, with a check for the manager reporting no
        ' server.
        mnuDeletedRecipes.Enabled = server IsNot Nothing AndAlso server.ServerState = NetworkState.Online
    End Sub

    Private Sub ToolStripSyncItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
        kochbuch.EnsureConsistentData()
    End Sub

    Public Delegate Sub RefreshAndSelectRecipesDelegate(ByVal recipes As IList(Of Integer), ByVal categoryKey As Integer)
    Public Delegate Sub SelectRezeptDelegate(ByVal rezept As Rezept)
    Public Delegate Sub ShowServerSettingsDelegate()
End Class
