''' <summary>
''' A change of the categories. Execute keeps the category list and every recipe's categories as
''' they were, so Undo puts back exactly that state.
''' </summary>
Public MustInherit Class CategoryCommand
    Inherits KochbuchCommand
    ''' <summary>
    ''' The category list as it stood before the latest Execute, held as a new list of the same
    ''' Kategorie objects, so later changes to data.Kategorien.Liste don't alter it; Undo restores
    ''' the whole list from it.
    ''' </summary>
    Private kategorienVorher As List(Of Kategorie)
    ''' <summary>
    ''' Maps each recipe key to a copy of that recipe's category keys, taken before Change runs;
    ''' ChangedRecipes compares the current sets against these copies.
    ''' </summary>
    Private ReadOnly rezeptKategorienVorher As New Dictionary(Of Integer, HashSet(Of Integer))

    ''' <summary>
    ''' Subclasses make their actual change here; Execute calls it only after the snapshot is taken,
    ''' so anything it alters can be put back by Undo.
    ''' </summary>
    Protected MustOverride Sub Change(data As KochbuchData)

    Friend Overrides Sub Execute(data As KochbuchData)
        ' The snapshot is taken again on every run, redo included, so Undo always returns to the
        ' state just before the latest Execute.
        kategorienVorher = New List(Of Kategorie)(data.Kategorien.Liste)
        ' Cleared first so entries from an earlier run don't remain for recipes that no longer
        ' exist.
        rezeptKategorienVorher.Clear()
        For Each r In data.Rezepte.Values
            ' Copies the set, because Change edits the recipe's own HashSet in place.
            rezeptKategorienVorher(r.Key) = New HashSet(Of Integer)(r.Kategorien)
        Next
        Change(data)
        ' The categories reported are the union of the keys after and before the change, so a
        ' removed category (only in the old list) and an added one (only in the new list) are both
        ' reported; for example, merging 3 into 1 in [1, 2, 3] reports {1, 2, 3}.
        data.OnDataChanged(data.Kategorien.Select(Function(k) k.Key).Union(kategorienVorher.Select(Function(k) k.Key)).ToList, ChangedRecipes(data))
    End Sub

    Friend Overrides Sub Undo(data As KochbuchData)
        ' Computed before anything is restored, because once the sets are restored every recipe
        ' equals its snapshot and the list would be empty.
        Dim changed = ChangedRecipes(data)
        ' Also taken before the list is replaced, so keys that exist only in the current list,
        ' such as one added by AddCategory, are still reported.
        Dim keys = data.Kategorien.Select(Function(k) k.Key).Union(kategorienVorher.Select(Function(k) k.Key)).ToList
        data.Kategorien.Liste.Clear()
        ' Refills the existing list object with the snapshot, which puts removed categories back
        ' at their old positions and drops added ones.
        data.Kategorien.Liste.AddRange(kategorienVorher)
        For Each k In changed
            ' ChangedRecipes yields only keys of recipes that exist, so a recipe is found here.
            Dim r = data.FindRezeptByKey(k)
            r.Kategorien.Clear()
            ' Restores the contents of the recipe's existing set rather than replacing the set.
            r.Kategorien.UnionWith(rezeptKategorienVorher(k))
        Next
        data.OnDataChanged(keys, changed)
    End Sub

    Private Function ChangedRecipes(data As KochbuchData) As List(Of Integer)
        ' A recipe counts as changed when it still exists and its set differs from the snapshot;
        ' SetEquals ignores order. Recipes added after the snapshot are not in the dictionary and
        ' are never reported.
        Return rezeptKategorienVorher.Where(Function(p) data.RecipeExists(p.Key) AndAlso Not p.Value.SetEquals(data.FindRezeptByKey(p.Key).Kategorien)).Select(Function(p) p.Key).ToList
    End Function

    ''' <summary>
    ''' Takes the categories out of the list and out of every recipe; the recipes stay.
    ''' </summary>
    Protected Shared Sub Remove(data As KochbuchData, keys As IEnumerable(Of Integer))
        data.Kategorien.Liste.RemoveAll(Function(k) keys.Contains(k.Key))
        For Each r In data.Rezepte.Values
            ' RemoveWhere returns how many keys it removed, so only recipes that actually lost a
            ' category are marked Modified.
            If r.Kategorien.RemoveWhere(Function(k) keys.Contains(k)) > 0 Then r.Modified = True
        Next
    End Sub

    Protected Shared Sub Move(data As KochbuchData, categoryKey As Integer, newIndex As Integer)
        Dim index = data.Kategorien.IndexOfKey(categoryKey)
        ' An unknown key moves nothing.
        If index = -1 Then Return
        Dim kategorie = data.Kategorien(index)
        data.Kategorien.Liste.RemoveAt(index)
        ' The item is taken out first, so newIndex counts positions in the shorter list, and it is
        ' clamped to 0..Count. For example, moving A to 2 in [A, B, C] leaves [B, C] with Count 2
        ' and gives [B, C, A]; a negative index puts the item first, and a too-large index puts it
        ' last.
        data.Kategorien.Liste.Insert(Math.Max(0, Math.Min(newIndex, data.Kategorien.Count)), kategorie)
    End Sub
End Class

Public Class AddCategory
    Inherits CategoryCommand
    Private ReadOnly kategorie As Kategorie
    ''' <summary>
    ''' Not ReadOnly, because Execute clears it after the first call.
    ''' </summary>
    Private onAdded As Action(Of Integer)

    Public Sub New(kategorie As Kategorie, onAdded As Action(Of Integer))
        Me.kategorie = kategorie
        Me.onAdded = onAdded
    End Sub

    Friend Overrides ReadOnly Property Tag As String = "KategorieHinzufügen"

    Protected Overrides Sub Change(data As KochbuchData)
        ' Appends the category at the end of the list (position = current count).
        data.AddCategory(kategorie, data.Kategorien.Count)
    End Sub

    Friend Overrides Sub Execute(data As KochbuchData)
        MyBase.Execute(data)
        ' Only the first run answers the window that asked for it; a redo may come after that
        ' window was closed.
        onAdded?.Invoke(kategorie.Key)
        onAdded = Nothing
    End Sub
End Class

''' <summary>
''' Gives the category with this key the name and description of kategorie.
''' </summary>
Public Class CommitCategory
    Inherits CategoryCommand
    Private ReadOnly categoryKey As Integer
    Private ReadOnly kategorie As Kategorie

    Public Sub New(categoryKey As Integer, kategorie As Kategorie)
        Me.categoryKey = categoryKey
        Me.kategorie = kategorie
    End Sub

    Friend Overrides ReadOnly Property Tag As String = "KategorieBearbeiten"

    Protected Overrides Sub Change(data As KochbuchData)
        Dim index = data.Kategorien.IndexOfKey(categoryKey)
        kategorie.Key = categoryKey
        ' categoryKey must be in the list. The given object gets that key and replaces the old
        ' object at the same position; Undo's snapshot still holds the old object.
        data.Kategorien.Liste(index) = kategorie
    End Sub
End Class

''' <summary>
''' The first category stays, with the name and description given, and gets the recipes of all
''' the others, which are removed.
''' </summary>
Public Class MergeCategories
    Inherits CategoryCommand
    ''' <summary>
    ''' The first key is the category that stays; at least one key is needed.
    ''' </summary>
    Private ReadOnly categoryKeys As List(Of Integer)
    Private ReadOnly name, beschreibung As String

    Public Sub New(categoryKeys As IEnumerable(Of Integer), name As String, beschreibung As String)
        Me.categoryKeys = categoryKeys.ToList
        Me.name = name
        Me.beschreibung = beschreibung
    End Sub

    Friend Overrides ReadOnly Property Tag As String = "Vereinen"

    Protected Overrides Sub Change(data As KochbuchData)
        Dim bleibt = categoryKeys(0)
        Dim andere = categoryKeys.Skip(1).ToList
        For Each r In data.Rezepte.Values
            ' The kept category is added before the others are removed, so no recipe loses its
            ' membership. HashSet.Add ignores recipes that already have it. For example, keys [4,
            ' 7, 9] and a recipe in {7}: the recipe gets {7, 4} and, after Remove, {4}.
            If andere.Any(Function(k) r.Kategorien.Contains(k)) Then r.Kategorien.Add(bleibt)
        Next
        Remove(data, andere)
        ' Replaces the kept category with a new object under the same key and at the same
        ' position, carrying the given name and description.
        data.Kategorien.Liste(data.Kategorien.IndexOfKey(bleibt)) = New Kategorie(name, beschreibung) With {.Key = bleibt}
    End Sub
End Class

Public Class RemoveCategory
    Inherits CategoryCommand
    Private ReadOnly categoryKey As Integer

    Public Sub New(categoryKey As Integer)
        Me.categoryKey = categoryKey
    End Sub

    Friend Overrides ReadOnly Property Tag As String = "KategorieLöschen"

    Protected Overrides Sub Change(data As KochbuchData)
        Remove(data, {categoryKey})
    End Sub
End Class

Public Class RemoveCategories
    Inherits CategoryCommand
    Private ReadOnly categoryKeys As List(Of Integer)

    Public Sub New(categoryKeys As List(Of Integer))
        Me.categoryKeys = categoryKeys
    End Sub

    Friend Overrides ReadOnly Property Tag As String = "KategorienLöschen"

    Protected Overrides Sub Change(data As KochbuchData)
        Remove(data, categoryKeys)
    End Sub
End Class

Public Class MoveCategory
    Inherits CategoryCommand
    Private ReadOnly categoryKey, newIndex As Integer

    Public Sub New(categoryKey As Integer, newIndex As Integer)
        Me.categoryKey = categoryKey
        Me.newIndex = newIndex
    End Sub

    Friend Overrides ReadOnly Property Tag As String = "KategorieVerschieben"

    Protected Overrides Sub Change(data As KochbuchData)
        Move(data, categoryKey, newIndex)
    End Sub
End Class

''' <summary>
''' Moves several categories, each (Item1 = key) to its new index (Item2), in the order given.
''' </summary>
Public Class MoveCategories
    Inherits CategoryCommand
    Private ReadOnly moves As List(Of Tuple(Of Integer, Integer))

    Public Sub New(moves As List(Of Tuple(Of Integer, Integer)))
        Me.moves = moves
    End Sub

    Friend Overrides ReadOnly Property Tag As String = "KategorieVerschieben"

    Protected Overrides Sub Change(data As KochbuchData)
        ' Each move sees the list as the previous move left it, so each index refers to that
        ' intermediate order.
        For Each m In moves
            Move(data, m.Item1, m.Item2)
        Next
    End Sub
End Class
