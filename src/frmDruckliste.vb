' Lets the user edit an ordered print list of recipes in a dialog. The constructor loads the
' recipes from kochbuch.recipeBox into the list box. From then on, the list box items are the
' working state that the buttons remove, clear and reorder. On OK, the recipes' Key values are
' collected in the displayed order and replace the box content. The dialog then closes with OK.
' The selection handler keeps the remove, up and down buttons enabled only when they apply.
Imports System.ComponentModel
Imports ValdaVio.KochbuchLib

Public Class frmDruckliste

    Private ReadOnly mRezeptAblage As List(Of Rezept) = New List(Of Rezept)

    Private ReadOnly kochbuch As KochbuchManager

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        Dim rezeptListe As IList(Of Integer) = New List(Of Integer)

        ' Keys are taken in the list box's current order, so any reordering done with the up and
        ' down buttons decides the order written back.
        For Each Rezept As Rezept In GetRezeptAblageFromList()
            rezeptListe.Add(Rezept.Key)
        Next

        ' Within this file, the recipe box is changed only here, so edits in the list reach
        ' recipeBox only through OK.
        kochbuch.recipeBox.ReplaceRecipeBoxContent(rezeptListe)
        DialogResult = DialogResult.OK
    End Sub

    Public Sub New(ByVal kochbuch As KochbuchManager)

        ' Der Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Übersetzen.TranslateControl(Me)

        Me.kochbuch = kochbuch
        SetRezeptListe(kochbuch.recipeBox.GetRecipeBoxRecipes())

    End Sub

    Private Function GetRezeptAblageFromList() As List(Of Rezept)
        Dim liste As List(Of Rezept) = New List(Of Rezept)

        For Each objrezept As Object In lstDruckliste.Items
            ' DirectCast relies on every item being a Rezept, which holds because SetRezeptListe
            ' adds Rezept objects and the other handlers only move or remove them.
            liste.Add(DirectCast(objrezept, Rezept))
        Next

        Return liste
    End Function

    Private Sub SetRezeptListe(ByVal list As IList(Of Rezept))
        mRezeptAblage.Clear()
        mRezeptAblage.AddRange(list)

        lstDruckliste.Items.Clear()

        For Each rezept As Rezept In mRezeptAblage
            lstDruckliste.Items.Add(rezept)
        Next
    End Sub

    Private Sub cmdEntfernen_Click(sender As Object, e As EventArgs) Handles cmdEntfernen.Click
        Dim index As Integer = lstDruckliste.SelectedIndex
        If index <> -1 Then
            lstDruckliste.Items.RemoveAt(index)
            ' The same index is kept if an item slid into it, otherwise the previous one is
            ' chosen. For example, removing index 2 of 3 leaves 2 items, 2 >= 3 fails, so index 1
            ' is selected.
            If lstDruckliste.Items.Count >= (index + 1) Then
                lstDruckliste.SelectedIndex = index
            ElseIf lstDruckliste.Items.Count > 0 Then
                lstDruckliste.SelectedIndex = index - 1
            End If

            lstDruckliste.Focus()
        End If
    End Sub

    Private Sub lstDruckliste_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstDruckliste.SelectedIndexChanged
        If lstDruckliste.SelectedIndex > -1 Then
            cmdEntfernen.Enabled = True

            ' Up is disabled on the first item and down on the last, so with a single item both
            ' are off.
            If lstDruckliste.SelectedIndex = 0 Then
                cmdOben.Enabled = False
            Else
                cmdOben.Enabled = True
            End If

            If lstDruckliste.SelectedIndex = lstDruckliste.Items.Count - 1 Then
                cmdUnten.Enabled = False
            Else
                cmdUnten.Enabled = True
            End If

        Else
            cmdEntfernen.Enabled = False
            cmdOben.Enabled = False
            cmdUnten.Enabled = False
        End If
    End Sub

    Private Sub cmdOben_Click(sender As Object, e As EventArgs) Handles cmdOben.Click
        If lstDruckliste.SelectedIndex > 0 Then
            SwapRezepte(lstDruckliste.SelectedIndex, lstDruckliste.SelectedIndex - 1)
            ' Moving the selection along with the swapped recipe raises SelectedIndexChanged,
            ' which re-evaluates the button states.
            lstDruckliste.SelectedIndex -= 1
        End If
    End Sub

    Private Sub cmdUnten_Click(sender As Object, e As EventArgs) Handles cmdUnten.Click
        If lstDruckliste.SelectedIndex <> -1 AndAlso
            lstDruckliste.SelectedIndex < lstDruckliste.Items.Count Then

            SwapRezepte(lstDruckliste.SelectedIndex, lstDruckliste.SelectedIndex + 1)
            lstDruckliste.SelectedIndex += 1
        End If
    End Sub


    Private Sub SwapRezepte(ByVal index1 As Int32, ByVal index2 As Int32)
        ' Items are exchanged in place through the indexer, so the list keeps its length.
        Dim hold = lstDruckliste.Items(index1)
        lstDruckliste.Items(index1) = lstDruckliste.Items(index2)
        lstDruckliste.Items(index2) = hold
    End Sub

    Private Sub cmdAlleEntfernen_Click(sender As Object, e As EventArgs) Handles cmdAlleEntfernen.Click
        ' AndAlso skips the confirmation question entirely when the list is already empty.
        If lstDruckliste.Items.Count <> 0 AndAlso
            MessageBox.Show(Übersetzen.Translate("RezepteDrucklisteEntfernen"),
                            Übersetzen.Translate("RezepteDrucklisteEntfernenCaption"),
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Question,
                            MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

            lstDruckliste.Items.Clear()
            cmdEntfernen.Enabled = False
            cmdOben.Enabled = False
            cmdUnten.Enabled = False
        End If
    End Sub
End Class
