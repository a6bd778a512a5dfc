' Runs a recipe search form: filter controls feed SuchenStart, which fills SuchEinstellungen and
' hands them to a Suchen service built in Init, and SuchenCompleted, attached to that service's
' SucheCompleted event, refills the result list. Selecting a result calls the selectRecipe
' delegate after a short timer, and results can be dragged out or added to the print list as
' recipe keys taken from each item's Name. The window fades by timer depending on whether it
' overlaps its owner. The search service is rebuilt whenever the cookbook reloads, or when
' categories or recipes change.
Imports ValdaVio.KochbuchLib
Imports ValdaVio.KochbuchLib.Suchen

Public Class formSuchen
    ''' <summary>
    ''' Column 1 with Descending matches the sorter set in the constructor, so the list opens with
    ''' the highest relevance first.
    ''' </summary>
    Private Column As Integer = 1
    Private Richtung As SortOrder = SortOrder.Descending
    Private OpacChange As Double
    Private NoOpacChange As Boolean = False
    Private DragX, DragY As Integer
    ''' <summary>
    ''' Set only while RefreshKategorien repopulates the category box, so its SelectedIndexChanged
    ''' starts no search.
    ''' </summary>
    Private Nichtsuchen As Boolean
    Private suchDienst As Suchen
    Private ReadOnly cmbKategorie As ComboBox
    Private WithEvents kbManager As KochbuchManager
    Private WithEvents kData As KochbuchData
    Private WithEvents progEinstellungen As clsEinstellungen
    Private view As IView
    Private ReadOnly selectRecipe As SelectRecipeDelegate

    Public Delegate Sub SelectRecipeDelegate(recipeKey As Integer, searchPattern As String)

    Private Sub SuchenStart(Optional UseThread As Boolean = True)
        If Not Nichtsuchen Then
            Dim SuchEinst As New SuchEinstellungen
            SuchEinst.SuchString = txtSuchen.Text
            SuchEinst.Quelle = cmbQuelle.Text
            SuchEinst.MinBewertung = usbBewertung.SterneZahl
            SuchEinst.MaxSchwierigkeit = usbSchwierigkeit.SterneZahl

            Dim i As Integer

            ' Each CheckBoxItems(i) is assumed to match Items(i), so checked positions map
            ' directly to Kategorie objects; when nothing is checked, KategorieKeys stays empty.
            If TypeOf cmbKategorie Is PresentationControls.CheckBoxComboBox Then
                With DirectCast(cmbKategorie, PresentationControls.CheckBoxComboBox)
                    For i = 0 To .CheckBoxItems.Count - 1
                        If .CheckBoxItems(i).Checked Then
                            SuchEinst.KategorieKeys.Add(DirectCast(cmbKategorie.Items(i), Kategorie).Key)
                        End If
                    Next
                End With
            ElseIf cmbKategorie.SelectedIndex > 0 Then
                SuchEinst.KategorieKeys.Add(DirectCast(cmbKategorie.SelectedItem, Kategorie).Key)
            End If

            SuchEinst.Personenzahl = txtPersonenZahl.Text.Trim

            ' Text that does not parse leaves the limit at its default; a parsed value is
            ' multiplied by 60, so 45 becomes 2700. The loop counter i is reused as the TryParse
            ' target.
            If Integer.TryParse(txtMaxDauerVorbereitung.Text.Trim, i) Then
                SuchEinst.MaxDauerVorbereitung = i * 60
            End If

            If Integer.TryParse(txtMaxDauerKochen.Text.Trim, i) Then
                SuchEinst.MaxDauerKochzeit = i * 60
            End If

            If UseThread Then
                suchDienst.SuchenAsync(SuchEinst)
            Else
                suchDienst.Suchen(SuchEinst)
            End If
        End If

    End Sub

    Private SuchPattern As String

    Private Sub SuchenCompleted(suchErgebnisse As List(Of SuchErgebnis), pattern As String)
        ' Kept so tmrauswählen_Tick can pass the pattern of the shown results to selectRecipe.
        Me.SuchPattern = pattern

        lsvSuchergebnisse.BeginUpdate()
        Dim cmp = lsvSuchergebnisse.ListViewItemSorter
        ' The sorter is detached while items are cleared and added; assigning it again afterwards
        ' makes the ListView sort the whole batch once.
        lsvSuchergebnisse.ListViewItemSorter = Nothing
        lsvSuchergebnisse.Items.Clear()

        Dim items As New List(Of ListViewItem)
        For Each ergebnis In suchErgebnisse
            Dim lvItm As New ListViewItem(ergebnis.Rezept.Name)
            ' The recipe key is stored as the item Name; drag, selection and the print list all
            ' read it back with CInt.
            lvItm.Name = CStr(ergebnis.Rezept.Key)
            ' The raw relevance goes into the sub item Tag so ListViewItemComparerSuchen can
            ' compare it as a number rather than as text.
            lvItm.SubItems.Add(CStr(ergebnis.Relevanz)).Tag = ergebnis.Relevanz
            items.Add(lvItm)
        Next

        lsvSuchergebnisse.Items.AddRange(items.ToArray)
        lsvSuchergebnisse.ListViewItemSorter = cmp
        lsvSuchergebnisse.EndUpdate()

        cmdZuDruckliste.Enabled = lsvSuchergebnisse.Items.Count > 0
        lblGefunden.Text = Übersetzen.Translate("GefundeneRezepte", lsvSuchergebnisse.Items.Count.ToString)
    End Sub

    Private Sub lsvSuchergebnisse_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lsvSuchergebnisse.MouseDown
        DragX = e.X
        DragY = e.Y
    End Sub

    Private Sub lsvSuchergebnisse_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lsvSuchergebnisse.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso lsvSuchergebnisse.SelectedIndices.Count > 0 Then
            ' A drag starts only after the pointer moves at least DragWidth or DragHeight from
            ' where the button went down, so plain clicks still select.
            If Math.Abs(DragX - e.X) >= DragWidth OrElse Math.Abs(DragY - e.Y) >= DragHeight Then
                lsvSuchergebnisse.DoDragDrop(New Integer() {CInt(lsvSuchergebnisse.SelectedItems(0).Name)}, DragDropEffects.Link)
            End If
        End If
    End Sub

    Private Sub cmdAbbrechen_Click(sender As Object, e As System.EventArgs) Handles cmdAbbrechen.Click
        Me.Close()
    End Sub

    Private Sub txtSuchen_TextChanged(sender As Object, e As System.EventArgs) Handles txtSuchen.TextChanged
        ' Beschäftigt blocks re-entry. ViewHelper.Sonderzeichen may rewrite txtSuchen.Text, which raises
        ' TextChanged again. Finally clears the flag even if the search throws.
        Static Beschäftigt As Boolean

        If Not Beschäftigt Then
            Beschäftigt = True
            Try
                ' May rewrite the box's text, which raises TextChanged again; the Beschäftigt flag
                ' swallows that nested call.
                ViewHelper.Sonderzeichen(txtSuchen)

                Static LetzteSuche As String = String.Empty

                Dim suchText As String = ModelHelper.NurEinLeer(txtSuchen.Text.Trim)
                ' The text is compared after Trim and ModelHelper.NurEinLeer, so edits that leave
                ' that result unchanged start no new search.
                If LetzteSuche <> suchText Then
                    LetzteSuche = suchText
                    SuchenStart()
                End If
            Finally
                Beschäftigt = False
            End Try
        End If
    End Sub

    Public Sub New(view As IView, kochbuch As KochbuchManager, selectRecipe As SelectRecipeDelegate, BewertungTooltips() As String, SchwierigkeitTooltips() As String, Quellen() As String)
        InitializeComponent()

        ' On Mono the plain combo replaces the checkbox combo in the layout, and cmbKategorie,
        ' which is ReadOnly and therefore set only here, points at whichever control stays.
        If ValdaVio.UpdateLib.Update.IsRunningOnMono() Then
            cmbKategorieSingle.Visible = True
            cmbKategorieMulti.Visible = False
            TableLayoutPanel4.Controls.Remove(cmbKategorieMulti)
            TableLayoutPanel4.Controls.Add(cmbKategorieSingle)
            cmbKategorie = cmbKategorieSingle
        Else
            cmbKategorie = cmbKategorieMulti
        End If
        Me.selectRecipe = selectRecipe
        Me.kbManager = kochbuch

        Me.Icon = My.Resources.Search

        Me.view = view
        ÜbersetzeForm()
        ' Assigning the WithEvents field wires ÜbersetzeForm to ProgrammspracheChanged.
        progEinstellungen = Einstellungen
        usbBewertung.ToolTips = BewertungTooltips
        usbSchwierigkeit.ToolTips = SchwierigkeitTooltips
        Application.DoEvents()

        ' Init must run before SuchenStart because it creates suchDienst and fills the category
        ' box.
        Init()

        lsvSuchergebnisse.ListViewItemSorter = New ListViewItemComparerSuchen(Column, Richtung)
        cmbQuelle.Items.AddRange(Quellen)

        ' Below 5000 recipes the first search runs synchronously so results are shown when the
        ' form opens; larger books use the async path.
        If kochbuch.Data.Rezepte.Count < 5000 Then
            SuchenStart(False)
        Else
            SuchenStart()
        End If
    End Sub

    Private Sub ÜbersetzeForm() Handles progEinstellungen.ProgrammspracheChanged
        Übersetzen.TranslateControl(Me)
    End Sub

    Private Sub Reload() Handles kbManager.Reloaded
        ' Init fetches kbManager.Data again and builds a new Suchen, so searches use the reloaded
        ' data.
        Init()
        SuchenStart()
    End Sub

    Private Sub DataChanged(kategorienKey As ICollection(Of Integer), rezepteKey As ICollection(Of Integer), bilderKey As ICollection(Of String)) Handles kData.DataChanged
        ' Changes that touch only images do not trigger a reload.
        If kategorienKey.Count > 0 OrElse rezepteKey.Count > 0 Then
            Reload()
        End If
    End Sub

    Private Sub frmSuchen_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' Suppressing the fade-out condition makes RefreshOpacity choose the fade-in branch
        ' whenever the form becomes active.
        NoOpacChange = True
        RefreshOpacity()
        NoOpacChange = False
    End Sub

    Private Sub frmSuchen_Deactivate(sender As Object, e As System.EventArgs) Handles Me.Deactivate
        RefreshOpacity()
    End Sub

    Public Sub RefreshOpacity()
        ' With no owner, or when overlapping the owner, the form fades toward 0.6 in steps of
        ' 0.025; otherwise it fades toward 0.99 in steps of 0.05.
        If Not NoOpacChange AndAlso (Me.Owner Is Nothing OrElse Me.Bounds.IntersectsWith(Owner.Bounds)) Then
            OpacChange = -0.025
            tmrOpacity.Enabled = True
        Else
            OpacChange = 0.05
            tmrOpacity.Enabled = True
        End If
    End Sub

    Private Sub lsvSuchergebnisse_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvSuchergebnisse.ColumnClick
        If Column = e.Column Then
            ' Relies on SortOrder values Ascending = 1 and Descending = 2: 1 Mod 2 + 1 = 2 and 2
            ' Mod 2 + 1 = 1, so a second click on the same column flips direction.
            Richtung = CType(Richtung Mod 2 + 1, SortOrder)
        Else
            Column = e.Column
            ' A new column starts ascending for the name and descending for relevance.
            If Column = 0 Then
                Richtung = SortOrder.Ascending
            Else
                Richtung = SortOrder.Descending
            End If
        End If

        lsvSuchergebnisse.ListViewItemSorter = New ListViewItemComparerSuchen(Column, Richtung)
    End Sub

    Private Sub lsvSuchergebnisse_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lsvSuchergebnisse.SelectedIndexChanged
        If lsvSuchergebnisse.SelectedItems.Count > 0 Then
            ' Disabling then enabling restarts the interval, so quick selection changes produce a
            ' single selectRecipe call after they settle.
            tmrauswählen.Enabled = False
            tmrauswählen.Enabled = True
        End If
    End Sub

    Private Sub cmdSuchenLeeren_Click(sender As System.Object, e As System.EventArgs) Handles cmdSuchenLeeren.Click
        Me.txtSuchen.Text = String.Empty
        Me.txtSuchen.Focus()
    End Sub

    Private Sub tmrauswählen_Tick(sender As System.Object, e As System.EventArgs) Handles tmrauswählen.Tick
        ' The timer is one-shot; it is restarted only by the next selection change.
        tmrauswählen.Enabled = False

        If lsvSuchergebnisse.SelectedItems.Count > 0 Then
            selectRecipe(CInt(lsvSuchergebnisse.SelectedItems(0).Name), SuchPattern)
        End If
    End Sub

    Public Sub Init()
        If suchDienst IsNot Nothing Then
            ' The old service's handler is removed first so results from a replaced Suchen no
            ' longer reach this form.
            RemoveHandler suchDienst.SucheCompleted, AddressOf SuchenCompleted
        End If

        kData = kbManager.Data
        suchDienst = New Suchen(kData, view)
        AddHandler suchDienst.SucheCompleted, AddressOf SuchenCompleted

        RefreshKategorien()
    End Sub

    Public Sub Suche(ByVal SuchString As String)
        txtSuchen.Text = SuchString
    End Sub

    Private Sub RefreshKategorien()
        Nichtsuchen = True
        ' The previous selection is restored and clamped to the new item count; for example, index
        ' 7 with only 5 items becomes 4, and -1 stays -1.
        Dim i As Integer = cmbKategorie.SelectedIndex
        cmbKategorie.Items.Clear()
        If Not TypeOf cmbKategorie Is PresentationControls.CheckBoxComboBox Then
            cmbKategorie.Items.Add(Übersetzen.Translate("AlleKategorien"))
        End If

        cmbKategorie.Items.AddRange(kData.Kategorien.ToArray)
        If i >= cmbKategorie.Items.Count Then
            i = cmbKategorie.Items.Count - 1
        End If
        cmbKategorie.SelectedIndex = i
        Nichtsuchen = False
    End Sub

    Private Sub usbSchwierigkeit_SterneChanged(ByVal SterneAnzahl As Integer) Handles usbSchwierigkeit.SterneChanged, usbBewertung.SterneChanged
        SuchenStart()
    End Sub

    Private Sub txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbKategorieMulti.CheckBoxCheckedChanged, txtPersonenZahl.TextChanged, txtMaxDauerVorbereitung.TextChanged, txtMaxDauerKochen.TextChanged, cmbQuelle.TextChanged, cmbKategorieSingle.SelectedIndexChanged
        SuchenStart()
    End Sub

    Private Sub tmrOpacity_Tick(sender As Object, e As System.EventArgs) Handles tmrOpacity.Tick
        ' Worked example: starting at 0.99 with -0.025, ticks give 0.965, 0.94 and so on until a
        ' value at or below 0.6 clamps to 0.6 and stops the timer.
        Dim op As Double = Opacity + OpacChange

        If op <= 0.6 Then
            Opacity = 0.6
            tmrOpacity.Enabled = False
            ' Zeroing OpacChange stops the final check from overwriting the clamped value with op.
            OpacChange = 0
        End If

        If op >= 0.99 Then
            Opacity = 0.99
            tmrOpacity.Enabled = False
            OpacChange = 0
        End If

        If OpacChange <> 0 Then
            Opacity = op
        End If
    End Sub

    Private Sub cmbKategorieMulti_PopupHidden(sender As Object, e As EventArgs) Handles cmbKategorieMulti.PopupHidden
        ' The fade-in is forced only when this form is still active after the popup closes;
        ' otherwise normal overlap rules apply.
        NoOpacChange = Form.ActiveForm Is Me
        RefreshOpacity()
        NoOpacChange = False
    End Sub

    Private Sub cmbKategorieMulti_PopupShown(sender As Object, e As EventArgs) Handles cmbKategorieMulti.PopupShown
        NoOpacChange = True
    End Sub

    Private Sub formSuchen_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clearing the WithEvents fields detaches their handlers, so a closed form no longer
        ' reacts to reloads, data changes or language changes.
        kbManager = Nothing
        kData = Nothing
        progEinstellungen = Nothing
    End Sub

    Private Sub lsvSuchergebnisse_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles lsvSuchergebnisse.KeyPress
        ' Enter or Space hands focus back to the owning window, where the recipe chosen by the
        ' selection timer is shown.
        If (e.KeyChar = ControlChars.Cr OrElse e.KeyChar = " "c) AndAlso Owner IsNot Nothing Then
            Owner.Activate()
        End If
    End Sub

    Private Sub cmdZuDruckliste_Click(sender As System.Object, e As System.EventArgs) Handles cmdZuDruckliste.Click
        Dim lst As New List(Of Integer)(lsvSuchergebnisse.Items.Count)

        For Each item As ListViewItem In lsvSuchergebnisse.Items
            lst.Add(CInt(item.Name))
        Next

        ' anz is the number of recipes actually added; 0 means all were already present, and
        ' otherwise a count message is shown, for example 3 of 5.
        Dim anz = kbManager.recipeBox.AddToRecipeBox(lst)
        If anz = 0 Then
            MessageBox.Show(Übersetzen.Translate("RezeptBereitsInDruckliste"), Übersetzen.Translate("ZuDrucklisteHinzufügen"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf anz = 1 AndAlso lst.Count = 1 Then
            MessageBox.Show(Übersetzen.Translate("RezeptDrucklisteHinzugefügt"), Übersetzen.Translate("ZuDrucklisteHinzufügen"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(Übersetzen.Translate("RezepteDrucklisteHinzugefügt", anz.ToString, lst.Count.ToString), Übersetzen.Translate("ZuDrucklisteHinzufügen"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
End Class

''' <summary>
''' Sorts search results for the ListView; the sorter is replaced on every column click because
''' column and direction are fixed at construction.
''' </summary>
Friend NotInheritable Class ListViewItemComparerSuchen
    Implements IComparer

    Private ReadOnly column As Integer
    Private ReadOnly m_SortOrder As SortOrder
    Private ReadOnly textComparer As ListViewItemComparerImport

    Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
        Me.column = column
        Me.m_SortOrder = order
        textComparer = New ListViewItemComparerImport(column, order)
    End Sub

    ''' <summary>
    ''' Column 1 holds the relevance, compared as the number in its Tag; column 0 compares as text.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Every column other than 1 goes to ListViewItemComparerImport, which receives the same
        ' column and order.
        If column <> 1 Then Return textComparer.Compare(x, y)
        Dim result = CInt(CType(x, ListViewItem).SubItems(1).Tag).CompareTo(CInt(CType(y, ListViewItem).SubItems(1).Tag))
        ' Negating the ascending result yields descending order, so higher relevance comes first.
        Return If(m_SortOrder = SortOrder.Descending, -result, result)
    End Function
End Class
