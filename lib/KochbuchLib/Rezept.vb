Imports System.Text

''' <summary>
''' One recipe. Key is its number in this cookbook, Uid its number on the sync server (0 = never
''' synchronised).
''' </summary>
Public Class Rezept
    Public Shared ReadOnly emptyRezept As New Rezept()

    Public Property Key As Integer
    Public Property Uid As Long
    Public Property Name As String = String.Empty
    Public Property Quelle As String = String.Empty
    Public Property Zutaten As String = String.Empty
    Public Property Zubereitung As String = String.Empty
    Public Property Anmerkung As String = String.Empty
    Public Property Personenzahl As String = String.Empty
    Public Property Zubereitungszeit As String = String.Empty
    Public Property Kochzeit As String = String.Empty
    Public Property Bewertung As Integer
    Public Property Schwierigkeitsgrad As Integer
    Public ReadOnly Property Kategorien As New HashSet(Of Integer)
    Public ReadOnly Property Bilder As New List(Of String)
    ''' <summary>
    ''' Set when the recipe changed since the last synchronisation.
    ''' </summary>
    Public Property Modified As Boolean

    Public Function Clone() As Rezept
        Dim copy = DirectCast(MemberwiseClone(), Rezept)
        copy._Kategorien = New HashSet(Of Integer)(Kategorien)
        copy._Bilder = New List(Of String)(Bilder)
        Return copy
    End Function

    ''' <summary>
    ''' Compares everything the user can edit; Key, Uid and Modified are left out.
    ''' </summary>
    Public Function IsContentEqual(other As Rezept) As Boolean
        If other Is Nothing Then Return False
        Return GetRezeptInhalt() = other.GetRezeptInhalt() AndAlso Kategorien.SetEquals(other.Kategorien) AndAlso Bilder.SequenceEqual(other.Bilder)
    End Function

    ''' <summary>
    ''' The lowest category key, or 0 (all recipes) for a recipe without category.
    ''' </summary>
    Public Function GetFirstCategoryKey() As Integer
        If Kategorien.Count = 0 Then Return 0
        Return Kategorien.Min()
    End Function

    ''' <summary>
    ''' The recipe's text content in one string, used to find recipes with the same content.
    ''' </summary>
    Public Function GetRezeptInhalt() As String
        Return String.Join(ChrW(1), {Name, Quelle, Zutaten, Zubereitung, Anmerkung, Personenzahl, Zubereitungszeit, Kochzeit, CStr(Bewertung), CStr(Schwierigkeitsgrad)})
    End Function

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

Public Class Kategorie
    Public Sub New(name As String, beschreibung As String)
        Me.Name = name
        Me.Beschreibung = beschreibung
    End Sub

    Public Property Key As Integer
    Public ReadOnly Property Name As String
    Public ReadOnly Property Beschreibung As String

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

''' <summary>
''' The categories in the order the user set.
''' </summary>
Public Class Kategorien
    Implements IEnumerable(Of Kategorie)

    Friend ReadOnly Liste As New List(Of Kategorie)

    Public ReadOnly Property Count As Integer
        Get
            Return Liste.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As Kategorie
        Get
            Return Liste(index)
        End Get
    End Property

    Public Function IndexOfKey(key As Integer) As Integer
        Return Liste.FindIndex(Function(k) k.Key = key)
    End Function

    Public Function IndexOfName(name As String) As Integer
        Return Liste.FindIndex(Function(k) String.Equals(k.Name, name, StringComparison.CurrentCultureIgnoreCase))
    End Function

    Public Function GetEnumerator() As IEnumerator(Of Kategorie) Implements IEnumerable(Of Kategorie).GetEnumerator
        Return Liste.GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function
End Class
