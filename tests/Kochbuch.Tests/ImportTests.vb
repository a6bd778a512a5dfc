Imports System.Drawing
Imports System.IO
Imports System.IO.Compression
Imports ValdaVio.Kochbuch
Imports ValdaVio.KochbuchLib
Imports Xunit

''' <summary>
''' Tests importing recipes from several file formats, cookbook and export files, ZIP archives and
''' the clipboard, and checking how duplicates are resolved through the main window. Each test
''' builds a fresh KochbuchManager with NeuesKochbuch, which wires it to a TestAnsicht that stands
''' in for the window. The manager calls back into that view during an import: it shows the
''' selection dialog without displaying it, answers conflict questions from a queue, and records
''' errors. Tests first prepare the view's answers or its dialog hook, then import, then check the
''' cookbook and the counts in ImportResult.
''' </summary>
Public Class ImportTests
    ''' <summary>
    ''' Resolved from the test assembly's base directory, three levels up, so the sample files are
    ''' found wherever the build output lands.
    ''' </summary>
    Private Shared ReadOnly Daten As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "Daten")
    ''' <summary>
    ''' xUnit creates a new ImportTests instance for each test, so every test starts with an empty
    ''' queue, zeroed counters and no dialog hook.
    ''' </summary>
    Private ReadOnly ansicht As New TestAnsicht

    ''' <summary>
    ''' The main window's part in an import: chooses with frmImport as formKochbuch does (all it
    ''' ticks), answers the duplicate questions from a queue and keeps what it was told.
    ''' </summary>
    Private Class TestAnsicht
        Implements IView
        ''' <summary>
        ''' Set by NeuesKochbuch; frmImport needs the manager to build its list.
        ''' </summary>
        Public Kochbuch As KochbuchManager
        ''' <summary>
        ''' Each conflict question takes one answer. Dequeue on an empty queue throws, so a test
        ''' must queue at least as many answers as questions it expects.
        ''' </summary>
        Public ReadOnly Antworten As New Queue(Of IView.ImportConflictOptions)
        ''' <summary>
        ''' Returned as the "always" flag with every answer. J67_ÜberspringenImmer sets it and then
        ''' expects a single question for all conflicts.
        ''' </summary>
        Public Immer As Boolean
        Public Fragen, ZwischenablageFragen As Integer
        Public Fehlermeldung, ImportFehler As String
        ''' <summary>
        ''' Optional hook that sees the configured dialog before its Result is read, so a test can
        ''' inspect or click the list.
        ''' </summary>
        Public Prüfen As Action(Of frmImport)

        ''' <summary>
        ''' Builds the real selection dialog but never shows it, so the result is the dialog's
        ''' default selection, possibly altered by Prüfen.
        ''' </summary>
        Public Function UserSelectImportRecipes(importSpeicherung As KochbuchData, rezepteHash As IDictionary(Of String, Rezept), rezepteNamenHash As Dictionary(Of String, Rezept), importErrorMessages As String) As Tuple(Of List(Of Integer), List(Of Integer), Boolean) Implements IView.UserSelectImportRecipes
            ImportFehler = importErrorMessages
            ' Result is read inside Using, so the dialog is disposed only after the return value
            ' is taken.
            Using dialog As New frmImport(Kochbuch, rezepteHash, rezepteNamenHash, importErrorMessages)
                dialog.ImportFile = importSpeicherung
                Prüfen?.Invoke(dialog)
                Return dialog.Result
            End Using
        End Function

        ''' <summary>
        ''' Ignores both recipes. The conflict is resolved only by the queued option and the Immer
        ''' flag.
        ''' </summary>
        Public Function AskUserImportConflictChoice(rezeptÜberschreiben As Rezept, importRezept As Rezept) As Tuple(Of Boolean, IView.ImportConflictOptions) Implements IView.AskUserImportConflictChoice
            Fragen += 1
            Return Tuple.Create(Immer, Antworten.Dequeue)
        End Function

        ''' <summary>
        ''' Always agrees to import from the clipboard, and counts how often it was asked so a test
        ''' can check that repeated text is not offered again.
        ''' </summary>
        Public Function AskClipboardImport() As Boolean Implements IView.AskClipboardImport
            ZwischenablageFragen += 1
            Return True
        End Function

        ''' <summary>
        ''' Keeps only the latest message and drops the caption.
        ''' J16_UnbekanntesFormatWirdGenanntDerRestImportiert compares it with the import error.
        ''' </summary>
        Public Sub ErrorMessage(message As String, Optional caption As String = Nothing) Implements IView.ErrorMessage
            Fehlermeldung = message
        End Sub

        ''' <summary>
        ''' Selection and message pumping have no effect here; the tests look at the data and not at
        ''' the window.
        ''' </summary>
        Public Sub SelectRecipes(recipeKeys As ICollection(Of Integer), Optional categoryKey As Integer = -2, Optional ensureVisible As Boolean = True) Implements IView.SelectRecipes
        End Sub

        Public Sub Start() Implements IView.Start
        End Sub

        Public Sub DoEvents() Implements IView.DoEvents
        End Sub
    End Class

    ''' <summary>
    ''' The folder string from Starten is used as a prefix with &amp;, so it must already end with a
    ''' separator.
    ''' </summary>
    Private Function NeuesKochbuch() As KochbuchManager
        Dim ordner = Starten()
        Dim kochbuch As New KochbuchManager(ordner & "Rezepte.rez", ordner & "Menüs.mnu", ordner & "Backup", ordner & "RezepteBilder", ordner & "RezepteBilder/thumb")
        kochbuch.MainView = ansicht
        kochbuch.LoadFiles(False)
        ' Set after loading so the selection dialog created during Import gets the manager it
        ' works on.
        ansicht.Kochbuch = kochbuch
        Return kochbuch
    End Function

    ''' <summary>
    ''' Uses the same options for every call. J16_RezKonv_KategorienNurMitOption passes False as the
    ''' second argument and then sees no categories assigned.
    ''' </summary>
    Private Shared Function Importieren(kochbuch As KochbuchManager, ParamArray dateien As String()) As ImportResult
        Return kochbuch.Import(dateien.Select(Function(d) Path.Combine(Daten, d)).ToList, True, "German", False)
    End Function

    ''' <summary>
    ''' Single throws for zero or several matches. Where two recipes share a name, as in
    ''' J67_ÜberschreibenUndAlsNeuHinzufügen, the test filters with Where instead.
    ''' </summary>
    Private Shared Function Rezept(kochbuch As KochbuchManager, name As String) As Rezept
        Return kochbuch.Data.Rezepte.Values.Single(Function(r) r.Name = name)
    End Function

    ''' <summary>
    ''' The tests compare against names joined with ", ", for example "Desserts, Kuchen".
    ''' </summary>
    Private Shared Function Kategorien(kochbuch As KochbuchManager, rezept As Rezept) As String
        Return kochbuch.Data.GetCategoryNamesJoined(rezept.Kategorien)
    End Function

    ''' <summary>
    ''' Writes a cookbook file with "Gulasch" (a picture, in Hauptgerichte) and "Knödel"; with the
    ''' menus in the same file it is an export file, its pictures in "[name] RezepteBilder".
    ''' </summary>
    Private Shared Function Kochbuchdatei(datei As String, menüs As String) As String
        ' For "Export.reze" the pictures go into a sibling folder "Export RezepteBilder".
        ' J16_ZipMitBildern zips that folder together with the file.
        Dim bilder = Path.Combine(Path.GetDirectoryName(datei), Path.GetFileNameWithoutExtension(datei) & " RezepteBilder")
        Using quelle As New KochbuchManager(datei, menüs, Path.GetTempPath(), bilder, Path.Combine(bilder, "thumb"))
            quelle.LoadFiles(False)
            Dim gulasch As New Rezept With {.Name = "Gulasch", .Zutaten = "1 kg Rind"}
            ' Takes the category at index 3 of a freshly loaded cookbook. J16_Kochbuchdatei
            ' expects this to come back as "Hauptgerichte".
            gulasch.Kategorien.Add(quelle.Data.Kategorien(3).Key)
            Dim bild = Path.Combine(Path.GetTempPath(), "gulasch.png")
            Using bmp As New Bitmap(4, 4)
                bmp.Save(bild)
            End Using
            ' The picture is attached before the recipe is added, so AddRezepte stores Gulasch
            ' together with its picture.
            quelle.AddPicture(bild, gulasch.Bilder, -1)
            quelle.ExecuteCommand(New AddRezepte(New List(Of Rezept) From {gulasch, New Rezept With {.Name = "Knödel"}}, Nothing))
            Dim menü As New Menü("Sonntag", String.Empty)
            ' Refers to Gulasch by the key it got in the source cookbook. J16_Exportdatei_MitMenü
            ' checks that after import the entry points to the imported recipe's key.
            menü.AddRezeptToMenüPunkt(New MenüRezept("Gulasch", gulasch.Key), "Hauptgang")
            quelle.Data.Menüs.Add(menü)
            ' When datei and menüs are the same path, recipes and menus end up in one file.
            quelle.Save(False)
        End Using
        Return datei
    End Function

    <Fact>
    Public Sub J16_MealMaster_ZweiRezepteAlsEinBefehl()
        ' The last argument to Import is True here, unlike in Importieren. One of the two
        ' MealMaster categories is new, and Undo must remove it along with both recipes.
        Dim kochbuch = NeuesKochbuch()
        Dim vorher = kochbuch.Data.Kategorien.Count
        Dim ergebnis = kochbuch.Import({Path.Combine(Daten, "Zwei.mm")}.ToList, True, "German", True)
        Assert.Equal(2, ergebnis.RezepteCount)
        Assert.Equal(2, ergebnis.RezepteCountGesamt)
        Assert.Equal("Apfelkuchen" & Environment.NewLine & "Tomatensuppe", ergebnis.RezeptNamen.ToString.Trim)
        Dim kuchen = Rezept(kochbuch, "Apfelkuchen")
        Assert.Equal(String.Join(Environment.NewLine, "TEIG:", "250 g Mehl", "125 g Butter", "1 Ei"), kuchen.Zutaten)
        Assert.Equal("Alles verkneten." & Environment.NewLine & "½ Stunde ruhen lassen.", kuchen.Zubereitung)
        Assert.Equal("12 Stück", kuchen.Personenzahl)
        Assert.Equal("Desserts, Kuchen", Kategorien(kochbuch, kuchen))
        Assert.Equal("1 kg Tomaten" & Environment.NewLine & "1 Zwiebel; gewürfelt fein", Rezept(kochbuch, "Tomatensuppe").Zutaten)
        Assert.Equal(vorher + 1, kochbuch.Data.Kategorien.Count)
        ' A single Undo reverts the whole import, which shows the import is one command.
        kochbuch.Undo()
        Assert.Empty(kochbuch.Data.Rezepte)
        Assert.Equal(vorher, kochbuch.Data.Kategorien.Count)
    End Sub
    <Fact>
    Public Sub J16_RezKonv_KategorienNurMitOption()
        Dim kochbuch = NeuesKochbuch()
        Dim vorher = kochbuch.Data.Kategorien.Count
        ' Second argument False: the recipes are imported but get no categories, and the category
        ' count stays unchanged.
        kochbuch.Import({Path.Combine(Daten, "Zwei.rk")}.ToList, False, "German", False)
        Dim salat = Rezept(kochbuch, "Kartoffelsalat")
        Assert.Equal(String.Join(Environment.NewLine, "800 Gramm Kartoffeln", "1 Zwiebel", "SOSSE:", "3 EL Essig"), salat.Zutaten)
        Assert.Equal("Kartoffeln kochen, schneiden, mit der Sosse mischen.", salat.Zubereitung)
        Assert.Equal("Eigenes Rezept", salat.Quelle)
        Assert.Equal("4 Personen", salat.Personenzahl)
        Assert.Empty(salat.Kategorien)
        Assert.Equal("Milch aufkochen, Grieß einrühren.", Rezept(kochbuch, "Grießbrei").Zubereitung)
        Assert.Equal(vorher, kochbuch.Data.Kategorien.Count)
    End Sub

    <Fact>
    Public Sub J16_MasterCook()
        Dim kochbuch = NeuesKochbuch()
        Importieren(kochbuch, "Zwei.mxp")
        Dim pancakes = Rezept(kochbuch, "Pancakes")
        Assert.Equal("2 cups flour" & Environment.NewLine & "2 eggs, beaten", pancakes.Zutaten)
        Assert.Equal("Mix and fry.", pancakes.Zubereitung)
        ' The "NOTES :" label from the MasterCook text stays part of the note.
        Assert.Equal("NOTES : Serve warm.", pancakes.Anmerkung)
        Assert.Equal("Grandma", pancakes.Quelle)
        Assert.Equal("4", pancakes.Personenzahl)
        Assert.Equal("0:20", pancakes.Zubereitungszeit)
        Assert.Equal("Breakfast, Quick", Kategorien(kochbuch, pancakes))
        Assert.Equal("1 lemon" & Environment.NewLine & "1 cup water", Rezept(kochbuch, "Lemonade").Zutaten)
    End Sub

    <Fact>
    Public Sub J16_RegiDean()
        Dim kochbuch = NeuesKochbuch()
        Importieren(kochbuch, "Zwei.rbk")
        Dim rührei = Rezept(kochbuch, "Rührei")
        Assert.Equal("2 Eier" & Environment.NewLine & "1 Prise Salz", rührei.Zutaten)
        Assert.Equal("Verquirlen und braten.", rührei.Zubereitung)
        Assert.Equal("5 min", rührei.Zubereitungszeit)
        Assert.Equal("Oma", rührei.Quelle)
        Dim toast = Rezept(kochbuch, "Toast")
        Assert.Equal("Mit Butter.", toast.Anmerkung)
        Assert.Equal("Frühstück, Schnell", Kategorien(kochbuch, toast))
    End Sub

    <Fact>
    Public Sub J16_RecipeML()
        Dim kochbuch = NeuesKochbuch()
        Importieren(kochbuch, "RecipeML.xml")
        Dim jam = Rezept(kochbuch, "Strawberry Jam")
        Assert.Equal("3 cups strawberries" & Environment.NewLine & "3 cups sugar", jam.Zutaten)
        Assert.Equal("Boil the strawberries." & Environment.NewLine & "Add the sugar.", jam.Zubereitung)
        Assert.Equal("8 jars", jam.Personenzahl)
        Assert.Equal("Preserves", Kategorien(kochbuch, jam))
        Assert.Equal("Toast it.", Rezept(kochbuch, "Toast").Zubereitung)
    End Sub

    <Fact>
    Public Sub J16_JinetaVineta()
        Dim kochbuch = NeuesKochbuch()
        Dim vorher = kochbuch.Data.Kategorien.Count
        Importieren(kochbuch, "Jineta.xml")
        Dim pfannkuchen = Rezept(kochbuch, "Pfannkuchen")
        Assert.Equal("200 g Mehl" & Environment.NewLine & "3 Eier", pfannkuchen.Zutaten)
        ' The rating is taken over. "Desserts" already exists, so the category count does not
        ' grow.
        Assert.Equal(4, pfannkuchen.Bewertung)
        Assert.Equal("Desserts", Kategorien(kochbuch, pfannkuchen))
        Assert.Equal(vorher, kochbuch.Data.Kategorien.Count)
        Assert.Equal("1 Tasse Milch", Rezept(kochbuch, "Kakao").Zutaten)
    End Sub

    <Fact>
    Public Sub J16_Kochbuchdatei()
        Dim kochbuch = NeuesKochbuch()
        ' Recipes and menus go to separate files, so this is a plain cookbook file. Its menus are
        ' not imported, hence MenüsCountGesamt is 0.
        Dim ordner = NeuerOrdner()
        Dim datei = Kochbuchdatei(ordner & "Rezepte.rez", ordner & "Menüs.mnu")
        Dim ergebnis = kochbuch.Import({datei}.ToList, True, "German", False)
        Assert.Equal(2, ergebnis.RezepteCount)
        Assert.Equal(0, ergebnis.MenüsCountGesamt)
        Assert.Equal("Hauptgerichte", Kategorien(kochbuch, Rezept(kochbuch, "Gulasch")))
    End Sub

    <Fact>
    Public Sub J16_Exportdatei_MitMenü()
        Dim kochbuch = NeuesKochbuch()
        Dim datei = NeuerOrdner() & "Export.reze"
        ' The same path for both makes an export file that carries the menu and the picture.
        Kochbuchdatei(datei, datei)
        Dim ergebnis = kochbuch.Import({datei}.ToList, True, "German", False)
        Assert.Equal(1, ergebnis.MenüsCount)
        Assert.Equal(1, ergebnis.BilderCount)
        Dim eintrag = kochbuch.Data.Menüs(0).Menüpunkte(0).Rezepte(0)
        Assert.Equal(Rezept(kochbuch, "Gulasch").Key, eintrag.Key)
    End Sub

    <Fact>
    Public Sub J16_ZipMitBildern()
        Dim kochbuch = NeuesKochbuch()
        Dim ordner = NeuerOrdner()
        Kochbuchdatei(ordner & "Export.reze", ordner & "Export.reze")
        Dim zip = NeuerOrdner() & "Export.zip"
        ' The archive holds the export file and its picture folder. GetPicturePath must find the
        ' imported picture afterwards.
        ZipFile.CreateFromDirectory(ordner, zip)
        Dim ergebnis = kochbuch.Import({zip}.ToList, True, "German", False)
        Assert.Equal(2, ergebnis.RezepteCount)
        Assert.Equal(1, ergebnis.BilderCount)
        Dim bild = Rezept(kochbuch, "Gulasch").Bilder.Single
        Assert.NotNull(kochbuch.GetPicturePath(bild, True))
    End Sub

    <Fact>
    Public Sub J16_UnbekanntesFormatWirdGenanntDerRestImportiert()
        Dim kochbuch = NeuesKochbuch()
        ' The unknown file is named in the error, the other file is still imported, and the same
        ' text reaches the selection dialog.
        Dim ergebnis = Importieren(kochbuch, "Einkauf.txt", "Zwei.rbk")
        Assert.StartsWith("Einkauf.txt: Das Dateiformat ist unbekannt", ergebnis.Fehler)
        Assert.Equal(ergebnis.Fehler, ansicht.ImportFehler)
        Assert.Equal(2, ergebnis.RezepteCount)
        ' With nothing importable no dialog is used; the error goes to ErrorMessage prefixed with
        ' "Fehler: ".
        ergebnis = Importieren(kochbuch, "Einkauf.txt")
        Assert.Equal(0, ergebnis.RezepteCount)
        Assert.Equal("Fehler: " & ergebnis.Fehler, ansicht.Fehlermeldung)
    End Sub

    <Fact>
    Public Sub J66_AuswahlNachGruppen()
        Dim kochbuch = NeuesKochbuch()
        Importieren(kochbuch, "Zwei.rbk")
        ' After this edit, Toast differs from the file and Rührei stays identical.
        Dim toast = kochbuch.BeginEditingRecipe(Rezept(kochbuch, "Toast").Key)
        toast.Zubereitung = "Rösten."
        kochbuch.CommitEditedRecipe(toast)
        ansicht.Prüfen = Sub(dialog)
                             Dim liste = Feld(Of ListView)(dialog, "lsvRezepte")
                             ' Sorted by name, Rührei falls into group "identical" and Toast into
                             ' "name". Only the name conflict starts ticked, and select all leaves
                             ' identical recipes unticked.
                             Assert.Equal({"identical", "name"}, liste.Items.Cast(Of ListViewItem).OrderBy(Function(i) i.Text).Select(Function(i) i.Group.Name))
                             Assert.Equal({False, True}, liste.Items.Cast(Of ListViewItem).OrderBy(Function(i) i.Text).Select(Function(i) i.Checked))
                             Klicken(dialog, "cmdAlleAuswählen_Click")
                             Assert.False(liste.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Rührei").Checked)
                         End Sub
        ' Only Toast is ticked, so exactly one question comes. useNew replaces the edited text
        ' with the file's "Toasten.".
        ansicht.Antworten.Enqueue(IView.ImportConflictOptions.useNew)
        Dim ergebnis = Importieren(kochbuch, "Zwei.rbk")
        Assert.Equal(1, ergebnis.RezepteCount)
        Assert.Equal("Toasten.", Rezept(kochbuch, "Toast").Zubereitung)
    End Sub

    <Fact>
    Public Sub J67_ÜberschreibenUndAlsNeuHinzufügen()
        Dim kochbuch = NeuesKochbuch()
        Importieren(kochbuch, "Zwei.mxp")
        ' Iterates a copy of the values, so committing edits does not touch the dictionary being
        ' enumerated.
        For Each r In kochbuch.Data.Rezepte.Values.ToList
            Dim geändert = kochbuch.BeginEditingRecipe(r.Key)
            geändert.Zubereitung = "Anders."
            kochbuch.CommitEditedRecipe(geändert)
        Next
        Dim lemonadeKey = Rezept(kochbuch, "Lemonade").Key
        ' Answers are taken in the order of the conflicts: Pancakes gets useNew and is
        ' overwritten; Lemonade gets useOld.
        ansicht.Antworten.Enqueue(IView.ImportConflictOptions.useNew)
        ansicht.Antworten.Enqueue(IView.ImportConflictOptions.useOld)
        Importieren(kochbuch, "Zwei.mxp")
        Assert.Equal("Mix and fry.", Rezept(kochbuch, "Pancakes").Zubereitung)
        ' useOld keeps the edited Lemonade under its old key and adds the imported one beside it,
        ' so two recipes share the name.
        Assert.Equal({"Anders.", "Squeeze and stir."}, kochbuch.Data.Rezepte.Values.Where(Function(r) r.Name = "Lemonade").Select(Function(r) r.Zubereitung).OrderBy(Function(z) z))
        Assert.Equal("Anders.", kochbuch.Data.FindRezeptByKey(lemonadeKey).Zubereitung)
        ' Undo removes the added Lemonade and restores Pancakes, leaving both recipes at
        ' "Anders.".
        kochbuch.Undo()
        Assert.Equal({"Anders.", "Anders."}, kochbuch.Data.Rezepte.Values.Select(Function(r) r.Zubereitung))
    End Sub

    <Fact>
    Public Sub J67_ÜberspringenImmer()
        Dim kochbuch = NeuesKochbuch()
        Importieren(kochbuch, "RecipeML.xml")
        For Each r In kochbuch.Data.Rezepte.Values.ToList
            Dim geändert = kochbuch.BeginEditingRecipe(r.Key)
            geändert.Anmerkung = "Eigene Notiz"
            kochbuch.CommitEditedRecipe(geändert)
        Next
        ' With the "always" flag set, one merge answer covers both conflicts. The test expects one
        ' question, no recipes counted and the notes unchanged.
        ansicht.Immer = True
        ansicht.Antworten.Enqueue(IView.ImportConflictOptions.merge)
        Dim ergebnis = Importieren(kochbuch, "RecipeML.xml")
        Assert.Equal(1, ansicht.Fragen)
        Assert.Equal(0, ergebnis.RezepteCount)
        Assert.All(kochbuch.Data.Rezepte.Values, Sub(r) Assert.Equal("Eigene Notiz", r.Anmerkung))
    End Sub

    <Fact>
    Public Sub J67_UnterschiedeWerdenGezeigt()
        ' Opens the difference dialog directly, without any import.
        Starten()
        Dim alt As New Rezept With {.Name = "Toast", .Zubereitung = "Toasten." & vbCrLf & "Essen.", .Zutaten = "1 Brot"}
        Dim neu As New Rezept With {.Name = "Toast", .Zubereitung = "Rösten." & vbCrLf & "Essen.", .Zutaten = "1 Brot"}
        Using dialog As New frmRezeptUnterschiede(alt, neu)
            Assert.Equal("Das Rezept ""Toast"" ist bereits vorhanden", dialog.Text)
            ' Only the field whose text differs gets a bold label: Zubereitung differs, Zutaten do
            ' not.
            Assert.True(Feld(Of Label)(dialog, "lblZubereitung").Font.Bold)
            Assert.False(Feld(Of Label)(dialog, "lblZutaten").Font.Bold)
            Dim box = Feld(Of RichTextBox)(Feld(Of DiffTextBox)(dialog, "rtfZubereitung"), "rtfDiff")
            ' The diff shows the removed word "Toasten" followed by the new line "Rösten." and
            ' then the unchanged line. Line ends are normalised to vbLf before comparing.
            Assert.Equal("ToastenRösten." & vbLf & "Essen." & vbLf, box.Text.Replace(vbCrLf, vbLf))
        End Using
    End Sub

    <Fact>
    Public Sub J10_ZwischenablageEinmalProText()
        Dim kochbuch = NeuesKochbuch()
        Dim text = File.ReadAllText(Path.Combine(Daten, "Zwei.rk"))
        ' The clipboard text is read in RezKonv format; here the categories "Salate, Beilagen" are
        ' assigned.
        Dim ergebnis = kochbuch.checkClipboard(text, "German", True, False)
        Assert.Equal(2, ergebnis.RezepteCount)
        Assert.Equal("Zwischenablage", ergebnis.getDateiName)
        Assert.Equal("Salate, Beilagen", Kategorien(kochbuch, Rezept(kochbuch, "Kartoffelsalat")))
        ' The same text a second time returns Nothing without asking, and text that is not a
        ' recipe returns Nothing as well; the question counter stays at 1.
        Assert.Null(kochbuch.checkClipboard(text, "German", True, False))
        Assert.Null(kochbuch.checkClipboard("Milch, Eier", "German", True, False))
        Assert.Equal(1, ansicht.ZwischenablageFragen)
    End Sub

    <Fact>
    Public Sub J03_ZweiteInstanzGibtDateienAnDieLaufende()
        Dim konfiguration = NeuerOrdner()
        Dim kochbuchDatei = Path.Combine(konfiguration, "Muster Software", "Kochbuch", "Rezepte.rez")
        Directory.CreateDirectory(Path.GetDirectoryName(kochbuchDatei))
        ' Returns False while no running instance is registered for this cookbook path.
        Assert.False(KochbuchManager.CheckCommandlineRemote(kochbuchDatei))
        Dim kochbuch = NeuesKochbuch()
        Dim erhalten As List(Of String) = Nothing
        AddHandler kochbuch.FileToImport, Sub(dateien) erhalten = dateien
        ' Registers this manager as the running instance; files sent by a second instance arrive
        ' through FileToImport.
        kochbuch.CheckCommandLine()
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Kochbuch.exe") & """ """ & Path.Combine(Daten, "Zwei.mm") & """") With {.UseShellExecute = False}
        ' Points the child process's configuration folder at the test folder so it finds the same
        ' cookbook path.
        start.EnvironmentVariables("XDG_CONFIG_HOME") = konfiguration
        Using zweite = Process.Start(start)
            ' Waits up to 60 seconds and kills the process if it hangs, so a stuck child cannot
            ' block the test run.
            Dim beendet = zweite.WaitForExit(60000)
            If Not beendet Then zweite.Kill()
            Assert.True(beendet)
        End Using
        ' The file list arrives asynchronously. After a short wait the test expects the full path
        ' of the argument file.
        Warten(500)
        Assert.Equal({Path.GetFullPath(Path.Combine(Daten, "Zwei.mm"))}, erhalten)
    End Sub
End Class
