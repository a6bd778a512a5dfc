''' <summary>
''' The print list: recipe keys in the order the user set.
''' </summary>
Public Class RecipeBox
    Inherits List(Of Integer)

    Private ReadOnly manager As KochbuchManager

    Public Event RecipeBoxContentChanged()

    Friend Sub New(manager As KochbuchManager)
        Me.manager = manager
    End Sub

    ''' <summary>
    ''' Adds the keys not yet in the list and returns how many were added.
    ''' </summary>
    Public Function AddToRecipeBox(recipeKeys As List(Of Integer)) As Integer
        Dim neu = recipeKeys.Distinct.Where(Function(k) Not Contains(k)).ToList
        AddRange(neu)
        If neu.Count > 0 Then RaiseEvent RecipeBoxContentChanged()
        Return neu.Count
    End Function

    Public Sub ClearRecipeBox()
        Clear()
        RaiseEvent RecipeBoxContentChanged()
    End Sub

    Public Sub ReplaceRecipeBoxContent(recipeKeys As IList(Of Integer))
        Clear()
        AddRange(recipeKeys)
        RaiseEvent RecipeBoxContentChanged()
    End Sub

    ''' <summary>
    ''' The recipes of the list that still exist, in list order.
    ''' </summary>
    Public Function GetRecipeBoxRecipes() As IList(Of Rezept)
        If manager.Data Is Nothing Then Return New List(Of Rezept)
        Return Me.Select(Function(k) manager.Data.FindRezeptByKey(k)).Where(Function(r) r IsNot Nothing).ToList
    End Function
End Class
