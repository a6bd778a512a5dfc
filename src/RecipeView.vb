' Edits one recipe of a KochbuchManager, chosen by key, and commits changes back through the
' manager. Commits happen 30 seconds after the last change, before another recipe is loaded, when
' the manager raises DoCommitChanges, and on dispose. The commit timer's Enabled flag marks
' unsaved edits, so CommitRecipe does nothing when no change is pending. Reload refreshes the
' categories, the current recipe and the source autocomplete list.
Imports System.Timers
Imports ValdaVio.KochbuchLib
Public Class RecipeView
    Inherits RecipeViewBase

    Private rRecipeKey As Integer = -1
    Private ReadOnly tmrCommitRecipe As New Timer
    Private previousRecipeSources As IList(Of String)

    Public Sub New()
        tmrCommitRecipe.Interval = 30000
        ' With the view as SynchronizingObject, Elapsed runs on the UI thread, where the recipe
        ' controls may be read.
        tmrCommitRecipe.SynchronizingObject = Me
        AddHandler tmrCommitRecipe.Elapsed, AddressOf tmrCommitRecipe_Tick
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            ' Pending edits are committed first. Then the view detaches, so the manager no longer
            ' calls into a disposed view, and the timer stops, so it never fires on one.
            If disposing AndAlso mKochbuch IsNot Nothing Then
                CommitRecipe()
                RemoveHandler mKochbuch.DoCommitChanges, AddressOf CommitRecipe
            End If
            If disposing Then tmrCommitRecipe.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <ComponentModel.DefaultValue(-1)>
    Public Property RecipeKey As Integer
        Get
            Return rRecipeKey
        End Get
        Set(value As Integer)
            ' Pending edits of the previous recipe are committed first. If the manager returns no
            ' recipe, the key falls back to -1; for example, setting 42 for a missing recipe
            ' leaves RecipeKey at -1.
            CommitRecipe()

            If value = -1 Then
                MyBase.Recipe = Nothing
            Else
                MyBase.Recipe = mKochbuch.BeginEditingRecipe(value)
            End If

            If MyBase.Recipe Is Nothing Then
                rRecipeKey = -1
            Else
                rRecipeKey = value
            End If
        End Set
    End Property

    <ComponentModel.DefaultValue(CStr(Nothing))>
    Public Overrides WriteOnly Property Kochbuch As KochbuchManager
        Set(value As KochbuchManager)
            If mKochbuch IsNot Nothing Then
                RemoveHandler mKochbuch.DoCommitChanges, AddressOf CommitRecipe
            End If

            MyBase.Kochbuch = value

            If mKochbuch IsNot Nothing AndAlso mKochbuch.Data IsNot Nothing Then
                FillSourcesAutoCompleteList(mKochbuch.Data.GetListOfRecipeSources())
                SetCategories(mKochbuch.Data.Kategorien)
            End If

            ' The old manager was unhooked before the base setter ran, so a switch of managers
            ' leaves only one subscription.
            If value IsNot Nothing Then AddHandler value.DoCommitChanges, AddressOf CommitRecipe
        End Set
    End Property

    Public Sub Reload()
        If mKochbuch IsNot Nothing AndAlso mKochbuch.Data IsNot Nothing Then
            SetCategories(mKochbuch.Data.Kategorien)

            If RecipeKey > -1 Then
                ' Assigning the key to itself commits pending edits and fetches the recipe from
                ' the manager again.
                RecipeKey = RecipeKey
            End If

            ' The source list is never replaced while the source box has focus, and it is rebuilt
            ' only when its contents differ from the last list used.
            If Not cmbQuelle.Focused Then
                Dim sources = mKochbuch.Data.GetListOfRecipeSources()
                If Not compareLists(sources, previousRecipeSources) Then
                    previousRecipeSources = sources
                    FillSourcesAutoCompleteList(sources)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists are equal when they hold the same strings in the same order. A list that is Nothing
    ''' never equals one that is not.
    ''' </summary>
    Private Function compareLists(list1 As IList(Of String), list2 As IList(Of String)) As Boolean
        If (list1 Is Nothing AndAlso list2 IsNot Nothing) OrElse
                (list1 IsNot Nothing AndAlso list2 Is Nothing) Then
            Return False
        ElseIf list1.Count <> list2.Count Then
            Return False
        Else
            Dim enumerator2 = list2.GetEnumerator
            For Each item1 In list1
                enumerator2.MoveNext()
                Dim item2 = enumerator2.Current

                If item1 <> item2 Then
                    Return False
                End If
            Next

            Return True
        End If
    End Function

    Private Sub tmrCommitRecipe_Tick(sender As Object, e As EventArgs)
        CommitRecipe()
    End Sub

    Public Overrides Sub HandleRecipeChanged()
        MyBase.HandleRecipeChanged()

        ' Turning the timer off and on restarts the 30-second countdown, so the commit comes 30
        ' seconds after the last change, not the first.
        tmrCommitRecipe.Enabled = False
        tmrCommitRecipe.Enabled = True
    End Sub

    Private Sub CommitRecipe()
        If tmrCommitRecipe.Enabled Then
            ' The timer is disabled before the commit, so a second call before the next change
            ' commits nothing.
            tmrCommitRecipe.Enabled = False
            mKochbuch.CommitEditedRecipe(Recipe)
        End If
    End Sub
End Class
