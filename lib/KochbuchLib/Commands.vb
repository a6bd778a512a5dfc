''' <summary>
''' A change of the cookbook that can be undone. Tag is the translation key of its name, shown in
''' the undo and redo menu items.
''' </summary>
Public MustInherit Class KochbuchCommand
    ''' <summary>
    ''' The Invoker shows the Tag of the command on top of each stack as the undo or redo item.
    ''' </summary>
    Friend MustOverride ReadOnly Property Tag As String
    ''' <summary>
    ''' Redo calls Execute again on the same instance, so an implementation must give the same
    ''' result when it runs a second time.
    ''' </summary>
    Friend MustOverride Sub Execute(data As KochbuchData)
    ''' <summary>
    ''' Called only on a command that the Invoker executed last or redid.
    ''' </summary>
    Friend MustOverride Sub Undo(data As KochbuchData)
End Class

''' <summary>
''' The undo and redo stacks of the executed commands.
''' </summary>
Public Class Invoker
    ''' <summary>
    ''' The top of undoStack is the latest executed command; redoStack holds the undone commands,
    ''' the latest one on top.
    ''' </summary>
    Private ReadOnly undoStack As New Stack(Of KochbuchCommand)
    Private ReadOnly redoStack As New Stack(Of KochbuchCommand)

    ''' <summary>
    ''' Raised after every Execute, Undo, Redo and Clear, with the state after the change; a no-op
    ''' Undo or Redo raises nothing.
    ''' </summary>
    Public Event UndoRedoChange(canUndo As Boolean, canRedo As Boolean)

    Public Function CanUndo() As Boolean
        Return undoStack.Count > 0
    End Function

    Public Function CanRedo() As Boolean
        Return redoStack.Count > 0
    End Function

    Public Function GetCurrentUndoTag() As String
        ' Returns an empty string when there is nothing to undo, so callers need no separate
        ' check.
        Return If(CanUndo(), undoStack.Peek.Tag, String.Empty)
    End Function

    Public Function GetCurrentRedoTag() As String
        Return If(CanRedo(), redoStack.Peek.Tag, String.Empty)
    End Function

    Friend Sub Execute(command As KochbuchCommand, data As KochbuchData)
        ' The command runs before it is pushed, so an exception from it leaves both stacks as they
        ' were.
        command.Execute(data)
        undoStack.Push(command)
        ' A new command drops the redo history, because those commands were undone against a state
        ' that has since changed.
        redoStack.Clear()
        OnChange()
    End Sub

    Friend Sub Undo(data As KochbuchData)
        If Not CanUndo() Then Return
        Dim command = undoStack.Pop
        ' Undone first and pushed only afterwards, so an exception leaves the command off both
        ' stacks.
        command.Undo(data)
        redoStack.Push(command)
        OnChange()
    End Sub

    Friend Sub Redo(data As KochbuchData)
        If Not CanRedo() Then Return
        Dim command = redoStack.Pop
        ' Redo uses the same Execute as the first run.
        command.Execute(data)
        undoStack.Push(command)
        OnChange()
    End Sub

    ''' <summary>
    ''' Forgets every command, e.g. when the cookbook is loaded again.
    ''' </summary>
    Friend Sub Clear()
        undoStack.Clear()
        redoStack.Clear()
        OnChange()
    End Sub

    Private Sub OnChange()
        RaiseEvent UndoRedoChange(CanUndo(), CanRedo())
    End Sub
End Class

''' <summary>
''' Adds one empty recipe in the given category (0 = none).
''' </summary>
Public Class AddRezept
    Inherits KochbuchCommand
    Private ReadOnly kategorieKey As Integer
    Private ReadOnly onAdded As Action(Of Rezept)
    ''' <summary>
    ''' Created on the first Execute and kept across undo and redo, so the recipe object is not
    ''' built again.
    ''' </summary>
    Private rezept As Rezept

    Public Sub New(kategorieKey As Integer, onAdded As Action(Of Rezept))
        Me.kategorieKey = kategorieKey
        Me.onAdded = onAdded
    End Sub

    Friend Overrides ReadOnly Property Tag As String = "mnuNeu"

    Friend Overrides Sub Execute(data As KochbuchData)
        ' Only the first run builds the recipe. Its name is Nothing when there is no translator,
        ' because of ?. on Übersetzen. A category key of 0 or below adds no category.
        If rezept Is Nothing Then
            rezept = New Rezept With {.Name = KochbuchManager.Übersetzen?.Translate("NeuesRezept"), .Modified = True}
            If kategorieKey > 0 Then rezept.Kategorien.Add(kategorieKey)
        End If
        data.AddRecipe(rezept)
        ' Nothing for the categories: only this recipe's key is reported.
        data.OnDataChanged(Nothing, {rezept.Key})
        ' onAdded is ReadOnly and never cleared, so it is called on every run, redo included.
        onAdded?.Invoke(rezept)
    End Sub

    Friend Overrides Sub Undo(data As KochbuchData)
        ' Keeps the recipe as it stands now (edits replace it), so Redo brings back what was typed.
        rezept = data.Rezepte(rezept.Key)
        data.Rezepte.Remove(rezept.Key)
        data.OnDataChanged(Nothing, {rezept.Key})
    End Sub
End Class

''' <summary>
''' Adds the given recipes (e.g. restored from the server) under new keys.
''' </summary>
Public Class AddRezepte
    Inherits KochbuchCommand
    ''' <summary>
    ''' Protected so that DuplicateRecipe can fill it in before the base Execute runs.
    ''' </summary>
    Protected rezepte As List(Of Rezept)
    Private ReadOnly onAdded As Action(Of ICollection(Of Integer))

    Public Sub New(rezepte As List(Of Rezept), onAdded As Action(Of ICollection(Of Integer)))
        Me.rezepte = rezepte
        Me.onAdded = onAdded
    End Sub

    Friend Overrides ReadOnly Property Tag As String = "RezepteHinzufügen"

    Friend Overrides Sub Execute(data As KochbuchData)
        For Each r In rezepte
            data.AddRecipe(r)
        Next
        ' The keys are read after AddRecipe, because they are reported and passed to onAdded as
        ' they stand once the recipes are added.
        Dim keys = rezepte.Select(Function(r) r.Key).ToList
        data.OnDataChanged(Nothing, keys)
        onAdded?.Invoke(keys)
    End Sub

    Friend Overrides Sub Undo(data As KochbuchData)
        ' Swaps in the recipes as they now stand in data, so edits made after adding them come
        ' back on redo.
        rezepte = rezepte.Select(Function(r) data.Rezepte(r.Key)).ToList
        For Each r In rezepte
            data.Rezepte.Remove(r.Key)
        Next
        data.OnDataChanged(Nothing, rezepte.Select(Function(r) r.Key).ToList)
    End Sub
End Class

Public Class RemoveRecipes
    Inherits KochbuchCommand
    Private ReadOnly recipeKeys As List(Of Integer)
    Private ReadOnly onDone As Action(Of Boolean)
    Private removed As List(Of Rezept)

    Public Sub New(recipeKeys As List(Of Integer), onDone As Action(Of Boolean))
        Me.recipeKeys = recipeKeys
        Me.onDone = onDone
    End Sub

    Friend Overrides ReadOnly Property Tag As String = "mnuLöschen"

    Friend Overrides Sub Execute(data As KochbuchData)
        ' Keys with no recipe are skipped. The removed objects themselves are kept, so Undo puts
        ' back the recipes with all their content.
        removed = recipeKeys.Select(Function(k) data.FindRezeptByKey(k)).Where(Function(r) r IsNot Nothing).ToList
        For Each r In removed
            data.Rezepte.Remove(r.Key)
        Next
        ' Reports every requested key, whether or not a recipe was found for it.
        data.OnDataChanged(Nothing, recipeKeys)
        ' True only when at least one recipe was actually removed.
        onDone?.Invoke(removed.Count > 0)
    End Sub

    Friend Overrides Sub Undo(data As KochbuchData)
        For Each r In removed
            data.AddRecipe(r)
        Next
        data.OnDataChanged(Nothing, recipeKeys)
    End Sub
End Class

''' <summary>
''' Adds a copy of each recipe, named "Kopie von ..."; the copies are made once, so Redo adds the
''' same ones again.
''' </summary>
Public Class DuplicateRecipe
    Inherits AddRezepte
    Private ReadOnly recipeKeys As List(Of Integer)

    Public Sub New(recipeKeys As List(Of Integer), onDuplicated As Action(Of ICollection(Of Integer)))
        ' Nothing as the list marks that the copies have not been made yet.
        MyBase.New(Nothing, onDuplicated)
        Me.recipeKeys = recipeKeys
    End Sub

    Friend Overrides ReadOnly Property Tag As String = "RezeptDuplizieren"

    Friend Overrides Sub Execute(data As KochbuchData)
        ' Only the first run makes copies; a redo adds again what the base Undo left in the list.
        If rezepte Is Nothing Then
            rezepte = New List(Of Rezept)
            For Each k In recipeKeys
                Dim original = data.FindRezeptByKey(k)
                If original Is Nothing Then Continue For
                Dim copy = original.Clone
                ' Key and Uid are set to 0 so the copy carries neither of the original's
                ' identifiers; Modified is set on it.
                copy.Key = 0
                copy.Uid = 0
                copy.Modified = True
                ' Übersetzen is used here without ?., unlike in AddRezept.
                copy.Name = KochbuchManager.Übersetzen.Translate("KopieVon", original.Name)
                rezepte.Add(copy)
            Next
        End If
        MyBase.Execute(data)
    End Sub
End Class

''' <summary>
''' Takes the recipes out of the old category and puts them into the new one; -1 as new category
''' changes nothing.
''' </summary>
Public Class MoveRecipesToCategory
    Inherits KochbuchCommand
    Private ReadOnly recipeKeys As List(Of Integer)
    Private ReadOnly oldCategoryKey, newCategoryKey As Integer
    ''' <summary>
    ''' Holds the recipes that were already in the new category before Execute, so that Undo leaves
    ''' that category on them.
    ''' </summary>
    Private ReadOnly hadNew As New HashSet(Of Integer)

    Public Sub New(recipeKeys As List(Of Integer), oldCategoryKey As Integer, newCategoryKey As Integer)
        Me.recipeKeys = recipeKeys
        Me.oldCategoryKey = oldCategoryKey
        Me.newCategoryKey = newCategoryKey
    End Sub

    Friend Overrides ReadOnly Property Tag As String = "mnuVerschieben"

    Friend Overrides Sub Execute(data As KochbuchData)
        ' With -1, Execute and Undo do nothing, but the Invoker still pushes the command onto the
        ' undo stack.
        If newCategoryKey = -1 Then Return
        ' Cleared on every run, because a redo records afresh.
        hadNew.Clear()
        For Each k In recipeKeys
            Dim r = data.FindRezeptByKey(k)
            If r Is Nothing Then Continue For
            ' Checked before Add, because afterwards every recipe contains the new category.
            If r.Kategorien.Contains(newCategoryKey) Then hadNew.Add(k)
            r.Kategorien.Remove(oldCategoryKey)
            ' Remove comes before Add, so when old equals new (for example 5 and 5) the recipe
            ' keeps 5, and hadNew then makes Undo keep it too.
            r.Kategorien.Add(newCategoryKey)
            r.Modified = True
        Next
        data.OnDataChanged(Nothing, recipeKeys)
    End Sub

    Friend Overrides Sub Undo(data As KochbuchData)
        If newCategoryKey = -1 Then Return
        For Each k In recipeKeys
            Dim r = data.FindRezeptByKey(k)
            If r Is Nothing Then Continue For
            ' Only recipes that were not in the new category before lose it, and the old category
            ' is added back.
            If Not hadNew.Contains(k) Then r.Kategorien.Remove(newCategoryKey)
            r.Kategorien.Add(oldCategoryKey)
        Next
        data.OnDataChanged(Nothing, recipeKeys)
    End Sub
End Class
