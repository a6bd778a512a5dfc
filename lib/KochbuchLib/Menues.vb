''' <summary>
''' The menus of a cookbook. The menu window works on a Clone and hands it back whole.
''' </summary>
Public Class Menüs
    Implements IEnumerable(Of Menü), IDisposable

    Private ReadOnly liste As New List(Of Menü)

    Public ReadOnly Property Count As Integer
        Get
            Return liste.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As Menü
        Get
            Return liste(index)
        End Get
    End Property

    Public Sub Add(menü As Menü)
        liste.Add(menü)
    End Sub

    Public Sub RemoveAt(index As Integer)
        liste.RemoveAt(index)
    End Sub

    Public Function Clone() As Menüs
        Dim copy As New Menüs
        For Each m In liste
            copy.Add(m.Clone)
        Next
        Return copy
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        liste.Clear()
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of Menü) Implements IEnumerable(Of Menü).GetEnumerator
        Return liste.GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function
End Class

Public Class Menü
    Public Sub New(name As String, beschreibung As String)
        Me.Name = name
        Me.Beschreibung = beschreibung
    End Sub

    Public Property Name As String
    Public Property Beschreibung As String
    ''' <summary>
    ''' The courses, in order.
    ''' </summary>
    Public ReadOnly Property Menüpunkte As New List(Of Menüpunkt)

    ''' <summary>
    ''' Adds the entry to the course of that name (any case, as the menu window finds its course
    ''' nodes), which is created at the end when missing.
    ''' </summary>
    Public Sub AddRezeptToMenüPunkt(menüRezept As MenüRezept, menüPunktName As String)
        Dim punkt = Menüpunkte.Find(Function(p) String.Equals(p.Name, menüPunktName, StringComparison.InvariantCultureIgnoreCase))
        If punkt Is Nothing Then
            punkt = New Menüpunkt With {.Name = menüPunktName}
            Menüpunkte.Add(punkt)
        End If
        punkt.Rezepte.Add(menüRezept)
    End Sub

    ''' <summary>
    ''' Moves the entry to another course; a course left empty stays, as its node in the menu
    ''' window does.
    ''' </summary>
    Public Sub MoveRezeptToMenüPunkt(menüRezept As MenüRezept, alterMenüPunktName As String, neuerMenüPunktName As String)
        Menüpunkte.Find(Function(p) p.Name = alterMenüPunktName)?.Rezepte.Remove(menüRezept)
        AddRezeptToMenüPunkt(menüRezept, neuerMenüPunktName)
    End Sub

    Public Sub SwapMenüpunkte(index1 As Integer, index2 As Integer)
        Dim tmp = Menüpunkte(index1)
        Menüpunkte(index1) = Menüpunkte(index2)
        Menüpunkte(index2) = tmp
    End Sub

    Public Function Clone() As Menü
        Dim copy As New Menü(Name, Beschreibung)
        For Each p In Menüpunkte
            Dim punkt As New Menüpunkt With {.Name = p.Name}
            For Each r In p.Rezepte
                punkt.Rezepte.Add(New MenüRezept(r.Name, r.Key))
            Next
            copy.Menüpunkte.Add(punkt)
        Next
        Return copy
    End Function
End Class

''' <summary>
''' A course of a menu.
''' </summary>
Public Class Menüpunkt
    Public Property Name As String
    Public ReadOnly Property Rezepte As New List(Of MenüRezept)

    Public Sub SwapMenüRezepte(index1 As Integer, index2 As Integer)
        Dim tmp = Rezepte(index1)
        Rezepte(index1) = Rezepte(index2)
        Rezepte(index2) = tmp
    End Sub
End Class

''' <summary>
''' An entry of a course: Key -1 is free text, otherwise the key of a recipe of the cookbook.
''' </summary>
Public Class MenüRezept
    Public Sub New(name As String, key As Integer)
        Me.Name = name
        Me.Key = key
    End Sub

    Public Property Name As String
    Public ReadOnly Property Key As Integer

    ''' <summary>
    ''' Links the entry to the recipe, or makes it free text again for Nothing.
    ''' </summary>
    Public Sub SetzeRezept(rezept As Rezept)
        If rezept Is Nothing Then
            _Key = -1
        Else
            _Key = rezept.Key
            Name = rezept.Name
        End If
    End Sub
End Class
