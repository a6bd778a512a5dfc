' A WinForms base control that shows one Rezept in text boxes, two star-rating controls, a source
' combo box, a category checklist and an image control, and writes every edit straight back into
' that recipe object. A recipe is loaded through the Recipe setter, which sets currentRecipe to
' Nothing while SetRecipeContent fills the controls; every edit handler checks currentRecipe
' first, so this filling never writes back into the model. After the model is updated, each edit
' handler calls the overridable HandleRecipeChanged hook, and name, source and category edits also
' raise events. Two timers defer work: one restarts the duplicate-name check while the user types,
' the other applies HideSelection to the text boxes. Kochbuch must be set before a recipe is
' assigned again with the same key and equal content, because that path reads mKochbuch.Data.
Imports System.ComponentModel
Imports ValdaVio.KochbuchLib

Partial Public Class RecipeViewBase

#Region "Member"
    ''' <summary>
    ''' Set through Kochbuch and may be Nothing; the duplicate-name timer checks for that, but the
    ''' same-recipe branch of the Recipe setter does not.
    ''' </summary>
    Protected mKochbuch As KochbuchManager
    ''' <summary>
    ''' Categories shown in lstKategorien; Nothing hides the list.
    ''' </summary>
    Private categories As Kategorien
    ''' <summary>
    ''' Edited in place by the handlers; while it is Nothing, all control events are ignored.
    ''' </summary>
    Private currentRecipe As Rezept
    Private isReadOnly As Boolean
    ''' <summary>
    ''' Set only by FillSourcesAutoCompleteList, so that refilling the combo box does not write its
    ''' text back into the recipe.
    ''' </summary>
    Private ignoreTextChanged As Boolean
    ''' <summary>
    ''' Kept so the ReadOnly setter can dispose an overview dialog that is open; reset to Nothing
    ''' after the dialog closes.
    ''' </summary>
    Private frmBilderÜbersicht As frmBilderÜbersicht
    ''' <summary>
    ''' Handed to every overview dialog and exchanged through GetFormSizes and SetFormSizes.
    ''' </summary>
    Private frmBilderÜbersichtGröße As New clsFormBilderGröße()
    ''' <summary>
    ''' The value tmrHideselection_Tick will apply to the text boxes.
    ''' </summary>
    Private hideSelection As Boolean
#End Region

#Region "Events"
    ''' <summary>
    ''' These are raised only after currentRecipe has been updated. RecipeCategoriesChanged passes
    ''' the recipe's own set object.
    ''' </summary>
    Event RecipeNameChanged(name As String)
    Event RecipeSourceChanged(source As String)
    Event RecipeCategoriesChanged(categories As HashSet(Of Integer))
#End Region

#Region "Konstruktor"
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        usbSchwierigkeit.BeginUpdate()
        usbSchwierigkeit.BewertenBild = My.Resources.Kochmütze
        usbSchwierigkeit.XBild = My.Resources.x
        usbSchwierigkeit.EndUpdate()

        usbBewertung.BeginUpdate()
        usbBewertung.BewertenBild = My.Resources.Stern
        usbBewertung.XBild = My.Resources.x
        usbBewertung.EndUpdate()

        If ValdaVio.UpdateLib.Update.IsRunningOnMono() Then
            tlpRezeptInfos1.ColumnStyles(2).Width = 20
        Else
            tlpRezeptInfos1.ColumnStyles(2).Width = 14
        End If

        ' The two minimum panel sizes are given for a 6 x 13 font scale and are scaled by the
        ' current width. At width 7, 83 * 7 / 6 = 96.8 becomes 97, and 190 * 7 / 6 = 221.7 becomes
        ' 222.
        Dim baseScale As New SizeF(6F, 13.0F)
        spcInfosPicture.Panel1MinSize = CInt(83.0F * CurrentAutoScaleDimensions.Width / baseScale.Width)
        spcInfosPicture.Panel2MinSize = CInt(190.0F * CurrentAutoScaleDimensions.Width / baseScale.Width)

        ' Created in code with a 50 ms interval; SetTextBoxesHideSelection uses it to delay
        ' HideSelection changes.
        tmrHideselection = New Windows.Forms.Timer() With {.Interval = 50}

        ' The list stays hidden until SetCategories supplies categories, and all inputs stay
        ' disabled until a recipe is assigned.
        lstKategorien.Visible = False
        EnableControls(False)
    End Sub
#End Region

#Region "Werte handhaben"
    ''' <summary>
    ''' Write-only; the same manager is also passed on to the image control.
    ''' </summary>
    <DefaultValue(CType(Nothing, Object))>
    Public Overridable WriteOnly Property Kochbuch() As KochbuchManager
        Set(value As KochbuchManager)
            mKochbuch = value
            ctrImage.Kochbuch = value
        End Set
    End Property

    ''' <summary>
    ''' Text boxes and star controls become read-only, the source combo box is disabled, and the
    ''' category list is not locked here; lstKategorien_ItemCheck undoes check changes instead.
    ''' </summary>
    <DefaultValue(False)>
    Public Property [ReadOnly]() As Boolean
        Get
            Return isReadOnly
        End Get
        Set(value As Boolean)
            txtName.ReadOnly = value
            txtZutaten.ReadOnly = value
            txtZubereitung.ReadOnly = value
            txtAnmerkung.ReadOnly = value
            txtZubereitungszeit.ReadOnly = value
            txtKochzeit.ReadOnly = value
            txtPersonenZahl.ReadOnly = value

            usbBewertung.Schreibgeschützt = value
            usbSchwierigkeit.Schreibgeschützt = value

            cmbQuelle.Enabled = Not value
            ctrImage.ReadOnly = value

            isReadOnly = value

            ' An open image overview is disposed whenever the mode is set.
            If frmBilderÜbersicht IsNot Nothing AndAlso Not frmBilderÜbersicht.IsDisposed Then frmBilderÜbersicht.Dispose()
        End Set
    End Property

    ''' <summary>
    ''' Setting Nothing while already Nothing does nothing. A recipe with a new key is loaded in
    ''' full and the image index is reset. The same key with different content is reloaded, but the
    ''' current image index is kept. The same key with equal content only refreshes categories and
    ''' images, and leaves the text boxes untouched.
    ''' </summary>
    <DefaultValue(CType(Nothing, Object))>
    Public Overridable Property Recipe() As Rezept
        Get
            Return currentRecipe
        End Get
        Set(value As Rezept)
            If currentRecipe IsNot Nothing OrElse value IsNot Nothing Then
                SetTextBoxesHideSelection(True)
                Dim oldRecipe As Rezept = currentRecipe
                ' Cleared so the TextChanged and ItemCheck handlers fired while loading do not
                ' write into either recipe.
                currentRecipe = Nothing

                If value Is Nothing Then
                    'Remove the Recipe
                    SetRecipeContent(Nothing, False)
                    EnableControls(False)
                Else
                    'Set the new Recipe
                    If oldRecipe Is Nothing OrElse oldRecipe.Key <> value.Key Then
                        SetRecipeContent(value, False)
                    ElseIf Not oldRecipe.IsContentEqual(value) Then
                        SetRecipeContent(value, True)
                    Else
                        ' This reads mKochbuch.Data, so this branch needs Kochbuch to be set.
                        SetCategories(mKochbuch.Data.Kategorien)
                        FillCategoryList(value)
                        ctrImage.Bilder = value.Bilder
                    End If

                    EnableControls(True)
                End If

                currentRecipe = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Empty hook that every edit path calls after changing currentRecipe; derived views override
    ''' it.
    ''' </summary>
    Public Overridable Sub HandleRecipeChanged()
    End Sub

    ''' <summary>
    ''' These three raisers read currentRecipe without a check; their callers make sure it is not
    ''' Nothing.
    ''' </summary>
    Protected Sub RaiseRecipeNameChanged()
        RaiseEvent RecipeNameChanged(currentRecipe.Name)
    End Sub

    Protected Sub RaiseRecipeSourceChanged()
        RaiseEvent RecipeSourceChanged(currentRecipe.Quelle)
    End Sub

    Protected Sub RaiseRecipeCategoriesChanged()
        RaiseEvent RecipeCategoriesChanged(currentRecipe.Kategorien)
    End Sub

    ''' <summary>
    ''' Key down and key up both refresh the cursor, so the hand cursor follows the Ctrl key while
    ''' the pointer stays still.
    ''' </summary>
    Private Sub cmbQuelle_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cmbQuelle.KeyDown
        SetQuelleMouseCursor(e.Control)
    End Sub

    Private Sub cmbQuelle_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cmbQuelle.KeyUp
        SetQuelleMouseCursor(e.Control)
    End Sub

    Private Sub ctrImage_ImageListChanged() Handles ctrImage.ImageListChanged
        HandleRecipeChanged()
    End Sub

    ''' <summary>
    ''' The dialog works on the recipe's images. Only when it returns OK with a different list is
    ''' the recipe's list refilled in place, the image control reloaded and the change reported.
    ''' </summary>
    Private Sub ctrImage_BildÜbersicht() Handles ctrImage.BildÜbersicht
        If currentRecipe Is Nothing Then Exit Sub

        If frmBilderÜbersicht IsNot Nothing Then frmBilderÜbersicht.Dispose()

        frmBilderÜbersicht = New frmBilderÜbersicht(currentRecipe.Bilder, mKochbuch, frmBilderÜbersichtGröße)
        Using frmBilderÜbersicht

            If frmBilderÜbersicht.ShowDialog(ParentForm) = System.Windows.Forms.DialogResult.OK AndAlso Not Merge.AreListsEqual(currentRecipe.Bilder, frmBilderÜbersicht.Bilder) Then
                currentRecipe.Bilder.Clear()
                currentRecipe.Bilder.AddRange(frmBilderÜbersicht.Bilder)

                ctrImage.Reload()

                HandleRecipeChanged()
            End If
        End Using

        ' Using has already disposed the dialog; clearing the field stops the ReadOnly setter from
        ' touching it.
        frmBilderÜbersicht = Nothing
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the check state changes, so the model is updated from e.NewValue. In
    ''' read-only mode the change is undone by setting NewValue back to CurrentValue.
    ''' </summary>
    Private Sub lstKategorien_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles lstKategorien.ItemCheck
        If currentRecipe Is Nothing Then Exit Sub

        If isReadOnly Then
            e.NewValue = e.CurrentValue
            Exit Sub
        End If

        Dim kat As Kategorie = lstKategorien.Items(e.Index)

        If e.NewValue = CheckState.Checked Then
            currentRecipe.Kategorien.Add(kat.Key)
        Else
            currentRecipe.Kategorien.Remove(kat.Key)
        End If

        ' Posted with BeginInvoke so the hook and the event run after the list has applied the new
        ' check state.
        BeginInvoke(Sub()
                        HandleRecipeChanged()
                        RaiseRecipeCategoriesChanged()
                    End Sub)
    End Sub

    ''' <summary>
    ''' The star count is stored directly as the rating; the difficulty handler below does the same
    ''' for Schwierigkeitsgrad.
    ''' </summary>
    Private Sub usbBewertung_SterneChanged(SterneAnzahl As Integer) Handles usbBewertung.SterneChanged
        If currentRecipe IsNot Nothing Then
            currentRecipe.Bewertung = SterneAnzahl
            HandleRecipeChanged()
        End If
    End Sub

    Private Sub usbSchwierigkeit_SterneChanged(SterneAnzahl As Integer) Handles usbSchwierigkeit.SterneChanged
        If currentRecipe IsNot Nothing Then
            currentRecipe.Schwierigkeitsgrad = SterneAnzahl
            HandleRecipeChanged()
        End If
    End Sub

    ''' <summary>
    ''' Ctrl + left click opens the URL that ExtractUrlFromCmbQuelle stored in Tag; plain clicks do
    ''' nothing here.
    ''' </summary>
    Private Sub cmbQuelle_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cmbQuelle.MouseUp
        If Not String.IsNullOrEmpty(cmbQuelle.Tag) AndAlso e.Button = Windows.Forms.MouseButtons.Left AndAlso (Control.ModifierKeys And Keys.Control) > 0 Then
            OpenWithShell(cmbQuelle.Tag.ToString)
        End If
    End Sub


    Private Sub cmbQuelle_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cmbQuelle.MouseMove
        SetQuelleMouseCursor((Control.ModifierKeys And Keys.Control) > 0)
    End Sub


    ''' <summary>
    ''' The comparison uses the trimmed text, but the untrimmed text is stored. If "Oma" is stored
    ''' and the box shows "Oma ", nothing changes. After storing, the URL and tooltip are worked out
    ''' again.
    ''' </summary>
    Private Sub cmbQuelle_TextChanged(sender As Object, e As System.EventArgs) Handles cmbQuelle.TextChanged
        If ignoreTextChanged OrElse currentRecipe Is Nothing OrElse currentRecipe.Quelle = cmbQuelle.Text.Trim Then Exit Sub

        currentRecipe.Quelle = cmbQuelle.Text
        HandleRecipeChanged()
        RaiseRecipeSourceChanged()
        ExtractUrlFromCmbQuelle()
    End Sub

    ''' <summary>
    ''' On leaving the box, the stored source is shown again and added to the dropdown items if it
    ''' is new.
    ''' </summary>
    Private Sub cmbQuelle_Validated(sender As Object, e As System.EventArgs) Handles cmbQuelle.Validated
        If currentRecipe Is Nothing Then Exit Sub

        cmbQuelle.Text = currentRecipe.Quelle
        If Not String.IsNullOrEmpty(cmbQuelle.Text) AndAlso Not cmbQuelle.Items.Contains(cmbQuelle.Text) Then cmbQuelle.Items.Add(cmbQuelle.Text)
    End Sub

    ''' <summary>
    ''' Raw text is stored on every keystroke; it is formatted only on Validated.
    ''' </summary>
    Private Sub txtZubereitungszeit_TextChanged(sender As Object, e As System.EventArgs) Handles txtZubereitungszeit.TextChanged
        If currentRecipe IsNot Nothing Then
            currentRecipe.Zubereitungszeit = txtZubereitungszeit.Text
            HandleRecipeChanged()
        End If
    End Sub

    ''' <summary>
    ''' validateTimeTextBox may rewrite the box text; that rewrite fires TextChanged again, which
    ''' stores the formatted text in the recipe.
    ''' </summary>
    Private Sub txtZubereitungszeit_Validated(sender As Object, e As System.EventArgs) Handles txtZubereitungszeit.Validated
        If currentRecipe IsNot Nothing Then
            txtZubereitungszeit.Text = currentRecipe.Zubereitungszeit
            validateTimeTextBox(txtZubereitungszeit)
        End If
    End Sub

    Private Sub txtKochzeit_TextChanged(sender As Object, e As System.EventArgs) Handles txtKochzeit.TextChanged
        If currentRecipe IsNot Nothing Then
            currentRecipe.Kochzeit = txtKochzeit.Text
            HandleRecipeChanged()
        End If
    End Sub

    Private Sub txtKochzeit_Validated(sender As Object, e As System.EventArgs) Handles txtKochzeit.Validated
        If currentRecipe IsNot Nothing Then
            txtKochzeit.Text = currentRecipe.Kochzeit
            validateTimeTextBox(txtKochzeit)
        End If
    End Sub

    ''' <summary>
    ''' "0" persons is stored as empty, so Validated then shows an empty box.
    ''' </summary>
    Private Sub txtPersonenZahl_TextChanged(sender As Object, e As System.EventArgs) Handles txtPersonenZahl.TextChanged
        If currentRecipe IsNot Nothing Then
            currentRecipe.Personenzahl = txtPersonenZahl.Text
            If currentRecipe.Personenzahl = "0" Then currentRecipe.Personenzahl = String.Empty
            HandleRecipeChanged()
        End If
    End Sub

    Private Sub txtPersonenZahl_Validated(sender As Object, e As System.EventArgs) Handles txtPersonenZahl.Validated
        If currentRecipe IsNot Nothing Then txtPersonenZahl.Text = currentRecipe.Personenzahl
    End Sub

    Private Sub txtAnmerkung_TextChanged(sender As Object, e As System.EventArgs) Handles txtAnmerkung.TextChanged
        If currentRecipe IsNot Nothing Then
            currentRecipe.Anmerkung = txtAnmerkung.Text
            HandleRecipeChanged()
        End If
    End Sub

    Private Sub txtAnmerkung_Validated(sender As Object, e As System.EventArgs) Handles txtAnmerkung.Validated
        If currentRecipe IsNot Nothing Then
            txtAnmerkung.Text = currentRecipe.Anmerkung
            tlpKochbuch.SetToolTip(txtAnmerkung, txtAnmerkung.Text)
        End If
    End Sub

    ''' <summary>
    ''' The Static flag makes any text change done during this handler, which includes
    ''' ViewHelper.Sonderzeichen working on the text box itself, re-enter and return at once.
    ''' txtZutaten and txtZubereitung use the same guard.
    ''' </summary>
    Private Sub txtName_TextChanged(sender As Object, e As System.EventArgs) Handles txtName.TextChanged
        Static inTextChanged As Boolean
        If inTextChanged Then Exit Sub
        inTextChanged = True

        Try
            If currentRecipe IsNot Nothing Then
                ViewHelper.Sonderzeichen(txtName)
                currentRecipe.Name = txtName.Text
                HandleRecipeChanged()
                RaiseRecipeNameChanged()
            End If

            ' Runs even without a recipe; the timer tick itself checks for one.
            TestIfRecipeNameExists()
        Finally
            inTextChanged = False
        End Try
    End Sub

    Private Sub txtZutaten_TextChanged(sender As Object, e As System.EventArgs) Handles txtZutaten.TextChanged
        Static inTextChanged As Boolean
        If inTextChanged Then Exit Sub
        inTextChanged = True

        Try
            If currentRecipe IsNot Nothing Then
                ViewHelper.Sonderzeichen(txtZutaten)
                currentRecipe.Zutaten = txtZutaten.Text
                HandleRecipeChanged()
            End If
        Finally
            inTextChanged = False
        End Try
    End Sub

    Private Sub txtZubereitung_TextChanged(sender As Object, e As System.EventArgs) Handles txtZubereitung.TextChanged
        Static inTextChanged As Boolean
        If inTextChanged Then Exit Sub
        inTextChanged = True

        Try
            If currentRecipe IsNot Nothing Then
                ViewHelper.Sonderzeichen(txtZubereitung)
                currentRecipe.Zubereitung = txtZubereitung.Text
                HandleRecipeChanged()
            End If
        Finally
            inTextChanged = False
        End Try
    End Sub

    ''' <summary>
    ''' One-shot: the timer switches itself off. The first other recipe with exactly the same name
    ''' sets an error that lists that recipe's categories; with no match, or an empty name, the
    ''' error is cleared.
    ''' </summary>
    Private Sub tmrTestRecipeNameExists_Tick(sender As Object, e As System.EventArgs) Handles tmrTestRecipeNameExists.Tick
        tmrTestRecipeNameExists.Enabled = False

        If currentRecipe IsNot Nothing AndAlso mKochbuch IsNot Nothing AndAlso currentRecipe.Name.Length > 0 Then
            For Each exRec As Rezept In mKochbuch.Data.Rezepte.Values
                If exRec.Key <> currentRecipe.Key AndAlso exRec.Name = currentRecipe.Name Then
                    erpNameDoppelt.SetError(txtName, Übersetzen.Translate("RezeptBereitsVorhanden", mKochbuch.Data.GetCategoryNamesJoined(exRec.Kategorien)))
                    Exit Sub
                End If
            Next
        End If

        erpNameDoppelt.SetError(txtName, String.Empty)
    End Sub

    ''' <summary>
    ''' Empty text is valid and clears the warning. A plain integer is multiplied by 60 and
    ''' formatted, so "2" becomes ZeitToString(120). Any other text is trimmed and parsed by
    ''' ModelHelper.ZeitAuslesen, where -1 means unreadable and leftover characters raise a warning.
    ''' Any exception counts as unreadable.
    ''' </summary>
    Private Sub validateTimeTextBox(textBox As TextBox)
        Dim newTimeMinutes As Integer

        Try
            Dim missedCharacters As String = String.Empty

            If textBox.Text.Length = 0 Then
                ' Empty Values are correct
            ElseIf Integer.TryParse(textBox.Text, newTimeMinutes) Then
                newTimeMinutes *= 60
                textBox.Text = ModelHelper.ZeitToString(newTimeMinutes)
            Else
                textBox.Text = textBox.Text.Trim
                newTimeMinutes = ModelHelper.ZeitAuslesen(textBox.Text, -1, missedCharacters)
            End If

            If newTimeMinutes = -1 Then
                erpWarnung.SetError(textBox, Übersetzen.Translate("ZeitUnlesbar"))
                tlpKochbuch.SetToolTip(textBox, String.Empty)
            Else
                If missedCharacters.Length = 0 Then
                    erpWarnung.SetError(textBox, String.Empty)
                Else
                    erpWarnung.SetError(textBox, Übersetzen.Translate("NichterkannteZeichen", missedCharacters))
                End If
                tlpKochbuch.SetToolTip(textBox, ModelHelper.ZeitToString(newTimeMinutes))
            End If
        Catch
            erpWarnung.SetError(textBox, Übersetzen.Translate("ZeitUnlesbar"))
            tlpKochbuch.SetToolTip(textBox, String.Empty)
        End Try
    End Sub

    ''' <summary>
    ''' ignoreTextChanged is held while the items are replaced, because clearing them can change the
    ''' text. The recipe's source is then shown again and added if it is missing from the list.
    ''' </summary>
    Public Sub FillSourcesAutoCompleteList(recipeSourcesList As List(Of String))
        ignoreTextChanged = True

        cmbQuelle.BeginUpdate()

        cmbQuelle.Items.Clear()
        cmbQuelle.Items.AddRange(recipeSourcesList.ToArray)

        If currentRecipe IsNot Nothing AndAlso cmbQuelle.Text <> currentRecipe.Quelle Then
            cmbQuelle.Text = currentRecipe.Quelle
        End If

        If Not String.IsNullOrEmpty(cmbQuelle.Text) AndAlso Not recipeSourcesList.Contains(cmbQuelle.Text) Then
            cmbQuelle.Items.Add(cmbQuelle.Text)
        End If

        cmbQuelle.EndUpdate()

        ignoreTextChanged = False
    End Sub

    ''' <summary>
    ''' The array is sized from the item count, so an empty combo box gives a zero-length array.
    ''' </summary>
    Public Function GetListOfRecipeSources() As String()
        Dim list(cmbQuelle.Items.Count - 1) As String

        cmbQuelle.Items.CopyTo(list, 0)

        Return list
    End Function

    ''' <summary>
    ''' The hand cursor is shown only when Tag holds a URL and Ctrl is down. Otherwise only a hand
    ''' cursor is reset, so other cursors are left alone.
    ''' </summary>
    Private Sub SetQuelleMouseCursor(ctrlPressed As Boolean)
        If Not String.IsNullOrEmpty(DirectCast(cmbQuelle.Tag, String)) Then
            If ctrlPressed Then
                cmbQuelle.Cursor = Cursors.Hand
                Exit Sub
            End If
        End If

        If cmbQuelle.Cursor = Cursors.Hand Then cmbQuelle.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The URL found in the source text goes into Tag, where the mouse handlers read it; the
    ''' tooltip then offers to open the link.
    ''' </summary>
    Private Sub ExtractUrlFromCmbQuelle()
        Dim url As String = ViewHelper.GetUrlFromText(cmbQuelle.Text)

        cmbQuelle.Tag = url

        If Not String.IsNullOrEmpty(url) Then
            tlpKochbuch.SetToolTip(cmbQuelle, cmbQuelle.Text & Environment.NewLine & Übersetzen.Translate("LinkÖffnen"))
        Else
            tlpKochbuch.SetToolTip(cmbQuelle, cmbQuelle.Text)
        End If
    End Sub

    ''' <summary>
    ''' These return the star controls' own tooltip arrays, which Translate fills.
    ''' </summary>
    Public Function GetBewertungToolTips() As String()
        Return usbBewertung.ToolTips
    End Function

    Public Function GetSchwierigkeitToolTips() As String()
        Return usbSchwierigkeit.ToolTips
    End Function

    ''' <summary>
    ''' Turning the timer off and on restarts its interval, so the name check runs once, after
    ''' typing pauses.
    ''' </summary>
    Private Sub TestIfRecipeNameExists()
        tmrTestRecipeNameExists.Enabled = False
        tmrTestRecipeNameExists.Enabled = True
    End Sub

    ''' <summary>
    ''' Only the name, ingredients and preparation boxes get the new font.
    ''' </summary>
    Public Sub ChangeTextFont(newFont As Font)
        txtName.Font = newFont
        txtZutaten.Font = newFont
        txtZubereitung.Font = newFont
    End Sub

    ''' <summary>
    ''' Nothing shows Rezept.emptyRezept. Most boxes are assigned only when their text differs,
    ''' which avoids extra TextChanged events. Both time boxes are always validated so their
    ''' warnings and tooltips match the new values.
    ''' </summary>
    Private Sub SetRecipeContent(recipe As Rezept, onlySetWhenChanged As Boolean)
        If recipe Is Nothing Then
            recipe = Rezept.emptyRezept
        End If

        erpNameDoppelt.SetError(txtName, String.Empty)

        txtName.Text = recipe.Name

        ' A trailing newline is appended, and the box is compared after trimming. A box showing
        ' "Mehl" plus a newline equals a stored "Mehl" and is left unchanged.
        If recipe.Zutaten.Length > 0 Then
            If txtZutaten.Text.Trim <> recipe.Zutaten Then txtZutaten.Text = recipe.Zutaten & Environment.NewLine
        Else
            txtZutaten.Text = String.Empty
        End If

        If recipe.Zubereitung.Length > 0 Then
            If txtZubereitung.Text.Trim <> recipe.Zubereitung Then txtZubereitung.Text = recipe.Zubereitung & Environment.NewLine
        Else
            txtZubereitung.Text = String.Empty
        End If

        usbSchwierigkeit.SterneZahl = recipe.Schwierigkeitsgrad
        usbBewertung.SterneZahl = recipe.Bewertung

        If cmbQuelle.Text <> recipe.Quelle Then cmbQuelle.Text = recipe.Quelle
        ExtractUrlFromCmbQuelle()

        If txtAnmerkung.Text <> recipe.Anmerkung Then txtAnmerkung.Text = recipe.Anmerkung
        If txtPersonenZahl.Text <> recipe.Personenzahl Then txtPersonenZahl.Text = recipe.Personenzahl

        If txtZubereitungszeit.Text <> recipe.Zubereitungszeit Then txtZubereitungszeit.Text = recipe.Zubereitungszeit
        validateTimeTextBox(txtZubereitungszeit)
        If txtKochzeit.Text <> recipe.Kochzeit Then txtKochzeit.Text = recipe.Kochzeit
        validateTimeTextBox(txtKochzeit)

        FillCategoryList(recipe)

        ctrImage.Bilder = recipe.Bilder
        ' The image index is reset only for a different recipe; a reload of the same recipe keeps
        ' it.
        If Not onlySetWhenChanged Then ctrImage.AktuellesBild = -1
    End Sub

    ''' <summary>
    ''' currentRecipe is set to Nothing during the refill because SetItemChecked raises ItemCheck,
    ''' which would otherwise edit the recipe and raise change events.
    ''' </summary>
    Public Sub SetCategories(categories As Kategorien)
        Me.categories = categories
        Dim tmpCurrentRecipe As Rezept = currentRecipe
        currentRecipe = Nothing
        FillCategoryList(tmpCurrentRecipe)
        currentRecipe = tmpCurrentRecipe
        pnlInfosCategories_Resize(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Checked categories come first, in category order, followed by the unchecked ones. With
    ''' categories A, B, C and a recipe in C, the list is C (checked), A, B. An empty category list
    ''' hides the control.
    ''' </summary>
    Private Sub FillCategoryList(recipe As Rezept)
        lstKategorien.BeginUpdate()

        lstKategorien.Items.Clear()

        If categories Is Nothing Then
            lstKategorien.Visible = False
        Else
            lstKategorien.Visible = categories.Count > 0

            If recipe IsNot Nothing Then
                For Each kat As Kategorie In categories
                    If recipe.Kategorien.Contains(kat.Key) Then lstKategorien.SetItemChecked(lstKategorien.Items.Add(kat), True)
                Next
            End If

            For Each kat As Kategorie In categories
                If Not lstKategorien.Items.Contains(kat) Then lstKategorien.SetItemChecked(lstKategorien.Items.Add(kat), False)
            Next
        End If

        ' The list height is recomputed, since PreferredHeight depends on the new item count.
        pnlInfosCategories_Resize(Nothing, Nothing)
        lstKategorien.EndUpdate()
    End Sub
#End Region

#Region "Suchfunktionaltität"
    ''' <summary>
    ''' Acts only when the value changes, and only after the 50 ms timer; restarting the timer means
    ''' quick changes end with the last value.
    ''' </summary>
    Private Sub SetTextBoxesHideSelection(value As Boolean)
        If hideSelection <> value Then
            hideSelection = value
            tmrHideselection.Stop()
            tmrHideselection.Start()
        End If
    End Sub

    Private WithEvents tmrHideselection As Windows.Forms.Timer

    ''' <summary>
    ''' The combo box is not included here; only the seven text boxes are updated.
    ''' </summary>
    Private Sub tmrHideselection_Tick(sender As Object, e As EventArgs) Handles tmrHideselection.Tick
        tmrHideselection.Stop()

        txtName.HideSelection = hideSelection
        txtZutaten.HideSelection = hideSelection
        txtZubereitung.HideSelection = hideSelection
        txtAnmerkung.HideSelection = hideSelection
        txtKochzeit.HideSelection = hideSelection
        txtPersonenZahl.HideSelection = hideSelection
        txtZubereitungszeit.HideSelection = hideSelection
    End Sub

    ''' <summary>
    ''' A non-empty pattern turns selection display on. The pattern is used as a regular expression,
    ''' so it must be a valid one. An empty pattern matches at position 0 with length 0, which
    ''' collapses every selection to the start.
    ''' </summary>
    Public Sub FindAndSelectRegExp(searchPattern As String)
        If searchPattern <> String.Empty Then
            SetTextBoxesHideSelection(False)
        Else
            SetTextBoxesHideSelection(True)
        End If

        FindAndSelectText(txtName, searchPattern)
        FindAndSelectText(txtZutaten, searchPattern)
        FindAndSelectText(txtZubereitung, searchPattern)
        FindAndSelectText(txtAnmerkung, searchPattern)
        FindAndSelectText(cmbQuelle, searchPattern)
    End Sub

    ''' <summary>
    ''' Selects the first case-insensitive match. With no match, the selection collapses to the
    ''' start; the ComboBox overload below works the same way.
    ''' </summary>
    Private Shared Sub FindAndSelectText(ByVal txtBox As TextBox, ByVal searchPattern As String)
        Dim result As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(txtBox.Text, searchPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)

        If result.Success Then
            txtBox.SelectionStart = result.Index
            txtBox.SelectionLength = result.Length
        Else
            txtBox.SelectionStart = 0
            txtBox.SelectionLength = 0
        End If
    End Sub

    Private Shared Sub FindAndSelectText(ByVal cmbBox As ComboBox, ByVal searchPattern As String)
        Dim result As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(cmbBox.Text, searchPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)

        If result.Success Then
            cmbBox.SelectionStart = result.Index
            cmbBox.SelectionLength = result.Length
        Else
            cmbBox.SelectionStart = 0
            cmbBox.SelectionLength = 0
        End If
    End Sub
#End Region

#Region "Sonstige Methoden"
    ''' <summary>
    ''' Each star control gets six tooltips, index 0 to 5.
    ''' </summary>
    Public Sub Translate()
        usbBewertung.ToolTips(0) = Übersetzen.Translate("Bewertung0")
        usbBewertung.ToolTips(1) = Übersetzen.Translate("Bewertung1")
        usbBewertung.ToolTips(2) = Übersetzen.Translate("Bewertung2")
        usbBewertung.ToolTips(3) = Übersetzen.Translate("Bewertung3")
        usbBewertung.ToolTips(4) = Übersetzen.Translate("Bewertung4")
        usbBewertung.ToolTips(5) = Übersetzen.Translate("Bewertung5")

        usbSchwierigkeit.ToolTips(0) = Übersetzen.Translate("Schwierigkeit0")
        usbSchwierigkeit.ToolTips(1) = Übersetzen.Translate("Schwierigkeit1")
        usbSchwierigkeit.ToolTips(2) = Übersetzen.Translate("Schwierigkeit2")
        usbSchwierigkeit.ToolTips(3) = Übersetzen.Translate("Schwierigkeit3")
        usbSchwierigkeit.ToolTips(4) = Übersetzen.Translate("Schwierigkeit4")
        usbSchwierigkeit.ToolTips(5) = Übersetzen.Translate("Schwierigkeit5")
    End Sub

    Public Sub SelectNameTextBox()
        txtName.SelectAll()
        txtName.Focus()
    End Sub

    ''' <summary>
    ''' The category list is switched separately because it is not inside spcRezept or
    ''' fraRezeptinfos.
    ''' </summary>
    Private Sub EnableControls(enabled As Boolean)
        spcRezept.Enabled = enabled
        lblName.Enabled = enabled
        txtName.Enabled = enabled
        ctrImage.Enabled = enabled
        fraRezeptinfos.Enabled = enabled
        lstKategorien.Enabled = enabled
    End Sub

    ''' <summary>
    ''' The image overview size is returned through the same field that every new dialog receives.
    ''' </summary>
    Public Sub GetFormSizes(ByRef splitterDistance As Integer, ByRef bilderÜbersichtGröße As clsFormBilderGröße)
        splitterDistance = spcRezept.SplitterDistance
        bilderÜbersichtGröße = frmBilderÜbersichtGröße
    End Sub

    Public Sub SetFormSizes(ByVal splitterDistance As Integer, ByVal bilderÜbersichtGröße As clsFormBilderGröße)
        spcRezept.SplitterDistance = splitterDistance
        frmBilderÜbersichtGröße = bilderÜbersichtGröße
    End Sub

    Private Sub pnlInfosCategories_Resize(sender As System.Object, e As System.EventArgs) Handles pnlInfosCategories.Resize
        ' The list is capped at its preferred height and at the space left in the panel below
        ' fraRezeptinfos, minus both margins.
        lstKategorien.Height = Math.Min(lstKategorien.PreferredHeight, pnlInfosCategories.Height - fraRezeptinfos.Bottom - fraRezeptinfos.Margin.Bottom - lstKategorien.Margin.Bottom)
    End Sub

    Private Sub spcRezept_Resize(sender As System.Object, e As System.EventArgs) Handles spcRezept.Resize
        ' When panel 2 is at or below its minimum, the splitter moves up to leave Panel2MinSize +
        ' 1, but only if panel 1 still stays above its own minimum. With height 500, Panel2MinSize
        ' 100 and distance 450: 50 <= 100, so the distance becomes 399.
        If spcRezept.Height - spcRezept.SplitterDistance <= spcRezept.Panel2MinSize AndAlso spcRezept.Height - spcRezept.Panel2MinSize - 1 > spcRezept.Panel1MinSize Then spcRezept.SplitterDistance = spcRezept.Height - spcRezept.Panel2MinSize - 1
    End Sub

    Private Sub spcInfosPicture_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles spcInfosPicture.SplitterMoved
        ' The splitter may not go past the image control's preferred height.
        If spcInfosPicture.SplitterDistance > ctrImage.PreferredHeight Then spcInfosPicture.SplitterDistance = ctrImage.PreferredHeight
    End Sub
#End Region

End Class
