Imports System.Drawing
Imports System.IO
Imports System.IO.Compression
Imports ValdaVio.Kochbuch
Imports ValdaVio.KochbuchLib
Imports Xunit

Public Class ImportTests
    Private Shared ReadOnly Daten As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "Daten")
    Private ReadOnly ansicht As New TestAnsicht

    ''' <summary>
    ''' The main window's part in an import: chooses with frmImport as formKochbuch does (all it
    ''' ticks), answers the duplicate questions from a queue and keeps what it was told.
    ''' </summary>
    Private Class TestAnsicht
        Implements IView
        Public Kochbuch As KochbuchManager
        Public ReadOnly Antworten As New Queue(Of IView.ImportConflictOptions)
        Public Immer As Boolean
        Public Fragen, ZwischenablageFragen As Integer
        Public Fehlermeldung, ImportFehler As String
        Public Prüfen As Action(Of frmImport)

        Public Function UserSelectImportRecipes(importSpeicherung As KochbuchData, rezepteHash As IDictionary(Of String, Rezept), rezepteNamenHash As Dictionary(Of String, Rezept), importErrorMessages As String) As Tuple(Of List(Of Integer), List(Of Integer), Boolean) Implements IView.UserSelectImportRecipes
            ImportFehler = importErrorMessages
            Using dialog As New frmImport(Kochbuch, rezepteHash, rezepteNamenHash, importErrorMessages)
                dialog.ImportFile = importSpeicherung
                Prüfen?.Invoke(dialog)
                Return dialog.Result
            End Using
        End Function

        Public Function AskUserImportConflictChoice(rezeptÜberschreiben As Rezept, importRezept As Rezept) As Tuple(Of Boolean, IView.ImportConflictOptions) Implements IView.AskUserImportConflictChoice
            Fragen += 1
            Return Tuple.Create(Immer, Antworten.Dequeue)
        End Function

        Public Function AskClipboardImport() As Boolean Implements IView.AskClipboardImport
            ZwischenablageFragen += 1
            Return True
        End Function

        Public Sub ErrorMessage(message As String, Optional caption As String = Nothing) Implements IView.ErrorMessage
            Fehlermeldung = message
        End Sub

        Public Sub SelectRecipes(recipeKeys As ICollection(Of Integer), Optional categoryKey As Integer = -2, Optional ensureVisible As Boolean = True) Implements IView.SelectRecipes
        End Sub

        Public Sub Start() Implements IView.Start
        End Sub

        Public Sub DoEvents() Implements IView.DoEvents
        End Sub
    End Class

    Private Function NeuesKochbuch() As KochbuchManager
        Dim ordner = Starten()
        Dim kochbuch As New KochbuchManager(ordner & "Rezepte.rez", ordner & "Menüs.mnu", ordner & "Backup", ordner & "RezepteBilder", ordner & "RezepteBilder/thumb")
        kochbuch.MainView = ansicht
        kochbuch.LoadFiles(False)
        ansicht.Kochbuch = kochbuch
        Return kochbuch
    End Function

    Private Shared Function Importieren(kochbuch As KochbuchManager, ParamArray dateien As String()) As ImportResult
        Return kochbuch.Import(dateien.Select(Function(d) Path.Combine(Daten, d)).ToList, True, "German", False)
    End Function

    Private Shared Function Rezept(kochbuch As KochbuchManager, name As String) As Rezept
        Return kochbuch.Data.Rezepte.Values.Single(Function(r) r.Name = name)
    End Function

    Private Shared Function Kategorien(kochbuch As KochbuchManager, rezept As Rezept) As String
        Return kochbuch.Data.GetCategoryNamesJoined(rezept.Kategorien)
    End Function

    ''' <summary>
    ''' Writes a cookbook file with "Gulasch" (a picture, in Hauptgerichte) and "Knödel"; with the
    ''' menus in the same file it is an export file, its pictures in "[name] RezepteBilder".
    ''' </summary>
    Private Shared Function Kochbuchdatei(datei As String, menüs As String) As String
        Dim bilder = Path.Combine(Path.GetDirectoryName(datei), Path.GetFileNameWithoutExtension(datei) & " RezepteBilder")
        Using quelle As New KochbuchManager(datei, menüs, Path.GetTempPath(), bilder, Path.Combine(bilder, "thumb"))
            quelle.LoadFiles(False)
            Dim gulasch As New Rezept With {.Name = "Gulasch", .Zutaten = "1 kg Rind"}
            gulasch.Kategorien.Add(quelle.Data.Kategorien(3).Key)
            Dim bild = Path.Combine(Path.GetTempPath(), "gulasch.png")
            Using bmp As New Bitmap(4, 4)
                bmp.Save(bild)
            End Using
            quelle.AddPicture(bild, gulasch.Bilder, -1)
            quelle.ExecuteCommand(New AddRezepte(New List(Of Rezept) From {gulasch, New Rezept With {.Name = "Knödel"}}, Nothing))
            Dim menü As New Menü("Sonntag", String.Empty)
            menü.AddRezeptToMenüPunkt(New MenüRezept("Gulasch", gulasch.Key), "Hauptgang")
            quelle.Data.Menüs.Add(menü)
            quelle.Save(False)
        End Using
        Return datei
    End Function

    <Fact>
    Public Sub J16_MealMaster_ZweiRezepteAlsEinBefehl()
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
        kochbuch.Undo()
        Assert.Empty(kochbuch.Data.Rezepte)
        Assert.Equal(vorher, kochbuch.Data.Kategorien.Count)
    End Sub
End Class
