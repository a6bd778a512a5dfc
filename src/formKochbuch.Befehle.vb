' Handles the main cookbook window's commands: menu and button clicks, recipe selection in the
' list, the state of the recipe-box buttons and menus, undo/redo captions, window geometry, and
' setup. Most handlers pass the work to the kochbuch manager (ExecuteCommand, recipeBox, Import,
' Save, Reload) and then refresh the form. The manager calls back through IView methods such as
' SelectRecipes, Start and ErrorMessage. The constructor builds and loads the manager before
' InitializeComponent and only then wires the recipe-box, undo-invoker and updater events. The
' list selection decides what recipeView shows through tmrRezeptAuswahl_Tick, which several
' handlers call directly to apply a selection at once.
Imports ValdaVio.UpdateLib
Imports Update = ValdaVio.UpdateLib.Update
Imports System.IO
Imports ValdaVio.KochbuchLib

Partial Public Class formKochbuch
    Inherits Form
    Implements IView

    ''' <summary>
    ''' Wraps one recipe in a one-element key array. A Nothing recipe gives an empty array, so after
    ''' the category is chosen the list ends up with no selection. The default -2 is handed on
    ''' unchanged to GetKategorieToSelect.
    ''' </summary>
    Friend Overloads Sub SelectRecipe(Rezept As Rezept, Optional KategorieKey As Integer = -2)
        If Rezept IsNot Nothing Then
            SelectRecipes({Rezept.Key}, KategorieKey)
        Else
            SelectRecipes({}, KategorieKey)
        End If
    End Sub

    ''' <summary>
    ''' IView entry point. It first picks the category, then selects every list item whose Name
    ''' converts to a key in recipeKeys. It does nothing at all while no data is loaded.
    ''' </summary>
    Private Sub SelectRecipes(recipeKeys As ICollection(Of Integer), Optional categoryKey As Integer = -2, Optional ensureVisible As Boolean = True) Implements IView.SelectRecipes
        If kochbuch.Data Is Nothing Then
            Return
        End If
        'Kategorie auswählen
        Dim kategorieIndex As Integer = GetKategorieToSelect(categoryKey,
                                                             recipeKeys,
                                                             AktuelleKategorieKey)
        ' When GetKategorieToSelect returns -1, the first combo entry is chosen, which
        ' ÜbersetzeForm labels as the all-recipes entry.
        If kategorieIndex = -1 Then
            cmbKategorien.SelectedIndex = 0
        Else
            ' The top item index is read before the category changes and restored afterwards if
            ' the list still has that many items. For example, top item 12 with 30 items
            ' afterwards scrolls back to item 12, but with 10 items the scroll position is left
            ' alone.
            Dim topItemIndex As Integer = If(lsvRezepte.TopItem Is Nothing, 0, lsvRezepte.TopItem.Index)
            cmbKategorien.SelectedIndex = kategorieIndex
            If lsvRezepte.Items.Count > topItemIndex Then
                lsvRezepte.TopItem = lsvRezepte.Items(index:=topItemIndex)
            End If
        End If
        'Rezept auswählen
        If recipeKeys Is Nothing Then
            Return
        End If
        ' BeginUpdate is used only for multi-key selections, and EndUpdate is matched by the same
        ' Count test below, so recipeKeys must not change in between.
        If recipeKeys.Count > 1 Then
            lsvRezepte.BeginUpdate()
        End If
        ' Clearing first means keys that are not in the current list leave nothing selected.
        lsvRezepte.SelectedItems.Clear()
        For Each lstR As ListViewItem In lsvRezepte.Items
            ' Each item's Name holds the recipe key as text; CInt throws if it is not numeric.
            If recipeKeys.Contains(CInt(lstR.Name)) Then
                lstR.Selected = True
            End If
        Next
        If lsvRezepte.SelectedItems.Count > 0 Then
            If ensureVisible Then
                ' Only the first selected item gets focus and is scrolled into view. With
                ' ensureVisible False the scroll position stays as it is.
                With lsvRezepte.SelectedItems(0)
                    .Focused = True
                    .EnsureVisible()
                End With
            End If
        End If
        If recipeKeys.Count > 1 Then
            lsvRezepte.EndUpdate()
        End If
    End Sub

    ''' <summary>
    ''' After recipes were restored: the list is built again and they are selected.
    ''' </summary>
    Private Sub RefreshAndSelectRecipes(recipes As IList(Of Integer), categoryKey As Integer)
        ' The list is rebuilt first so the restored recipes exist as items before SelectRecipes
        ' looks for them.
        Aktualisieren()
        SelectRecipes(recipes, categoryKey)
    End Sub

    ''' <summary>
    ''' Selects the recipe, runs the timer tick at once so recipeView loads it now, and searches the
    ''' pattern only if exactly one recipe ended up displayed, since RecipeKey -1 means none is
    ''' shown.
    ''' </summary>
    Private Sub RezeptMarkieren(recipeKey As Integer, searchPattern As String)
        SelectRecipe(recipeKey, -2)
        tmrRezeptAuswahl_Tick(Nothing, Nothing)
        If recipeView.RecipeKey <> -1 Then
            recipeView.FindAndSelectRegExp(searchPattern)
        End If
    End Sub

    ''' <summary>
    ''' Sets one of three states. With nothing selected, the add button is shown but disabled. If
    ''' the displayed recipe is already in the box, the label is shown and the button's column
    ''' collapses. Otherwise the button is enabled. With several recipes selected, RecipeKey is -1,
    ''' so the third state applies.
    ''' </summary>
    Private Sub RezeptablageButtonsAktualisieren()
        If lsvRezepte.SelectedItems.Count = 0 Then
            lblRezeptablageHinzugefügt.Visible = False
            cmdZuRezeptablageHinzufügen.Enabled = False
            cmdZuRezeptablageHinzufügen.Visible = True
            tlpRecipe.ColumnStyles(1).SizeType = SizeType.AutoSize
            mnuRezeptablageHinzufügen.Enabled = False
        Else
            If recipeView.RecipeKey > -1 AndAlso kochbuch.recipeBox.IndexOf(recipeView.RecipeKey) > -1 Then
                lblRezeptablageHinzugefügt.Visible = True
                cmdZuRezeptablageHinzufügen.Enabled = False
                cmdZuRezeptablageHinzufügen.Visible = False
                ' An Absolute width of 0 collapses the button column; the other branches set
                ' AutoSize again so the button gets its space back.
                tlpRecipe.ColumnStyles(1).SizeType = SizeType.Absolute
                tlpRecipe.ColumnStyles(1).Width = 0
                mnuRezeptablageHinzufügen.Enabled = False
            Else
                lblRezeptablageHinzugefügt.Visible = False
                cmdZuRezeptablageHinzufügen.Enabled = True
                cmdZuRezeptablageHinzufügen.Visible = True
                tlpRecipe.ColumnStyles(1).SizeType = SizeType.AutoSize
                mnuRezeptablageHinzufügen.Enabled = True
            End If
        End If
    End Sub

    Private Sub mnuDateiEnde_Click(sender As Object, e As EventArgs) Handles mnuDateiEnde.Click
        Me.Close()
    End Sub

    Private Sub cmdNeu_Click(sender As Object, e As EventArgs) Handles cmdNeu.Click, mnuBearbeitenNeu.Click
        ' The new recipe goes into the current category. The callback receives it, selects it,
        ' shows it at once through the tick, and puts focus in the name box for editing.
        kochbuch.ExecuteCommand(New KochbuchLib.AddRezept(AktuelleKategorieKey,
                                                          Sub(r)
                                                              SelectRecipe(r, -2)
                                                              tmrRezeptAuswahl_Tick(Nothing, Nothing)
                                                              recipeView.SelectNameTextBox()
                                                          End Sub))
    End Sub

    Private Sub cmdLöschen_Click(sender As Object, e As EventArgs) Handles cmdLöschen.Click, mnuBearbeitenLöschen.Click
        If lsvRezepte.SelectedIndices.Count = 0 Then
            Return 'abbrechen, wenn kein Rezept ausgewählt ist
        End If
        ' The popup text is built from the selection before the command runs, while the selected
        ' items still describe what gets deleted.
        If lsvRezepte.SelectedItems.Count = 1 Then
            PopupDeleted.LabelText = Übersetzen.Translate("RecipeDeleted", lsvRezepte.SelectedItems(0).Text)
        Else
            PopupDeleted.LabelText = Übersetzen.Translate("RecipesDeleted", lsvRezepte.SelectedItems.Count)
        End If
        '"Löschen" drücken
        Dim rkeys As List(Of Integer) = holeAusgewählteRezeptKeys()
        kochbuch.ExecuteCommand(New KochbuchLib.RemoveRecipes(rkeys,
                                                              Sub(success)
                                                              End Sub))
        'Nachrichtenanzeige
        If kochbuch.invoker.CanUndo Then
            PopupDeleted.Left = (Width - PopupDeleted.Width) \ 2
            PopupDeleted.Show(7000)
            PopupDeleted.BringToFront()
        End If
    End Sub

    Private Function holeAusgewählteRezeptKeys() As List(Of Integer)
        ' The capacity is preset to the selection count. Keys are parsed from the item Name in the
        ' same way as in SelectRecipes.
        Dim liste As New List(Of Integer)(lsvRezepte.SelectedItems.Count)
        For Each s As ListViewItem In lsvRezepte.SelectedItems
            liste.Add(CInt(s.Name))
        Next
        Return liste
    End Function

    Private Sub mnuExtrasOptionen_Click(sender As Object, e As EventArgs) Handles mnuExtrasOptionen.Click
        ' The dialog edits the shared settings object. After it closes, the font size is applied
        ' again whatever the dialog result.
        Using frmO As New frmOptionen(einstellungen)
            frmO.ShowDialog(Me)
            'Einstellungen übernehmen
            SchriftGrößeÄndern(einstellungen.KochbuchSchriftGröße)
        End Using
    End Sub

    Private Sub mnuRezeptablageDrucken_Click(sender As Object, e As EventArgs) Handles mnuRezeptablageDrucken.Click, mnuDruckenRezeptablage.Click
        ' Does nothing when the box is empty. EnsureConsistentData runs before the dialog is given
        ' Data.
        If kochbuch.recipeBox.Count > 0 Then
            kochbuch.EnsureConsistentData()
            Using frmD As New frmDrucken(kochbuch.recipeBox, True, kochbuch.Data, druck)
                frmD.ShowDialog(Me)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' AddToRecipeBox returns how many keys were actually added. 0 gives an error message.
    ''' Otherwise a summary appears only when more than one recipe was selected; for example, 3
    ''' selected with 1 already in the box reports 2 of 3. A single successful add shows no message.
    ''' </summary>
    Private Sub cmdDrucklisteHinzufügen_Click(sender As Object, e As EventArgs) Handles cmdZuRezeptablageHinzufügen.Click, mnuRezeptablageHinzufügen.Click
        Dim rKeys As List(Of Integer) = holeAusgewählteRezeptKeys()
        Dim hinzugefügt As Integer = kochbuch.recipeBox.AddToRecipeBox(rKeys)
        If hinzugefügt = 0 Then
            'Rezept bereits in Druckliste.
            MessageBox.Show(Übersetzen.Translate("RezeptBereitsInDruckliste"), Übersetzen.Translate("ZuDrucklisteHinzufügen"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf hinzugefügt = 0 OrElse rKeys.Count > 1 Then
            'Rezept(e) zur Druckliste hinzugefügt.
            MessageBox.Show(Übersetzen.Translate("RezepteDrucklisteHinzugefügt", hinzugefügt.ToString, rKeys.Count.ToString), Übersetzen.Translate("ZuDrucklisteHinzufügen"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Subscribed in the constructor to the recipe box's content-changed event. It refreshes both
    ''' the export/print menus and the add-button state.
    ''' </summary>
    Private Sub RecipeBoxContentChanged()
        RezeptablageAktivieren()
        RezeptablageButtonsAktualisieren()
    End Sub

    Private Sub mnuDateiSpeichern_Click(sender As Object, e As EventArgs) Handles mnuDateiSpeichern.Click
        kochbuch.Save(True)
    End Sub

    ''' <summary>
    ''' Clears the saved indicator set by Kochbuch_Saved and stops the timer, so each save shows the
    ''' image for one interval.
    ''' </summary>
    Private Sub tmrGespeichert_Tick(sender As Object, e As EventArgs) Handles tmrGespeichert.Tick
        mnuGespeichert.Image = Nothing
        tmrGespeichert.Stop()
    End Sub

    Private Sub mnuDruckenDrucklisteLeeren_Click(sender As Object, e As EventArgs) Handles mnuRezeptablageLeeren.Click
        ' Asks for confirmation only when the box is not empty; the default button is Yes.
        If kochbuch.recipeBox.Count > 0 AndAlso _
            MessageBox.Show(Übersetzen.Translate("DrucklisteWirklichLeeren"),
                            Übersetzen.Translate("DrucklisteLeeren"), MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                            MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
            kochbuch.recipeBox.ClearRecipeBox()
        End If
    End Sub

    Private Sub RezeptablageAktivieren()
        ' One flag enables or disables all export, print, edit and clear entries of the recipe box
        ' in both menus.
        Dim ActivateSubmenusAndButtons As Boolean = (kochbuch.recipeBox.Count > 0)
        mnuDateiRezeptablageExportieren.Enabled = ActivateSubmenusAndButtons
        mnuDateiExportAblageHTM.Enabled = ActivateSubmenusAndButtons
        mnuDateiExportAblageRTF.Enabled = ActivateSubmenusAndButtons
        mnuDateiExportAblageREZE.Enabled = ActivateSubmenusAndButtons
        mnuDateiExportAblageLatex.Enabled = ActivateSubmenusAndButtons
        mnuDruckenRezeptablage.Enabled = ActivateSubmenusAndButtons
        mnuRezeptablageExportieren.Enabled = ActivateSubmenusAndButtons
        mnuExportAblageHTM.Enabled = ActivateSubmenusAndButtons
        mnuExportAblageRTF.Enabled = ActivateSubmenusAndButtons
        mnuExportAblageREZE.Enabled = ActivateSubmenusAndButtons
        mnuExportAblageLatex.Enabled = ActivateSubmenusAndButtons
        mnuRezeptablageDrucken.Enabled = ActivateSubmenusAndButtons
        mnuRezeptablageBearbeiten.Enabled = ActivateSubmenusAndButtons
        mnuRezeptablageLeeren.Enabled = ActivateSubmenusAndButtons
    End Sub

    Private Sub mnuExtrasMenüs_Click(sender As Object, e As EventArgs) Handles mnuExtrasMenüs.Click
        ' Keeps one menu window. A new one is created when none exists or the old one is no longer
        ' visible; otherwise the open one gets focus.
        If frmMenü Is Nothing OrElse Not frmMenü.Visible Then
            frmMenü = New formMenü(kochbuch.FilesReadOnly, kochbuch.Data)
            frmMenü.Show(Me)
        Else
            frmMenü.Focus()
        End If
    End Sub

    Private Sub mnuExtrasImportieren_Click(sender As Object, e As EventArgs) Handles mnuExtrasImportieren.Click
        ' The file name is reset and multiselect enabled, so several files can be imported in one
        ' call.
        ofdÖffnen.FileName = String.Empty
        ofdÖffnen.Multiselect = True
        If ofdÖffnen.ShowDialog(Me) = DialogResult.OK Then
            ImportFile(New List(Of String)(ofdÖffnen.FileNames))
        End If
    End Sub

    Private Sub ImportFile(files As List(Of String))
        Dim ergebnis As ImportResult
        Try
            ergebnis = kochbuch.Import(files,
                                       einstellungen.RKMMKategorienImportieren,
                                       einstellungen.ProgrammSprache,
                                       einstellungen.Sonderzeichen)
            ' Nothing means the import was cancelled. An error with all three counts at zero means
            ' nothing was imported, so no summary is shown. A partial import that reports an error
            ' still shows the summary.
            If ergebnis Is Nothing OrElse (Not String.IsNullOrEmpty(ergebnis.Fehler) AndAlso ergebnis.RezepteCount = 0 AndAlso ergebnis.MenüsCount = 0 AndAlso ergebnis.BilderCount = 0) Then
                Return 'bei Abbruch oder fehlgeschlagener Dekomprimierung: nichts weiter ausgeben.
            End If
            'Fenster ausgeben.
            MessageBox.Show(Übersetzen.Translate("ImportErfolgreich", ergebnis.RezepteCount.ToString, ergebnis.MenüsCount.ToString, ergebnis.BilderCount.ToString, ergebnis.RezepteCountGesamt.ToString, ergebnis.MenüsCountGesamt.ToString, ergebnis.BilderCountGesamt.ToString, ergebnis.RezeptNamen.ToString), ergebnis.getDateiName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' Any exception from the import is reported with its message rather than passed on.
            MessageBox.Show(Übersetzen.Translate("Fehler", ex.Message), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuHilfeInfo_Click(sender As Object, e As EventArgs) Handles mnuHilfeInfo.Click
        Using info As New frmInfo
            info.ShowDialog(Me)
        End Using
    End Sub

    Private Sub cmdRezeptDrucken_Click(sender As Object, e As EventArgs) Handles cmdRezeptDrucken.Click, mnuDruckenAusgewählte.Click
        ' Prints the selected recipes, passing False where the recipe-box print passes True. Data
        ' is made consistent before the dialog gets it.
        kochbuch.EnsureConsistentData()
        Using d As New frmDrucken(holeAusgewählteRezeptKeys(), False, kochbuch.Data, druck)
            d.ShowDialog(Me)
        End Using
    End Sub

    Private Sub mnuHilfeHilfe_Click(sender As Object, e As EventArgs) Handles mnuHilfeHilfe.Click
        ' Uses the same single-window pattern as the menu window. The new help form is shown only
        ' if it was not disposed while it was being built.
        If frmHilfe Is Nothing OrElse Not frmHilfe.Visible Then
            frmHilfe = New formHilfe()
            If Not frmHilfe.IsDisposed Then
                frmHilfe.Show(Me)
            End If
        Else
            frmHilfe.Focus()
        End If
    End Sub

    Private Sub UpdateSuchenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateSuchenToolStripMenuItem.Click
        ' The manual search passes True. The time of the last search is stored and saved at once,
        ' without waiting for the search to finish.
        ProgrammUpdate.SearchUpdateAsync(True)
        einstellungen.LetztesUpdate = DateTime.Now
        einstellungen.Speichern()
    End Sub

    Private Sub UpdateHistoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateHistoryToolStripMenuItem.Click
        ProgrammUpdate.ShowUpdateHistoryDialog(Me)
    End Sub

    Private Sub ReleasenotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReleasenotesToolStripMenuItem.Click
        ' Opens the release notes page through the shell.
        OpenWithShell("https://www.rezeptseite.example/xx/kochbuch/releasenotes")
    End Sub

    Private Sub frmKochbuch_Move(sender As Object, e As EventArgs) Handles MyBase.Move
        ' Position and size are stored only in the Normal state, so maximizing or minimizing does
        ' not overwrite the restore geometry.
        If Visible Then
            'Fenster verschieben.
            If WindowState = FormWindowState.Normal Then
                frmKochbuchGröße.Position = Me.Location
            End If
            'Suchfenster verschieben
            If frmSuchen IsNot Nothing AndAlso frmSuchen.Visible Then
                frmSuchen.RefreshOpacity()
            End If
        End If
    End Sub

    Private Sub frmKochbuch_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        If Visible Then
            'Fenster größe ändern.
            If WindowState = FormWindowState.Normal Then
                frmKochbuchGröße.Größe = Size
            End If
            If WindowState <> FormWindowState.Minimized Then
                ' If the right panel is at or below its minimum width, the splitter moves to width
                ' − min − 1, and to 0 if that is negative. For example, width 800 with minimum 280
                ' gives 519. FormResizing makes SplitterMoved ignore this move made by code.
                If spcKochbuch.Width - spcKochbuch.SplitterDistance <= spcKochbuch.Panel2MinSize Then
                    FormResizing = True
                    If spcKochbuch.Width - spcKochbuch.Panel2MinSize - 1 < 0 Then
                        spcKochbuch.SplitterDistance = 0
                    Else
                        spcKochbuch.SplitterDistance = spcKochbuch.Width - spcKochbuch.Panel2MinSize - 1
                    End If
                    FormResizing = False
                End If
                ' Called directly after a possible splitter change, so a pending recipe selection
                ' is applied during the resize.
                spcKochbuch_SplitterMoved(sender, Nothing)
                'Suchfenster verschieben
                If frmSuchen IsNot Nothing AndAlso frmSuchen.Visible Then
                    frmSuchen.RefreshOpacity()
                End If
            End If
        End If
    End Sub

    Private Sub SpendenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SpendenToolStripMenuItem.Click
        Using sf As New frmSpenden()
            sf.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Works as a one-shot timer and disables itself first. One selected item shows that recipe;
    ''' zero or several set RecipeKey to -1. The print menu caption switches between singular and
    ''' plural, and stays as it is when nothing is selected.
    ''' </summary>
    Private Sub tmrRezeptAuswahl_Tick(sender As Object, e As EventArgs) Handles tmrRezeptAuswahl.Tick
        tmrRezeptAuswahl.Enabled = False
        'Rezept anzeigen lassen
        If lsvRezepte.SelectedItems.Count = 1 Then
            recipeView.RecipeKey = CInt(lsvRezepte.SelectedItems(0).Name)
            mnuDruckenAusgewählte.Text = Übersetzen.Translate("mnuAusgewähltesRezeptDrucken")
        Else
            recipeView.RecipeKey = -1
            If lsvRezepte.SelectedItems.Count > 0 Then
                mnuDruckenAusgewählte.Text = Übersetzen.Translate("mnuAusgewählteRezepteDrucken")
            End If
        End If
        CheckIfCurrentRecipeHasConflict()
        SteuerelementeAktivieren()
    End Sub

    ''' <summary>
    ''' Also runs when the server reports a new conflict. A displayed recipe with a conflict is
    ''' locked, and the conflict toolbar is shown.
    ''' </summary>
    Private Sub CheckIfCurrentRecipeHasConflict() Handles server.NewConflict 'If the current recipe has a conflicts, disable editing and show buttons to solve the conflict.
        If recipeView.Recipe IsNot Nothing AndAlso kochbuch.GetRecipeConflict(recipeView.Recipe.Uid) IsNot Nothing Then
            recipeView.Enabled = False
            tlbKonfliktLösen.Visible = True
        Else
            recipeView.Enabled = True
            tlbKonfliktLösen.Visible = False
        End If
    End Sub

    Private Sub mnuDateiSchreibgeschütztGeöffnet_Click(sender As Object, e As EventArgs) Handles mnuDateiSchreibgeschütztGeöffnet.Click
        Dim schreibgeschützt As Boolean = mnuDateiSchreibgeschütztGeöffnet.Checked
        If Not schreibgeschützt Then
            ' When the checked value is False, a menu window with unsaved menu changes is closed
            ' before the reload.
            If frmMenü IsNot Nothing AndAlso frmMenü.Visible AndAlso frmMenü.MenüsGeändert Then
                frmMenü.Close()
            End If
        End If
        'Schreibschutz wechseln
        kochbuch.Reload(Not schreibgeschützt)
        If kochbuch.FilesReadOnly = schreibgeschützt Then
            MessageBox.Show(Übersetzen.Translate("NichtSchreibbar"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub spcKochbuch_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles spcKochbuch.SplitterMoved
        ' Applies a pending selection right away during splitter moves made by the user, but not
        ' during the move that Resize makes in code.
        If Visible AndAlso Not FormResizing AndAlso tmrRezeptAuswahl.Enabled Then
            tmrRezeptAuswahl_Tick(sender, e) 'sonst flackern Panels
        End If
    End Sub

    ''' <summary>
    ''' Runs when the program language changes and once from the constructor. Layout is suspended so
    ''' that all captions change in one pass.
    ''' </summary>
    Friend Sub ÜbersetzeForm() Handles einstellungen.ProgrammspracheChanged
        SuspendLayout()
        Übersetzen.TranslateControl(Me)
        'Startform übersetzen
        recipeView.Translate()
        ' Item 0 of the category combo is the all-recipes entry and is translated separately.
        If cmbKategorien.Items.Count > 0 Then cmbKategorien.Items(0) = Übersetzen.Translate("AlleRezepte")
        'FileDialog
        'Set file dialog filters
        Dim formats As String() = {"*.reze;*.rez", "*.mm", "*.rk", "*.rip;*.rbk", "*.xml", "*.mxp", "*.zip"}
        Dim FilterBuilder As New System.Text.StringBuilder
        FilterBuilder.Append(Übersetzen.Translate("ImportFilterAlleImportDateien"))
        FilterBuilder.Append(" (").Append(String.Join(",", formats)).Append(")")
        FilterBuilder.Append("|").Append(String.Join(";", formats)).Append(";")
        Dim formatNames As String() = {Übersetzen.Translate("ImportFilterKochbuchDateien"),
                                       "Meal Master", "RezKonv",
                                       "Regi Dean's Recipes", "Jineta/Vineta, RecipeML",
                                       "MasterCook MXP1-4", Übersetzen.Translate("ImportFilterZipDateien")}
        For i As Integer = 0 To formats.Length - 1
            FilterBuilder.Append("|").Append(formatNames(i)).Append(" (").Append(formats(i)).Append(")|").Append(formats(i))
        Next
        FilterBuilder.Append("|").Append(Übersetzen.Translate("ImportFilterAlleDateien")).Append(" (*.*)|*")
        ofdÖffnen.Filter = FilterBuilder.ToString()
        ofdÖffnen.Title = Übersetzen.Translate("ImportierenWählen")
        'KochbuchtoolSearch
        mnuSuchenText.Hint = Übersetzen.Translate("Suchen") & "..."
        syncMenu.ÜbersetzeSyncIcon()
        ' Rebuilds the undo/redo captions, which contain translated text.
        RefreshUndoRedo(kochbuch.invoker.CanUndo(), kochbuch.invoker.CanRedo())
        ResumeLayout()
    End Sub

    ''' <summary>
    ''' Handler for the invoker's UndoRedoChange. It hides the delete popup whenever the undo state
    ''' changes. Each caption gets the translated tag of the next undo or redo step, or only the
    ''' base word when none is left.
    ''' </summary>
    Private Sub RefreshUndoRedo(canUndo As Boolean, canRedo As Boolean)
        PopupDeleted.Hide()
        mnuBearbeitenRückgängig.Enabled = canUndo
        If canUndo Then
            mnuBearbeitenRückgängig.Text = Übersetzen.Translate("Rückgängig") & ": " & Übersetzen.Translate(kochbuch.invoker.GetCurrentUndoTag())
        Else
            mnuBearbeitenRückgängig.Text = Übersetzen.Translate("Rückgängig")
        End If
        mnuBearbeitenWiederholen.Enabled = canRedo
        If canRedo Then
            mnuBearbeitenWiederholen.Text = Übersetzen.Translate("Wiederholen") + ": " + Übersetzen.Translate(kochbuch.invoker.GetCurrentRedoTag())
        Else
            mnuBearbeitenWiederholen.Text = Übersetzen.Translate("Wiederholen")
        End If
    End Sub

    ''' <summary>
    ''' After a successful save it shows the disk image and restarts the timer, so the image is
    ''' cleared one full interval after the latest save.
    ''' </summary>
    Private Sub Kochbuch_Saved(success As Boolean) Handles kochbuch.Saved
        If success Then
            mnuGespeichert.Image = My.Resources.DISK04
            tmrGespeichert.Stop()
            tmrGespeichert.Start()
        End If
    End Sub

    ''' <summary>
    ''' May be raised on another thread, so it calls itself again on the UI thread through Invoke
    ''' and returns. Unsaved data is saved before the restart, passing False where the menu save
    ''' passes True.
    ''' </summary>
    Private Sub ProgrammUpdate_Neustarten(sender As Object, e As EventArgs)
        If InvokeRequired Then
            Invoke(New Update.RestartingEventHandler(AddressOf ProgrammUpdate_Neustarten), sender, e)
            Return
        End If
        If kochbuch IsNot Nothing AndAlso Not kochbuch.IsSaved Then
            kochbuch.Save(False)
        End If
    End Sub

    ''' <summary>
    ''' Key of the category shown now; new recipes are added to it, and it is passed to
    ''' GetKategorieToSelect when selecting. It starts at -1.
    ''' </summary>
    Private AktuelleKategorieKey As Integer = -1
    Private Richtung As SortOrder = SortOrder.Ascending
    Private ReadOnly frmKochbuchGröße As New clsFormGröße
    Private ReadOnly druck As New DruckenView()
    Private firstStart As Boolean = True


    ''' <summary>
    ''' Order matters here. The manager is created and its files loaded before InitializeComponent.
    ''' The settings field, the event handlers and syncMenu are set afterwards, and translation, the
    ''' splitter sizes and the read-only state come last.
    ''' </summary>
    Public Sub New(einstellungen As clsEinstellungen)
        Application.EnableVisualStyles()
        'Initialize kochbuch.
        kochbuch = New KochbuchManager(einstellungen.KochbuchDateiPfad,
                                       einstellungen.KochbuchMenüsPfad,
                                       einstellungen.KochbuchBackupPfad,
                                       einstellungen.KochbuchBilderPfad,
                                       einstellungen.KochbuchBilderThumbPfad)
        kochbuch.SyncEnabled = einstellungen.SyncEnabled
        kochbuch.MainView = Me
        ' Files open read-only only when both the reopen-read-only setting and the
        ' closed-read-only flag are set.
        kochbuch.LoadFiles(einstellungen.WiederSchreibgeschütztÖffnen AndAlso einstellungen.SchreibgeschütztGeschlossen)
        AddHandler einstellungen.SyncEnabledChanged,
            Sub(enabled As Boolean)
                syncMenu.Enabled = enabled
                mnuDateiSynchronisieren.Enabled = enabled
            End Sub
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.einstellungen = einstellungen
        AddHandler kochbuch.recipeBox.RecipeBoxContentChanged, AddressOf RecipeBoxContentChanged
        AddHandler kochbuch.invoker.UndoRedoChange, AddressOf RefreshUndoRedo
        ' The sync item gets callbacks that rebuild and select restored recipes, select a single
        ' recipe, and show the server settings.
        syncMenu = New ToolStripSyncItem(AddressOf RefreshAndSelectRecipes, AddressOf SelectRecipe, AddressOf ShowServerSettings)
        mnsKochbuch.Items.Add(syncMenu)
        syncMenu.Alignment = ToolStripItemAlignment.Right
        syncMenu.Size = New Size(20, 20)
        ÖffnePositionenDatei()
        ' Geometry is read back after the positions file is opened, so the first Move or Resize
        ' has values to compare against.
        frmKochbuchGröße.Größe = Me.Size
        frmKochbuchGröße.Position = Me.Location
        Me.WindowState = frmKochbuchGröße.WindowState
        'Willkommensfenster erzeugen
        If einstellungen.Intro Then
            frmIntro = New formIntro
            frmIntro.Show(Me)
        End If
        UpdateSuchenToolStripMenuItem.Visible = UpdateEnabled
        AddHandler ProgrammUpdate.Restarting, AddressOf ProgrammUpdate_Neustarten
        ovlUpdate.UpdateHandler = ProgrammUpdate
        ' Add any initialization after the InitializeComponent() call
        'Symbole hinzufügen
        setIcons()
        'Form übersetzen.
        ÜbersetzeForm()
        ' The right panel's minimum is 2.8 times the left one's, with integer division; for
        ' example, 100 gives 280.
        spcKochbuch.Panel2MinSize = 280 * spcKochbuch.Panel1MinSize \ 100
        ' Stretches the split container over the client area, minus its right and bottom margins
        ' and its offset.
        spcKochbuch.Width = Me.ClientSize.Width - spcKochbuch.Margin.Right - spcKochbuch.Left
        spcKochbuch.Height = Me.ClientSize.Height - spcKochbuch.Margin.Bottom - spcKochbuch.Top
        SchriftGrößeÄndern(einstellungen.KochbuchSchriftGröße)
        ' Applies the read-only state that LoadFiles produced to the controls.
        FilesReadOnlyChanged(kochbuch.FilesReadOnly)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Unsubscribes from the updater so its event no longer holds a reference to this form
        ' after disposal.
        RemoveHandler ProgrammUpdate.Restarting, AddressOf ProgrammUpdate_Neustarten
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Sub Start() Implements IView.Start
        ' Runs the message loop with this form as the main window and blocks until it closes.
        Application.Run(Me)
    End Sub

    Public Sub ErrorMessage(message As String, Optional caption As String = Nothing) Implements IView.ErrorMessage
        ' When caption is Nothing, the translated cookbook title is used.
        MessageBox.Show(message, If(caption, Übersetzen.Translate("Kochbuch")), MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Function AskClipboardImport() As Boolean Implements IView.AskClipboardImport
        ' Returns True only for Yes, which is also the default button.
        Return MessageBox.Show(Übersetzen.Translate("ZwischenablageImport"),
                               Übersetzen.Translate("Kochbuch"), MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes
    End Function

    Public Sub DoEvents() Implements IView.DoEvents
        Application.DoEvents()
    End Sub

    Private Sub setIcons()
        Icon = My.Resources.RezepteSVG
        mnuExtrasMenüs.Image = My.Resources.Menü.ToBitmap()
        mnuRezeptablageDrucken.Image = My.Resources.Printers_And_Faxes.ToBitmap()
        ' Both print entries share the same image instance.
        mnuDruckenAusgewählte.Image = mnuRezeptablageDrucken.Image
        mnuBearbeitenSuchen.Image = My.Resources.Search.ToBitmap()
        mnuSuchenLos.Image = My.Resources.Search.ToBitmap()
        mnuDateiSpeichern.Image = My.Resources.DISK04
        mnuExtrasOptionen.Image = My.Resources.OptionenNeu
        mnuHilfeInfo.Image = My.Resources.infogelb
    End Sub

End Class
