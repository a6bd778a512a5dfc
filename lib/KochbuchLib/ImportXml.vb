Imports System.IO
Imports System.Xml
Imports System.Xml.Linq

''' <summary>
''' Readers of the XML formats: RecipeML, and Jineta/Vineta for any other XML file.
''' </summary>
Friend Class ImportXml

    Friend Shared Sub Lese(text As String, ziel As ImportDaten, ordner As String)
        Dim einstellungen As New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Ignore, .XmlResolver = Nothing}
        Dim dokument As XDocument
        Using reader = XmlReader.Create(New StringReader(text), einstellungen)
            dokument = XDocument.Load(reader)
        End Using
        If Name(dokument.Root) = "recipeml" Then
            LeseRecipeML(dokument, ziel)
        Else
            LeseJineta(dokument, ziel, ordner)
        End If
    End Sub

    ''' <summary>
    ''' RecipeML 0.5 (FormatData's DTD): each "recipe" with "head" ("title", "categories/cat",
    ''' "yield", "preptime", "source"), "ingredients" ("ing" with "amt" and "item" and "prep", in
    ''' groups "ing-div" with a "title"), "directions" ("step" elements or text), "description" and
    ''' "note" as the note.
    ''' </summary>
    Private Shared Sub LeseRecipeML(dokument As XDocument, ziel As ImportDaten)
        For Each element In dokument.Descendants.Where(Function(e) Name(e) = "recipe")
            Dim kopf = Kind(element, "head")
            Dim rezept As New Rezept With {
                .Name = Inhalt(Kind(kopf, "title")),
                .Personenzahl = Inhalt(Kind(kopf, "yield")),
                .Zubereitungszeit = Inhalt(Kind(kopf, "preptime")),
                .Quelle = Inhalt(Kind(kopf, "source"))}
            Dim zutaten As New List(Of String)
            For Each zutat In Kinder(Kind(element, "ingredients"))
                If Name(zutat) = "ing-div" Then
                    zutaten.Add(Inhalt(Kind(zutat, "title")) & ":")
                    zutaten.AddRange(Kinder(zutat).Where(Function(e) Name(e) = "ing").Select(AddressOf ZutatText))
                ElseIf Name(zutat) = "ing" Then
                    zutaten.Add(ZutatText(zutat))
                End If
            Next
            rezept.Zutaten = String.Join(Environment.NewLine, zutaten)
            Dim zubereitung = Kind(element, "directions")
            Dim schritte = Kinder(zubereitung).Where(Function(e) Name(e) = "step").Select(AddressOf Inhalt).ToList
            rezept.Zubereitung = If(schritte.Count > 0, String.Join(Environment.NewLine, schritte), Inhalt(zubereitung))
            rezept.Anmerkung = String.Join(Environment.NewLine, Kinder(element).Concat(Kinder(kopf)).Where(Function(e) Name(e) = "description" OrElse Name(e) = "note").Select(AddressOf Inhalt))
            If rezept.Name.Length > 0 Then ziel.Add(rezept, Kinder(Kind(kopf, "categories")).Select(AddressOf Inhalt))
        Next
    End Sub

    Private Shared Function ZutatText(ing As XElement) As String
        Dim prep = Inhalt(Kind(ing, "prep"))
        Return (Inhalt(Kind(ing, "amt")) & " " & Inhalt(Kind(ing, "item"))).Trim & If(prep.Length > 0, ", " & prep, String.Empty)
    End Function

    ''' <summary>
    ''' Jineta/Vineta.
    ''' </summary>
    ''' <remarks>
    ''' No published description of this format was found. The reader expects a "Rezept" element
    ''' per recipe anywhere in the document, with child elements named after the recipe's fields:
    ''' "Name", "Quelle", "Zutaten", "Zubereitung", "Anmerkung", "Personenzahl",
    ''' "Zubereitungszeit", "Kochzeit", "Bewertung" (0-5), "Schwierigkeitsgrad" (0-3), any number of
    ''' "Kategorie" elements and of "Bild" elements (a picture file beside the XML file). Names
    ''' are compared without case.
    ''' </remarks>
    Private Shared Sub LeseJineta(dokument As XDocument, ziel As ImportDaten, ordner As String)
        For Each element In dokument.Descendants.Where(Function(e) Name(e) = "rezept")
            Dim rezept As New Rezept
            Dim kategorien As New List(Of String)
            For Each feld In Kinder(element)
                Dim wert = Inhalt(feld)
                Select Case Name(feld)
                    Case "name" : rezept.Name = wert
                    Case "quelle" : rezept.Quelle = wert
                    Case "zutaten" : rezept.Zutaten = wert
                    Case "zubereitung" : rezept.Zubereitung = wert
                    Case "anmerkung" : rezept.Anmerkung = wert
                    Case "personenzahl" : rezept.Personenzahl = wert
                    Case "zubereitungszeit" : rezept.Zubereitungszeit = wert
                    Case "kochzeit" : rezept.Kochzeit = wert
                    Case "bewertung" : Integer.TryParse(wert, rezept.Bewertung)
                    Case "schwierigkeitsgrad" : Integer.TryParse(wert, rezept.Schwierigkeitsgrad)
                    Case "kategorie" : kategorien.Add(wert)
                    Case "bild" : rezept.Bilder.Add(wert)
                End Select
            Next
            If rezept.Name.Length > 0 Then ziel.Add(rezept, kategorien, ordner)
        Next
    End Sub

    Private Shared Function Name(element As XElement) As String
        Return element.Name.LocalName.ToLowerInvariant
    End Function

    Private Shared Function Kind(element As XElement, name As String) As XElement
        Return Kinder(element).FirstOrDefault(Function(e) ImportXml.Name(e) = name)
    End Function

    Private Shared Function Kinder(element As XElement) As IEnumerable(Of XElement)
        Return If(element Is Nothing, Enumerable.Empty(Of XElement), element.Elements)
    End Function

    ''' <summary>
    ''' The text of the element, each line trimmed; the texts of its child elements are separated
    ''' by blanks.
    ''' </summary>
    Private Shared Function Inhalt(element As XElement) As String
        If element Is Nothing Then Return String.Empty
        If Not element.HasElements Then Return String.Join(Environment.NewLine, element.Value.Trim.Split(ControlChars.Lf).Select(Function(z) z.Trim))
        Return String.Join(" ", element.DescendantNodes.OfType(Of XText).Select(Function(t) t.Value.Trim).Where(Function(t) t.Length > 0))
    End Function
End Class
