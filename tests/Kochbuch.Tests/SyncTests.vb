Imports System.IO
Imports KochbuchSyncServer
Imports ValdaVio.Kochbuch
Imports ValdaVio.KochbuchLib
Imports Xunit

''' <summary>
''' Synchronisation against the stand-in server (stubs/SyncServer), started in-process on a free
''' loopback port for each test; the program finds it through SyncServer.txt beside it. Accounts
''' are unpaid unless a test makes them paid with MakePaid.
''' </summary>
Public Class SyncTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own server, because xUnit makes a new instance of this class for every
    ''' test and the constructor starts one on a new port and folder; J60 disposes it early to make
    ''' it unreachable.
    ''' </summary>
    Private ReadOnly server As SyncServer
    ''' <summary>
    ''' Every timer that BeiFenster starts is kept here so Dispose can stop any that never found
    ''' their window; otherwise it would keep ticking into the next test.
    ''' </summary>
    Private ReadOnly timers As New List(Of Timer)
    Private ReadOnly browser As String
    ''' <summary>
    ''' The file lies beside the test assembly, where the program looks for it, and Dispose deletes
    ''' it so that no later run is sent to a server that has stopped.
    ''' </summary>
    Private ReadOnly serverDatei As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SyncServer.txt")

    ''' <summary>
    ''' Starten must run first: it installs the TestKontext synchronisation context and sets up the
    ''' settings and translation that the program's windows and managers read when they are made.
    ''' </summary>
    Public Sub New()
        Dim ordner = Starten()
        ' Port 0 lets the system pick a free loopback port; the listener is stopped right after
        ' reading the port so that SyncServer can bind the same number.
        Dim freierPort As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        freierPort.Start()
        Dim port = CType(freierPort.LocalEndpoint, Net.IPEndPoint).Port
        freierPort.Stop()
        server = New SyncServer(ordner, port)
        ' The address is written before any window or manager is made, so the program finds this
        ' test's server on its first request.
        File.WriteAllText(serverDatei, server.Adresse)
        ' Pages open in the browser stand-in, which notes them.
        browser = BrowserStandIn(ordner)
    End Sub

    ''' <summary>
    ''' The text of the page that the action opens in the browser stand-in.
    ''' </summary>
    Private Function GeöffneteSeite(aktion As Action) As String
        Using client As New Net.WebClient With {.Encoding = Text.Encoding.UTF8}
            Return client.DownloadString(Öffnet(browser, aktion))
        End Using
    End Function

    ''' <summary>
    ''' The timers go first so that no pending BeiFenster tick can act on a window or server while
    ''' the rest is torn down.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        timers.ForEach(Sub(t) t.Dispose())
        server.Dispose()
        File.Delete(serverDatei)
    End Sub

#Region "Hilfen"
    ''' <summary>
    ''' Every account uses the same e-mail address. With bezahltTage 0 the account stays unpaid,
    ''' which the expiry tests rely on. The default of 30 paid days is what J97 and J98 expect to
    ''' see as the number of days left.
    ''' </summary>
    Private Function Konto(Optional bezahltTage As Integer = 30) As String
        Dim token = server.Registrieren("anna@example.org", True)
        If bezahltTage <> 0 Then server.MakePaid(token, bezahltTage)
        Return token
    End Function

    ''' <summary>
    ''' This shared version hides the module's WartenBis inside this class. It polls about every 50
    ''' ms through Warten, which pumps messages, and gives up after 15 s. It then asserts the
    ''' condition once more, so a timeout fails the test right here, and a condition that turns true
    ''' at the deadline still passes.
    ''' </summary>
    Private Shared Sub WartenBis(bedingung As Func(Of Boolean))
        Dim ende = Date.Now.AddSeconds(15)
        While Not bedingung() AndAlso Date.Now < ende
            Warten(50)
        End While
        Assert.True(bedingung())
    End Sub

    ''' <summary>
    ''' Runs aktion on the first shown window that passes the test, e.g. a modal dialog or box.
    ''' </summary>
    Private Sub BeiFenster(test As Func(Of Form, Boolean), aktion As Action(Of Form))
        ' Modal dialogs block the click that opens them inside their own message loop. A WinForms
        ' timer still ticks in that loop, so aktion can answer or close the dialog. That is why
        ' BeiFenster must be called before the step that opens the window.
        Dim timer As New Timer With {.Interval = 50}
        timers.Add(timer)
        Dim ende = Date.Now.AddSeconds(15)
        AddHandler timer.Tick, Sub()
                                   ' Only visible forms count, and test sees each open form in
                                   ' turn; J63 uses this to wait until a list inside the window
                                   ' has been filled.
                                   Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o.Visible AndAlso test(o))
                                   ' The timer keeps ticking until a window matches or 15 s have
                                   ' passed. After that it stops without calling aktion, so the
                                   ' test's own assertion, such as the gesehen flag, fails
                                   ' instead.
                                   If f Is Nothing AndAlso Date.Now < ende Then Return
                                   ' The timer is disposed before aktion runs. Otherwise a tick
                                   ' inside a nested loop that aktion starts, such as a message
                                   ' box opened by a click, could run aktion a second time.
                                   timer.Dispose()
                                   If f IsNot Nothing Then aktion(f)
                               End Sub
        timer.Start()
    End Sub

    Private Shared Function IstMeldung(f As Form) As Boolean
        ' Message boxes are recognised by the name of their form type alone, so any form class
        ' with that name counts.
        Return f.GetType.Name = "MessageBoxForm"
    End Function

    ''' <summary>
    ''' Reads the main window's non-public kochbuch field through Feld, which also searches base
    ''' types and properties.
    ''' </summary>
    Private Shared Function Manager(fenster As formKochbuch) As KochbuchManager
        Return Feld(Of KochbuchManager)(fenster, "kochbuch")
    End Function

    ''' <summary>
    ''' One synchronisation (login if needed, refresh, upload), waited for.
    ''' </summary>
    Private Shared Sub Synchronisieren(kochbuch As KochbuchManager, Optional start As Action = Nothing)
        ' Set only by PushCompleted. The pushed argument is ignored, so a completion counts even
        ' when nothing was uploaded.
        Dim fertig = False
        Dim handler = Sub(pushed As Boolean) fertig = True
        ' The handler is attached before the sync starts, so a completion raised early is not
        ' missed. Posted events reach it while WartenBis pumps the TestKontext messages.
        AddHandler kochbuch.Server.PushCompleted, handler
        ' A caller-supplied start, such as a login or a menu click, must end in PushCompleted; if
        ' it does not, WartenBis fails after 15 s.
        If start Is Nothing Then kochbuch.Server.SynchronizeNow() Else start()
        WartenBis(Function() fertig)
        ' The handler is removed so that handlers do not pile up on the shared Server object
        ' across the many syncs in a test.
        RemoveHandler kochbuch.Server.PushCompleted, handler
    End Sub

    Private Shared Sub Verbinden(kochbuch As KochbuchManager, token As String)
        ' Logging in is expected to run a full sync; Verbinden returns only after the upload that
        ' follows the login has completed.
        Synchronisieren(kochbuch, Sub() kochbuch.LoginNewToken(token))
    End Sub

    ''' <summary>
    ''' A second cookbook on another "computer", connected to the account.
    ''' </summary>
    Private Shared Function ZweitesKochbuch(token As String) As KochbuchManager
        ' The new temporary folder keeps this cookbook's files, backups and images apart from
        ' those of the main window's cookbook.
        Dim o = NeuerOrdner()
        Dim kochbuch As New KochbuchManager(o & "Rezepte.rez", o & "Menüs.mnu", o & "Backup", o & "Bilder", o & "Thumbs") With {.SyncEnabled = True}
        kochbuch.LoadFiles(False)
        ' Lets the events posted by loading settle before logging in. The caller owns the manager
        ' and disposes it at the end of the test.
        Warten()
        Verbinden(kochbuch, token)
        Return kochbuch
    End Function

    Private Shared Function NeuesRezept(kochbuch As KochbuchManager, name As String, zutaten As String) As Rezept
        Dim neu As Rezept = Nothing
        ' AddRezept hands the new recipe to the callback; the 0 argument is passed as it stands.
        kochbuch.ExecuteCommand(New AddRezept(0, Sub(r) neu = r))
        Ändern(kochbuch, neu, Sub(r)
                                  r.Name = name
                                  r.Zutaten = zutaten
                              End Sub)
        ' The recipe is looked up again by Key instead of returning neu, so the caller gets the
        ' object the cookbook holds after the commit.
        Return kochbuch.Data.FindRezeptByKey(neu.Key)
    End Function

    Private Shared Sub Ändern(kochbuch As KochbuchManager, rezept As Rezept, änderung As Action(Of Rezept))
        ' The change goes through the Begin/Commit pair on the object that BeginEditingRecipe
        ' returns, not on the stored recipe, so the manager registers it as an edit.
        Dim kopie = kochbuch.BeginEditingRecipe(rezept.Key)
        änderung(kopie)
        kochbuch.CommitEditedRecipe(kopie)
    End Sub

    Private Shared Function Gleiches(kochbuch As KochbuchManager, rezept As Rezept) As Rezept
        ' Matches by Uid, not Key, because the tests use Key only within one cookbook. Returns
        ' Nothing when the recipe has not reached this cookbook yet.
        Return kochbuch.Data.Rezepte.Values.FirstOrDefault(Function(r) r.Uid = rezept.Uid)
    End Function

    Private Function SyncFenster(kochbuch As KochbuchManager) As frmSync
        Dim f As New frmSync(kochbuch)
        ' Shown without a modal loop, so the test keeps control and can press buttons and read
        ' fields; Warten lets the window's load steps run.
        f.Show()
        Warten()
        Return f
    End Function

    ''' <summary>
    ''' The same recipe changed in both cookbooks in the same line of the ingredients; b uploads
    ''' first, so a gets the conflict.
    ''' </summary>
    Private Shared Function Konflikt(a As KochbuchManager, b As KochbuchManager) As Rezept
        Dim rezept = NeuesRezept(a, "Suppe", "Wasser" & vbCrLf & "Salz")
        ' Both cookbooks sync before editing, so B holds the recipe and both edits start from the
        ' same server version.
        Synchronisieren(a)
        Synchronisieren(b)
        Ändern(a, rezept, Sub(r)
                              r.Name = "Gute Suppe"
                              r.Zutaten = "Wasser" & vbCrLf & "Pfeffer"
                          End Sub)
        Ändern(b, Gleiches(b, rezept), Sub(r)
                                           r.Zutaten = "Wasser" & vbCrLf & "Zucker"
                                           r.Quelle = "Oma"
                                       End Sub)
        ' B uploads first, so the server holds B's version, and A's sync afterwards meets the
        ' conflict; with the opposite order B would get it.
        Synchronisieren(b)
        Synchronisieren(a)
        ' Reread by Key so the caller sees A's recipe as it is after the conflicting sync.
        Return a.Data.FindRezeptByKey(rezept.Key)
    End Function
#End Region

    <Fact>
    Public Sub J23_J101_DateiSynchronisierenZeigtStartseiteMitIhrenLinks()
        Using fenster = Hauptfenster()
            Dim gesehen = False
            Dim seiten As New List(Of String)
            ' The menu handler opens the window modally, so everything is checked inside the
            ' action, which ends by closing the window and letting Klicken return.
            BeiFenster(Function(f) TypeOf f Is frmSync, Sub(f)
                                                            ' The lower buttons are as high as the one above them (their text shows).
                                                            gesehen = Feld(Of Panel)(f, "pnlStart").Visible AndAlso Feld(Of Button)(f, "cmdTokenVorhanden").Height = Feld(Of Button)(f, "cmdAktivieren").Height
                                                            seiten.Add(Öffnet(browser, Sub() Aufrufen(f, "lblWebsiteInfo_LinkClicked", f, Nothing)))
                                                            seiten.Add(Öffnet(browser, Sub() Aufrufen(f, "lnkAGB_LinkClicked", f, Nothing)))
                                                            f.Close()
                                                        End Sub)
            Klicken(fenster, "mnuDateiSynchronisieren_Click")
            Assert.True(gesehen)
            Assert.Equal({"https://www.rezeptsync.example/xx/kochbuch/syncro", "https://www.rezeptsync.example/de/agb"}, seiten)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J09_KnopfImInfofensterÖffnetEinrichtung()
        Using fenster = Hauptfenster(), info As New frmAdvent
            ' The info window is made on its own, so its non-public kochbuchForm field is set by
            ' reflection to tie it to the main window.
            GetType(frmAdvent).GetField("kochbuchForm", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(info, fenster)
            Dim gesehen = False
            BeiFenster(Function(f) TypeOf f Is frmSync, Sub(f)
                                                            gesehen = True
                                                            f.Close()
                                                        End Sub)
            Klicken(info, "cmdSyncro_Click")
            Assert.True(gesehen)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J95_RegistrierenEndetBeimAbgelaufenHinweis()
        Using fenster = Hauptfenster(), sync = SyncFenster(Manager(fenster))
            Klicken(sync, "cmdAktivieren_Click")
            ' An address without an at sign must be rejected before anything is sent, and the
            ' error shows on the e-mail box.
            Feld(Of TextBox)(sync, "txtNewEmail").Text = "ohne-at"
            Feld(Of CheckBox)(sync, "chkAGB").Checked = True
            Klicken(sync, "cmdStartNeu_Click")
            Dim fehler = Feld(Of ErrorProvider)(sync, "erpSync")
            WartenBis(Function() fehler.GetError(Feld(Of TextBox)(sync, "txtNewEmail")) = "Die E-Mail-Adresse ist ungültig.")
            ' Registering again runs the chain once.
            Assert.Equal(0, Handler(Manager(fenster).Server, "Registered", "server_Registered"))

            Feld(Of TextBox)(sync, "txtNewEmail").Text = "anna@example.org"
            Dim abgelaufen = False
            ' A fresh account is unpaid, so registering ends in the expiry window; the reminder
            ' button closes it and the page returns to the code input with an error.
            BeiFenster(Function(f) TypeOf f Is frmSyncroExpired, Sub(f)
                                                                     abgelaufen = True
                                                                     Klicken(f, "cmdErinnern_Click")
                                                                 End Sub)
            Klicken(sync, "cmdStartNeu_Click")
            WartenBis(Function() fehler.GetError(Feld(Of TextBox)(sync, "txtTokenVorhanden")) <> "")
            Assert.True(abgelaufen)
            Assert.Equal(mdlKochbuch.Übersetzen.Translate("SynchronisierungTageAbgelaufen", "1"), fehler.GetError(Feld(Of TextBox)(sync, "txtTokenVorhanden")))
            ' The account is not kept in the cookbook's data after the expiry notice.
            Assert.False(Manager(fenster).Data.Sync.IsSet)
            sync.Close()
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J96_CodeUnbekanntOderAbgelaufen()
        Using fenster = Hauptfenster(), sync = SyncFenster(Manager(fenster))
            Klicken(sync, "cmdTokenVorhanden_Click")
            Dim code = Feld(Of TextBox)(sync, "txtTokenVorhanden")
            Dim fehler = Feld(Of ErrorProvider)(sync, "erpSync")
            code.Text = "unbekannt"
            Klicken(sync, "cmdAktivierenTokenVorhanden_Click")
            WartenBis(Function() fehler.GetError(code) = mdlKochbuch.Übersetzen.Translate("UngültigesToken"))
            ' The entered code is shown in upper case after the attempt, and the handler for the
            ' login result is detached again.
            Assert.Equal("UNBEKANNT", code.Text)
            Assert.Equal(0, Handler(Manager(fenster).Server, "LoginResult", "server_LoginResultAfterRegistering"))

            ' A valid but unpaid code reaches the expiry window, which must be answered before the
            ' error appears; synchronisation then stays disabled.
            code.Text = Konto(bezahltTage:=0)
            BeiFenster(Function(f) TypeOf f Is frmSyncroExpired, Sub(f) Klicken(f, "cmdErinnern_Click"))
            Klicken(sync, "cmdAktivierenTokenVorhanden_Click")
            WartenBis(Function() fehler.GetError(code) = mdlKochbuch.Übersetzen.Translate("SynchronisierungTageAbgelaufen", "1"))
            Assert.False(Manager(fenster).Server.Enabled)
            sync.Close()
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J64_AbgelaufenFensterMitSeinenDreiKnöpfen()
        Using fenster = Hauptfenster()
            Dim kochbuch = Manager(fenster)
            Dim token = Konto(bezahltTage:=0)
            mdlKochbuch.Einstellungen.SyncEnabled = True
            BeiFenster(Function(f) TypeOf f Is frmSyncroExpired, Sub(f)
                                                                     ' This nested BeiFenster is registered inside the
                                                                     ' action, before the deactivate click opens its
                                                                     ' message box, so the box is answered with OK from
                                                                     ' within that click.
                                                                     BeiFenster(AddressOf IstMeldung, Sub(m) m.DialogResult = DialogResult.OK)
                                                                     Klicken(f, "cmdDeaktivieren_Click")
                                                                 End Sub)
            ' Not waited for with Synchronisieren, because an expired account leaves upload
            ' disabled; the test waits for the setting to switch off instead.
            kochbuch.LoginNewToken(token)
            WartenBis(Function() Not mdlKochbuch.Einstellungen.SyncEnabled)
            Assert.True(kochbuch.Server.DaysLeft < 0 AndAlso kochbuch.Server.PushDisabled)
            ' The time of the last expiry notice must have been stored within the last minute.
            Assert.True(mdlKochbuch.Einstellungen.SyncLetzterAbgelaufenHinweis > Date.Now.AddMinutes(-1))

            ' New windows that are never shown: their handlers are called directly, and
            ' DialogResult tells which choice was made, Retry for the reminder and OK for
            ' ordering.
            Using später As New frmSyncroExpired(kochbuch.Server)
                Assert.Equal("https://www.anbieter.example/xx/kochbuch/syncro", Öffnet(browser, Sub() Aufrufen(später, "lblWebsiteInfo_LinkClicked", später, Nothing)))
                Klicken(später, "cmdErinnern_Click")
                Assert.Equal(DialogResult.Retry, später.DialogResult)
            End Using
            Using bestellen As New frmSyncroExpired(kochbuch.Server)
                Assert.Contains("Kochbuch syncro bestellen", GeöffneteSeite(Sub() Klicken(bestellen, "cmdBestellen_Click")))
                Assert.Equal(DialogResult.OK, bestellen.DialogResult)
            End Using
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J60_StatusSymbolZeigtDenZustand()
        Using fenster = Hauptfenster()
            Dim kochbuch = Manager(fenster)
            Dim symbol = Feld(Of ToolStripSyncItem)(fenster, "syncMenu")
            Dim token = Konto()
            Verbinden(kochbuch, token)
            Assert.True(symbol.Visible)
            Assert.StartsWith(mdlKochbuch.Übersetzen.Translate("LetzteSynchronisierung"), symbol.ToolTipText)

            ' With only 3 paid days left, logging in again refreshes the state, and the tooltip
            ' changes to the expiring-soon text.
            server.MakePaid(token, 3)
            Verbinden(kochbuch, token)
            Assert.StartsWith(mdlKochbuch.Übersetzen.Translate("SyncLäuftBaldAb"), symbol.ToolTipText)

            ' Stopping the server mid-test makes the next sync fail; either of two texts is
            ' accepted because the state may end as either server unreachable or no internet.
            server.Dispose()
            Klicken(symbol, "mnuSync_Click")
            WartenBis(Function() kochbuch.Server.ServerState <> NetworkState.Online)
            Assert.True(symbol.ToolTipText.StartsWith(mdlKochbuch.Übersetzen.Translate("ServerNichtErreichbar")) OrElse symbol.ToolTipText.StartsWith(mdlKochbuch.Übersetzen.Translate("KeinInternet")))
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J61_ZweiKochbücherÜberDenServerAbgleichen()
        Using fenster = Hauptfenster()
            Dim a = Manager(fenster)
            Dim token = Konto()
            Verbinden(a, token)
            Dim b = ZweitesKochbuch(token)
            Dim symbol = Feld(Of ToolStripSyncItem)(fenster, "syncMenu")

            Dim rezept = NeuesRezept(a, "Apfelkuchen", "Äpfel")
            ' Three rounds follow: A's new recipe reaches B, B's edit reaches A, and B's deletion
            ' removes the recipe from A. A syncs through the status menu, B by calling
            ' SynchronizeNow.
            Synchronisieren(a, Sub() Klicken(symbol, "mnuSync_Click"))
            Synchronisieren(b)
            Assert.Equal("Äpfel", Gleiches(b, rezept).Zutaten)

            Ändern(b, Gleiches(b, rezept), Sub(r) r.Zutaten = "Äpfel" & vbCrLf & "Mehl")
            Synchronisieren(b)
            Synchronisieren(a, Sub() Klicken(symbol, "mnuSync_Click"))
            Assert.Equal("Äpfel" & vbCrLf & "Mehl", a.Data.FindRezeptByKey(rezept.Key).Zutaten)
            ' After taking B's version, A's copy must not be marked Modified, or it would be
            ' uploaded again as A's own change.
            Assert.False(a.Data.FindRezeptByKey(rezept.Key).Modified)

            b.ExecuteCommand(New RemoveRecipes({Gleiches(b, rezept).Key}.ToList, Nothing))
            Synchronisieren(b)
            Synchronisieren(a, Sub() Klicken(symbol, "mnuSync_Click"))
            Assert.False(a.Data.RecipeExists(rezept.Key))
            b.Dispose()
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J12_DatenVomServerErneuernDieFenster()
        Using fenster = Hauptfenster()
            Dim a = Manager(fenster)
            Dim token = Konto()
            Verbinden(a, token)
            Dim rezept = NeuesRezept(a, "Brot", "Mehl")
            Synchronisieren(a)
            Dim b = ZweitesKochbuch(token)
            ' The recipe is selected before the remote rename, to check that the list and the
            ' recipe view follow the data from the server and keep the selection.
            fenster.SelectRecipe(rezept, 0)
            Warten()

            Ändern(b, Gleiches(b, rezept), Sub(r) r.Name = "Bauernbrot")
            Synchronisieren(b)
            ' The extra Warten gives the window time to run its posted updates after the sync has
            ' finished.
            Synchronisieren(a)
            Warten()
            Dim liste = Feld(Of ListView)(fenster, "lsvRezepte")
            ' List items are keyed by the recipe's Key as a string.
            Assert.Equal("Bauernbrot", liste.Items(CStr(rezept.Key)).Text)
            Assert.True(liste.Items(CStr(rezept.Key)).Selected)
            Assert.Equal("Bauernbrot", Feld(Of RecipeView)(fenster, "recipeView").Recipe.Name)
            b.Dispose()
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Konflikterkennung_ÄnderungenAnVerschiedenenStellenWerdenZusammengeführt()
        Using fenster = Hauptfenster()
            Dim a = Manager(fenster)
            Dim token = Konto()
            Verbinden(a, token)
            Dim rezept = NeuesRezept(a, "Suppe", "Wasser" & vbCrLf & "Salz")
            Synchronisieren(a)
            Dim b = ZweitesKochbuch(token)
            Ändern(a, rezept, Sub(r) r.Name = "Gute Suppe")
            Ändern(b, Gleiches(b, rezept), Sub(r) r.Zutaten = "Wasser" & vbCrLf & "Salz" & vbCrLf & "Pfeffer")
            Synchronisieren(b)
            Synchronisieren(a)
            ' B's third sync fetches A's merged upload, so both cookbooks end with the same name
            ' and ingredients.
            Synchronisieren(b)
            Assert.Equal(0, a.Server.RecipeConflictCount)
            For Each r In {a.Data.FindRezeptByKey(rezept.Key), Gleiches(b, rezept)}
                Assert.Equal("Gute Suppe", r.Name)
                Assert.Equal("Wasser" & vbCrLf & "Salz" & vbCrLf & "Pfeffer", r.Zutaten)
            Next
            b.Dispose()
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J62_ZumNächstenKonfliktSpringen()
        Using fenster = Hauptfenster()
            Dim a = Manager(fenster)
            Dim token = Konto()
            Verbinden(a, token)
            Dim b = ZweitesKochbuch(token)
            Dim rezept = Konflikt(a, b)
            Dim symbol = Feld(Of ToolStripSyncItem)(fenster, "syncMenu")
            Assert.Equal(1, a.Server.RecipeConflictCount)
            ' The tooltip shows the conflict count through the translated format string, here with
            ' 1.
            Assert.Contains(String.Format(mdlKochbuch.Übersetzen.Translate("SynchronisierenKonflikte"), 1), symbol.ToolTipText)

            Klicken(symbol, "mnuKonflikt_Click")
            ' A longer wait lets the posted steps of selecting the conflicting recipe and showing
            ' the conflict panel run.
            Warten(700)
            Assert.True(Feld(Of ListView)(fenster, "lsvRezepte").Items(CStr(rezept.Key)).Selected)
            Assert.True(Feld(Of TableLayoutPanel)(fenster, "tlbKonfliktLösen").Visible)
            ' The recipe view stays disabled while the conflict panel is shown.
            Assert.False(Feld(Of RecipeView)(fenster, "recipeView").Enabled)
            b.Dispose()
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J65_KonfliktMitDenDreiVersionenLösen()
        Using fenster = Hauptfenster()
            Dim a = Manager(fenster)
            Dim token = Konto()
            Verbinden(a, token)
            Dim b = ZweitesKochbuch(token)
            Dim rezept = Konflikt(a, b)
            Using dialog As New frmMergeConflict(rezept.Uid, a)
                dialog.Show()
                Dim teile = Feld(Of ListView)(dialog, "lsvRezeptTeile")
                Dim txt = Feld(Of TextBox)(dialog, "txt")
                Assert.True(teile.Items(1).Checked)
                Assert.False(teile.Items(0).Checked)
                teile.Items(0).Selected = False
                teile.Items(1).Selected = True
                Klicken(dialog, "cmdMerged_Click")
                Assert.Equal("Wasser" & vbCrLf & "{{|Pfeffer|Zucker|}}", txt.Text)
                Klicken(dialog, "cmdLokal_Click")
                Assert.Equal("Wasser" & vbCrLf & "Pfeffer", txt.Text)
                Klicken(dialog, "cmdRemote_Click")
                Assert.Equal("Wasser" & vbCrLf & "Zucker", txt.Text)
                ' After a version is chosen, the part turns green.
                Assert.Equal(Drawing.Color.Green, teile.Items(1).BackColor)
                ' A change of another recipe keeps what was chosen.
                NeuesRezept(a, "Brot", "Mehl")
                Assert.Equal("Wasser" & vbCrLf & "Zucker", txt.Text)
                Klicken(dialog, "cmdResolve_Click")
                Assert.Equal(DialogResult.OK, dialog.DialogResult)
            End Using
            Dim gelöst = a.Data.FindRezeptByKey(rezept.Key)
            Assert.Null(a.GetRecipeConflict(rezept.Uid))
            ' The resolved recipe combines A's name, B's source and the chosen remote ingredients,
            ' and no conflict remains recorded.
            Assert.Equal({"Gute Suppe", "Oma", "Wasser" & vbCrLf & "Zucker"}, {gelöst.Name, gelöst.Quelle, gelöst.Zutaten})
            Synchronisieren(a)
            ' The resolution is uploaded by A and reaches B.
            Synchronisieren(b)
            Assert.Equal("Gute Suppe", Gleiches(b, rezept).Name)
            b.Dispose()
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J63_GelöschteRezepteWiederherstellenUndAuswählen()
        Using fenster = Hauptfenster()
            Dim a = Manager(fenster)
            Verbinden(a, Konto())
            Dim rezept = NeuesRezept(a, "Linsensuppe", "Linsen")
            Synchronisieren(a)
            a.ExecuteCommand(New RemoveRecipes({rezept.Key}.ToList, Nothing))
            Synchronisieren(a)

            ' The window fills its list after a download, so it is matched only once the list
            ' holds entries; the deleted recipe is then checked and restored.
            BeiFenster(Function(f) TypeOf f Is frmDeletedRecipes AndAlso Feld(Of ListView)(f, "lsvRecipes").Items.Count > 0,
                       Sub(f)
                           Dim eintrag = Feld(Of ListView)(f, "lsvRecipes").Items(0)
                           Assert.Equal("Linsensuppe", eintrag.Text)
                           eintrag.Checked = True
                           Klicken(f, "cmdRestore_Click")
                       End Sub)
            Klicken(Feld(Of ToolStripSyncItem)(fenster, "syncMenu"), "mnuDeletedRecipes_Click")
            ' Once the window is done, no handler for the deleted-recipes download remains
            ' attached to the server.
            Assert.Equal(0, Handler(a.Server, "DownloadedDeletedRecipes", "Server_DownloadedDeletedRecipes"))
            Dim wieder = a.Data.Rezepte.Values.Single(Function(r) r.Name = "Linsensuppe")
            ' The restored recipe keeps its Uid, so the server treats it as the same recipe and
            ' not as a new one.
            Assert.Equal(rezept.Uid, wieder.Uid)
            Assert.True(Feld(Of ListView)(fenster, "lsvRezepte").Items(CStr(wieder.Key)).Selected)

            Synchronisieren(a)
            Dim leer As KochbuchServerData = Nothing
            ' After the restore has been synced, a fresh download of deleted recipes is empty; the
            ' 0 argument is passed as it stands.
            AddHandler a.Server.DownloadedDeletedRecipes, Sub(seite, daten) leer = daten
            a.Server.StartDownloadDeletedRecipes(0)
            WartenBis(Function() leer IsNot Nothing)
            Assert.Empty(leer.Rezepte)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J97_KontoMitRestlichenTagenAnsehen()
        Using fenster = Hauptfenster()
            Dim token = Konto()
            Verbinden(Manager(fenster), token)
            Using sync = SyncFenster(Manager(fenster))
                Assert.True(Feld(Of Panel)(sync, "pnlFertig").Visible)
                Assert.Equal("anna@example.org", Feld(Of TextBox)(sync, "txtEmail").Text)
                Assert.Equal(token, Feld(Of TextBox)(sync, "txtToken").Text)
                ' The days left come from the account's 30 paid days, passed as text to the
                ' translation.
                Assert.Equal(mdlKochbuch.Übersetzen.Translate("SynchronisierungNochTageAktiv", "30"), Feld(Of Label)(sync, "lblAktiv").Text)
                sync.Close()
            End Using
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J98_BestellseiteÖffnen()
        Using fenster = Hauptfenster()
            Dim token = Konto()
            Verbinden(Manager(fenster), token)
            Using sync = SyncFenster(Manager(fenster))
                Dim seite = GeöffneteSeite(Sub() Klicken(sync, "cmdBestellen_Click"))
                Assert.Contains("Kochbuch syncro bestellen", seite)
                ' The downloaded order page includes the days left on the account.
                Assert.Contains("Noch 30 Tage aktiv.", seite)
                sync.Close()
            End Using
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J99_SynchronisierungPausierenUndFortsetzen()
        Using fenster = Hauptfenster()
            Verbinden(Manager(fenster), Konto())
            mdlKochbuch.Einstellungen.SyncEnabled = True
            Using sync = SyncFenster(Manager(fenster))
                ' The same button toggles between pausing and resuming: it switches the setting,
                ' its own text and the main menu entry.
                Klicken(sync, "cmdEnableSync_Click")
                Assert.False(mdlKochbuch.Einstellungen.SyncEnabled)
                Assert.Equal(mdlKochbuch.Übersetzen.Translate("SynchronisierungAktivieren"), Feld(Of Button)(sync, "cmdEnableSync").Text)
                Assert.False(Feld(Of ToolStripMenuItem)(fenster, "mnuDateiSynchronisieren").Enabled)
                Klicken(sync, "cmdEnableSync_Click")
                Assert.True(mdlKochbuch.Einstellungen.SyncEnabled)
                Assert.True(Feld(Of ToolStripMenuItem)(fenster, "mnuDateiSynchronisieren").Enabled)
                sync.Close()
            End Using
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J100_Abmelden()
        Using fenster = Hauptfenster()
            Dim kochbuch = Manager(fenster)
            Verbinden(kochbuch, Konto())
            mdlKochbuch.Einstellungen.SyncEnabled = True
            Using sync = SyncFenster(kochbuch)
                ' The logout question is answered Yes before the click that blocks on it.
                BeiFenster(AddressOf IstMeldung, Sub(m) m.DialogResult = DialogResult.Yes)
                Klicken(sync, "cmdLogout_Click")
                Assert.False(kochbuch.Data.Sync.IsSet)
                Assert.False(kochbuch.Server.Enabled)
                Assert.False(mdlKochbuch.Einstellungen.SyncEnabled)
                Assert.True(kochbuch.IsSaved)
                ' Logging out drops the account, disables sync, saves the cookbook and resets
                ' every recipe's Uid to 0.
                Assert.True(kochbuch.Data.Rezepte.Values.All(Function(r) r.Uid = 0))
            End Using
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub MergeRezept_FührtDieFelderDreiwegZusammen()
        ' Worked three-way merge from a common origin. Name and rating change on one side only, so
        ' they take that side. Categories: origin 1 and 2, local drops 1, remote adds 3, which
        ' gives 2 and 3. Images: origin a and b, local adds c, remote drops a, which gives b and
        ' c.
        Dim origin As New Rezept With {.Name = "Suppe", .Zutaten = "Wasser" & vbCrLf & "Salz", .Quelle = "Buch", .Bewertung = 1}
        origin.Kategorien.UnionWith({1, 2})
        origin.Bilder.AddRange({"a.jpg", "b.jpg"})
        Dim lokal = origin.Clone, remote = origin.Clone
        lokal.Name = "Gute Suppe"
        lokal.Zutaten = "Wasser" & vbCrLf & "Pfeffer"
        lokal.Kategorien.Remove(1)
        lokal.Bilder.Add("c.jpg")
        remote.Zutaten = "Wasser" & vbCrLf & "Zucker"
        remote.Quelle = "Oma"
        remote.Bewertung = 4
        remote.Kategorien.Add(3)
        remote.Bilder.Remove("a.jpg")

        Dim markiert = MergeRezept.MergeRezept(origin, lokal, remote, True)
        Assert.Equal({"Gute Suppe", "Oma", "Wasser" & vbCrLf & "{{|Pfeffer|Zucker|}}"}, {markiert.Name, markiert.Quelle, markiert.Zutaten})
        Assert.Equal(4, markiert.Bewertung)
        Assert.Equal({2, 3}, markiert.Kategorien.OrderBy(Function(k) k))
        Assert.Equal({"b.jpg", "c.jpg"}, markiert.Bilder)
        Assert.True(markiert.Modified)
        Assert.Equal("Wasser" & vbCrLf & "Pfeffer", MergeRezept.MergeRezept(origin, lokal, remote, False).Zutaten)
    End Sub
End Class
