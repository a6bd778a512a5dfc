' Shows the cookbook's categories in a list view, with name, description and recipe count, and
' lets the user add, edit, delete, merge, move and sort them. Every change goes through
' kochbuch.ExecuteCommand as a command object; the handlers never edit the list themselves but
' wait for DataChanged or Reload to rebuild it from the data. Each ListViewItem.Name holds the
' category key as text, and each item's index matches the category's position in Kategorien; the
' recipe counts and index lookups depend on both. After a deletion a popup offers an undo, which
' PopupDeleted_ButtonClicked performs and any undo/redo change hides.
Imports ValdaVio.KochbuchLib

Public Class frmKategorien
    ''' <summary>
    ''' WithEvents fields: the manager raises Reloaded, the invoker raises UndoRedoChange and the
    ''' data object raises DataChanged, and assigning each field is what connects its handler.
    ''' </summary>
    Private WithEvents kochbuch As KochbuchManager
    Private WithEvents undoInvoker As Invoker
    Private WithEvents kData As KochbuchData

    ''' <summary>
    ''' SortOrder values are None = 0, Ascending = 1 and Descending = 2. With Column starting at 0,
    ''' a first click on column 0 toggles Descending (2) to 2 Mod 2 + 1 = 1, so it sorts ascending.
    ''' </summary>
    Private Richtung As SortOrder = SortOrder.Descending
    Private Column As Integer

    ''' <summary>
    ''' kochbuch must be assigned before Reload, because Reload reads kochbuch.Data.
    ''' </summary>
    Public Sub New(ByVal kochbuch As KochbuchManager)
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        Übersetzen.TranslateControl(Me)
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.kochbuch = kochbuch
        undoInvoker = kochbuch.invoker
        kData = kochbuch.Data
        ' Reload is called directly here because Reloaded is raised only on later reloads.
        Reload()
    End Sub

    ''' <summary>
    ''' Rebuilds the whole list from kochbuch.Data and selects the first row; the selection raises
    ''' SelectedIndexChanged, which sets the buttons' enabled state.
    ''' </summary>
    Private Sub Reload() Handles kochbuch.Reloaded
        ' Reassigning kData moves the DataChanged handler to whatever data object the manager now
        ' holds.
        kData = kochbuch.Data
        lsvKategorien.Items.Clear()

        ' One counter per category, indexed by its position in Kategorien; with zero categories
        ' the bound is -1 and the array is empty.
        Dim rezeptAnzahl(kochbuch.Data.Kategorien.Count - 1) As Integer
        For Each rezept In kochbuch.Data.Rezepte.Values
            For Each kat In rezept.Kategorien
                Dim index = kochbuch.Data.Kategorien.IndexOfKey(kat)
                ' Recipe references to keys that are not in Kategorien give -1 and are not
                ' counted.
                If index > -1 Then rezeptAnzahl(index) += 1
            Next
        Next

        For Each kategorie In kochbuch.Data.Kategorien
            Dim item = lsvKategorien.Items.Add(kategorie.Name)
            item.Name = kategorie.Key.ToString
            item.SubItems.Add(kategorie.Beschreibung)
            ' After Clear, items are added in the same order as Kategorien, so item.Index is the
            ' category's position: the third category gets index 2 and reads rezeptAnzahl(2).
            item.SubItems.Add(rezeptAnzahl(item.Index).ToString)
        Next
        If lsvKategorien.Items.Count > 0 Then
            lsvKategorien.Items(0).Selected = True
            lsvKategorien.Items(0).Focused = True
        End If
    End Sub

    Private Sub cmdBearbeiten_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBearbeiten.Click
        ' Editing works on exactly one category.
        If lsvKategorien.SelectedIndices.Count <> 1 Then Exit Sub
        Dim key = CInt(lsvKategorien.SelectedItems(0).Name)
        Dim kat = kochbuch.Data.FindCategoryByKey(key)
        Using edit As New frmKategorieNameBearbeiten(kat.Name, kat.Beschreibung)
            If edit.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ' If no category has the new name, or only the edited one has it (position equals the
            ' selected row), the edit is a plain rename; otherwise the user is asked to merge.
            Dim index = kochbuch.Data.Kategorien.IndexOfName(edit.KategorieName)
            If index = -1 OrElse index = lsvKategorien.SelectedIndices(0) Then
                kochbuch.ExecuteCommand(New CommitCategory(key, New Kategorie(edit.KategorieName, edit.KategorieBeschreibung)))
            Else
                If MessageBox.Show(Übersetzen.Translate("KategorieZusammentun"), Text, MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
                ' Merges the edited category with the one that already has the name, under the
                ' entered name and description.
                kochbuch.ExecuteCommand(New MergeCategories({CInt(lsvKategorien.SelectedItems(0).Name),
                                                             CInt(lsvKategorien.Items(index).Name)},
                                                            edit.KategorieName,
                                                            edit.KategorieBeschreibung))
            End If
        End Using
    End Sub

    Private Sub cmdNeu_Click(sender As Object, e As EventArgs) Handles cmdNeu.Click
        Using neue As New frmKategorieNameBearbeiten()
            If neue.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' A new category is added only if its name is not in use; otherwise the existing
                ' one is selected and a message shown.
                Dim index = kochbuch.Data.Kategorien.IndexOfName(neue.KategorieName)
                If index = -1 Then
                    ' The callback gets the new category's key and looks up its row by data
                    ' position, so it relies on the list already holding the new item.
                    kochbuch.ExecuteCommand(New AddCategory(New Kategorie(neue.KategorieName,
                                                       neue.KategorieBeschreibung), Sub(key)
                                                                                        Dim item =
                                                                                                lsvKategorien.Items(
                                                                                                    kochbuch.Data.
                                                                                                        Kategorien.
                                                                                                        IndexOfKey(
                                                                                                            key))
                                                                                        lsvKategorien.SelectedItems.
                                                                                            Clear()
                                                                                        item.Selected = True
                                                                                        item.EnsureVisible()
                                                                                    End Sub))
                Else
                    lsvKategorien.SelectedItems.Clear()
                    lsvKategorien.Items(index).Selected = True
                    lsvKategorien.Items(index).EnsureVisible()
                    MessageBox.Show(Übersetzen.Translate("KategorieSchonVorhanden"), Text, MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Case-insensitive search over the displayed names; returns the first matching row index or
    ''' -1.
    ''' </summary>
    Private Function KategorieIndexOf(ByVal Name As String) As Integer
        Name = Name.ToLower
        For i = 0 To lsvKategorien.Items.Count - 1
            If lsvKategorien.Items(i).Text.ToLower = Name Then Return i
        Next
        Return -1
    End Function

    Private Sub cmdEntfernen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEntfernen.Click
        If lsvKategorien.SelectedItems.Count = 0 Then Exit Sub
        If lsvKategorien.SelectedItems.Count = 1 Then
            ' The label text is read before the command runs, while the selected rows still exist.
            PopupDeleted.LabelText = Übersetzen.Translate("CategoryDeleted",
                                                          lsvKategorien.SelectedItems(0).Text)
            kochbuch.ExecuteCommand(New RemoveCategory(CInt(lsvKategorien.SelectedItems(0).Name)))
        Else
            PopupDeleted.LabelText = Übersetzen.Translate("CategoriesDeleted",
                                                          lsvKategorien.SelectedItems.Count)
            Dim keys As New List(Of Integer)
            For Each item As ListViewItem In lsvKategorien.SelectedItems
                keys.Add(CInt(item.Name))
            Next
            kochbuch.ExecuteCommand(New RemoveCategories(keys))
        End If
        ' The undo popup is centred horizontally on the form and shown only when there is
        ' something to undo.
        If kochbuch.invoker.CanUndo Then
            PopupDeleted.Left = (Width - PopupDeleted.Width) \ 2
            PopupDeleted.Show(7000)
            PopupDeleted.BringToFront()
        End If
    End Sub

    Private Sub lsvKategorien_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) _
        Handles lsvKategorien.ColumnClick
        ' The same column toggles the direction (1 becomes 2, 2 becomes 1); a new column always
        ' starts ascending.
        If Column = e.Column Then
            Richtung = CType(Richtung Mod 2 + 1, SortOrder)
        Else
            Column = e.Column
            Richtung = SortOrder.Ascending
        End If
        ' Assigning the comparer sorts the rows once; clearing it again stops automatic sorting,
        ' so later rebuilds keep data order.
        Me.lsvKategorien.ListViewItemSorter = New ListViewItemComparerKochbuch(Column, Richtung)
        lsvKategorien.ListViewItemSorter = Nothing
        lsvKategorien_SelectedIndexChanged(sender, e)

        ' The sorted row order is stored back as (key, new position) pairs, so the data order
        ' follows the view and the sort can be undone like any command.
        Dim liste As New List(Of Tuple(Of Integer, Integer))

        For i = 0 To lsvKategorien.Items.Count - 1
            liste.Add(New Tuple(Of Integer, Integer)(CInt(lsvKategorien.Items(i).Name), i))
        Next

        kochbuch.ExecuteCommand(New MoveCategories(liste))
    End Sub

    Private Sub lsvKategorien_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lsvKategorien.DoubleClick
        If lsvKategorien.SelectedIndices.Count > 0 Then _
            cmdBearbeiten_Click(sender, e)
    End Sub

    Private Sub lsvKategorien_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lsvKategorien.KeyDown
        ' Ctrl+A selects all rows inside BeginUpdate/EndUpdate so the list is redrawn once instead
        ' of per item.
        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.A Then
            lsvKategorien.BeginUpdate()
            For Each item As ListViewItem In lsvKategorien.Items
                item.Selected = True
            Next
            lsvKategorien.EndUpdate()
        ElseIf e.KeyCode = Keys.Delete Then
            cmdEntfernen_Click(sender, e)
        End If
    End Sub

    Private Sub lsvKategorien_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles lsvKategorien.SelectedIndexChanged
        ' Editing needs exactly one row, merging at least two; moving and removing need at least
        ' one.
        cmdBearbeiten.Enabled = (lsvKategorien.SelectedIndices.Count = 1)
        Dim anySelected = lsvKategorien.SelectedIndices.Count > 0
        cmdEntfernen.Enabled = anySelected
        cmdUnten.Enabled = anySelected
        cmdOben.Enabled = anySelected
        cmdVereinen.Enabled = (lsvKategorien.SelectedIndices.Count > 1)

    End Sub

    Private Sub cmdOben_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOben.Click
        ' A single row moves up one place unless it is already at the top.
        If lsvKategorien.SelectedItems.Count = 1 Then
            Dim i = lsvKategorien.SelectedIndices(0)
            If i <> 0 Then _
                kochbuch.ExecuteCommand(New MoveCategory(CInt(lsvKategorien.SelectedItems(0).Name), i - 1))
        Else
            Dim liste As New List(Of Tuple(Of Integer, Integer))
            ' last ends a block of selected rows pinned at the top: a row at 0, or directly below
            ' a pinned row, stays put. For selected rows 0, 1, 3, rows 0 and 1 stay and row 3
            ' moves to 2.
            Dim last = -1
            For Each i As Integer In lsvKategorien.SelectedIndices
                If i <> 0 AndAlso last + 1 <> i Then
                    liste.Add(New Tuple(Of Integer, Integer)(CInt(lsvKategorien.Items(i).Name), i - 1))
                Else
                    last = i
                End If
            Next
            kochbuch.ExecuteCommand(New MoveCategories(liste))
        End If
    End Sub

    Private Sub cmdUnten_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUnten.Click
        ' A single row moves down one place unless it is already last.
        If lsvKategorien.SelectedItems.Count = 1 Then
            Dim i = lsvKategorien.SelectedIndices(0)
            If i <> lsvKategorien.Items.Count - 1 Then _
                kochbuch.ExecuteCommand(New MoveCategory(CInt(lsvKategorien.SelectedItems(0).Name), i + 1))
        Else
            Dim liste As New List(Of Tuple(Of Integer, Integer))
            ' Mirrors cmdOben from the bottom, walking SelectedIndices in reverse. With five rows
            ' and rows 1, 3, 4 selected, rows 4 and 3 stay pinned and row 1 moves to 2.
            Dim last = -1
            For i = lsvKategorien.SelectedIndices.Count - 1 To 0 Step -1
                Dim index = lsvKategorien.SelectedIndices(i)
                If index <> lsvKategorien.Items.Count - 1 AndAlso last - 1 <> index Then
                    liste.Add(New Tuple(Of Integer, Integer)(CInt(lsvKategorien.Items(index).Name), index + 1))
                Else
                    last = index
                End If
            Next
            kochbuch.ExecuteCommand(New MoveCategories(liste))
        End If
    End Sub

    Private Sub cmdVereinen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdVereinen.Click
        ' Suggests a merged name and description by joining the distinct, non-empty names and
        ' descriptions of the selected rows with ", ", for example "Suppe, Eintopf".
        If lsvKategorien.SelectedIndices.Count < 2 Then Exit Sub
        Dim sbName As New Text.StringBuilder
        Dim sbBeschreibung As New Text.StringBuilder
        Dim listN As New List(Of String)
        Dim listB As New List(Of String)
        For Each item As ListViewItem In lsvKategorien.SelectedItems
            If Not String.IsNullOrEmpty(item.Text) AndAlso Not listN.Contains(item.Text) Then
                listN.Add(item.Text)
                sbName.Append(item.Text).Append(", ")
            End If
            Dim beschreibung = item.SubItems(1).Text
            If Not String.IsNullOrEmpty(beschreibung) AndAlso Not listB.Contains(beschreibung) Then
                listB.Add(beschreibung)
                sbBeschreibung.Append(beschreibung).Append(", ")
            End If
        Next
        ' Removes the trailing ", " left by the last append; an empty builder is left as it is.
        If sbName.Length > 0 Then sbName.Remove(sbName.Length - 2, 2)
        If sbBeschreibung.Length > 0 Then sbBeschreibung.Remove(sbBeschreibung.Length - 2, 2)
        Using Edit As New frmKategorieNameBearbeiten(sbName.ToString, sbBeschreibung.ToString)
            Edit.Text = Übersetzen.Translate("KategorienVereinen")
            If Edit.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' A name that belongs to one of the merged categories is allowed; one that matches
                ' an unselected category, ignoring case, is refused.
                Dim index = KategorieIndexOf(Edit.KategorieName)
                If index > -1 AndAlso Not lsvKategorien.SelectedIndices.Contains(index) Then
                    MessageBox.Show(Übersetzen.Translate("KategorieSchonVorhanden"), Text,
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Dim keys As New List(Of Integer)
                For Each item As ListViewItem In lsvKategorien.SelectedItems
                    keys.Add(CInt(item.Name))
                Next
                kochbuch.ExecuteCommand(New MergeCategories(keys, Edit.KategorieName, Edit.KategorieBeschreibung))
            End If
        End Using
    End Sub

    Private Sub DataChanged(kategorienKey As ICollection(Of Integer), rezepteKey As ICollection(Of Integer),
                            bilderKey As ICollection(Of String)) Handles kData.DataChanged

        ' Changes that touch only images (bilderKey) leave the list as it is.
        If kategorienKey.Count <= 0 AndAlso rezepteKey.Count <= 0 Then Exit Sub

        lsvKategorien.BeginUpdate()

        ' Clear loses the scroll position and selection, so the top row index and the selected
        ' keys are kept first and restored after the rebuild.
        Dim topIndex = If(lsvKategorien.TopItem Is Nothing, 0, lsvKategorien.TopItem.Index)


        Dim selected As New List(Of String)(lsvKategorien.SelectedIndices.Count)

        For Each item As ListViewItem In lsvKategorien.SelectedItems
            selected.Add(item.Name)
        Next

        lsvKategorien.Items.Clear()

        Dim rezeptAnzahl(kochbuch.Data.Kategorien.Count - 1) As Integer
        For Each rezept In kochbuch.Data.Rezepte.Values
            For Each key In rezept.Kategorien
                Dim index = kochbuch.Data.Kategorien.IndexOfKey(key)
                If index > -1 Then rezeptAnzahl(index) += 1
            Next
        Next

        For Each kategorie In kochbuch.Data.Kategorien
            Dim item = lsvKategorien.Items.Add(kategorie.Name)
            item.Name = kategorie.Key.ToString
            item.SubItems.Add(kategorie.Beschreibung)
            item.SubItems.Add(rezeptAnzahl(item.Index).ToString)
            If selected.Contains(item.Name) Then item.Selected = True
        Next
        lsvKategorien.EndUpdate()

        ' The old top row is restored only if the list is still long enough to have it.
        If lsvKategorien.Items.Count > topIndex Then _
            lsvKategorien.TopItem = lsvKategorien.Items(topIndex)
        If lsvKategorien.SelectedIndices.Count > 0 Then lsvKategorien.SelectedItems(0).EnsureVisible()

    End Sub

    Private Sub cmdAbbrechen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAbbrechen.Click
        Close()
    End Sub

    Private Sub frmKategorien_FormClosed(sender As Object, e As FormClosedEventArgs) _
        Handles MyBase.FormClosed
        ' Setting WithEvents fields to Nothing detaches the Reloaded, DataChanged and
        ' UndoRedoChange handlers, so the closed form stops reacting to data and undo changes.
        Me.kochbuch = Nothing
        kData = Nothing
        undoInvoker = Nothing
    End Sub

    Public Overloads Sub Show(ByVal owner As Form)
        ' Fits the window to the working area of the owner's screen and to the owner's bounds
        ' before showing it.
        Me.Bounds = ViewHelper.OptimiereFensterGröße(Me.Bounds, Screen.GetWorkingArea(owner), owner.Bounds)
        MyBase.Show(owner)
    End Sub

    Private Sub invoker_UndoRedoChange(canUndo As Boolean, canRedo As Boolean) Handles undoInvoker.UndoRedoChange
        ' Once the undo/redo state changes, the undo offer for the last deletion is hidden.
        PopupDeleted.Hide()
    End Sub


    Private Sub PopupDeleted_ButtonClicked(sender As Object, e As EventArgs) Handles PopupDeleted.ButtonClicked
        ' Undoes the last command, which is the deletion the popup announced.
        kochbuch.Undo()
    End Sub
End Class
