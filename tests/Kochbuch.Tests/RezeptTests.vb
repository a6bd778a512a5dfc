Imports System.IO
Imports ValdaVio.Kochbuch
Imports ValdaVio.KochbuchLib
Imports Xunit

''' <summary>
''' The main window's jobs on recipes, the storage, the commands' undo and the print list.
''' </summary>
Public Class RezeptTests
    Private Shared Function Manager(fenster As formKochbuch) As KochbuchManager
        Return Feld(Of KochbuchManager)(fenster, "kochbuch")
    End Function

    Private Shared Function NeuesRezept(fenster As formKochbuch, name As String) As Rezept
        ' Creates a recipe through the main window's new button, names the recipe shown in the
        ' recipe view and commits it. The helper returns the recipe looked up in the data by key,
        ' which is the one later assertions inspect.
        Klicken(fenster, "cmdNeu_Click")
        Dim rezept = Feld(Of RecipeView)(fenster, "recipeView").Recipe
        rezept.Name = name
        Manager(fenster).CommitEditedRecipe(rezept)
        Return Manager(fenster).Data.FindRezeptByKey(rezept.Key)
    End Function

    Private Shared Function Ausgewählt(fenster As formKochbuch) As List(Of String)
        ' Returns the texts of the selected rows in the main list.
        Return Feld(Of ListView)(fenster, "lsvRezepte").SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList
    End Function

    <Fact>
    Public Sub J26_J48_J14_NeuesRezeptBearbeitenSpeichernUndWiederLaden()
        Dim ordner = Starten()
        Using fenster = Hauptfenster()
            Dim rezept = NeuesRezept(fenster, "Tomatensuppe")
            Assert.Equal({"Tomatensuppe"}, Ausgewählt(fenster))
            ' A recipe made with the new button is placed in the first category.
            Dim kategorie = Manager(fenster).Data.Kategorien(0).Key
            Assert.Contains(kategorie, rezept.Kategorien)
            ' A view disposed before its timer commits the edit, and one can be detached.
            Using ansicht As New RecipeView
                ansicht.Kochbuch = Manager(fenster)
                ansicht.RecipeKey = rezept.Key
                Feld(Of TextBox)(ansicht, "txtName").Text = "Tomatencremesuppe"
                ansicht.Kochbuch = Nothing
                ansicht.Kochbuch = Manager(fenster)
            End Using
            Assert.Equal("Tomatencremesuppe", Manager(fenster).Data.FindRezeptByKey(rezept.Key).Name)
            ' Without an X image, no box lies on the stars.
            Using sterne As New uscBewerten With {.BewertenBild = New Bitmap(16, 16)}
                Dim boxen = Feld(Of PictureBox())(sterne, "picBilder")
                Assert.False(boxen(0).Bounds.IntersectsWith(boxen(1).Bounds))
            End Using
            Assert.False(Manager(fenster).IsSaved)
            ' The handler is called directly with Nothing as the sender, and the save must mark
            ' the book saved.
            Aufrufen(fenster, "mnuDateiSpeichern_Click", Nothing, EventArgs.Empty)
            Assert.True(Manager(fenster).IsSaved)
            fenster.Close()
        End Using
        ' A second manager on the same files reads what the window saved: one recipe, carrying the
        ' name typed in the separate view, in one category.
        Dim wieder As New KochbuchManager(Path.Combine(ordner, "Rezepte.rez"), Path.Combine(ordner, "Menüs.mnu"), ordner, ordner, ordner)
        wieder.LoadFiles(False)
        Dim geladen = wieder.Data.Rezepte.Values.Single
        Assert.Equal("Tomatencremesuppe", geladen.Name)
        Assert.Equal(1, geladen.Kategorien.Count)
    End Sub

    <Fact>
    Public Sub J27_J24_LöschenRückgängigWiederholen()
        Starten()
        Using fenster = Hauptfenster()
            NeuesRezept(fenster, "Kuchen")
            Klicken(fenster, "cmdLöschen_Click")
            Assert.Empty(Manager(fenster).Data.Rezepte)
            ' The undo tag and the menu text both name the last command. The & is stripped because
            ' it marks a menu mnemonic.
            Assert.Equal("mnuLöschen", Manager(fenster).invoker.GetCurrentUndoTag)
            Assert.Equal("Rückgängig: Rezept löschen", Feld(Of ToolStripMenuItem)(fenster, "mnuBearbeitenRückgängig").Text.Replace("&", ""))
            Klicken(fenster, "mnuBearbeitenRückgängig_Click")
            Assert.Equal("Kuchen", Manager(fenster).Data.Rezepte.Values.Single.Name)
            Klicken(fenster, "mnuBearbeitenWiederholen_Click")
            Assert.Empty(Manager(fenster).Data.Rezepte)
            ' The new recipe undone and redone comes back as it was edited.
            Klicken(fenster, "mnuBearbeitenRückgängig_Click")
            ' The second undo goes back past the deletion to the recipe's creation.
            Klicken(fenster, "mnuBearbeitenRückgängig_Click")
            Klicken(fenster, "mnuBearbeitenWiederholen_Click")
            Assert.Equal("Kuchen", Manager(fenster).Data.Rezepte.Values.Single.Name)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J29_DuplizierenWähltDieKopienAus()
        Starten()
        Using fenster = Hauptfenster()
            NeuesRezept(fenster, "Brot")
            Klicken(fenster, "mnRezeptDuplizieren_Click")
            Assert.Equal(2, Manager(fenster).Data.Rezepte.Count)
            ' Duplicating makes "Kopie von Brot" and selects only the copy, and Undo removes it
            ' again.
            Assert.Equal({"Kopie von Brot"}, Ausgewählt(fenster))
            Manager(fenster).Undo()
            Assert.Equal(1, Manager(fenster).Data.Rezepte.Count)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J28_VerschiebenInAndereKategorieUndZurück()
        Dim manager = LeeresKochbuch()
        Dim erste = manager.Data.Kategorien(0).Key, zweite = manager.Data.Kategorien(1).Key
        Dim rezept As Rezept = Nothing
        manager.ExecuteCommand(New AddRezept(erste, Sub(r) rezept = r))
        ' The move replaces the source category key with the target in each listed recipe, and
        ' Undo restores it.
        manager.ExecuteCommand(New MoveRecipesToCategory({rezept.Key}.ToList, erste, zweite))
        Assert.Equal({zweite}, rezept.Kategorien.ToArray)
        manager.Undo()
        Assert.Equal({erste}, rezept.Kategorien.ToArray)
        ' Cancelling the dialog hands on -1: nothing moves.
        manager.ExecuteCommand(New MoveRecipesToCategory({rezept.Key}.ToList, erste, -1))
        Assert.Equal({erste}, rezept.Kategorien.ToArray)
    End Sub

    Private Shared Function LeeresKochbuch() As KochbuchManager
        Dim ordner = Starten()
        ' Each call gets a fresh folder from Starten, and thumbnails go into its subfolder
        ' "thumb".
        Dim manager As New KochbuchManager(Path.Combine(ordner, "Rezepte.rez"), Path.Combine(ordner, "Menüs.mnu"), ordner, ordner, Path.Combine(ordner, "thumb"))
        manager.LoadFiles(False)
        Return manager
    End Function

    <Fact>
    Public Sub J30_KategorieWählenZeigtNurIhreRezepte()
        Starten()
        Using fenster = Hauptfenster()
            NeuesRezept(fenster, "Salat")
            Dim kategorien = Feld(Of ComboBox)(fenster, "cmbKategorien")
            ' The recipe is in the first category. Combo index 2 shows an empty list, and index 0
            ' shows the recipe again.
            kategorien.SelectedIndex = 2
            Assert.Equal(0, Feld(Of ListView)(fenster, "lsvRezepte").Items.Count)
            kategorien.SelectedIndex = 0
            Assert.Equal(1, Feld(Of ListView)(fenster, "lsvRezepte").Items.Count)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J34_J35_J36_Druckliste()
        Starten()
        Using fenster = Hauptfenster()
            Dim a = NeuesRezept(fenster, "A"), b = NeuesRezept(fenster, "B")
            Dim box = Manager(fenster).recipeBox
            ' AddToRecipeBox returns how many recipes were newly added. For a, b, a that is 2,
            ' because a counts once, and adding a again gives 0.
            Assert.Equal(2, box.AddToRecipeBox({a.Key, b.Key, a.Key}.ToList))
            Assert.Equal(0, box.AddToRecipeBox({a.Key}.ToList))
            Assert.True(Feld(Of ToolStripMenuItem)(fenster, "mnuRezeptablageLeeren").Enabled)
            ' Replacing sets both the content and its order: B, then A.
            box.ReplaceRecipeBoxContent({b.Key, a.Key})
            Assert.Equal({"B", "A"}, box.GetRecipeBoxRecipes.Select(Function(r) r.Name))
            ' Deleting the selected recipe B, the last one created, also removes it from the box.
            Klicken(fenster, "cmdLöschen_Click")
            Assert.Equal({"A"}, box.GetRecipeBoxRecipes.Select(Function(r) r.Name))
            box.ClearRecipeBox()
            ' Emptying the box disables its menu entry for emptying.
            Assert.False(Feld(Of ToolStripMenuItem)(fenster, "mnuRezeptablageLeeren").Enabled)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J15_SchreibgeschütztÖffnenUndZurück()
        Starten()
        Using fenster = Hauptfenster()
            NeuesRezept(fenster, "Suppe")
            Dim menü = Feld(Of ToolStripMenuItem)(fenster, "mnuDateiSchreibgeschütztGeöffnet")
            Klicken(fenster, "mnuDateiSchreibgeschütztGeöffnet_Click")
            Warten()
            Assert.True(Manager(fenster).FilesReadOnly)
            Assert.True(menü.Checked)
            ' The switch checks the menu entry and disables the new button.
            Assert.False(Feld(Of Button)(fenster, "cmdNeu").Enabled)
            ' Changes made before were saved by the switch.
            Assert.True(Manager(fenster).IsSaved)
            ' Duplicating is refused in read-only mode, so the single recipe remains.
            Klicken(fenster, "mnRezeptDuplizieren_Click")
            Assert.Equal("Suppe", Manager(fenster).Data.Rezepte.Values.Single.Name)
            Klicken(fenster, "mnuDateiSchreibgeschütztGeöffnet_Click")
            Warten()
            Assert.False(Manager(fenster).FilesReadOnly)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J12_AndereInstanzÄndertDieDatei_FensterLädtNeu()
        Dim ordner = Starten()
        Using fenster = Hauptfenster()
            ' A second manager on the same files changes them outside the window.
            Dim anderer As New KochbuchManager(Path.Combine(ordner, "Rezepte.rez"), Path.Combine(ordner, "Menüs.mnu"), ordner, ordner, ordner)
            anderer.LoadFiles(False)
            Threading.Thread.Sleep(3500)
            anderer.ExecuteCommand(New AddRezept(0, Nothing))
            anderer.Save(False)
            ' The window must notice the changed file and reload by itself. WartenBis polls until
            ' its data show the recipe.
            Assert.True(WartenBis(Function() Manager(fenster).Data.Rezepte.Count = 1))
            ' With combo index 0 the list must hold the recipe. With any other index it must be
            ' empty, so the sum is 1 either way.
            Assert.Equal(1, Feld(Of ListView)(fenster, "lsvRezepte").Items.Count + If(Feld(Of ComboBox)(fenster, "cmbKategorien").SelectedIndex = 0, 0, 1))
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Speicherung_HältAlleFelderBilderKategorienUndMenüs()
        Dim manager = LeeresKochbuch()
        Dim rezept As Rezept = Nothing
        manager.ExecuteCommand(New AddRezept(manager.Data.Kategorien(1).Key, Sub(r) rezept = r))
        ' Opens the recipe for editing and fills every field, then commits the edited object. That
        ' object is later compared with the reloaded recipe.
        Dim bearbeitet = manager.BeginEditingRecipe(rezept.Key)
        With bearbeitet
            .Name = "Gulasch" : .Zutaten = "Fleisch" & vbCrLf & "Zwiebeln" : .Zubereitung = "Schmoren" : .Quelle = "Oma"
            .Anmerkung = "scharf" : .Personenzahl = "4" : .Zubereitungszeit = "20 min" : .Kochzeit = "2 h"
            .Bewertung = 5 : .Schwierigkeitsgrad = 2 : .Bilder.AddRange({"b.jpg", "a.png"}) : .Kategorien.Add(manager.Data.Kategorien(3).Key)
        End With
        manager.CommitEditedRecipe(bearbeitet)
        Dim menü As New Menü("Sonntag", "Familie")
        menü.AddRezeptToMenüPunkt(New MenüRezept("Gulasch", rezept.Key), "Hauptgang")
        manager.Data.Menüs.Add(menü)
        manager.Save(True)

        ' LeeresKochbuchAus reads the same files with empty folder paths.
        Dim wieder = LeeresKochbuchAus(manager)
        Dim geladen = wieder.Data.FindRezeptByKey(rezept.Key)
        ' All content fields must survive the round trip. Images keep their order rather than
        ' being sorted (b before a), and the loaded recipe reports Modified.
        Assert.True(geladen.IsContentEqual(bearbeitet))
        Assert.Equal({"b.jpg", "a.png"}, geladen.Bilder)
        Assert.True(geladen.Modified)
        Assert.Equal(manager.Data.Kategorien.Select(Function(k) k.Name), wieder.Data.Kategorien.Select(Function(k) k.Name))
        Dim punkt = wieder.Data.Menüs(0).Menüpunkte.Single
        ' The menu entry keeps its course name, its entry name and the recipe key.
        Assert.Equal(("Hauptgang", "Gulasch", rezept.Key), (punkt.Name, punkt.Rezepte(0).Name, punkt.Rezepte(0).Key))
    End Sub

    Private Shared Function LeeresKochbuchAus(manager As KochbuchManager) As KochbuchManager
        ' The file paths are read from the manager's fields dateiPfad and menüsPfad.
        Dim datei = Feld(Of String)(manager, "dateiPfad"), menüs = Feld(Of String)(manager, "menüsPfad")
        Dim wieder As New KochbuchManager(datei, menüs, "", "", "")
        wieder.LoadFiles(False)
        Return wieder
    End Function

    <Fact>
    Public Sub J04_SicherungKopiertKochbuchUndMenüs()
        Dim manager = LeeresKochbuch()
        Dim datei = Feld(Of String)(manager, "dateiPfad"), menüs = Feld(Of String)(manager, "menüsPfad")
        Dim backup = Path.Combine(NeuerOrdner(), "Backup")
        ' The backup folder must end up holding exactly two files, the book and the menus. The
        ' .rez name must end with today's date in yyyy-MM-dd form.
        KochbuchManager.BackupErstellen("", backup, datei, menüs)
        Assert.Equal(2, Directory.GetFiles(backup).Length)
        Assert.True(Directory.GetFiles(backup, "*.rez").Single.EndsWith(Date.Now.ToString("yyyy-MM-dd") & ".rez"))
    End Sub

    <Fact>
    Public Sub J11_UngenutzteBilderWerdenGemeldet()
        Dim ordner = Starten()
        File.WriteAllText(Path.Combine(ordner, "benutzt.jpg"), "x")
        File.WriteAllText(Path.Combine(ordner, "frei.jpg"), "xyz")
        Dim manager As New KochbuchManager(Path.Combine(ordner, "Rezepte.rez"), Path.Combine(ordner, "Menüs.mnu"), ordner, ordner, ordner)
        Dim gefunden As ISet(Of String) = Nothing
        ' The event delivers the set of unused picture names, and the test keeps only that set.
        AddHandler manager.UnusedPicturesFound, Sub(bilder, größe) gefunden = bilder
        ' The first load's report (both unused) arrives before the second load.
        manager.LoadFiles(False)
        Assert.True(WartenBis(Function() gefunden IsNot Nothing))
        ' The set is reset so the next wait sees only the report from the second load.
        gefunden = Nothing
        Dim rezept As Rezept = Nothing
        manager.ExecuteCommand(New AddRezept(0, Sub(r) rezept = r))
        ' Referencing benutzt.jpg in a saved recipe keeps it out of the next report, while
        ' frei.jpg stays in it.
        rezept.Bilder.Add("benutzt.jpg")
        manager.Save(False)
        manager.LoadFiles(False)
        Assert.True(WartenBis(Function() gefunden IsNot Nothing))
        Assert.Contains("frei.jpg", gefunden)
        Assert.DoesNotContain("benutzt.jpg", gefunden)
    End Sub

    <Fact>
    Public Sub Rückgängig_ZweiBefehleInUmgekehrterFolge()
        Dim manager = LeeresKochbuch()
        Dim a As Rezept = Nothing
        manager.ExecuteCommand(New AddRezept(0, Sub(r) a = r))
        manager.ExecuteCommand(New DuplicateRecipe({a.Key}.ToList, Nothing))
        manager.ExecuteCommand(New RemoveRecipes({a.Key}.ToList, Nothing))
        ' a is added (1 recipe), duplicated (2) and then removed (1). Two undos restore a and
        ' remove the copy, so only a's key remains.
        Assert.Equal(1, manager.Data.Rezepte.Count)
        manager.Undo()
        manager.Undo()
        Assert.Equal({a.Key}, manager.Data.Rezepte.Keys)
        Assert.True(manager.invoker.CanRedo)
        manager.ExecuteCommand(New AddRezept(0, Nothing))
        ' A new command after an undo clears the redo history.
        Assert.False(manager.invoker.CanRedo)
    End Sub
    <Fact>
    Public Sub J50_J51_J52_HilfenBeimBearbeiten()
        Starten()
        Using fenster = Hauptfenster()
            NeuesRezept(fenster, "Brot")
            NeuesRezept(fenster, "Neu")
            Dim ansicht = Feld(Of RecipeView)(fenster, "recipeView")
            Dim name = Feld(Of TextBox)(ansicht, "txtName")
            name.Text = "Brot"
            ' The name matches the existing Brot. The duplicate check runs on the timer tick,
            ' which is called directly here.
            Aufrufen(ansicht, "tmrTestRecipeNameExists_Tick", Nothing, EventArgs.Empty)
            Assert.StartsWith("Ein Rezept mit diesem Namen gibt es bereits", Feld(Of ErrorProvider)(ansicht, "erpNameDoppelt").GetError(name))
            Dim kochzeit = Feld(Of TextBox)(ansicht, "txtKochzeit")
            kochzeit.Text = "2"
            Aufrufen(ansicht, "txtKochzeit_Validated", Nothing, EventArgs.Empty)
            ' A bare number is read as hours and written back as "2 h". Unreadable text such as
            ' "bald" sets a warning instead.
            Assert.Equal("2 h", kochzeit.Text)
            kochzeit.Text = "bald"
            Aufrufen(ansicht, "txtKochzeit_Validated", Nothing, EventArgs.Empty)
            Assert.NotEqual("", Feld(Of ErrorProvider)(ansicht, "erpWarnung").GetError(kochzeit))
            Dim zutaten = Feld(Of TextBox)(ansicht, "txtZutaten")
            zutaten.Text = "1/2 Liter Milch"
            ' The fraction is replaced while typing. EnsureConsistentData must then carry the
            ' view's text into the stored recipe.
            Assert.Equal("½ Liter Milch", zutaten.Text)
            Manager(fenster).EnsureConsistentData()
            Assert.Equal("½ Liter Milch", Manager(fenster).Data.FindRezeptByKey(ansicht.RecipeKey).Zutaten)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Zeiten_WerdenGelesenUndGeschrieben()
        Dim rest As String = Nothing
        ' "1 h 30 min" is 60 + 30 = 90, and "1:30" read as hours:minutes is also 90. Text in front
        ' of the time comes back in rest ("ca."), and unreadable text yields the default that was
        ' passed, -1.
        Assert.Equal(90, ModelHelper.ZeitAuslesen("1 h 30 min", -1, rest))
        Assert.Equal(90, ModelHelper.ZeitAuslesen("1:30", -1, rest))
        Assert.Equal(45, ModelHelper.ZeitAuslesen("45 Minuten", -1, rest))
        Assert.Equal(30, ModelHelper.ZeitAuslesen("ca. 30 min", -1, rest))
        Assert.Equal("ca.", rest.Trim)
        Assert.Equal(-1, ModelHelper.ZeitAuslesen("abc", -1, rest))
        Assert.Equal("1 h 30 min", ModelHelper.ZeitToString(90))
        ' Writing 95 and reading it back must return 95.
        Assert.Equal(95, ModelHelper.ZeitAuslesen(ModelHelper.ZeitToString(95), -1, rest))
    End Sub
End Class
