''' <summary>
''' An import as one change: adds the new recipes, categories and menus and puts the overwriting
''' recipes in place of the recipes with their keys. Keys are given before; the pictures are
''' already in the picture folder.
''' </summary>
Public Class ImportRezepte
    Inherits KochbuchCommand
    Private ReadOnly neue, ersetzende As List(Of Rezept)
    Private ReadOnly kategorien As List(Of Kategorie)
    Private ReadOnly menüs As List(Of Menü)
    Private ersetzte As List(Of Rezept)

    Friend Sub New(neue As List(Of Rezept), ersetzende As List(Of Rezept), kategorien As List(Of Kategorie), menüs As List(Of Menü))
        Me.neue = neue
        Me.ersetzende = ersetzende
        Me.kategorien = kategorien
        Me.menüs = menüs
    End Sub

    Friend Overrides ReadOnly Property Tag As String = "Import"

    Friend Overrides Sub Execute(data As KochbuchData)
        For Each k In kategorien
            data.AddCategory(k, data.Kategorien.Count)
        Next
        ersetzte = ersetzende.Select(Function(r) data.FindRezeptByKey(r.Key)).ToList
        For Each r In neue.Concat(ersetzende)
            data.AddRecipe(r)
        Next
        For Each m In menüs
            data.Menüs.Add(m)
        Next
        OnDataChanged(data)
    End Sub

    Friend Overrides Sub Undo(data As KochbuchData)
        For Each r In neue
            data.Rezepte.Remove(r.Key)
        Next
        For i = ersetzende.Count - 1 To 0 Step -1
            If ersetzte(i) IsNot Nothing Then data.Rezepte(ersetzte(i).Key) = ersetzte(i)
        Next
        For Each k In kategorien
            data.Kategorien.Liste.Remove(k)
        Next
        For i = data.Menüs.Count - 1 To 0 Step -1
            If menüs.Contains(data.Menüs(i)) Then data.Menüs.RemoveAt(i)
        Next
        OnDataChanged(data)
    End Sub

    Private Sub OnDataChanged(data As KochbuchData)
        Dim rezepte = neue.Concat(ersetzende).ToList
        data.OnDataChanged(kategorien.Select(Function(k) k.Key).ToList, rezepte.Select(Function(r) r.Key).ToList, rezepte.SelectMany(Function(r) r.Bilder).ToList)
    End Sub
End Class
