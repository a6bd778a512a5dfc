Imports System.Text.RegularExpressions
Imports System.Threading

''' <summary>
''' Searches the recipes of a cookbook. Every word of the search text must occur in the name,
''' ingredients, preparation, note or source; the other settings filter. Results come through
''' SucheCompleted on the thread that made the object; a newer asynchronous search supersedes an
''' older one.
''' </summary>
Public Class Suchen
    Private ReadOnly data As KochbuchData
    Private ReadOnly view As IView
    Private ReadOnly context As SynchronizationContext
    Private suchNummer As Integer

    Public Event SucheCompleted(suchErgebnisse As List(Of SuchErgebnis), pattern As String)

    Public Sub New(data As KochbuchData, view As IView)
        Me.data = data
        Me.view = view
        context = If(SynchronizationContext.Current, New WindowsFormsSynchronizationContext)
    End Sub

    Public Sub SuchenAsync(einstellungen As SuchEinstellungen)
        Dim nummer = Interlocked.Increment(suchNummer)
        Dim rezepte = data.Rezepte.Values.ToList
        Tasks.Task.Run(Sub()
                           Dim ergebnisse = Suche(rezepte, einstellungen)
                           context.Post(Sub(state)
                                            If nummer = suchNummer Then RaiseEvent SucheCompleted(ergebnisse, GetPattern(einstellungen))
                                        End Sub, Nothing)
                       End Sub)
    End Sub

    ''' <summary>
    ''' Searches at once; the results arrive through SucheCompleted before this returns.
    ''' </summary>
    Public Sub Suchen(einstellungen As SuchEinstellungen)
        Interlocked.Increment(suchNummer)
        RaiseEvent SucheCompleted(Suche(data.Rezepte.Values.ToList, einstellungen), GetPattern(einstellungen))
    End Sub

    Private Shared Function GetWords(einstellungen As SuchEinstellungen) As String()
        Return If(einstellungen.SuchString, String.Empty).Split({" "c, ControlChars.Tab, ","c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>
    ''' The regular expression that marks the words found, e.g. "Tomate|Nudel".
    ''' </summary>
    Private Shared Function GetPattern(einstellungen As SuchEinstellungen) As String
        Return String.Join("|", GetWords(einstellungen).Select(Function(w) Regex.Escape(w)))
    End Function

    Private Shared Function Suche(rezepte As List(Of Rezept), e As SuchEinstellungen) As List(Of SuchErgebnis)
        Dim wörter = GetWords(e)
        Dim ergebnisse As New List(Of SuchErgebnis)
        For Each r In rezepte
            If Not Passt(r, e) Then Continue For
            Dim relevanz = 0
            For Each wort In wörter
                Dim treffer = Zähle(r.Name, wort) * 10 + Zähle(r.Zutaten, wort) * 3 + Zähle(r.Quelle, wort) * 2 + Zähle(r.Zubereitung, wort) + Zähle(r.Anmerkung, wort)
                If treffer = 0 Then
                    relevanz = -1
                    Exit For
                End If
                relevanz += treffer
            Next
            If relevanz >= 0 Then ergebnisse.Add(New SuchErgebnis(r, relevanz))
        Next
        ergebnisse.Sort()
        Return ergebnisse
    End Function

    ''' <summary>
    ''' Counts the places of wort in text, ignoring case letter by letter as the highlighting
    ''' (Regex with IgnoreCase) does; a culture comparison would find "Kloss" in "Kloß" with
    ''' another length and run past the end.
    ''' </summary>
    Private Shared Function Zähle(text As String, wort As String) As Integer
        Dim anzahl = 0
        Dim index = If(text, String.Empty).IndexOf(wort, StringComparison.OrdinalIgnoreCase)
        While index >= 0
            anzahl += 1
            index = text.IndexOf(wort, index + wort.Length, StringComparison.OrdinalIgnoreCase)
        End While
        Return anzahl
    End Function

    ''' <summary>
    ''' The filters besides the text: source, rating, difficulty, categories, servings and times.
    ''' </summary>
    Private Shared Function Passt(r As Rezept, e As SuchEinstellungen) As Boolean
        If Not String.IsNullOrWhiteSpace(e.Quelle) AndAlso Zähle(r.Quelle, e.Quelle.Trim) = 0 Then Return False
        If r.Bewertung < e.MinBewertung Then Return False
        If e.MaxSchwierigkeit > 0 AndAlso r.Schwierigkeitsgrad > e.MaxSchwierigkeit Then Return False
        If e.KategorieKeys.Count > 0 AndAlso Not e.KategorieKeys.Any(Function(k) r.Kategorien.Contains(k)) Then Return False
        If Not String.IsNullOrWhiteSpace(e.Personenzahl) AndAlso r.Personenzahl.Trim <> e.Personenzahl.Trim Then Return False
        If e.MaxDauerVorbereitung > 0 AndAlso Not ZeitPasst(r.Zubereitungszeit, e.MaxDauerVorbereitung) Then Return False
        If e.MaxDauerKochzeit > 0 AndAlso Not ZeitPasst(r.Kochzeit, e.MaxDauerKochzeit) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' An empty time counts as none (0 minutes), as in the recipe view; an unreadable one never
    ''' passes a limit.
    ''' </summary>
    Private Shared Function ZeitPasst(zeit As String, maxSekunden As Integer) As Boolean
        Dim minuten = If(String.IsNullOrWhiteSpace(zeit), 0, ModelHelper.ZeitAuslesen(zeit, -1, String.Empty))
        Return minuten >= 0 AndAlso minuten * 60 <= maxSekunden
    End Function

    Public Class SuchEinstellungen
        Public Property SuchString As String = String.Empty
        Public Property Quelle As String = String.Empty
        Public Property MinBewertung As Integer
        Public Property MaxSchwierigkeit As Integer
        Public ReadOnly Property KategorieKeys As ICollection(Of Integer) = New List(Of Integer)
        Public Property Personenzahl As String = String.Empty
        ''' <summary>
        ''' Longest preparation time in seconds; 0 = no limit.
        ''' </summary>
        Public Property MaxDauerVorbereitung As Integer
        Public Property MaxDauerKochzeit As Integer
    End Class

    ''' <summary>
    ''' A recipe found, with its relevance; sorts by relevance, highest first, then by name.
    ''' </summary>
    Public Class SuchErgebnis
        Implements IComparable(Of SuchErgebnis)

        Public Sub New(rezept As Rezept, relevanz As Integer)
            Me.Rezept = rezept
            Me.Relevanz = relevanz
        End Sub

        Public ReadOnly Property Rezept As Rezept
        Public ReadOnly Property Relevanz As Integer

        Public Function CompareTo(other As SuchErgebnis) As Integer Implements IComparable(Of SuchErgebnis).CompareTo
            If Relevanz <> other.Relevanz Then Return other.Relevanz.CompareTo(Relevanz)
            Return String.Compare(Rezept.Name, other.Rezept.Name, StringComparison.CurrentCultureIgnoreCase)
        End Function

        Public Overrides Function ToString() As String
            Return Rezept.Name
        End Function
    End Class
End Class
