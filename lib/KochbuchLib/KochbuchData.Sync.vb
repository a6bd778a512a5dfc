''' <summary>
''' The sync state of the cookbook, stored with it in the Sync table besides e-mail and code:
''' "Revision" (the server's revision of the last refresh), "Origin:uid" (the server's version of
''' a recipe as last taken or uploaded, the common origin of a later change) and "Remote:uid" (a
''' server version that conflicts with the local changes). The versions are kept as the server
''' sends them (JSON; categories by name).
''' </summary>
Partial Public Class KochbuchData

    Friend ReadOnly Property SyncWerte As New Dictionary(Of String, String)

    Friend ReadOnly Property SyncRevision As Long
        Get
            Dim wert As String = Nothing
            Return If(SyncWerte.TryGetValue("Revision", wert), CLng(wert), 0)
        End Get
    End Property

    Private Function SyncVersion(art As String, uid As Long) As Dictionary(Of String, Object)
        Dim wert As String = Nothing
        If uid = 0 OrElse Not SyncWerte.TryGetValue(art & ":" & uid, wert) Then Return Nothing
        Return KochbuchServer.Json.Deserialize(Of Dictionary(Of String, Object))(wert)
    End Function

    Friend Function SyncKonflikt(uid As Long) As Boolean
        Return uid <> 0 AndAlso SyncWerte.ContainsKey("Remote:" & uid)
    End Function

    ''' <summary>
    ''' The conflict of the recipe with this uid, or Nothing.
    ''' </summary>
    Friend Function SyncKonfliktLesen(uid As Long) As RezeptConflictUser
        Dim lokal = Rezepte.Values.FirstOrDefault(Function(r) r.Uid = uid)
        Dim remote = SyncVersion("Remote", uid)
        If lokal Is Nothing OrElse remote Is Nothing Then Return Nothing
        Dim origin = SyncVersion("Origin", uid)
        Dim konflikt As New RezeptConflictUser With {.Uid = uid, .rezeptLokal = lokal.Clone, .rezeptRemote = VonServer(remote, False)}
        konflikt.rezeptRemote.Key = lokal.Key
        If origin IsNot Nothing Then
            konflikt.rezeptOrigin = VonServer(origin, False)
            konflikt.rezeptOrigin.Key = lokal.Key
        End If
        Return konflikt
    End Function

    ''' <summary>
    ''' Takes the merged recipe for the recipe with the key; the server version becomes the origin.
    ''' </summary>
    Friend Sub SyncKonfliktLösen(key As Integer, merged As Rezept)
        Dim lokal = FindRezeptByKey(key)
        If lokal Is Nothing OrElse Not SyncKonflikt(lokal.Uid) Then Return
        Dim neu = merged.Clone
        neu.Key = key
        neu.Uid = lokal.Uid
        Rezepte(key) = neu
        SyncWerte("Origin:" & neu.Uid) = SyncWerte("Remote:" & neu.Uid)
        SyncWerte.Remove("Remote:" & neu.Uid)
        OnDataChanged(Nothing, {key})
    End Sub

    ''' <summary>
    ''' Forgets everything synchronised: every recipe counts as new and unsent.
    ''' </summary>
    Friend Sub SyncZurücksetzen()
        SyncWerte.Clear()
        For Each r In Rezepte.Values
            r.Uid = 0
            r.Modified = True
        Next
        Gespeichert = False
    End Sub

    ''' <summary>
    ''' Takes the recipes the server changed since the last refresh into the cookbook: new ones are
    ''' added (or linked to an unsent local recipe of the same content), unchanged local ones are
    ''' replaced or removed, a local change is merged with the server's when they don't touch the
    ''' same place, else the server's version is kept as a conflict. Returns True for a new conflict.
    ''' </summary>
    Friend Function SyncÜbernehmen(serverRezepte As IEnumerable, revision As Long) As Boolean
        Dim nachUid = Rezepte.Values.Where(Function(r) r.Uid <> 0).ToDictionary(Function(r) r.Uid)
        Dim kategorienVorher = Kategorien.Select(Function(k) k.Key).ToList
        Dim geändert As New List(Of Integer)
        Dim konflikt = False
        For Each s As Dictionary(Of String, Object) In serverRezepte
            Dim uid = CLng(s("uid"))
            Dim origin = SyncVersion("Origin", uid)
            ' Our own upload comes back with the version we already have.
            If origin IsNot Nothing AndAlso CLng(origin("version")) >= CLng(s("version")) Then Continue For
            Dim lokal As Rezept = Nothing
            nachUid.TryGetValue(uid, lokal)
            SyncWerte.Remove("Remote:" & uid)
            If CBool(s("deleted")) Then
                SyncWerte.Remove("Origin:" & uid)
                If lokal Is Nothing Then Continue For
                If lokal.Modified Then
                    ' The local changes win: sent again as a new recipe; without an origin it was
                    ' deleted here and restored, and its upload restores it on the server.
                    If origin IsNot Nothing Then lokal.Uid = 0
                Else
                    Rezepte.Remove(lokal.Key)
                End If
                geändert.Add(lokal.Key)
                Continue For
            End If
            Dim remote = VonServer(s, True)
            If lokal Is Nothing Then lokal = Rezepte.Values.FirstOrDefault(Function(r) r.Uid = 0 AndAlso r.IsContentEqual(remote))
            If lokal Is Nothing Then
                AddRecipe(remote)
                geändert.Add(remote.Key)
            ElseIf Not lokal.Modified OrElse lokal.IsContentEqual(remote) Then
                remote.Key = lokal.Key
                Rezepte(lokal.Key) = remote
                geändert.Add(lokal.Key)
            Else
                Dim basis = If(origin Is Nothing, Nothing, VonServer(origin, False))
                If basis Is Nothing OrElse MergeRezept.HatKonflikt(basis, lokal, remote) Then
                    SyncWerte("Remote:" & uid) = KochbuchServer.Json.Serialize(s)
                    konflikt = True
                    geändert.Add(lokal.Key)
                    Continue For
                End If
                Dim merged = MergeRezept.MergeRezept(basis, lokal, remote, False)
                merged.Uid = uid
                Rezepte(lokal.Key) = merged
                geändert.Add(lokal.Key)
            End If
            SyncWerte("Origin:" & uid) = KochbuchServer.Json.Serialize(s)
        Next
        SyncWerte("Revision") = CStr(revision)
        Gespeichert = False
        Dim neueKategorien = Kategorien.Select(Function(k) k.Key).Except(kategorienVorher).ToList
        If geändert.Count > 0 OrElse neueKategorien.Count > 0 Then OnDataChanged(neueKategorien, geändert)
        Return konflikt
    End Function

    ''' <summary>
    ''' The local changes to upload: changed recipes without conflict (with key and the version
    ''' they are based on) and the deletions of synchronised recipes.
    ''' </summary>
    Friend Function SyncÄnderungen() As List(Of Dictionary(Of String, Object))
        Dim liste As New List(Of Dictionary(Of String, Object))
        For Each r In Rezepte.Values
            If r.Modified AndAlso Not SyncKonflikt(r.Uid) Then
                Dim d = ZumServer(r)
                d("key") = r.Key
                d("baseVersion") = If(SyncVersion("Origin", r.Uid)?("version"), 0)
                liste.Add(d)
            End If
        Next
        Dim vorhanden = New HashSet(Of Long)(Rezepte.Values.Select(Function(r) r.Uid))
        For Each name In SyncWerte.Keys.Where(Function(k) k.StartsWith("Origin:")).ToList
            Dim uid = CLng(name.Substring(7))
            If vorhanden.Contains(uid) Then Continue For
            ' A deleted recipe with a conflict is deleted on the server's version.
            Dim basis = If(SyncVersion("Remote", uid), SyncVersion("Origin", uid))
            SyncWerte.Remove("Remote:" & uid)
            liste.Add(New Dictionary(Of String, Object) From {{"uid", uid}, {"deleted", True}, {"baseVersion", basis("version")}})
        Next
        Return liste
    End Function

    ''' <summary>
    ''' Notes the server's answers to an upload: new uids, the new versions as origins; a recipe that
    ''' was not changed meanwhile is no longer marked changed.
    ''' </summary>
    Friend Sub SyncHochgeladen(gesendet As List(Of Dictionary(Of String, Object)), ergebnisse As IList)
        Dim geändert As New List(Of Integer)
        For i = 0 To gesendet.Count - 1
            Dim s = gesendet(i)
            Dim e = DirectCast(ergebnisse(i), Dictionary(Of String, Object))
            If CBool(e("conflict")) Then Continue For
            Dim uid = CLng(e("uid"))
            If CBool(s("deleted")) Then
                SyncWerte.Remove("Origin:" & uid)
                Continue For
            End If
            Dim r = FindRezeptByKey(CInt(s("key")))
            If r IsNot Nothing AndAlso (r.Uid = 0 OrElse r.Uid = uid) Then
                Dim jetzt = ZumServer(r)
                jetzt("key") = s("key")
                jetzt("baseVersion") = s("baseVersion")
                If KochbuchServer.Json.Serialize(jetzt) = KochbuchServer.Json.Serialize(s) Then r.Modified = False
                If r.Uid <> uid Then geändert.Add(r.Key)
                r.Uid = uid
            End If
            Dim origin As New Dictionary(Of String, Object)(s)
            origin.Remove("key")
            origin.Remove("baseVersion")
            origin("uid") = uid
            origin("version") = e("version")
            SyncWerte("Origin:" & uid) = KochbuchServer.Json.Serialize(origin)
        Next
        Gespeichert = False
        If geändert.Count > 0 Then OnDataChanged(Nothing, geändert)
    End Sub

    Private Function ZumServer(r As Rezept) As Dictionary(Of String, Object)
        Return New Dictionary(Of String, Object) From {
            {"uid", r.Uid}, {"deleted", False}, {"name", r.Name}, {"quelle", r.Quelle}, {"zutaten", r.Zutaten},
            {"zubereitung", r.Zubereitung}, {"anmerkung", r.Anmerkung}, {"personenzahl", r.Personenzahl},
            {"zubereitungszeit", r.Zubereitungszeit}, {"kochzeit", r.Kochzeit}, {"bewertung", r.Bewertung},
            {"schwierigkeitsgrad", r.Schwierigkeitsgrad},
            {"kategorien", Kategorien.Where(Function(k) r.Kategorien.Contains(k.Key)).Select(Function(k) k.Name).ToList},
            {"bilder", r.Bilder.ToList}}
    End Function

    ''' <summary>
    ''' A recipe from the server's form, with Key 0; categories are found by name, and made when
    ''' missing if anlegen is set (else left out).
    ''' </summary>
    Private Function VonServer(s As Dictionary(Of String, Object), anlegen As Boolean) As Rezept
        Dim r As New Rezept With {
            .Uid = CLng(s("uid")), .Name = CStr(s("name")), .Quelle = CStr(s("quelle")), .Zutaten = CStr(s("zutaten")),
            .Zubereitung = CStr(s("zubereitung")), .Anmerkung = CStr(s("anmerkung")), .Personenzahl = CStr(s("personenzahl")),
            .Zubereitungszeit = CStr(s("zubereitungszeit")), .Kochzeit = CStr(s("kochzeit")), .Bewertung = CInt(s("bewertung")),
            .Schwierigkeitsgrad = CInt(s("schwierigkeitsgrad"))}
        For Each name As String In DirectCast(s("kategorien"), IEnumerable)
            Dim index = Kategorien.IndexOfName(name)
            If index = -1 AndAlso anlegen Then
                AddCategory(New Kategorie(name, String.Empty), Kategorien.Count)
                index = Kategorien.Count - 1
            End If
            If index > -1 Then r.Kategorien.Add(Kategorien(index).Key)
        Next
        For Each bild As String In DirectCast(s("bilder"), IEnumerable)
            r.Bilder.Add(bild)
        Next
        Return r
    End Function

    ''' <summary>
    ''' A deleted recipe of the server as a recipe to restore: uploaded again under its uid, which
    ''' restores it on the server.
    ''' </summary>
    Public Function ConvertServerRezeptToLocal(rezept As RezeptUid) As Rezept
        Dim r = VonServer(rezept.Daten, False)
        r.Modified = True
        Return r
    End Function
End Class
