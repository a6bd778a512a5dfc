' Main window of the cookbook application: it keeps the recipe list, the recipe view and the menus
' in step with the KochbuchManager and its KochbuchData, and reacts to their Reloaded,
' DataChanged, UnusedPicturesFound, FileToImport and ServerChanged events. Most menu actions call
' kochbuch.EnsureConsistentData first and then open a modal dialog or run a command on the
' manager. The quick search pairs a toolbar text box with a floating ListBox: typing starts an
' asynchronous search, results fill the list, and a timer ends the search shortly after focus
' leaves both controls. Window and column sizes are restored from a line-based position file.
Imports System.ComponentModel
Imports System.Threading
Imports System.IO
Imports System.Text
Imports ValdaVio.KochbuchLib
Imports ValdaVio.KochbuchLib.Suchen

Partial Public Class formKochbuch
    Inherits Form
    Implements IView

    Private ReadOnly frmIntro As formIntro
    Private frmMenü As formMenü
    Private frmSuchen As formSuchen

    Private WithEvents kochbuch As KochbuchManager
    Private WithEvents kData As KochbuchData
    Private WithEvents einstellungen As clsEinstellungen

    ''' <summary>
    ''' Restores window geometry from the position file, whose lines are read strictly in order:
    ''' window state, height, width, X, Y, splitter distance, a second splitter distance, one
    ''' skipped line, two column widths, then an optional block for the recipe view form (width,
    ''' height, X, Y, state, zoom). X and Y are stored relative to the working area, so they are
    ''' shifted by its Left and Top.
    ''' </summary>
    Private Sub ÖffnePositionenDatei()
        Dim KochbuchPos As Rectangle
        Dim arbeitsfläche As Rectangle = Screen.GetWorkingArea(Me)
        Dim recipeViewFormGröße As clsFormBilderGröße
        Dim vSplitterDistance As Integer

        If einstellungen.PositionSpeichern Then
            If IO.File.Exists(Speicherung & "Position.pos") Then
                ' Any parse or read failure ends the restore quietly; values already read stay in
                ' effect, and SetFormSizes is skipped.
                Try
                    recipeViewFormGröße = New clsFormBilderGröße
                    Using reader As New StreamReader(Speicherung & "Position.pos")
                        frmKochbuchGröße.WindowState = CType(CInt(reader.ReadLine), FormWindowState)
                        KochbuchPos.Height = CInt(reader.ReadLine)
                        KochbuchPos.Width = CInt(reader.ReadLine)
                        KochbuchPos.X = CInt(reader.ReadLine) + arbeitsfläche.Left
                        KochbuchPos.Y = CInt(reader.ReadLine) + arbeitsfläche.Top
                        ' Each splitter value has its own Try, so one bad line does not abort the
                        ' rest. ReadLine has already consumed the line before CInt fails, so later
                        ' reads stay aligned; vSplitterDistance stays 0 on failure.
                        Try
                            spcKochbuch.SplitterDistance = CInt(reader.ReadLine)
                        Catch
                        End Try
                        Try
                            vSplitterDistance = CInt(reader.ReadLine)
                        Catch
                        End Try
                        If reader.Peek <> -1 Then reader.ReadLine() ' Suchstapel blanken
                        ' Each Peek check lets shorter files written without the later blocks
                        ' load; the missing values keep their defaults.
                        If reader.Peek <> -1 Then
                            lsvRezepte.Columns(0).Width = CInt(reader.ReadLine)
                            lsvRezepte.Columns(1).Width = CInt(reader.ReadLine)
                            If reader.Peek <> -1 Then
                                recipeViewFormGröße.Größe = New Size(CInt(reader.ReadLine), CInt(reader.ReadLine))
                                recipeViewFormGröße.Position = New Point(CInt(reader.ReadLine), CInt(reader.ReadLine))
                                recipeViewFormGröße.WindowState = CType(CInt(reader.ReadLine), FormWindowState)
                                ' The stored zoom is applied only while the setting still holds
                                ' 200, so a different zoom already present in the settings takes
                                ' precedence over the file.
                                If einstellungen.BilderÜbersichtZoom = 200 Then einstellungen.BilderÜbersichtZoom = CInt(reader.ReadLine)
                            End If
                        End If
                    End Using
                    ' Runs even when the optional block was absent, in which case
                    ' recipeViewFormGröße holds its default size, position and state.
                    recipeView.SetFormSizes(vSplitterDistance, recipeViewFormGröße)
                Catch
                End Try
            End If
        End If

        ' Width 0 means no geometry was read (saving disabled, file missing, or failure before the
        ' width line), so the form's current size is used instead.
        If KochbuchPos.Width = 0 Then
            KochbuchPos.Size = Me.Size
            Bounds = ViewHelper.OptimiereFensterGröße(KochbuchPos, arbeitsfläche, arbeitsfläche)
        Else
            Bounds = ViewHelper.OptimiereFensterGröße(KochbuchPos, arbeitsfläche)
        End If
    End Sub


#Region "Exportieren"
    ''' <summary>
    ''' Passes Nothing as the recipe list, unlike the recipe box export below, which passes the
    ''' box's recipes.
    ''' </summary>
    Private Sub mnuExportREZE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportREZE.Click
        kochbuch.EnsureConsistentData()
        Using dialog As New frmExport(Nothing, kochbuch.Data)
            dialog.ShowDialog()
        End Using
    End Sub

    Private Sub mnuExportHTML_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportHTML.Click
        kochbuch.EnsureConsistentData()
        ' The sorted recipes are copied into a new List, so the dialog gets its own list rather
        ' than the manager's sequence.
        Using dialog As New frmExportHTML(kochbuch.Data, New List(Of Rezept)(kochbuch.getSortedRecipes()))
            dialog.ShowDialog()
        End Using
    End Sub

    Private Sub mnuExportRTF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportRTF.Click
        kochbuch.EnsureConsistentData()
        Using dialog As New frmExportRTF(kochbuch.Data, New List(Of Rezept)(kochbuch.getSortedRecipes()))
            dialog.ShowDialog()
        End Using
    End Sub

    Private Sub mnuExportLatex_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportLaTeX.Click
        kochbuch.EnsureConsistentData()
        Using dialog As New frmExportLatex(kochbuch.Data, New List(Of Rezept)(kochbuch.getSortedRecipes()))
            dialog.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' The recipe box exports do nothing when the box is empty; no dialog or message is shown.
    ''' </summary>
    Private Sub mnuExportAblageREZE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportAblageREZE.Click, mnuDateiExportAblageREZE.Click
        If kochbuch.recipeBox.Count > 0 Then
            kochbuch.EnsureConsistentData()
            Using dialog As New frmExport(kochbuch.recipeBox.GetRecipeBoxRecipes(), kochbuch.Data)
                dialog.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub mnuExportAblageRTF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportAblageRTF.Click, mnuDateiExportAblageRTF.Click
        If kochbuch.recipeBox.Count > 0 Then
            kochbuch.EnsureConsistentData()
            Using dialog As New frmExportRTF(kochbuch.Data, kochbuch.recipeBox.GetRecipeBoxRecipes())
                dialog.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub mnuExportAblageHTM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportAblageHTM.Click, mnuDateiExportAblageHTM.Click
        If kochbuch.recipeBox.Count > 0 Then
            kochbuch.EnsureConsistentData()
            Using dialog As New frmExportHTML(kochbuch.Data, kochbuch.recipeBox.GetRecipeBoxRecipes())
                dialog.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub mnuExportAblageLatex_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDateiExportAblageLatex.Click, mnuExportAblageLatex.Click
        If kochbuch.recipeBox.Count > 0 Then
            kochbuch.EnsureConsistentData()
            Using dialog As New frmExportLatex(kochbuch.Data, kochbuch.recipeBox.GetRecipeBoxRecipes())
                dialog.ShowDialog()
            End Using
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Reassigning kData rebinds the WithEvents DataChanged handler to the newly loaded data
    ''' object; with no data the whole menu strip is disabled.
    ''' </summary>
    Private Sub Reloaded() Handles kochbuch.Reloaded
        kData = kochbuch.Data
        recipeView.Reload()
        Aktualisieren()
        If kData Is Nothing Then
            mnsKochbuch.Enabled = False
        Else
            mnsKochbuch.Enabled = True
        End If

        ' Initial selection happens once, on the first load that has data: the last recipe if one
        ' was stored, otherwise index 1 (the first item after index 0) when the setting asks for
        ' it and there are more than one item, otherwise index 0.
        If kData IsNot Nothing AndAlso firstStart Then
            firstStart = False
            If einstellungen.LetztesRezeptAuswählen <> -1 Then
                SelectRecipe(einstellungen.LetztesRezeptAuswählen, einstellungen.LetzteKategorieAuswählen)
            ElseIf einstellungen.ErsteKategorieAuswählen AndAlso cmbKategorien.Items.Count > 1 Then
                cmbKategorien.SelectedIndex = 1
            Else
                cmbKategorien.SelectedIndex = 0
            End If
            ActiveControl = lsvRezepte
            ' NachIntro is deferred while the intro form is still visible.
            If Not einstellungen.Intro OrElse frmIntro Is Nothing OrElse Not frmIntro.Visible Then
                NachIntro()
            End If
        End If

        If Not frmMenü Is Nothing AndAlso frmMenü.Visible Then
            frmMenü.Neuladen(kochbuch.Data)
        End If
        SetupSchnellsuche()
    End Sub

    ''' <summary>
    ''' Category changes rebuild everything via Aktualisieren; a single changed recipe is patched in
    ''' place; several changed recipes also rebuild. With no category or recipe keys only the quick
    ''' search is set up again.
    ''' </summary>
    Private Sub DataChanged(ByVal kategorienKey As ICollection(Of Integer), ByVal rezepteKey As ICollection(Of Integer),
                            ByVal bilderKey As ICollection(Of String)) Handles kData.DataChanged
        If kategorienKey.Count > 0 Then
            Aktualisieren()
        ElseIf rezepteKey.Count = 1 Then
            Dim neuerRezeptKey As Integer
            ' ICollection has no indexer, so the loop is used to take its one element.
            For Each k As Integer In rezepteKey
                neuerRezeptKey = k
            Next
            ' The view is reloaded only if it shows this recipe and the recipe still exists; if it
            ' no longer belongs to the active category (key not 0), the recipe is selected again
            ' with -2 as the category argument.
            If neuerRezeptKey = recipeView.RecipeKey AndAlso kochbuch.Data.RecipeExists(neuerRezeptKey) Then
                recipeView.Reload()

                If AktuelleKategorieKey <> 0 AndAlso Not recipeView.Recipe.Kategorien.Contains(AktuelleKategorieKey) Then
                    SelectRecipe(recipeView.Recipe, -2)
                End If
                CheckIfCurrentRecipeHasConflict()
            End If

            ' FindRezeptByKey yields Nothing for a deleted recipe, which makes the loop below
            ' remove its list item; list items are matched by their Name holding the key as text.
            Dim geändertesRezept As Rezept = kochbuch.Data.FindRezeptByKey(neuerRezeptKey)
            If geändertesRezept IsNot Nothing AndAlso AktuelleKategorieKey <> 0 AndAlso Not geändertesRezept.Kategorien.Contains(AktuelleKategorieKey) Then
                SelectRecipe(geändertesRezept, -2)
            Else
                Dim found As Boolean = False
                For Each item As ListViewItem In lsvRezepte.Items
                    If CInt(item.Name) = neuerRezeptKey Then
                        If geändertesRezept IsNot Nothing Then
                            item.Text = geändertesRezept.Name
                            item.SubItems(1).Text = geändertesRezept.Quelle
                        Else
                            item.Remove()
                        End If
                        found = True
                        Exit For
                    End If
                Next
                ' A recipe that is not in the list yet but still exists is appended.
                If Not found AndAlso geändertesRezept IsNot Nothing Then
                    lsvRezepte.Items.Add(CreateRecipeListViewItem(geändertesRezept))
                End If
            End If
        ElseIf rezepteKey.Count > 0 Then
            Aktualisieren()
        End If
        SetupSchnellsuche()
    End Sub

    ''' <summary>
    ''' Follows ActiveControl down through nested container controls and returns the innermost
    ''' focused control. A control that is not a container is returned unchanged; if a container has
    ''' no active control, Nothing is returned.
    ''' </summary>
    Public Shared Function FindActiveControl(ByVal control As System.Windows.Forms.Control) As System.Windows.Forms.Control
        Dim containerControl As System.Windows.Forms.IContainerControl = TryCast(control, System.Windows.Forms.IContainerControl)

        Do While Not containerControl Is Nothing
            control = containerControl.ActiveControl
            containerControl = TryCast(control, System.Windows.Forms.IContainerControl)
        Loop

        Return control
    End Function

#Region "Synchronisieren"

    ''' <summary>
    ''' Set only from the ServerChanged handler, so its events follow whichever server the manager
    ''' currently uses.
    ''' </summary>
    Private WithEvents server As KochbuchServer

    Private Sub mnuDateiSynchronisieren_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDateiSynchronisieren.Click
        ShowServerSettings()
    End Sub

    Friend Sub ShowServerSettings()
        Using syncSettings As New frmSync(kochbuch)
            syncSettings.ShowDialog(Me)
        End Using
    End Sub
    Private Sub cmdKonfliktLösen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdKonfliktLösen.Click
        If recipeView.Recipe IsNot Nothing Then
            Using conflict As New frmMergeConflict(recipeView.Recipe.Uid, kochbuch)
                ' The dialog may already be disposed after construction, in which case it is not
                ' shown.
                If conflict.IsDisposed Then Return
                conflict.ShowDialog(Me)
            End Using
        End If
    End Sub

#End Region ' Synchronisieren

#Region "Schnellsuche"

    Private WithEvents lstQuicksearch As ListBox
    Private WithEvents mnuSuchenText As ToolStripTextBoxHint
    Private WithEvents mnuSuchenLos As ToolStripMenuItem
    Private WithEvents tmrEndQuicksearch As System.Windows.Forms.Timer
    ''' <summary>
    ''' Führt die Suche durch.
    ''' </summary>
    Private Sub mnuSuchenLos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSuchenLos.Click
        ' Order matters: the search menu handler runs before frmSuchen.Suche is called. Clearing
        ' the text afterwards raises TextChanged, which ends the quick search.
        mnuBearbeitenSuchen_Click(sender, e)
        frmSuchen.Suche(mnuSuchenText.Text)
        mnuSuchenText.Text = String.Empty
    End Sub

    Private Sub mnuSuchenText_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSuchenText.TextChanged
        ' Hinted is checked so the hint text shown in an empty box is never searched for.
        If schnellSuche Is Nothing OrElse mnuSuchenText.Hinted OrElse mnuSuchenText.Text.Length = 0 Then     ' Schnellsuche aus oder Textbox leer => keine Suche
            StopQuickSearch()
        Else                                                                        ' Schnellsuche aktiviert
            Dim suchOptionen As New Suchen.SuchEinstellungen
            suchOptionen.SuchString = mnuSuchenText.Text
            schnellSuche.SuchenAsync(suchOptionen)
        End If
    End Sub                                              ' Suchergebnis wird in anderem Thread ausgewertet => schnellSuche_Completed

    ''' <summary>
    ''' Not bound by a Handles clause here. It lines the list up horizontally with the text box
    ''' while keeping the list's own top and height, then refills it in one BeginUpdate/EndUpdate
    ''' batch.
    ''' </summary>
    Private Sub schnellSuche_Completed(ByVal suchErgebnisse As List(Of SuchErgebnis), ByVal pattern As String)
        lstQuicksearch.Bounds = New Rectangle(mnuSuchenText.Bounds.Left, lstQuicksearch.Top, mnuSuchenText.Bounds.Width, lstQuicksearch.Height)
        lstQuicksearch.Visible = True
        lstQuicksearch.BringToFront()
        lstQuicksearch.BeginUpdate()

        suchErgebnisse.Sort()   ' Da die Ergebnisse hintereinander eintreffen kann ein Sort resultieren, falls die neuen nach den alten gehören
        lstQuicksearch.Items.Clear()
        For Each ergebnis As SuchErgebnis In suchErgebnisse
            lstQuicksearch.Items.Add(ergebnis)
        Next
        lstQuicksearch.EndUpdate()
    End Sub

    Private Sub mnuSuchenText_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mnuSuchenText.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                mnuSuchenLos_Click(sender, e)
                e.Handled = True
            Case Keys.Escape
                StopQuickSearch()
                e.Handled = True
            ' Down moves from the text box into the list only when a next item exists; with
            ' nothing selected (index -1) it selects the first item.
            Case Keys.Down
                If lstQuicksearch.SelectedIndex + 1 < lstQuicksearch.Items.Count Then
                    lstQuicksearch.SelectedIndex += 1
                    lstQuicksearch.Focus()
                    e.Handled = True
                End If
        End Select
    End Sub

    Private Sub lstQuickSearch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lstQuicksearch.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                StopQuickSearch()
                e.Handled = True
            Case Keys.Escape
                StopQuickSearch()
                e.Handled = True
            Case Keys.Up
                ' Up on the first item hands focus back to the text box; elsewhere the list's
                ' default handling moves the selection.
                If lstQuicksearch.SelectedIndex = 0 Then
                    lstQuicksearch.ClearSelected()
                    mnuSuchenText.Focus()
                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Entering either control stops the pending end timer, so moving focus between text box and
    ''' list does not end the search.
    ''' </summary>
    Private Sub QuickSearch_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles lstQuicksearch.Enter, mnuSuchenText.Enter
        kochbuch.EnsureConsistentData()
        If tmrEndQuicksearch.Enabled Then tmrEndQuicksearch.Stop()
    End Sub

    Private Sub QuickSearch_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles lstQuicksearch.Leave, mnuSuchenText.Leave
        tmrEndQuicksearch.Start()   ' Kleine Pause bevor die Suche beendet wird, so kann der Anwender mit der Maus weiter arbeiten
    End Sub                         ' Z.B. auf recVorherigesRezept klicken.

    ''' <summary>
    ''' Setting the text raises TextChanged, which calls this method again; the length guard stops
    ''' that second call from setting the text once more.
    ''' </summary>
    Private Sub StopQuickSearch()
        If mnuSuchenText.Text.Length > 0 Then mnuSuchenText.Text = String.Empty
        lstQuicksearch.Visible = False
        recipeView.FindAndSelectRegExp(String.Empty)
    End Sub

    ''' <summary>
    ''' The mouse position is converted to form client coordinates. Over the list, focus returns to
    ''' it while the timer keeps running; over the search button nothing happens, so a click there
    ''' can still run the search. Anywhere else the timer stops and the search ends.
    ''' </summary>
    Private Sub tmrEndQuicksearch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrEndQuicksearch.Tick
        Dim mousePos As Point = PointToClient(Control.MousePosition)
        If lstQuicksearch.Bounds.Contains(mousePos) Then
            lstQuicksearch.Focus()
        ElseIf Not mnuSuchenLos.Bounds.Contains(mousePos) Then  ' Ist Maus nicht in Vorschlagsliste und nicht auf Suchen-Button
            tmrEndQuicksearch.Stop()
            StopQuickSearch()
        End If
    End Sub

    Private Sub lstQuicksearch_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstQuicksearch.SelectedIndexChanged
        If lstQuicksearch.SelectedItem IsNot Nothing Then
            ' Regex.Escape makes the typed text match literally in the recipe view, e.g. "Ei
            ' (groß)" keeps its parentheses as characters rather than a group.
            RezeptMarkieren(DirectCast(lstQuicksearch.SelectedItem, SuchErgebnis).Rezept.Key, System.Text.RegularExpressions.Regex.Escape(mnuSuchenText.Text))
        End If
    End Sub
    Private Sub lstQuicksearch_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstQuicksearch.DoubleClick
        StopQuickSearch()
    End Sub
#End Region ' Quicksearch

    ''' <summary>
    ''' Filled only while the intro form is visible; the two fields hold the last reported set and
    ''' total size.
    ''' </summary>
    Private unusedPictures As ISet(Of String)
    Private unusedPicturesSize As Long

    Private Sub Kochbuch_UnusedPicturesFound(ByVal unusedPictures As ISet(Of String), ByVal unusedPicturesSize As Long) Handles kochbuch.UnusedPicturesFound
        If frmIntro IsNot Nothing AndAlso frmIntro.Visible Then
            Me.unusedPictures = unusedPictures
            Me.unusedPicturesSize = unusedPicturesSize
            Exit Sub
        End If

        ' Nothing is offered unless the unused pictures exceed 300 × 1024 × 1024 = 314,572,800
        ' bytes and the files are writable.
        If kochbuch.FilesReadOnly OrElse unusedPicturesSize <= 300L * 1024L * 1024L Then
            Return  ' sieht nicht nach Problem aus!
        End If

        ' Names are appended until the text reaches 1000 characters. The last name may overshoot:
        ' at 990 characters, ", " plus a 20-character name gives 1012, then ", ..." is added and
        ' the next pass exits.
        Dim pictureList = New StringBuilder() ' max. 1000 chars
        For Each pic As String In unusedPictures
            If pictureList.Length >= 1000 Then Exit For
            If pictureList.Length > 0 Then pictureList.Append(", ")
            pictureList.Append(pic)
            If pictureList.Length >= 1000 Then pictureList.Append(", ...")
        Next

        ' The size is shown in MiB rounded to one decimal, e.g. 419,430,400 bytes gives 400.
        If MessageBox.Show(Übersetzen.Translate("UngenutzteBilder", {unusedPictures.Count.ToString(), Math.Round(unusedPicturesSize / 1024.0 ^ 2, 1).ToString(),
                                                                     pictureList.ToString()}), Me.Text, MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Return

        For Each pic As String In unusedPictures
            ' The picture name is concatenated directly onto KochbuchBilderPfad, so that path must
            ' end with a directory separator.
            Dim pfad As String = einstellungen.KochbuchBilderPfad + pic
            ' Each picture has its own error handling, so a failed deletion neither stops the loop
            ' nor reaches the user.
            Try
                My.Computer.FileSystem.DeleteFile(pfad, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                If Environment.OSVersion.Platform = PlatformID.Unix AndAlso IO.File.Exists(pfad) Then
                    'Mono bugfix
                    Try
                        File.Delete(pfad)
                    Catch
                    End Try
                End If
            Catch
                ' Falls kein Papierkorb vorhanden dann Bild direkt löschen
                Try
                    File.Delete(pfad)
                Catch
                End Try
            End Try
        Next
    End Sub

#Region "Rezept"

    Private WithEvents recipeView As RecipeView

#Region "Header"
    ''' <summary>
    ''' EnsureConsistentData runs only when the displayed recipe has left the active category.
    ''' </summary>
    Private Sub recipeView_RecipeCategoriesChanged(ByVal categories As HashSet(Of Integer)) Handles recipeView.RecipeCategoriesChanged
        If AktuelleKategorieKey <> 0 AndAlso Not recipeView.Recipe.Kategorien.Contains(AktuelleKategorieKey) Then
            kochbuch.EnsureConsistentData()
        End If
    End Sub

    Private Sub recipeView_RecipeNameChanged(ByVal name As String) Handles recipeView.RecipeNameChanged
        ' Precondition: a list item is selected, otherwise SelectedItems(0) throws.
        lsvRezepte.SelectedItems(0).Text = name
    End Sub

    Private Sub recipeView_RecipeSourceChanged(ByVal source As String) Handles recipeView.RecipeSourceChanged
        lsvRezepte.SelectedItems(0).SubItems(1).Text = source
    End Sub
#End Region ' Header

#End Region

#Region "Dateiimport"
    Private Sub FileToImport(ByVal files As List(Of String)) Handles kochbuch.FileToImport
        ImportFile(files)
    End Sub
#End Region

#Region "Rezeptliste"
    Private Sub cmsRezept_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles cmsRezept.Opening
        ' Suppresses the context menu when no recipe is selected.
        e.Cancel = lsvRezepte.SelectedItems.Count = 0
    End Sub

    Private Sub mnRezeptDuplizieren_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnRezeptDuplizieren.Click
        kochbuch.EnsureConsistentData()
        ' The callback receives the new keys and selects them, with -2 as the category argument
        ' and True as the third argument.
        kochbuch.ExecuteCommand(New DuplicateRecipe(holeAusgewählteRezeptKeys(), Sub(newRecipeKeys) SelectRecipes(newRecipeKeys, -2, True)))
    End Sub

#End Region

#Region "Mainmenü"

    Private Sub mnuBearbeitenRückgängig_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBearbeitenRückgängig.Click, PopupDeleted.ButtonClicked
        kochbuch.Undo()
    End Sub

    Private Sub mnuBearbeitenWiederholen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBearbeitenWiederholen.Click
        kochbuch.Redo()
    End Sub

#End Region

#Region "Interface IView"

    ''' <summary>
    ''' Returns Nothing when the import dialog is closed with anything other than OK; otherwise it
    ''' returns the dialog's result.
    ''' </summary>
    Public Function UserSelectImportRecipes(ByVal importSpeicherung As KochbuchData, ByVal RezepteHash As IDictionary(Of String, Rezept), ByVal RezepteNamenHash As Dictionary(Of String, Rezept), importErrorMessages As String) As Tuple(Of List(Of Integer), List(Of Integer), Boolean) Implements IView.UserSelectImportRecipes
        Using fi = New frmImport(Me.kochbuch, RezepteHash, RezepteNamenHash, importErrorMessages)
            fi.ImportFile = importSpeicherung
            If fi.ShowDialog(Me) <> DialogResult.OK Then Return Nothing
            Return fi.Result
        End Using
    End Function

    Public Function AskUserImportConflictChoice(ByVal rezeptÜberschreiben As Rezept, ByVal importRezept As Rezept) As Tuple(Of Boolean, IView.ImportConflictOptions) Implements IView.AskUserImportConflictChoice
        Using unterschiede = New frmRezeptUnterschiede(rezeptÜberschreiben, importRezept)
            Dim Auswahl As IView.ImportConflictOptions

            ' OK keeps the imported recipe and Yes keeps the existing one; any other result,
            ' including closing the dialog, means merge. AktionMerken is returned alongside the
            ' choice.
            Select Case unterschiede.ShowDialog(Me)
                Case DialogResult.OK
                    Auswahl = IView.ImportConflictOptions.useNew
                Case DialogResult.Yes
                    Auswahl = IView.ImportConflictOptions.useOld
                Case Else
                    Auswahl = IView.ImportConflictOptions.merge
            End Select

            Return New Tuple(Of Boolean, IView.ImportConflictOptions)(unterschiede.AktionMerken, Auswahl)
        End Using
    End Function
#End Region

#Region "Suchmenü"

    Private schnellSuche As Suchen

    Private Sub mnuBearbeiten_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBearbeiten.Click
        kochbuch.EnsureConsistentData()
    End Sub

    Private Sub SchnellsucheToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SchnellsucheToolStripMenuItem.Click
        mnuSuchenText.Focus()
    End Sub

#End Region

#Region "KochbuchEvents"

    Private Sub kochbuch_ServerChanged(ByVal server As KochbuchServer) Handles kochbuch.ServerChanged
        Me.server = server
    End Sub

#End Region
End Class

''' <summary>
''' Sorts recipe list rows by column col, reversing the arguments for descending order.
''' </summary>
Friend NotInheritable Class ListViewItemComparerKochbuch
    Implements IComparer
    ''' <summary>
    ''' Scratch slots reused on each Compare call; they carry no meaning between calls.
    ''' </summary>
    Private item1 As ListViewItem
    Private item2 As ListViewItem
    Friend col As Integer
    Friend Richtung As SortOrder

    Public Sub New()
    End Sub

    Public Sub New(ByVal column As Integer, ByVal Rich As SortOrder)
        col = column
        Richtung = Rich
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        If Richtung = SortOrder.Descending Then
            item2 = DirectCast(x, ListViewItem)
            item1 = DirectCast(y, ListViewItem)
        Else
            item1 = DirectCast(x, ListViewItem)
            item2 = DirectCast(y, ListViewItem)
        End If

        ' Columns tagged "RezeptAnzahl" compare as integers, so 9 sorts before 10; all other
        ' columns use String.Compare, where "10" would sort before "9". Non-numeric text in a
        ' counted column throws.
        Select Case CStr(item1.ListView.Columns(col).Tag)
            Case "RezeptAnzahl"
                Return CInt(item1.SubItems(col).Text).CompareTo(CInt(item2.SubItems(col).Text))
            Case Else
                Return String.Compare(item1.SubItems(col).Text, item2.SubItems(col).Text)
        End Select
    End Function

End Class
