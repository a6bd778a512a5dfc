Imports System.Reflection
Imports ValdaVio.Kochbuch
Imports ValdaVio.KochbuchLib
Imports ValdaVio.KochbuchLib.Suchen
Imports Xunit

''' <summary>
''' Quick search of the main window and the search window (formSuchen), with the library's
''' Suchen behind both.
''' </summary>
Public Class SuchenTests

    ''' <summary>
    ''' Four recipes that match "tomat" on different fields: name, ingredients, note; the fourth
    ''' not at all. Categories are given as keys (soup, salad, main course).
    ''' </summary>
    Private Shared Function Beispiele(suppe As Integer, salat As Integer, haupt As Integer) As List(Of Rezept)
        ' Ratings, difficulties, sources, servings and times differ so that each filter test picks
        ' its own subset, e.g. a minimum rating of 4 keeps only Gulasch (5) and Obstsalat (4).
        Dim tomatensuppe As New Rezept With {.Name = "Tomatensuppe", .Zutaten = "1 kg Tomaten", .Zubereitung = "Tomaten kochen", .Quelle = "Oma",
            .Personenzahl = "4", .Zubereitungszeit = "15 min", .Kochzeit = "30 min", .Bewertung = 2, .Schwierigkeitsgrad = 1}
        tomatensuppe.Kategorien.Add(suppe)
        ' The tomatoes are on the second line of the ingredients, so a match must be found past a
        ' line break.
        Dim nudelsalat As New Rezept With {.Name = "Nudelsalat", .Zutaten = "500 g Nudeln" & vbCrLf & "2 Tomaten", .Quelle = "Kochbuch Italien",
            .Personenzahl = "6", .Zubereitungszeit = "20 min", .Bewertung = 3, .Schwierigkeitsgrad = 2}
        nudelsalat.Kategorien.Add(salat)
        ' The tomato match of Gulasch is only in the note, which makes it rank last.
        Dim gulasch As New Rezept With {.Name = "Gulasch", .Zutaten = "Rindfleisch", .Anmerkung = "mit Tomatenmark", .Quelle = "Oma",
            .Personenzahl = "4", .Zubereitungszeit = "30 min", .Kochzeit = "2 h", .Bewertung = 5, .Schwierigkeitsgrad = 4}
        gulasch.Kategorien.Add(haupt)
        Dim obstsalat As New Rezept With {.Name = "Obstsalat", .Zutaten = "Äpfel", .Quelle = "Internet",
            .Personenzahl = "2", .Zubereitungszeit = "unbekannt", .Bewertung = 4, .Schwierigkeitsgrad = 1}
        obstsalat.Kategorien.Add(salat)
        ' The list order is the insertion order: Daten gives keys 1 to 4 in this order, and the
        ' main-window tests add the recipes in it.
        Return New List(Of Rezept) From {tomatensuppe, nudelsalat, gulasch, obstsalat}
    End Function

    ''' <summary>
    ''' Builds data without any window: the category keys 1, 2 and 3 are plain numbers, and
    ''' data.Rezepte(1) is Tomatensuppe, (2) Nudelsalat, (3) Gulasch, (4) Obstsalat.
    ''' </summary>
    Private Shared Function Daten() As KochbuchData
        Dim data As New KochbuchData
        Dim key = 0
        For Each r In Beispiele(1, 2, 3)
            key += 1
            r.Key = key
            data.Rezepte.Add(key, r)
        Next
        Return data
    End Function

    ''' <summary>
    ''' Searches as formSuchen does at opening: synchronously, the results through SucheCompleted.
    ''' </summary>
    Private Shared Function Finde(data As KochbuchData, e As SuchEinstellungen, Optional ByRef pattern As String = Nothing) As String()
        ' ergebnisse stays Nothing unless SucheCompleted is raised before Suchen returns; the
        ' Select below would then throw, so callers depend on the synchronous event.
        Dim ergebnisse As List(Of SuchErgebnis) = Nothing
        Dim muster As String = Nothing
        Dim suche As New Suchen(data, Nothing)
        AddHandler suche.SucheCompleted, Sub(l, p)
                                             ergebnisse = l
                                             muster = p
                                         End Sub
        suche.Suchen(e)
        pattern = muster
        ' Names are returned in the order the search delivered them, which the relevance tests
        ' compare as ranking.
        Return ergebnisse.Select(Function(r) r.Rezept.Name).ToArray
    End Function

    ''' <summary>
    ''' Recipes go in through the window's own KochbuchManager by ExecuteCommand, just as user edits
    ''' do, so the window reacts to them.
    ''' </summary>
    Private Shared Function Hauptfenster(ByRef kochbuch As KochbuchManager) As formKochbuch
        Starten()
        Dim fenster = Umgebung.Hauptfenster()
        kochbuch = Feld(Of KochbuchManager)(fenster, "kochbuch")
        Dim k = kochbuch.Data.Kategorien
        ' The cookbook's category entries at 1, 2 and 3 serve as soup, salad and main course;
        ' entry 0 is not used.
        kochbuch.ExecuteCommand(New AddRezepte(Beispiele(k(1).Key, k(2).Key, k(3).Key), Nothing))
        ' Warten lets the window process the update that the command queued.
        Warten()
        Return fenster
    End Function

    Private Shared Function SuchfensterÖffnen(fenster As formKochbuch) As formSuchen
        Klicken(fenster, "mnuBearbeitenSuchen_Click")
        Warten()
        ' The search window is read from the main window's frmSuchen, so opening it twice must
        ' return the same instance.
        Return Feld(Of formSuchen)(fenster, "frmSuchen")
    End Function

    Private Shared Function Treffer(suchfenster As formSuchen) As String()
        ' Each item's text is the recipe name, in the order the list shows.
        Return Feld(Of ListView)(suchfenster, "lsvSuchergebnisse").Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
    End Function

    Private Shared Function Markiert(fenster As formKochbuch, feldName As String) As String
        ' Search hits are checked through the selected text of a named text box in the recipe
        ' view.
        Return Feld(Of TextBox)(Feld(Of Object)(fenster, "recipeView"), feldName).SelectedText
    End Function

    ''' <summary>
    ''' Runs aktion on the first shown window that test accepts, e.g. to close a message box.
    ''' </summary>
    Private Shared Sub BeiFenster(test As Func(Of Form, Boolean), aktion As Action(Of Form))
        ' Must be called before the blocking call it serves; the WinForms Timer ticks on the
        ' message loop, which keeps running inside a modal dialog.
        Dim timer As New Timer With {.Interval = 50}
        Dim ende = Date.Now.AddSeconds(10)
        AddHandler timer.Tick, Sub()
                                   Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o.Visible AndAlso test(o))
                                   ' Keeps polling every 50 ms until a window matches or 10
                                   ' seconds have passed.
                                   If f Is Nothing AndAlso Date.Now < ende Then Return
                                   ' The timer is disposed before aktion runs, so it can't fire
                                   ' again; after the 10 seconds it is disposed without running
                                   ' aktion.
                                   timer.Dispose()
                                   If f IsNot Nothing Then aktion(f)
                               End Sub
        timer.Start()
    End Sub

    <Fact>
    Public Sub J32_SuchenÖffnetSuchfensterMitAllenRezepten()
        Dim kochbuch As KochbuchManager = Nothing
        Using fenster = Hauptfenster(kochbuch)
            Dim suchfenster = SuchfensterÖffnen(fenster)
            Assert.True(suchfenster.Visible)
            ' The search text is empty: every recipe is listed.
            Assert.Equal(4, Treffer(suchfenster).Length)
            Assert.Equal("Gefundene Rezepte: 4", Feld(Of Label)(suchfenster, "lblGefunden").Text)
            ' A second open must reuse the window rather than create another.
            Assert.Same(suchfenster, SuchfensterÖffnen(fenster))
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J33_SchnellsucheSchlägtVorMarkiertUndÖffnetMitEnterDasSuchfenster()
        Dim kochbuch As KochbuchManager = Nothing
        Using fenster = Hauptfenster(kochbuch)
            Dim text = Feld(Of ToolStripTextBoxHint)(fenster, "mnuSuchenText")
            Dim liste = Feld(Of ListBox)(fenster, "lstQuicksearch")
            ' The quick list stays hidden while the text box is focused but still empty.
            text.Focus()
            Warten()
            Assert.False(liste.Visible)
            text.Text = "tomat"
            Warten()
            Assert.True(liste.Visible)
            ' Ranked name before ingredients before note: Tomatensuppe, then Nudelsalat, then
            ' Gulasch.
            Assert.Equal({"Tomatensuppe", "Nudelsalat", "Gulasch"}, liste.Items.Cast(Of Object).Select(Function(o) o.ToString).ToArray)

            ' Index 2 is Gulasch, whose only hit is in the note, so the selection lands in
            ' txtAnmerkung with the note's own capitals, "Tomat".
            liste.SelectedIndex = 2
            Warten()
            Assert.Equal("Gulasch", Feld(Of TextBox)(Feld(Of Object)(fenster, "recipeView"), "txtName").Text)
            Assert.Equal("Tomat", Markiert(fenster, "txtAnmerkung"))

            ' The Enter handler is called directly with the text box as sender; it must carry the
            ' text into the search window and then clear the quick search box.
            Aufrufen(fenster, "mnuSuchenText_KeyDown", text, New KeyEventArgs(Keys.Enter))
            Warten()
            Dim suchfenster = Feld(Of formSuchen)(fenster, "frmSuchen")
            Assert.Equal("tomat", Feld(Of TextBox)(suchfenster, "txtSuchen").Text)
            Assert.Equal({"Tomatensuppe", "Nudelsalat", "Gulasch"}, Treffer(suchfenster))
            Assert.Equal(String.Empty, text.Text)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Schnellsuche_KlammerImTextWirdWörtlichMarkiert()
        Dim kochbuch As KochbuchManager = Nothing
        Using fenster = Hauptfenster(kochbuch)
            ' "(" must be matched literally; taken as a regular expression, "(400" would be an
            ' unclosed group.
            kochbuch.ExecuteCommand(New AddRezepte(New List(Of Rezept) From {New Rezept With {.Name = "Chili", .Zutaten = "1 Dose (400 g) Bohnen"}}, Nothing))
            Feld(Of ToolStripTextBoxHint)(fenster, "mnuSuchenText").Text = "(400"
            Warten()
            Feld(Of ListBox)(fenster, "lstQuicksearch").SelectedIndex = 0
            Assert.Equal("(400", Markiert(fenster, "txtZutaten"))
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J74_FilterSortierungUndAnzahlImSuchfenster()
        Dim kochbuch As KochbuchManager = Nothing
        Using fenster = Hauptfenster(kochbuch)
            Dim suchfenster = SuchfensterÖffnen(fenster)
            Dim kochen = Feld(Of TextBox)(suchfenster, "txtMaxDauerKochen")
            ' The salads have no cooking time: it counts as none.
            kochen.Text = "30"
            Warten()
            Assert.Equal({"Nudelsalat", "Obstsalat", "Tomatensuppe"}, Treffer(suchfenster).OrderBy(Function(n) n))
            ' A word in the minutes box sets no limit.
            kochen.Text = "zehn"
            Warten()
            Assert.Equal(4, Treffer(suchfenster).Length)

            Feld(Of TextBox)(suchfenster, "txtSuchen").Text = "tomat"
            Warten()
            Assert.Equal({"Tomatensuppe", "Nudelsalat", "Gulasch"}, Treffer(suchfenster))
            Assert.Equal("Gefundene Rezepte: 3", Feld(Of Label)(suchfenster, "lblGefunden").Text)
            Aufrufen(suchfenster, "lsvSuchergebnisse_ColumnClick", suchfenster, New ColumnClickEventArgs(0))
            ' The first click on column 0 sorts by name ascending.
            Assert.Equal({"Gulasch", "Nudelsalat", "Tomatensuppe"}, Treffer(suchfenster))
            Aufrufen(suchfenster, "lsvSuchergebnisse_ColumnClick", suchfenster, New ColumnClickEventArgs(0))
            ' The second click reverses the order; here the descending name order happens to equal
            ' the relevance order.
            Assert.Equal({"Tomatensuppe", "Nudelsalat", "Gulasch"}, Treffer(suchfenster))

            ' A new matching recipe shows up at once.
            kochbuch.ExecuteCommand(New AddRezepte(New List(Of Rezept) From {New Rezept With {.Name = "Tomatensalat"}}, Nothing))
            Warten()
            Assert.Equal("Gefundene Rezepte: 4", Feld(Of Label)(suchfenster, "lblGefunden").Text)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J75_TrefferWirdImHauptfensterGezeigtUndMarkiert()
        Dim kochbuch As KochbuchManager = Nothing
        Using fenster = Hauptfenster(kochbuch)
            Dim suchfenster = SuchfensterÖffnen(fenster)
            ' Every word must occur, but in any field: "suppe" is in the name, "kochen" in the
            ' preparation text.
            Feld(Of TextBox)(suchfenster, "txtSuchen").Text = "suppe kochen"
            Warten()
            Dim liste = Feld(Of ListView)(suchfenster, "lsvSuchergebnisse")
            Assert.Equal({"Tomatensuppe"}, Treffer(suchfenster))
            liste.Items(0).Selected = True
            Warten()
            Assert.Equal("Tomatensuppe", Feld(Of TextBox)(Feld(Of Object)(fenster, "recipeView"), "txtName").Text)
            ' Each word is selected in the field where it was found.
            Assert.Equal("suppe", Markiert(fenster, "txtName"))
            Assert.Equal("kochen", Markiert(fenster, "txtZubereitung"))
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J76_AlleTrefferKommenAufDieDruckliste()
        Dim kochbuch As KochbuchManager = Nothing
        Using fenster = Hauptfenster(kochbuch)
            Dim suchfenster = SuchfensterÖffnen(fenster)
            Feld(Of TextBox)(suchfenster, "txtSuchen").Text = "tomat"
            Warten()
            Dim meldung As String = Nothing
            ' Set up before the click because the message box blocks the thread; "MessageBoxForm"
            ' and "msgbox_text" are Mono's internal names for the box and its text.
            BeiFenster(Function(f) f.GetType.Name = "MessageBoxForm", Sub(f)
                                                                          meldung = Feld(Of String)(f, "msgbox_text")
                                                                          f.Close()
                                                                      End Sub)
            Klicken(suchfenster, "cmdZuDruckliste_Click")
            Assert.Equal("3 von 3 Rezepten wurden zur Druckliste hinzugefügt.", meldung)
            ' The print list holds the hits in the search window's order.
            Assert.Equal({"Tomatensuppe", "Nudelsalat", "Gulasch"}, kochbuch.recipeBox.GetRecipeBoxRecipes.Select(Function(r) r.Name).ToArray)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J77_TrefferZiehenGibtDenRezeptschlüssel()
        Dim kochbuch As KochbuchManager = Nothing
        Using fenster = Hauptfenster(kochbuch)
            Dim suchfenster = SuchfensterÖffnen(fenster)
            Dim liste = Feld(Of ListView)(suchfenster, "lsvSuchergebnisse")
            liste.Items(1).Selected = True
            Warten()
            ' Mono's drag loop runs until the button is let go; a second thread reads what is
            ' dragged and ends the loop.
            Dim dnd = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Dnd", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
            Dim gezogen As Object = Nothing
            Dim effekte As DragDropEffects
            Dim beenden As New Threading.Thread(Sub()
                                                    ' Waits until tracking is True, that is until the
                                                    ' drag loop has started, before reading the dragged
                                                    ' data.
                                                    Do Until Feld(Of Boolean)(dnd, "tracking")
                                                        Threading.Thread.Sleep(20)
                                                    Loop
                                                    Dim daten = Feld(Of Object)(dnd, "drag_data")
                                                    gezogen = Feld(Of Object)(daten, "Data")
                                                    effekte = Feld(Of DragDropEffects)(daten, "AllowedEffects")
                                                    ' Clearing tracking ends the drag loop, so the
                                                    ' MouseMove call below can return.
                                                    dnd.GetType.GetField("tracking", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(dnd, False)
                                                End Sub) With {.IsBackground = True}
            beenden.Start()
            ' The button goes down at (10,10) and moves to (30,30) while held, 20 pixels each way,
            ' which starts the drag.
            Aufrufen(suchfenster, "lsvSuchergebnisse_MouseDown", liste, New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
            Aufrufen(suchfenster, "lsvSuchergebnisse_MouseMove", liste, New MouseEventArgs(MouseButtons.Left, 0, 30, 30, 0))
            ' The dragged data is an Integer array holding only the dragged item's recipe key,
            ' taken from its Name.
            Assert.Equal({CInt(liste.Items(1).Name)}, DirectCast(gezogen, Integer()))
            Assert.Equal(DragDropEffects.Link, effekte)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Filter_JederFilterSchränktDieTrefferEin()
        Dim data = Daten()
        ' "oma" matches "Oma" regardless of case; with no search text the results come in name
        ' order, as every expected array here shows.
        Assert.Equal({"Gulasch", "Tomatensuppe"}, Finde(data, New SuchEinstellungen With {.Quelle = "oma"}))
        ' The minimum is inclusive: ratings 4 and 5 pass, 2 and 3 do not.
        Assert.Equal({"Gulasch", "Obstsalat"}, Finde(data, New SuchEinstellungen With {.MinBewertung = 4}))
        ' The maximum is inclusive: difficulties 1 and 2 pass, 4 does not.
        Assert.Equal({"Nudelsalat", "Obstsalat", "Tomatensuppe"}, Finde(data, New SuchEinstellungen With {.MaxSchwierigkeit = 2}))
        ' Servings must equal "4"; "6" and "2" drop out.
        Assert.Equal({"Gulasch", "Tomatensuppe"}, Finde(data, New SuchEinstellungen With {.Personenzahl = "4"}))
        ' Seconds, as formSuchen passes them; "unbekannt" is no time and never passes a limit.
        Assert.Equal({"Nudelsalat", "Tomatensuppe"}, Finde(data, New SuchEinstellungen With {.MaxDauerVorbereitung = 20 * 60}))
        ' No cooking time counts as none; "2 h" is too long.
        Assert.Equal({"Nudelsalat", "Obstsalat", "Tomatensuppe"}, Finde(data, New SuchEinstellungen With {.MaxDauerKochzeit = 3600}))
        Dim kategorien As New SuchEinstellungen
        kategorien.KategorieKeys.Add(1)
        kategorien.KategorieKeys.Add(3)
        ' Several category keys widen the result: a recipe in category 1 or in category 3 passes.
        Assert.Equal({"Gulasch", "Tomatensuppe"}, Finde(data, kategorien))
    End Sub

    <Fact>
    Public Sub Relevanz_NameVorZutatenVorAnmerkungUndJedesWortMussVorkommen()
        Dim data = Daten()
        Dim pattern As String = Nothing
        ' "TOMAT" matches regardless of case, and the pattern keeps the text as typed.
        Assert.Equal({"Tomatensuppe", "Nudelsalat", "Gulasch"}, Finde(data, New SuchEinstellungen With {.SuchString = "TOMAT"}, pattern))
        Assert.Equal("TOMAT", pattern)
        ' The double space yields no empty word; the words are joined with "|", and only Gulasch
        ' has both "Tomatenmark" and "Rindfleisch".
        Assert.Equal({"Gulasch"}, Finde(data, New SuchEinstellungen With {.SuchString = "tomat  rind"}, pattern))
        Assert.Equal("tomat|rind", pattern)
        ' "zwiebel" occurs nowhere, so no recipe has every word.
        Assert.Empty(Finde(data, New SuchEinstellungen With {.SuchString = "tomat zwiebel"}))
    End Sub

    <Fact>
    Public Sub Suchtext_WortMitSonderzeichenFindetNurWasDieMarkierungAuchFindet()
        Dim data = Daten()
        data.Rezepte(1).Name = "Kloß"
        data.Rezepte(2).Zutaten = "1 Dose (400 g) Tomaten"
        Dim pattern As String = Nothing
        ' "Kloss" does not find "Kloß": ß and ss are not treated as equal.
        Assert.Empty(Finde(data, New SuchEinstellungen With {.SuchString = "Kloss"}))
        Assert.Equal({"Nudelsalat"}, Finde(data, New SuchEinstellungen With {.SuchString = "(400"}, pattern))
        ' The returned pattern, used as a case-insensitive regular expression, must find the
        ' literal "(400", so searching and highlighting agree.
        Assert.Equal("(400", Text.RegularExpressions.Regex.Match(data.Rezepte(2).Zutaten, pattern, Text.RegularExpressions.RegexOptions.IgnoreCase).Value)
    End Sub

    <Fact>
    Public Sub SuchenAsync_NeuereSucheErsetztDieÄltereImUiThread()
        Dim data = Daten()
        Using form As New Form
            ' Creating the control sets up the WinForms synchronization context on this thread, to
            ' which SuchenAsync's result must come back.
            form.CreateControl()
            Dim suche As New Suchen(data, Nothing)
            Dim eingetroffen As New List(Of String)
            Dim threadId = Threading.Thread.CurrentThread.ManagedThreadId
            Dim imUiThread = True
            AddHandler suche.SucheCompleted, Sub(l, p)
                                                 eingetroffen.Add(p)
                                                 imUiThread = imUiThread AndAlso Threading.Thread.CurrentThread.ManagedThreadId = threadId
                                             End Sub
            suche.SuchenAsync(New SuchEinstellungen With {.SuchString = "tomat"})
            ' Started right after the first search, this one replaces it, so only the "oma" result
            ' may arrive.
            suche.SuchenAsync(New SuchEinstellungen With {.SuchString = "oma"})
            ' Warten gives the posted completion up to 500 ms to arrive.
            Warten(500)
            Assert.Equal({"oma"}, eingetroffen)
            ' Every SucheCompleted call must have run on the thread that started the searches.
            Assert.True(imUiThread)
        End Using
    End Sub
End Class
