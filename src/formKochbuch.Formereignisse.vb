' Handles the cookbook main window's life cycle: activation and deactivation, loading, the startup
' work after the intro, and saving state on close. It also fills the category combo box and the
' recipe list, sorts the list, and starts drags from it. The handlers share the form fields
' kochbuch, einstellungen, AktuelleKategorieKey, Column/Richtung and DragPunkt. Load wires the
' sync menu and recipe view to kochbuch, and NachIntro runs the one-time startup checks.
' FormClosed saves data and settings while kochbuch and einstellungen are still set, and only then
' clears those references.
Imports System.ComponentModel
Imports System.IO
Imports ValdaVio.KochbuchLib
Imports ValdaVio.SettingsLib
Imports ValdaVio.TranslationLib
Imports ValdaVio.UpdateLib

#Disable Warning BC42105 ' Funktion beendet nicht für alle Codepfade einen Wert
#Disable Warning BC42106 ' Funktion weist einer Variablen keinen Wert zu
Partial Public Class formKochbuch
    Inherits Form
    Implements IView

    Dim WithEvents ToolStripSeparator7 As ToolStripSeparator

#Region " Formereignisse "

    ''' <summary>
    ''' While the intro is visible, activations that come within 100 ms of the last recorded one
    ''' refocus the intro. A later activation closes the intro asynchronously. Once kochbuch exists,
    ''' the view is marked active, and the clipboard is checked for an import only when no intro is
    ''' showing.
    ''' </summary>
    Private Sub frmKochbuch_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        If frmIntro IsNot Nothing AndAlso frmIntro.Visible Then
            ' Combination of Intro and Form being shown triggers this event numerous times
            ' blam blam blam blam --> blam
            Static lastActivation As DateTime = Nothing
            ' The Static variable keeps its value between calls. For example, activations at 0 ms
            ' and 60 ms both refocus the intro. One arriving 400 ms after the last recorded time
            ' closes it, because the time is only updated in the refocus branch.
            If lastActivation = Nothing OrElse DateTime.Now.Subtract(lastActivation).TotalMilliseconds <= 100 Then
                lastActivation = DateTime.Now
                frmIntro.Focus()
            Else
                frmIntro.AusschaltenAsync()
            End If
        End If

        If kochbuch IsNot Nothing Then
            kochbuch.ViewActive() = True
            If frmIntro Is Nothing OrElse Not frmIntro.Visible() Then
                ImportRKMMFromClipboard()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The clipboard text and three import settings go to kochbuch.checkClipboard. A Nothing result
    ''' means nothing was imported, so no message appears. Otherwise the counts, totals and recipe
    ''' names fill the translated success text, with the file name as caption. Any exception becomes
    ''' an error box, so the activation handler never throws from here.
    ''' </summary>
    Private Sub ImportRKMMFromClipboard()
        Try
            Dim result As ImportResult = kochbuch.checkClipboard(Clipboard.GetText(), einstellungen.ProgrammSprache, einstellungen.RKMMKategorienImportieren, einstellungen.Sonderzeichen)
            If result Is Nothing Then Return
            MessageBox.Show(Übersetzen.Translate("ImportErfolgreich", result.RezepteCount.ToString, result.MenüsCount.ToString, result.BilderCount.ToString, result.RezepteCountGesamt.ToString, result.MenüsCountGesamt.ToString, result.BilderCountGesamt.ToString, result.RezeptNamen.ToString), result.getDateiName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Catch ex As Exception
            MessageBox.Show(Übersetzen.Translate("Fehler", ex.Message), Übersetzen.Translate("Kochbuch"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Counterpart of the Activated handler: kochbuch is told the view is inactive while another
    ''' window has focus.
    ''' </summary>
    Private Sub formKochbuch_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        If kochbuch IsNot Nothing Then
            kochbuch.ViewActive() = False
        End If
    End Sub

    ''' <summary>
    ''' The order matters. Sync is detached and the server disabled before unsaved data is saved.
    ''' The read-only state and last selection are then written to the settings, and kochbuch is
    ''' disposed. Window positions are stored while einstellungen is still set, and the references
    ''' are cleared last.
    ''' </summary>
    Private Sub frmKochbuch_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        syncMenu.DetachServer()
        Me.Hide()

        If server IsNot Nothing Then server.Enabled = False

        If kochbuch IsNot Nothing AndAlso Not kochbuch.IsSaved() Then kochbuch.Save(False)

        If einstellungen.WiederSchreibgeschütztÖffnen Then
            einstellungen.SchreibgeschütztGeschlossen = kochbuch.FilesReadOnly
            einstellungen.Speichern()
        End If

        ' A value of -1 switches remembering the last recipe off. Any other value is overwritten.
        ' When no recipe is shown (RecipeKey -1), 0 is stored instead, so the feature stays
        ' switched on.
        If einstellungen.LetztesRezeptAuswählen > -1 Then
            If recipeView.RecipeKey > -1 Then
                einstellungen.LetztesRezeptAuswählen = recipeView.RecipeKey
                einstellungen.LetzteKategorieAuswählen = AktuelleKategorieKey
            Else
                einstellungen.LetztesRezeptAuswählen = 0
                einstellungen.LetzteKategorieAuswählen = AktuelleKategorieKey
            End If
            einstellungen.Speichern()
        End If

        kochbuch.Dispose()
        SpeicherFensterPositionen()

        ' dereference, so that objects can get garbage collected
        ' and FileSystemwatchers don`t interfere with deleting of the FileFolder
        kochbuch = Nothing
        kData = Nothing
        einstellungen = Nothing
    End Sub
    ''' <summary>
    ''' Writes 16 lines to Position.pos in a fixed order, and that order is the file format. A
    ''' minimized window is stored as Normal so it doesn't come back minimized. The main window
    ''' position is stored relative to the screen's working area. Write errors are ignored, and when
    ''' saving positions is switched off, any old file is deleted instead.
    ''' </summary>
    Private Sub SpeicherFensterPositionen()
        If einstellungen.PositionSpeichern Then
            Try
                Dim w As New StreamWriter(Speicherung & "Position.pos")
                If WindowState = FormWindowState.Minimized Then
                    frmKochbuchGröße.WindowState = FormWindowState.Normal
                Else
                    frmKochbuchGröße.WindowState = WindowState
                End If
                Dim bereich As Rectangle = Screen.GetWorkingArea(Me)
                Dim recipeWindowState As Integer
                Dim recipeWindowSize As clsFormBilderGröße = Nothing
                recipeView.GetFormSizes(recipeWindowState, recipeWindowSize)

                w.WriteLine(CInt(frmKochbuchGröße.WindowState))
                w.WriteLine(frmKochbuchGröße.Größe.Height)
                w.WriteLine(frmKochbuchGröße.Größe.Width)
                ' Offset from the working area, for example a window at X = 1980 on a screen whose
                ' working area starts at 1920 is stored as 60.
                w.WriteLine(frmKochbuchGröße.Position.X - bereich.Left)
                w.WriteLine(frmKochbuchGröße.Position.Y - bereich.Top)
                w.WriteLine(spcKochbuch.SplitterDistance)
                w.WriteLine(recipeWindowState)
                w.WriteLine(einstellungen.DruckenBild)
                w.WriteLine(lsvRezepte.Columns(0).Width)
                w.WriteLine(lsvRezepte.Columns(1).Width)
                w.WriteLine(recipeWindowSize.Größe.Width)
                w.WriteLine(recipeWindowSize.Größe.Height)
                w.WriteLine(recipeWindowSize.Position.X)
                w.WriteLine(recipeWindowSize.Position.Y)
                w.WriteLine(CInt(recipeWindowSize.WindowState))
                w.WriteLine(einstellungen.BilderÜbersichtZoom)
                w.Close()
            Catch
            End Try
        Else
            Try
                If System.IO.File.Exists(Speicherung & "Position.pos") Then
                    System.IO.File.Delete(Speicherung & "Position.pos")
                End If
            Catch
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Mirrors the read-only state onto every editing control and menu item, so nothing that writes
    ''' stays enabled. It returns early while the menu item is still Nothing.
    ''' </summary>
    Private Sub FilesReadOnlyChanged(ByVal isReadOnly As Boolean) Handles kochbuch.FilesReadOnlyChanged

        If mnuDateiSchreibgeschütztGeöffnet Is Nothing Then Return

        mnuDateiSchreibgeschütztGeöffnet.Checked = isReadOnly
        mnuDateiSpeichern.Enabled = Not isReadOnly
        mnuDateiSynchronisieren.Enabled = Not isReadOnly
        recipeView.ReadOnly = isReadOnly
        cmdNeu.Enabled = Not isReadOnly
        cmdLöschen.Enabled = Not isReadOnly
        lblKategorienBearbeiten.Enabled = Not isReadOnly
        mnuBearbeitenKategorienBearbeiten.Enabled = Not isReadOnly
        mnuBearbeitenLöschen.Enabled = Not isReadOnly
        mnuBearbeitenNeu.Enabled = Not isReadOnly
        mnuBearbeitenVerschieben.Enabled = Not isReadOnly
        mnuExtrasImportieren.Enabled = Not isReadOnly

        ' An open menu window with unsaved changes is closed when the files become read-only;
        ' otherwise it is switched to the new state.
        If frmMenü IsNot Nothing AndAlso frmMenü.Visible Then
            If kochbuch.FilesReadOnly AndAlso frmMenü.MenüsGeändert Then
                frmMenü.Close()
            Else
                frmMenü.SchreibgeschütztÄndern(isReadOnly)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both the sync menu and the recipe view receive the same kochbuch instance before the recipe
    ''' storage is enabled.
    ''' </summary>
    Private Sub frmKochbuch_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        syncMenu.AttachSyncServer(kochbuch)
        recipeView.Kochbuch = kochbuch

        RezeptablageAktivieren()

    End Sub
    ''' <summary>
    ''' The handler is removed from the old searcher before it is replaced, so only the current
    ''' searcher raises SucheCompleted into the form. The new searcher is built on the current
    ''' kochbuch.Data, so this is needed again whenever that data object changes.
    ''' </summary>
    Private Sub SetupSchnellsuche()
        If schnellSuche IsNot Nothing Then
            RemoveHandler schnellSuche.SucheCompleted, AddressOf schnellSuche_Completed
        End If
        schnellSuche = New Suchen(kochbuch.Data, Me)
        AddHandler schnellSuche.SucheCompleted, AddressOf schnellSuche_Completed
    End Sub

    ''' <summary>
    ''' Runs the startup steps after the intro in this order: read-only notice, update check, focus,
    ''' Advent and sync hints, command line, clipboard import, and the unused-picture report.
    ''' Without loaded data it does nothing.
    ''' </summary>
    Friend Sub NachIntro()
        If kochbuch.Data Is Nothing Then Return

        ' The read-only notice is skipped only when both settings are true: reopening read-only is
        ' enabled and the book was closed read-only.
        If Not (einstellungen.WiederSchreibgeschütztÖffnen And einstellungen.SchreibgeschütztGeschlossen) And kochbuch.FilesReadOnly Then
            MessageBox.Show(Übersetzen.Translate("NichtSchreibbar"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        If UpdateEnabled AndAlso einstellungen.AutoUpdate Then
            ' The update search runs at most once per day. LetztesUpdate is saved right away,
            ' because the search runs asynchronously and its result isn't awaited here.
            If DateTime.Now.Subtract(einstellungen.LetztesUpdate).TotalDays >= 1 Then
                ProgrammUpdate.SearchUpdateAsync(False)
                einstellungen.LetztesUpdate = Date.Now
                einstellungen.Speichern()
            End If
        End If

        If Form.ActiveForm IsNot Me Then
            Me.Focus()
        End If

        Try

            If Not einstellungen.HideAdvent Then
                ' Addventsfenster anzeigen
                Dim now As Date = DateTime.Now
                ' The fourth Advent is the Sunday on or before Dec 24, so the first Advent is
                ' 21 days plus Dec 24's weekday number earlier. For example, if Dec 24 is a
                ' Wednesday (3), daysBack = 24 and the first Advent falls on Nov 30, a Sunday.
                Dim daysBack As Integer = CInt(New Date(now.Year, 12, 24).DayOfWeek) + 21
                Dim firstAdvent As Date = New Date(now.Year, 12, 24).AddDays(-daysBack)
                Dim days As Double = now.Subtract(firstAdvent).TotalDays
                ' The Advent window is shown only from the first Advent up to 30 days after it,
                ' and never during the first day after installation.
                If (days >= 0 AndAlso days <= 30) Then
                    If now.Subtract(einstellungen.InstallationsDatum).TotalDays >= 1 Then
                        'Adventsfenster zeigen:
                        Dim advent As Integer = Math.Min(Math.Max(CInt(Math.Floor(days)) \ 7 + 1, 1), 4)
                        ' The setting stores year × 10 + Advent number. For example, the 2nd
                        ' Advent of year Y is Y×10+2. The window opens only while the stored value
                        ' is lower than the current one.
                        If einstellungen.Advent < (now.Year * 10 + advent) Then
                            Dim newAdvent As New frmAdvent
                            newAdvent.ShowIfOnline(Me, advent)
                        End If
                    End If
                End If
            End If

            ' The sync hint appears only while sync is not set up. After showing it, the loop
            ' advances the counter past every due date already passed, so a long absence produces
            ' one hint, not a series.
            If Not kochbuch.Data.Sync.IsSet() AndAlso Not einstellungen.HideSyncroHinweis Then
                Dim count As Integer = einstellungen.SyncInfoAnzahl
                Dim nextInfo As DateTime = DetermineNextInfoDate(count)
                Dim now As DateTime = DateTime.Now

                If now.CompareTo(nextInfo) >= 0 Then
                    Dim syncHinweis As New frmAdvent
                    syncHinweis.ShowIfOnline(Me, "syncro_info")

                    Do
                        count += 1
                        nextInfo = DetermineNextInfoDate(count)
                    Loop While now.CompareTo(nextInfo) >= 0
                    einstellungen.SyncInfoAnzahl = count
                    einstellungen.Speichern()
                End If
            End If


        Catch
        End Try

        ' Command-line files and clipboard imports are handled only after the intro and the hints,
        ' so their dialogs don't overlap the intro.
        kochbuch.CheckCommandLine()
        ImportRKMMFromClipboard()

        ' Unused pictures found earlier are reported here, after the intro. The fields are then
        ' cleared so the report appears once.
        If unusedPictures IsNot Nothing Then
            Kochbuch_UnusedPicturesFound(unusedPictures, unusedPicturesSize)
            unusedPictures = Nothing
            unusedPicturesSize = 0
        End If

    End Sub
    ''' <summary>
    ''' For counts 0 to 4 the interval grows as 3^count days after installation (1, 3, 9, 27, 81).
    ''' From count 5 it is 90 × (count − 3), giving 180, 270, 360, and so on, one hint every 90
    ''' days.
    ''' </summary>
    Private Function DetermineNextInfoDate(ByVal count As Integer) As DateTime
        Return If(count < 5, einstellungen.InstallationsDatum.AddDays(3 ^ count), einstellungen.InstallationsDatum.AddDays(90 * (count - 3)))
    End Function
    ''' <summary>
    ''' A single new font object is shared by the recipe list, the recipe text view and the
    ''' quick-search list.
    ''' </summary>
    Friend Sub SchriftGrößeÄndern(ByVal Größe As Double)
        Dim f As New Font(lsvRezepte.Font.FontFamily, CSng(Größe), FontStyle.Regular)
        lsvRezepte.Font = f
        recipeView.ChangeTextFont(f)
        lstQuicksearch.Font = f
    End Sub


#End Region

#Region " Menü "

#Region "MenuItems"

    ''' <summary>
    ''' Only one search window is kept. A hidden or missing one is rebuilt with RezeptMarkieren as
    ''' the selection callback, and a visible one is brought forward.
    ''' </summary>
    Private Sub mnuBearbeitenSuchen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBearbeitenSuchen.Click
        If frmSuchen Is Nothing OrElse Not frmSuchen.Visible Then
            frmSuchen = New formSuchen(Me, kochbuch, New formSuchen.SelectRecipeDelegate(AddressOf RezeptMarkieren), recipeView.GetBewertungToolTips, recipeView.GetSchwierigkeitToolTips, recipeView.GetListOfRecipeSources)
            frmSuchen.Show(Me)
        Else
            frmSuchen.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Single-instance pattern: a visible category editor is focused, otherwise a new one is opened
    ''' for the current kochbuch.
    ''' </summary>
    Private Sub KategorienBearbeitenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBearbeitenKategorienBearbeiten.Click, lblKategorienBearbeiten.LinkClicked
        If frmKategorienBearbeiten IsNot Nothing AndAlso frmKategorienBearbeiten.Visible Then
            frmKategorienBearbeiten.Focus()
        Else
            frmKategorienBearbeiten = New frmKategorien(kochbuch)
            frmKategorienBearbeiten.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' The selected keys are captured before the selection is cleared. The move is passed to
    ''' kochbuch as a command object, and the list is then reloaded with the moved recipes selected.
    ''' </summary>
    Private Sub mnuBearbeitenVerschieben_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBearbeitenVerschieben.Click
        Dim selectedRecipeKeys As List(Of Integer) = holeAusgewählteRezeptKeys()
        lsvRezepte.SelectedItems.Clear()

        ' The cast holds because this menu item is enabled only for a real category. Combo index 0
        ' is the "all recipes" string, not a Kategorie.
        Dim oldCategoryKey As Integer = DirectCast(cmbKategorien.SelectedItem, Kategorie).Key
        Using dialog As New frmRezeptVerschieben(oldCategoryKey, selectedRecipeKeys.Count, kochbuch.Data.Kategorien)
            dialog.ShowDialog(Me)
            kochbuch.ExecuteCommand(New MoveRecipesToCategory(selectedRecipeKeys, oldCategoryKey, dialog.NewCategoryKey))

            Dim kategorieKey As Integer = dialog.NewCategoryKey
            ' A NewCategoryKey of -1 means the recipes are shown again in the current category.
            If kategorieKey = -1 Then kategorieKey = AktuelleKategorieKey
            SelectRecipes(selectedRecipeKeys, kategorieKey, True) ' um die Änderung zu sehen eine neue Kategorie auswählen.

        End Using
    End Sub

#Region "Drucken"
    Private Sub mnuDruckenDrucklisteBearbeiten_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRezeptablageBearbeiten.Click
        Using dialog As frmDruckliste = New frmDruckliste(kochbuch)
            dialog.ShowDialog(Me)
        End Using
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Rebuilds the combo: index 0 is the "all recipes" entry, followed by the categories in
    ''' collection order, so combo index = category index + 1. The selected recipe keys are
    ''' collected first and reselected afterwards.
    ''' </summary>
    Private Sub Aktualisieren()
        Dim AktuelleRezeptKeys As New List(Of Integer)
        Dim AktuellerKategorieIndex As Integer = cmbKategorien.SelectedIndex
        If AktuellerKategorieIndex > -1 Then
            For Each rezept As ListViewItem In lsvRezepte.SelectedItems
                AktuelleRezeptKeys.Add(CInt(rezept.Name))
            Next
        End If

        cmbKategorien.BeginUpdate()
        cmbKategorien.Items.Clear()
        If kochbuch.Data IsNot Nothing Then
            cmbKategorien.Items.Add(Übersetzen.Translate("AlleRezepte"))

            For Each kat As Kategorie In kochbuch.Data.Kategorien
                cmbKategorien.Items.Add(kat)
            Next
        End If

        cmbKategorien.EndUpdate()

        If AktuellerKategorieIndex > -1 Then SelectRecipes(AktuelleRezeptKeys, -2, False) 'Key to be determined in SelectRecipe as no kategorie is selected

    End Sub
    ''' <summary>
    ''' Returns a combo index, not a key. If the current category is "all recipes" or the target key
    ''' is -1, the result is 0. A target key that exists wins. Otherwise the current category is
    ''' kept unless an old recipe has left it. A single such recipe leads to its first category, and
    ''' several lead to 0.
    ''' </summary>
    Private Function GetKategorieToSelect(ByVal kategorieKey As Integer, ByVal AlteRezepte As ICollection(Of Integer), ByVal currentKategorieKey As Integer) As Integer
        If currentKategorieKey = 0 OrElse kategorieKey = -1 Then Return 0

        Dim index As Integer = kochbuch.Data.Kategorien.IndexOfKey(kategorieKey)
        If index > -1 Then Return index + 1 'New categoryKey exists

        index = kochbuch.Data.Kategorien.IndexOfKey(currentKategorieKey)
        If index = -1 Then Return 0
        If AlteRezepte.Count = 0 Then Return index + 1

        'Alte Rezepte kontrollieren:
        For Each rezeptKey In AlteRezepte
            Dim recipe As Rezept = kochbuch.Data.FindRezeptByKey(rezeptKey)
            ' For a recipe that isn't found, the ?. operator yields Nothing, which doesn't match
            ' Case False, so that key is skipped.
            Select Case recipe?.Kategorien.Contains(currentKategorieKey)
                Case False 'remember categoryKey for later
                    If AlteRezepte.Count = 1 Then
                        index = kochbuch.Data.Kategorien.IndexOfKey(recipe.GetFirstCategoryKey)
                        If index = -1 Then Return 0
                        Return index + 1
                    End If
                    Return 0
            End Select
        Next

        Return index + 1
    End Function

    ''' <summary>
    ''' Index 0 loads every recipe with key 0, and a category loads the recipes containing its key.
    ''' Index -1 clears both the category and the recipe key. The first item is selected so the view
    ''' always shows a recipe.
    ''' </summary>
    Private Sub cmbKategorien_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbKategorien.SelectedIndexChanged
        lsvRezepte.BeginUpdate()

        If cmbKategorien.SelectedIndex > -1 Then 'neu laden
            If cmbKategorien.SelectedIndex = 0 Then
                AktuelleKategorieKey = 0
                tlpKochbuch.SetToolTip(cmbKategorien, String.Empty)
            Else
                Dim kategorie As Kategorie = DirectCast(cmbKategorien.SelectedItem, Kategorie)
                AktuelleKategorieKey = kategorie.Key
                tlpKochbuch.SetToolTip(cmbKategorien, kategorie.Beschreibung)
            End If

            lsvRezepte.Items.Clear()
            lsvRezepte.ListViewItemSorter = Nothing ' so that performance increases (Updating of ListViewItems actually takes like half of the time)

            lsvRezepte.Items.AddRange(kochbuch.Data.Rezepte.Values.Where(Function(rezept As Rezept) AktuelleKategorieKey = 0 OrElse rezept.Kategorien.Contains(AktuelleKategorieKey)).Select(Function(rezept As Rezept) CreateRecipeListViewItem(rezept)).ToArray)

            ' Assigning the sorter after AddRange sorts the whole list once, instead of once per
            ' inserted item.
            lsvRezepte.ListViewItemSorter = New ListViewItemComparerKochbuch(Column, Richtung)
            If lsvRezepte.Items.Count > 0 Then
                lsvRezepte.Items(0).Selected = True
            Else
                ' An empty list raises no selection change, so the handler is called directly to
                ' show an empty page.
                lsvRezepte_SelectedIndexChanged(sender, e) ' to show an empty page
            End If
        Else
            AktuelleKategorieKey = -1
            recipeView.RecipeKey = -1
        End If
        lsvRezepte.EndUpdate()


        SteuerelementeAktivieren()
    End Sub
    ''' <summary>
    ''' The item's Name holds the recipe key as text; the selection and drag code turn it back with
    ''' CInt.
    ''' </summary>
    Private Function CreateRecipeListViewItem(ByVal recipe As Rezept) As ListViewItem
        Dim item As New ListViewItem(recipe.Name) With {
            .Name = CStr(recipe.Key)
        }
        item.SubItems.Add(recipe.Quelle)
        Return item
    End Function

    Private Sub SteuerelementeAktivieren()

        Dim RezeptSelected As Boolean = lsvRezepte.SelectedItems.Count > 0
        Dim Schreibgeschützt As Boolean = kochbuch.FilesReadOnly()

        fraNavigation.Enabled = True
        cmdNeu.Enabled = Not Schreibgeschützt
        mnuBearbeitenNeu.Enabled = Not Schreibgeschützt

        cmdRezeptDrucken.Enabled = RezeptSelected
        mnuDruckenAusgewählte.Enabled = RezeptSelected
        cmdLöschen.Enabled = RezeptSelected AndAlso Not Schreibgeschützt
        mnuBearbeitenLöschen.Enabled = RezeptSelected AndAlso Not Schreibgeschützt

        ' Moving needs a real category to move from, a selection, and writable files.
        If AktuelleKategorieKey <> 0 AndAlso RezeptSelected <> False AndAlso Not Schreibgeschützt Then
            mnuBearbeitenVerschieben.Enabled = True
        Else
            mnuBearbeitenVerschieben.Enabled = False
        End If

        RezeptablageButtonsAktualisieren()
    End Sub

#End Region

#Region " lsvRezepte "
    'lstRezepte Events laden
    Private Sub lsvRezepte_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles lsvRezepte.ColumnClick

        ' SortOrder is None=0, Ascending=1, Descending=2. Clicking the same column maps 1 to (1
        ' Mod 2)+1 = 2 and 2 to 1, so it toggles. A new column starts ascending, and assigning the
        ' sorter re-sorts.
        If Column = e.Column Then
            Richtung = CType(((CInt(Richtung) Mod 2) + 1), SortOrder)
        Else
            Column = e.Column
            Richtung = SortOrder.Ascending
        End If

        'Sortieren:
        lsvRezepte.ListViewItemSorter = New ListViewItemComparerKochbuch(Column, Richtung)
    End Sub
    ''' <summary>
    ''' Ctrl+A selects every item inside BeginUpdate/EndUpdate so the list redraws once; Delete goes
    ''' through the same path as the delete button.
    ''' </summary>
    Private Sub lsvRezepte_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lsvRezepte.KeyDown
        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.A Then

            'Alles Markieren:
            lsvRezepte.BeginUpdate()
            For Each r As ListViewItem In lsvRezepte.Items
                r.Selected = True
            Next
            lsvRezepte.EndUpdate()
        ElseIf e.KeyCode = Keys.Delete Then
            'Löschen:
            cmdLöschen_Click(sender, e)
        End If
    End Sub

#Region " Drag and Drop "
    ''' <summary>
    ''' The press point is kept only when the press hits an item. Point.Empty stops MouseMove from
    ''' starting a drag.
    ''' </summary>
    Private Sub lsvRezepte_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lsvRezepte.MouseDown
        If lsvRezepte.GetItemAt(e.X, e.Y) IsNot Nothing Then
            DragPunkt = e.Location
            lsvRezepte_SelectedIndexChanged(sender, e)
        Else
            DragPunkt = Point.Empty
        End If
    End Sub
    ''' <summary>
    ''' A drag starts once the left-button move reaches DragWidth or DragHeight. The selected recipe
    ''' keys are collected in list order into an Integer array, which is the drag data offered with
    ''' the Link effect.
    ''' </summary>
    Private Sub lsvRezepte_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lsvRezepte.MouseMove
        If Not DragPunkt.IsEmpty AndAlso e.Button = MouseButtons.Left Then
            If lsvRezepte.SelectedIndices.Count > 0 Then
                If Math.Abs(DragPunkt.X - e.X) >= DragWidth OrElse Math.Abs(DragPunkt.Y - e.Y) >= DragHeight Then
                    'Rezepte holen:
                    Dim rezeptKeys(lsvRezepte.SelectedItems.Count - 1) As Integer
                    Dim n As Integer = 0
                    For i As Integer = 0 To lsvRezepte.Items.Count - 1
                        If lsvRezepte.Items(i).Selected Then
                            rezeptKeys(n) = CInt(lsvRezepte.Items(i).Name)
                            n = n + 1
                        End If
                    Next

                    lsvRezepte.DoDragDrop(rezeptKeys, DragDropEffects.Link)
                End If
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Restarting the timer on each change means its work runs once after the selection stops
    ''' changing, even when many items change at once.
    ''' </summary>
    Private Sub lsvRezepte_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lsvRezepte.SelectedIndexChanged
        'Timer dient als Puffer, wenn mehrere Einträge ausgewählt werden, sonst zu viele Requests Speichen
        tmrRezeptAuswahl.Enabled = False
        tmrRezeptAuswahl.Enabled = True
    End Sub

#End Region

    ''' <summary>
    ''' A single key is wrapped in an array. The default -2 lets SelectRecipes work out the
    ''' category.
    ''' </summary>
    Private Overloads Sub SelectRecipe(ByVal recipeKey As Integer, Optional ByVal KategorieKey As Integer = -2)
        SelectRecipes({recipeKey}, KategorieKey, True)
    End Sub

End Class

#Enable Warning BC42105 ' Funktion beendet nicht für alle Codepfade einen Wert
#Enable Warning BC42106 ' Funktion weist einer Variablen keinen Wert zu
