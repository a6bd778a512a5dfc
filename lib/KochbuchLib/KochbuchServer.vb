Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Web.Script.Serialization

''' <summary>
''' The client of the sync service. Its address is read from SyncServer.txt beside the program
''' (else the local stand-in's). The requests run in the background; their results, the changes to
''' the cookbook and all events come on the thread that made the manager (the UI thread).
''' While enabled it synchronises every five minutes and on SynchronizeNow: log in (once), fetch
''' the changes since the last refresh, then upload the local changes.
''' </summary>
Public Class KochbuchServer
    Public Event RefreshComplete()
    Public Event NewConflict()
    Public Event EnabledChanged(enabled As Boolean)
    Public Event LoginResult(token As String, loggedIn As Boolean, [error] As Exception)
    Public Event ServerStateChanged(serverState As NetworkState)
    Public Event PushCompleted(pushed As Boolean)
    Public Event Registered(token As String, [error] As Exception)
    Public Event DownloadedDeletedRecipes(page As Integer, serverCookbook As KochbuchServerData)

    Private Const StandardAdresse As String = "http://127.0.0.1:8099/"
    Friend Shared ReadOnly Json As New JavaScriptSerializer With {.MaxJsonLength = Integer.MaxValue}
    Private ReadOnly kochbuch As KochbuchManager
    Private ReadOnly context As SynchronizationContext
    Private ReadOnly adresse As String
    Private WithEvents timer As New Windows.Forms.Timer With {.Interval = 5 * 60 * 1000}
    Private läuft, nochmal As Boolean
    Private _Enabled As Boolean

    Friend Sub New(kochbuch As KochbuchManager, context As SynchronizationContext)
        Me.kochbuch = kochbuch
        Me.context = context
        Dim datei = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SyncServer.txt")
        adresse = If(File.Exists(datei), File.ReadAllText(datei).Trim, StandardAdresse)
        If Not adresse.EndsWith("/") Then adresse &= "/"
    End Sub

    Public Property Enabled As Boolean
        Get
            Return _Enabled
        End Get
        Set(value As Boolean)
            If value = _Enabled Then Return
            _Enabled = value
            timer.Enabled = value
            If Not value Then _LoggedIn = False
            RaiseEvent EnabledChanged(value)
            If value Then SynchronizeNow()
        End Set
    End Property

    Public ReadOnly Property ServerState As NetworkState = NetworkState.Online
    Public ReadOnly Property DaysLeft As Integer?
    Public ReadOnly Property PushDisabled As Boolean
    Public ReadOnly Property LoggedIn As Boolean
    Public ReadOnly Property LastSuccessfulRefresh As Date

    Public Function RecipeConflictCount() As Integer
        If kochbuch.Data Is Nothing Then Return 0
        Return kochbuch.Data.Rezepte.Values.Where(Function(r) kochbuch.Data.SyncKonflikt(r.Uid)).Count
    End Function

    Public Function GetRecipeWithConflict() As Rezept
        If kochbuch.Data Is Nothing Then Return Nothing
        Return kochbuch.Data.Rezepte.Values.FirstOrDefault(Function(r) kochbuch.Data.SyncKonflikt(r.Uid))
    End Function

    Public Sub SynchronizeNow()
        If Not Enabled OrElse kochbuch.Data Is Nothing OrElse Not kochbuch.Data.Sync.IsSet Then Return
        If läuft Then
            nochmal = True
            Return
        End If
        läuft = True
        If LoggedIn Then Aktualisieren() Else Anmelden()
    End Sub

    Private Sub timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
        SynchronizeNow()
    End Sub

    Private Sub Fertig()
        läuft = False
        If nochmal Then
            nochmal = False
            SynchronizeNow()
        End If
    End Sub

    ''' <summary>
    ''' Forgets the login, e.g. for a new code.
    ''' </summary>
    Friend Sub Abmelden()
        _LoggedIn = False
        _DaysLeft = Nothing
        _PushDisabled = False
    End Sub

    Friend Sub Beenden()
        timer.Dispose()
        _Enabled = False
    End Sub

    Public Sub Register(email As String, agbAccepted As Boolean)
        Senden("register", New Dictionary(Of String, Object) From {{"email", email}, {"agb", agbAccepted}},
               Sub(antwort) RaiseEvent Registered(CStr(antwort("token")), Nothing),
               Sub(fehler) RaiseEvent Registered(Nothing, fehler))
    End Sub

    Private Sub Anmelden()
        Dim token = kochbuch.Data.Sync.Token
        Senden("login", New Dictionary(Of String, Object) From {{"token", token}},
               Sub(antwort)
                   _DaysLeft = If(antwort.ContainsKey("daysLeft"), CInt(antwort("daysLeft")), New Integer?)
                   _PushDisabled = antwort.ContainsKey("pushDisabled") AndAlso CBool(antwort("pushDisabled"))
                   _LoggedIn = CBool(antwort("loggedIn"))
                   If LoggedIn AndAlso kochbuch.Data IsNot Nothing Then kochbuch.Data.Sync.Email = CStr(antwort("email"))
                   RaiseEvent LoginResult(token, LoggedIn, Nothing)
                   If LoggedIn AndAlso Enabled Then Aktualisieren() Else Fertig()
               End Sub,
               Sub(fehler)
                   RaiseEvent LoginResult(token, False, fehler)
                   Fertig()
               End Sub)
    End Sub

    Private Sub Aktualisieren()
        Dim data = kochbuch.Data
        Senden("changes", New Dictionary(Of String, Object) From {{"token", data.Sync.Token}, {"since", data.SyncRevision}},
               Sub(antwort)
                   If kochbuch.Data IsNot data Then
                       Fertig()
                       Return
                   End If
                   kochbuch.EnsureConsistentData()
                   Dim konflikt = data.SyncÜbernehmen(DirectCast(antwort("recipes"), IEnumerable), CLng(antwort("revision")))
                   _LastSuccessfulRefresh = Date.UtcNow
                   RaiseEvent RefreshComplete()
                   If konflikt Then RaiseEvent NewConflict()
                   If PushDisabled Then Fertig() Else Hochladen()
               End Sub,
               AddressOf Fehlgeschlagen)
    End Sub

    ''' <summary>
    ''' Uploads the local changes; PushCompleted follows.
    ''' </summary>
    Public Sub StartPush()
        If läuft Then Return ' the running synchronisation uploads next and raises PushCompleted
        If Not Enabled OrElse Not LoggedIn OrElse PushDisabled OrElse kochbuch.Data Is Nothing Then
            context.Post(Sub(s) RaiseEvent PushCompleted(False), Nothing)
            Return
        End If
        läuft = True
        Hochladen()
    End Sub

    Private Sub Hochladen()
        Dim data = kochbuch.Data
        kochbuch.EnsureConsistentData()
        Dim rezepte = data.SyncÄnderungen()
        If rezepte.Count = 0 Then
            RaiseEvent PushCompleted(True)
            Fertig()
            Return
        End If
        Senden("push", New Dictionary(Of String, Object) From {{"token", data.Sync.Token}, {"recipes", rezepte}},
               Sub(antwort)
                   data.SyncHochgeladen(rezepte, DirectCast(antwort("results"), IList))
                   RaiseEvent PushCompleted(True)
                   Fertig()
               End Sub,
               Sub(fehler)
                   RaiseEvent PushCompleted(False)
                   Fehlgeschlagen(fehler)
               End Sub)
    End Sub

    Private Sub Fehlgeschlagen(fehler As Exception)
        ' The next synchronisation logs in again and so learns e.g. of an expired subscription.
        _LoggedIn = False
        Fertig()
    End Sub

    Public Sub ResolveRecipeConflict(recipeKey As Integer, mergedRezept As Rezept)
        If kochbuch.Data Is Nothing Then Return
        kochbuch.Data.SyncKonfliktLösen(recipeKey, mergedRezept)
        RaiseEvent NewConflict()
        SynchronizeNow()
    End Sub

    Public Sub StartDownloadDeletedRecipes(page As Integer)
        Dim token = kochbuch.Data?.Sync.Token
        Senden("deleted", New Dictionary(Of String, Object) From {{"token", token}, {"page", page}},
               Sub(antwort)
                   Dim seite As New KochbuchServerData
                   For Each r As Dictionary(Of String, Object) In DirectCast(antwort("recipes"), IEnumerable)
                       seite.Rezepte.Add(New RezeptUid(r))
                   Next
                   RaiseEvent DownloadedDeletedRecipes(page, seite)
               End Sub,
               Sub(fehler) RaiseEvent DownloadedDeletedRecipes(page, Nothing))
    End Sub

    ''' <summary>
    ''' Opens the page of the account's web site in the browser, logged in through a link the
    ''' server hands out.
    ''' </summary>
    Public Sub OpenLoggedinPage(relativeUrl As String)
        If kochbuch.Data Is Nothing OrElse Not kochbuch.Data.Sync.IsSet Then Return
        Dim url = CStr(Anfrage("loginlink", New Dictionary(Of String, Object) From {{"token", kochbuch.Data.Sync.Token}, {"page", relativeUrl}})("url"))
        Try
            Process.Start(url)
        Catch ex As Win32Exception
            ' Mono starts no browser for a URL; the desktop's opener is asked, else the user gets
            ' the link.
            Try
                Process.Start("xdg-open", url)
            Catch
                kochbuch.MainView?.ErrorMessage(KochbuchManager.Übersetzen.Translate("BrowserNichtGeöffnet", url))
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Runs the request in the background, then erfolg or fehler on the UI thread.
    ''' </summary>
    Private Sub Senden(pfad As String, werte As Dictionary(Of String, Object), erfolg As Action(Of Dictionary(Of String, Object)), fehler As Action(Of Exception))
        Tasks.Task.Run(Sub()
                           Dim antwort As Dictionary(Of String, Object) = Nothing
                           Dim ausnahme As Exception = Nothing
                           Try
                               antwort = Anfrage(pfad, werte)
                           Catch ex As Exception
                               ausnahme = ex
                           End Try
                           context.Post(Sub(s)
                                            Dim erreicht = ausnahme Is Nothing OrElse TypeOf ausnahme IsNot WebException
                                            SetzeState(If(erreicht, NetworkState.Online, If(NetworkInformation.NetworkInterface.GetIsNetworkAvailable, NetworkState.ServerUnreachable, NetworkState.Offline)))
                                            If ausnahme Is Nothing Then erfolg(antwort) Else fehler(ausnahme)
                                        End Sub, Nothing)
                       End Sub)
    End Sub

    ''' <summary>
    ''' One request; an error answer of the server is thrown as an Exception with its text.
    ''' </summary>
    Private Function Anfrage(pfad As String, werte As Dictionary(Of String, Object)) As Dictionary(Of String, Object)
        Using client As New WebClient With {.Encoding = Text.Encoding.UTF8}
            client.Headers(HttpRequestHeader.ContentType) = "application/json"
            Try
                Return Json.Deserialize(Of Dictionary(Of String, Object))(client.UploadString(adresse & pfad, Json.Serialize(werte)))
            Catch ex As WebException When ex.Response IsNot Nothing
                Dim inhalt As String
                Using reader As New StreamReader(ex.Response.GetResponseStream, Text.Encoding.UTF8)
                    inhalt = reader.ReadToEnd
                End Using
                Dim antwort As Dictionary(Of String, Object) = Nothing
                Try
                    antwort = Json.Deserialize(Of Dictionary(Of String, Object))(inhalt)
                Catch
                End Try
                If antwort Is Nothing OrElse Not antwort.ContainsKey("error") Then Throw
                Throw New Exception(CStr(antwort("error")))
            End Try
        End Using
    End Function

    Private Sub SetzeState(state As NetworkState)
        If state = _ServerState Then Return
        _ServerState = state
        RaiseEvent ServerStateChanged(state)
    End Sub
End Class

Public Enum NetworkState
    Offline
    Online
    ServerUnreachable
End Enum

''' <summary>
''' A page of recipes from the server (the deleted recipes).
''' </summary>
Public Class KochbuchServerData
    Public ReadOnly Property Rezepte As New List(Of RezeptUid)
End Class

''' <summary>
''' A recipe as the server keeps it.
''' </summary>
Public Class RezeptUid
    Friend Sub New(daten As Dictionary(Of String, Object))
        Me.Daten = daten
        Uid = CLng(daten("uid"))
        Name = CStr(daten("name"))
    End Sub

    Public Property Uid As Long
    Public Property Name As String
    Friend ReadOnly Property Daten As Dictionary(Of String, Object)
End Class

''' <summary>
''' A recipe changed on both sides: the last common version and the local and remote ones.
''' </summary>
Public Class RezeptConflictUser
    Public rezeptOrigin As Rezept
    Public rezeptLokal As Rezept
    Public rezeptRemote As Rezept
    Public Property Uid As Long
End Class

Public Class MergeRezept
    ''' <summary>
    ''' Merges the recipes field by field: texts with Merge.Merge (conflicts marked or taken from
    ''' local), pictures with Merge.MergeLists, categories by what each side added or removed,
    ''' ratings from the side that changed them (local when both did). Key and Uid are local's.
    ''' </summary>
    Public Shared Function MergeRezept(origin As Rezept, local As Rezept, remote As Rezept, markConflicts As Boolean) As Rezept
        Dim r = local.Clone
        r.Name = Merge.Merge(origin.Name, local.Name, remote.Name, markConflicts)
        r.Quelle = Merge.Merge(origin.Quelle, local.Quelle, remote.Quelle, markConflicts)
        r.Zutaten = Merge.Merge(origin.Zutaten, local.Zutaten, remote.Zutaten, markConflicts)
        r.Zubereitung = Merge.Merge(origin.Zubereitung, local.Zubereitung, remote.Zubereitung, markConflicts)
        r.Anmerkung = Merge.Merge(origin.Anmerkung, local.Anmerkung, remote.Anmerkung, markConflicts)
        r.Personenzahl = Merge.Merge(origin.Personenzahl, local.Personenzahl, remote.Personenzahl, markConflicts)
        r.Zubereitungszeit = Merge.Merge(origin.Zubereitungszeit, local.Zubereitungszeit, remote.Zubereitungszeit, markConflicts)
        r.Kochzeit = Merge.Merge(origin.Kochzeit, local.Kochzeit, remote.Kochzeit, markConflicts)
        r.Bewertung = If(local.Bewertung = origin.Bewertung, remote.Bewertung, local.Bewertung)
        r.Schwierigkeitsgrad = If(local.Schwierigkeitsgrad = origin.Schwierigkeitsgrad, remote.Schwierigkeitsgrad, local.Schwierigkeitsgrad)
        r.Kategorien.Clear()
        r.Kategorien.UnionWith(origin.Kategorien.Union(local.Kategorien).Union(remote.Kategorien).Where(
            Function(k) (local.Kategorien.Contains(k) OrElse Not origin.Kategorien.Contains(k)) AndAlso (remote.Kategorien.Contains(k) OrElse Not origin.Kategorien.Contains(k))))
        r.Bilder.Clear()
        r.Bilder.AddRange(Merge.MergeLists(origin.Bilder, local.Bilder, remote.Bilder))
        r.Modified = True
        Return r
    End Function

    ''' <summary>
    ''' True if a text of the recipe was changed on both sides in the same place.
    ''' </summary>
    Friend Shared Function HatKonflikt(origin As Rezept, local As Rezept, remote As Rezept) As Boolean
        Dim texte = Function(r As Rezept) {r.Name, r.Quelle, r.Zutaten, r.Zubereitung, r.Anmerkung, r.Personenzahl, r.Zubereitungszeit, r.Kochzeit}
        Dim o = texte(origin), l = texte(local), e = texte(remote)
        Return Enumerable.Range(0, o.Length).Any(Function(i) Merge.IsConflict(o(i), l(i), e(i)))
    End Function
End Class
