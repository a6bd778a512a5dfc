''' <summary>
''' A loaded cookbook: recipes, categories, menus and the sync account. Every change goes through
''' the Friend methods below, which mark the cookbook unsaved and raise DataChanged.
''' </summary>
Partial Public Class KochbuchData

    Public Event DataChanged(kategorienKey As ICollection(Of Integer), rezepteKey As ICollection(Of Integer), bilderKey As ICollection(Of String))

    Public ReadOnly Property Rezepte As IDictionary(Of Integer, Rezept) = New Dictionary(Of Integer, Rezept)
    Public ReadOnly Property Kategorien As New Kategorien
    Public Property Menüs As New Menüs
    Public Property Gespeichert As Boolean = True
    Public ReadOnly Property Sync As New SyncData

    Public Function FindRezeptByKey(key As Integer) As Rezept
        Dim rezept As Rezept = Nothing
        Rezepte.TryGetValue(key, rezept)
        Return rezept
    End Function

    Public Function FindCategoryByKey(key As Integer) As Kategorie
        Dim index = Kategorien.IndexOfKey(key)
        Return If(index = -1, Nothing, Kategorien(index))
    End Function

    Public Function RecipeExists(key As Integer) As Boolean
        Return Rezepte.ContainsKey(key)
    End Function

    ''' <summary>
    ''' The names of the categories, in the cookbook's category order, joined by ", ".
    ''' </summary>
    Public Function GetCategoryNamesJoined(categoryKeys As IEnumerable(Of Integer)) As String
        Return String.Join(", ", Kategorien.Where(Function(k) categoryKeys.Contains(k.Key)).Select(Function(k) k.Name))
    End Function

    ''' <summary>
    ''' Every source used by a recipe, once each, sorted.
    ''' </summary>
    Public Function GetListOfRecipeSources() As List(Of String)
        Dim quellen = Rezepte.Values.Select(Function(r) r.Quelle.Trim).Where(Function(q) q.Length > 0).Distinct(StringComparer.CurrentCultureIgnoreCase).ToList
        quellen.Sort(StringComparer.CurrentCultureIgnoreCase)
        Return quellen
    End Function

    Friend Function NextRecipeKey() As Integer
        Return If(Rezepte.Count = 0, 1, Rezepte.Keys.Max + 1)
    End Function

    Friend Function NextCategoryKey() As Integer
        Return If(Kategorien.Count = 0, 1, Kategorien.Max(Function(k) k.Key) + 1)
    End Function

    ''' <summary>
    ''' Adds the recipe under its Key; a Key of 0 gets the next free one.
    ''' </summary>
    Friend Sub AddRecipe(rezept As Rezept)
        If rezept.Key <= 0 Then rezept.Key = NextRecipeKey()
        Rezepte(rezept.Key) = rezept
    End Sub

    Friend Sub AddCategory(kategorie As Kategorie, index As Integer)
        If kategorie.Key <= 0 Then kategorie.Key = NextCategoryKey()
        Kategorien.Liste.Insert(Math.Min(index, Kategorien.Count), kategorie)
    End Sub

    ''' <summary>
    ''' Marks the cookbook unsaved and tells the windows what changed.
    ''' </summary>
    Friend Sub OnDataChanged(kategorienKey As ICollection(Of Integer), rezepteKey As ICollection(Of Integer), Optional bilderKey As ICollection(Of String) = Nothing)
        Gespeichert = False
        RaiseEvent DataChanged(If(kategorienKey, New List(Of Integer)), If(rezepteKey, New List(Of Integer)), If(bilderKey, New List(Of String)))
    End Sub
End Class

''' <summary>
''' The sync account of the cookbook (stored with it).
''' </summary>
Public Class SyncData
    Public Property Email As String = String.Empty
    Public Property Token As String = String.Empty

    Public Function IsSet() As Boolean
        Return Token.Length > 0
    End Function

    Public Sub Reset()
        Email = String.Empty
        Token = String.Empty
    End Sub
End Class
