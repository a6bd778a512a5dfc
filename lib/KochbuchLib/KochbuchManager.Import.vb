Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Partial Public Class KochbuchManager

#Region "Import"
    Private letzterClipboardText As String

    ''' <summary>
    ''' Imports the RezKonv and Meal-Master recipes in the clipboard text once the view agreed; each
    ''' text is looked at once. Nothing when there is nothing to import or the user declines.
    ''' </summary>
    Public Function checkClipboard(text As String, programmSprache As String, rkmmKategorienImportieren As Boolean, sonderzeichen As Boolean) As ImportResult
        If String.IsNullOrEmpty(text) OrElse text = letzterClipboardText OrElse Data Is Nothing OrElse FilesReadOnly Then Return Nothing
        letzterClipboardText = text
        Using daten As New ImportDaten(rkmmKategorienImportieren, sonderzeichen)
            ImportText.LeseMealMasterRezKonv(text, daten)
            If daten.Data.Rezepte.Count = 0 OrElse Not MainView.AskClipboardImport() Then Return Nothing
            EnsureConsistentData()
            Return Importieren(daten, New ImportResult With {.DateiName = Übersetzen.Translate("ImportZwischenablage")}, False)
        End Using
    End Function

    ''' <summary>
    ''' Reads the files, lets the user choose through the view and adds the choice as one command.
    ''' Nothing when the user cancels; with nothing read the result holds only the errors (which
    ''' the view was shown).
    ''' </summary>
    Public Function Import(files As List(Of String), rkmmKategorienImportieren As Boolean, programmSprache As String, sonderzeichen As Boolean) As ImportResult
        If Data Is Nothing OrElse FilesReadOnly Then Return Nothing
        EnsureConsistentData()
        Using daten As New ImportDaten(rkmmKategorienImportieren, sonderzeichen)
            daten.LeseDateien(files)
            Dim ergebnis As New ImportResult With {.Fehler = daten.Fehler.ToString.Trim, .DateiName = String.Join(", ", files.Select(AddressOf Path.GetFileName))}
            If daten.Data.Rezepte.Count = 0 AndAlso daten.Data.Menüs.Count = 0 Then
                If ergebnis.Fehler.Length > 0 Then MainView?.ErrorMessage(Übersetzen.Translate("Fehler", ergebnis.Fehler))
                Return ergebnis
            End If
            Return Importieren(daten, ergebnis, True)
        End Using
    End Function

    ''' <summary>
    ''' Takes what was read into the cookbook. With mitAuswahl the view chooses the recipes,
    ''' categories and menus, otherwise every recipe not yet there identically is taken, with its
    ''' categories.
    ''' </summary>
    Private Function Importieren(daten As ImportDaten, ergebnis As ImportResult, mitAuswahl As Boolean) As ImportResult
        Dim rezepteHash As New Dictionary(Of String, Rezept)
        Dim namenHash As New Dictionary(Of String, Rezept)(StringComparer.CurrentCultureIgnoreCase)
        For Each r In Data.Rezepte.Values
            rezepteHash(r.GetRezeptInhalt) = r
            If Not namenHash.ContainsKey(r.Name) Then namenHash(r.Name) = r
        Next
        Dim auswahl As Tuple(Of List(Of Integer), List(Of Integer), Boolean)
        If mitAuswahl Then
            auswahl = MainView.UserSelectImportRecipes(daten.Data, rezepteHash, namenHash, ergebnis.Fehler)
            If auswahl Is Nothing Then Return Nothing
        Else
            auswahl = Tuple.Create(daten.Data.Rezepte.Values.Where(Function(r) Not rezepteHash.ContainsKey(r.GetRezeptInhalt)).Select(Function(r) r.Key).ToList,
                                   daten.Data.Kategorien.Select(Function(k) k.Key).ToList, True)
        End If

        ' A category of the same name is used; the others are added when chosen.
        Dim kategorieKeys As New Dictionary(Of Integer, Integer)
        Dim neueKategorien As New List(Of Kategorie)
        Dim nächsteKategorie = Data.NextCategoryKey
        For Each k In daten.Data.Kategorien
            Dim index = Data.Kategorien.IndexOfName(k.Name)
            If index >= 0 Then
                kategorieKeys(k.Key) = Data.Kategorien(index).Key
            ElseIf auswahl.Item2.Contains(k.Key) Then
                neueKategorien.Add(New Kategorie(k.Name, k.Beschreibung) With {.Key = nächsteKategorie})
                kategorieKeys(k.Key) = nächsteKategorie
                nächsteKategorie += 1
            End If
        Next

        ' The names of IView.ImportConflictOptions follow formKochbuch, which gives useNew for
        ' "Überschreiben", useOld for "Als neu hinzufügen" and merge for "Überspringen": the
        ' imported recipe replaces the existing one, is added beside it, or is left out.
        Dim rezeptKeys As New Dictionary(Of Integer, Integer)
        Dim neue As New List(Of Rezept)
        Dim ersetzende As New List(Of Rezept)
        Dim nächsterRezept = Data.NextRecipeKey
        Dim immer As IView.ImportConflictOptions? = Nothing
        For Each key In auswahl.Item1
            Dim import = daten.Data.FindRezeptByKey(key)
            If import Is Nothing Then Continue For
            Dim vorhanden As Rezept = Nothing
            Dim wahl = IView.ImportConflictOptions.useOld
            If namenHash.TryGetValue(import.Name, vorhanden) Then
                If immer.HasValue Then
                    wahl = immer.Value
                Else
                    Dim antwort = MainView.AskUserImportConflictChoice(vorhanden, import)
                    wahl = antwort.Item2
                    If antwort.Item1 Then immer = wahl
                End If
                If wahl = IView.ImportConflictOptions.merge Then Continue For
            End If
            Dim neu = import.Clone
            neu.Modified = True
            neu.Kategorien.Clear()
            neu.Kategorien.UnionWith(import.Kategorien.Where(Function(k) kategorieKeys.ContainsKey(k)).Select(Function(k) kategorieKeys(k)))
            neu.Bilder.Clear()
            For Each bild In import.Bilder
                If Path.IsPathRooted(bild) AndAlso AddPicture(bild, neu.Bilder, -1) >= 0 Then ergebnis.BilderCount += 1
            Next
            If vorhanden IsNot Nothing AndAlso wahl = IView.ImportConflictOptions.useNew Then
                neu.Key = vorhanden.Key
                neu.Uid = vorhanden.Uid
                ersetzende.Add(neu)
            Else
                neu.Key = nächsterRezept
                neu.Uid = 0
                nächsterRezept += 1
                neue.Add(neu)
            End If
            rezeptKeys(import.Key) = neu.Key
            ergebnis.RezeptNamen.AppendLine(neu.Name)
        Next

        ' Only menus of new names, linked to the imported recipes or to the same ones already there.
        Dim neueMenüs As New List(Of Menü)
        If auswahl.Item3 Then
            For Each m In daten.Data.Menüs
                If Data.Menüs.Any(Function(vorhanden) vorhanden.Name = m.Name) Then Continue For
                Dim menü = m.Clone
                For Each punkt In menü.Menüpunkte
                    For i = 0 To punkt.Rezepte.Count - 1
                        Dim key = -1
                        If Not rezeptKeys.TryGetValue(punkt.Rezepte(i).Key, key) Then
                            Dim import = daten.Data.FindRezeptByKey(punkt.Rezepte(i).Key)
                            Dim vorhanden As Rezept = Nothing
                            key = If(import IsNot Nothing AndAlso (rezepteHash.TryGetValue(import.GetRezeptInhalt, vorhanden) OrElse namenHash.TryGetValue(import.Name, vorhanden)), vorhanden.Key, -1)
                        End If
                        punkt.Rezepte(i) = New MenüRezept(punkt.Rezepte(i).Name, key)
                    Next
                Next
                neueMenüs.Add(menü)
            Next
        End If

        If neue.Count + ersetzende.Count + neueKategorien.Count + neueMenüs.Count > 0 Then
            ExecuteCommand(New ImportRezepte(neue, ersetzende, neueKategorien, neueMenüs))
        End If
        ergebnis.RezepteCount = neue.Count + ersetzende.Count
        ergebnis.RezepteCountGesamt = daten.Data.Rezepte.Count
        ergebnis.MenüsCount = neueMenüs.Count
        ergebnis.MenüsCountGesamt = daten.Data.Menüs.Count
        ergebnis.BilderCountGesamt = daten.Data.Rezepte.Values.Sum(Function(r) r.Bilder.Count)
        If rezeptKeys.Count > 0 Then MainView?.SelectRecipes(rezeptKeys.Values.ToList)
        Return ergebnis
    End Function
#End Region

#Region "Befehlszeile"
    ' The first instance of a cookbook listens on a loopback port, which it writes into the file
    ' "[cookbook file].port". A later instance given files connects, checks the greeting, sends
    ' one full path a line and ends.
    Private Const Gruß As String = "ValdaVio.Kochbuch import"
    Private Shared ReadOnly wartend As New List(Of String)
    Private Shared empfänger As KochbuchManager
    Private Shared befehlszeileGelesen As Boolean
    Private Shared listener As TcpListener

    ''' <summary>
    ''' Raises FileToImport for the files of the command line (once) and for those handed over by
    ''' other instances so far; later ones arrive here too.
    ''' </summary>
    Public Sub CheckCommandLine()
        Dim dateien As List(Of String)
        SyncLock wartend
            empfänger = Me
            If Not befehlszeileGelesen Then wartend.InsertRange(0, BefehlszeilenDateien())
            befehlszeileGelesen = True
            dateien = New List(Of String)(wartend)
            wartend.Clear()
        End SyncLock
        If dateien.Count > 0 Then Post(Sub() RaiseEvent FileToImport(dateien))
    End Sub

    ''' <summary>
    ''' True when another instance of this cookbook runs and took the files of the command line;
    ''' otherwise this instance listens for the files of later ones.
    ''' </summary>
    Public Shared Function CheckCommandlineRemote(kochbuchDateiPfad As String) As Boolean
        Dim dateien = BefehlszeilenDateien()
        Dim portDatei = kochbuchDateiPfad & ".port"
        Try
            Using client As New TcpClient
                client.Connect(IPAddress.Loopback, CInt(File.ReadAllText(portDatei)))
                client.ReceiveTimeout = 2000
                Dim stream = client.GetStream
                If New StreamReader(stream).ReadLine() = Gruß Then
                    Using writer As New StreamWriter(stream)
                        For Each datei In dateien
                            writer.WriteLine(datei)
                        Next
                    End Using
                    Return dateien.Count > 0
                End If
            End Using
        Catch
        End Try
        Try
            listener = New TcpListener(IPAddress.Loopback, 0)
            listener.Start()
            File.WriteAllText(portDatei, CStr(DirectCast(listener.LocalEndpoint, IPEndPoint).Port))
            Dim thread As New Thread(AddressOf Annehmen) With {.IsBackground = True}
            thread.Start()
        Catch
        End Try
        Return False
    End Function

    Private Shared Sub Annehmen()
        Do
            Dim client As TcpClient
            Try
                client = listener.AcceptTcpClient()
            Catch
                Return
            End Try
            Try
                Dim dateien As New List(Of String)
                Using client
                    client.ReceiveTimeout = 5000
                    Dim stream = client.GetStream
                    Dim writer As New StreamWriter(stream) With {.AutoFlush = True}
                    writer.WriteLine(Gruß)
                    Dim reader As New StreamReader(stream)
                    Dim zeile = reader.ReadLine()
                    While zeile IsNot Nothing
                        If File.Exists(zeile) Then dateien.Add(zeile)
                        zeile = reader.ReadLine()
                    End While
                End Using
                If dateien.Count > 0 Then
                    SyncLock wartend
                        Dim manager = empfänger
                        If manager Is Nothing Then
                            wartend.AddRange(dateien)
                        Else
                            manager.Post(Sub() manager.DateienEmpfangen(dateien))
                        End If
                    End SyncLock
                End If
            Catch
            End Try
        Loop
    End Sub

    Private Sub DateienEmpfangen(dateien As List(Of String))
        RaiseEvent FileToImport(dateien)
    End Sub

    ''' <summary>
    ''' The existing files of the command line with an ending of the import formats, as full paths.
    ''' </summary>
    Private Shared Function BefehlszeilenDateien() As List(Of String)
        Return Environment.GetCommandLineArgs.Skip(1).Where(Function(a) ImportDaten.Endungen.Contains(Path.GetExtension(a).ToLowerInvariant) AndAlso File.Exists(a)).Select(AddressOf Path.GetFullPath).ToList
    End Function
#End Region
End Class
