Imports System.Text.RegularExpressions

''' <summary>
''' Readers of the text formats: Meal-Master (.mm) and RezKonv (.rk), MasterCook MXP (.mxp) and
''' Regi Dean's Recipes (.rip, .rbk). Each adds the recipes it finds in the text.
''' </summary>
Friend Class ImportText

    ''' <summary>
    ''' An ingredient line of Meal-Master and RezKonv: the amount in the first seven columns, then a
    ''' blank.
    ''' </summary>
    Private Shared ReadOnly ZutatZeile As New Regex("^[ 0-9/.,½¼¾-]{7} ")

#Region "Meal-Master und RezKonv"
    ''' <summary>
    ''' Meal-Master and RezKonv recipes, which share their layout (Meal-Master's import file
    ''' specification, the RezKonv format description).
    ''' </summary>
    ''' <remarks>
    ''' A recipe begins with a line of five "-", "M" or "=" that names Meal-Master or REZKONV
    ''' ("MMMMM----- Recipe via Meal-Master (tm) v8.05", "========== REZKONV-Rezept - RezkonvSuite").
    ''' The header lines "Title:"/"Titel:", "Categories:"/"Kategorien:" (separated by commas) and
    ''' "Servings:"/"Yield:"/"Menge:" follow; then the ingredients, as long as the lines have the
    ''' amount in columns 1-7 (Meal-Master: unit in 9-10, ingredient from 12; in two columns the
    ''' second starts in column 42; "-" in the ingredient column continues the ingredient above).
    ''' The first other line begins the directions. A line "MMMMM-----Name-----", "-----Name-----"
    ''' or "=====Name=====" is a group heading; the RezKonv group "QUELLE" holds the source. A line
    ''' of only "MMMMM", "-----" or "=====" ends the recipe.
    ''' </remarks>
    Friend Shared Sub LeseMealMasterRezKonv(text As String, ziel As ImportDaten)
        Dim zeilen = ImportText.Zeilen(text)
        Dim i = 0
        While i < zeilen.Length
            If IstMmRkKopf(zeilen(i)) Then
                i = LeseMmRkRezept(zeilen, i + 1, ziel)
            Else
                i += 1
            End If
        End While
    End Sub

    Private Shared Function IstMmRkKopf(zeile As String) As Boolean
        Return (zeile.StartsWith("MMMMM") OrElse zeile.StartsWith("-----") OrElse zeile.StartsWith("=====")) AndAlso
            (zeile.IndexOf("Meal-Master", StringComparison.OrdinalIgnoreCase) >= 0 OrElse zeile.IndexOf("REZKONV", StringComparison.OrdinalIgnoreCase) >= 0)
    End Function

    ''' <summary>
    ''' The name of a group line, "" for an end line, Nothing for other lines.
    ''' </summary>
    Private Shared Function Gruppe(zeile As String) As String
        Dim t = zeile.Trim
        If Not (t.StartsWith("MMMMM") OrElse t.StartsWith("-----") OrElse t.StartsWith("=====")) Then Return Nothing
        If t.StartsWith("MMMMM") Then t = t.Substring(5)
        Return t.Trim("-"c, "="c, " "c)
    End Function

    Private Shared Function LeseMmRkRezept(zeilen As String(), i As Integer, ziel As ImportDaten) As Integer
        Dim rezept As New Rezept
        Dim kategorien As New List(Of String)
        Dim zutaten As New List(Of String)
        Dim zubereitung As New List(Of String)
        Dim quelle As New List(Of String)
        Dim teil = 0 ' 0 header, 1 ingredients, 2 directions, 3 source
        While i < zeilen.Length AndAlso Not IstMmRkKopf(zeilen(i))
            Dim zeile = zeilen(i).TrimEnd
            Dim gruppe = ImportText.Gruppe(zeile)
            i += 1
            If gruppe IsNot Nothing AndAlso gruppe.Length = 0 Then Exit While
            Dim wert As String = Nothing
            If teil = 0 Then
                If Feld(zeile, wert, "Title", "Titel") Then
                    rezept.Name = wert
                ElseIf Feld(zeile, wert, "Categories", "Kategorien") Then
                    kategorien.AddRange(wert.Split(","c).Where(Function(k) Not k.Trim.Equals("None", StringComparison.OrdinalIgnoreCase)))
                ElseIf Feld(zeile, wert, "Servings", "Yield", "Menge") Then
                    rezept.Personenzahl = wert
                ElseIf zeile.Length > 0 Then
                    teil = 1
                End If
            End If
            If teil = 1 Then
                If zeile.Trim.Equals("Zutaten:", StringComparison.OrdinalIgnoreCase) OrElse zeile.Length = 0 Then
                    Continue While
                ElseIf gruppe IsNot Nothing AndAlso i < zeilen.Length AndAlso ZutatZeile.IsMatch(zeilen(i)) Then
                    zutaten.Add(gruppe & ":")
                    Continue While
                ElseIf ZutatZeile.IsMatch(zeile) Then
                    ZutatHinzufügen(zutaten, zeile)
                    Continue While
                End If
                teil = 2
                If zeile.Trim.Equals("Zubereitung:", StringComparison.OrdinalIgnoreCase) Then Continue While
            End If
            If teil = 2 AndAlso gruppe IsNot Nothing AndAlso gruppe.Equals("Quelle", StringComparison.OrdinalIgnoreCase) Then
                teil = 3
            ElseIf teil = 2 Then
                zubereitung.Add(If(gruppe Is Nothing, zeile.Trim, gruppe & ":"))
            ElseIf teil = 3 AndAlso zeile.Trim.Length > 0 Then
                quelle.Add(zeile.Trim)
            End If
        End While
        If rezept.Name.Length > 0 Then
            rezept.Zutaten = Text(zutaten)
            rezept.Zubereitung = Text(zubereitung)
            rezept.Quelle = String.Join(" ", quelle)
            ziel.Add(rezept, If(ziel.RkMmKategorien, kategorien, New List(Of String)))
        End If
        Return i
    End Function

    ''' <summary>
    ''' Adds the ingredient (both of a two-column line) with single blanks between its parts.
    ''' </summary>
    Private Shared Sub ZutatHinzufügen(zutaten As List(Of String), zeile As String)
        If zeile.Length > 41 AndAlso zeile.Substring(39, 2).Trim.Length = 0 AndAlso ZutatZeile.IsMatch(zeile.Substring(41)) Then
            ZutatHinzufügen(zutaten, zeile.Substring(0, 41))
            ZutatHinzufügen(zutaten, zeile.Substring(41))
            Return
        End If
        Dim zutat = String.Join(" ", zeile.Split({" "c}, StringSplitOptions.RemoveEmptyEntries))
        If zutat.StartsWith("-") AndAlso zutaten.Count > 0 Then
            zutaten(zutaten.Count - 1) &= " " & zutat.Substring(1)
        ElseIf zutat.Length > 0 Then
            zutaten.Add(zutat)
        End If
    End Sub
#End Region

#Region "MasterCook"
    ''' <summary>
    ''' MasterCook MXP recipes (the MXP description in MasterCook's import and export guide).
    ''' </summary>
    ''' <remarks>
    ''' A recipe begins with "*  Exported from  MasterCook  *"; the title follows after blank lines,
    ''' then "Recipe By     : ..." (taken as source), "Serving Size  : 4    Preparation Time :0:30"
    ''' and "Categories    : A            B" (separated by two or more blanks, continued on the
    ''' following indented lines). The ingredients follow the line of dashes "--------  -----..."
    ''' up to a blank line ("amount  measure  ingredient -- preparation method"), then the
    ''' directions up to the line "- - - - - - -"; what follows up to the next recipe (notes,
    ''' nutrition) becomes the note.
    ''' </remarks>
    Friend Shared Sub LeseMasterCook(text As String, ziel As ImportDaten)
        Dim zeilen = ImportText.Zeilen(text)
        Dim i = 0
        While i < zeilen.Length
            If IstMxpKopf(zeilen(i)) Then
                i = LeseMxpRezept(zeilen, i + 1, ziel)
            Else
                i += 1
            End If
        End While
    End Sub

    Private Shared Function IstMxpKopf(zeile As String) As Boolean
        Return Regex.IsMatch(zeile, "^\s*\*\s*Exported\s+from\s+MasterCook", RegexOptions.IgnoreCase)
    End Function

    Private Shared Function LeseMxpRezept(zeilen As String(), i As Integer, ziel As ImportDaten) As Integer
        Dim rezept As New Rezept
        Dim kategorien As New List(Of String)
        Dim zutaten As New List(Of String)
        Dim zubereitung As New List(Of String)
        Dim anmerkung As New List(Of String)
        Dim teil = 0 ' 0 title, 1 header, 2 ingredients, 3 directions, 4 notes
        Dim inKategorien = False
        While i < zeilen.Length AndAlso Not IstMxpKopf(zeilen(i))
            Dim zeile = zeilen(i).TrimEnd
            i += 1
            Dim wert As String = Nothing
            Select Case teil
                Case 0
                    If zeile.Length > 0 Then
                        rezept.Name = zeile.Trim
                        teil = 1
                    End If
                Case 1
                    If zeile.StartsWith("--------") Then
                        teil = 2
                    ElseIf Feld(zeile, wert, "Recipe By") Then
                        rezept.Quelle = wert
                    ElseIf Feld(zeile, wert, "Serving Size") Then
                        Dim teile = Regex.Split(wert, "Preparation Time", RegexOptions.IgnoreCase)
                        rezept.Personenzahl = teile(0).Trim
                        If teile.Length > 1 Then rezept.Zubereitungszeit = teile(1).Trim(":"c, " "c)
                        If rezept.Zubereitungszeit = "0:00" Then rezept.Zubereitungszeit = String.Empty
                    ElseIf Feld(zeile, wert, "Categories") Then
                        kategorien.AddRange(Regex.Split(wert, "\s{2,}"))
                        inKategorien = True
                        Continue While
                    ElseIf inKategorien AndAlso zeile.StartsWith(" ") Then
                        kategorien.AddRange(Regex.Split(zeile.Trim, "\s{2,}"))
                        Continue While
                    End If
                    inKategorien = False
                Case 2
                    If zeile.Length = 0 Then
                        teil = 3
                    Else
                        zutaten.Add(String.Join(" ", zeile.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)).Replace(" -- ", ", "))
                    End If
                Case 3
                    If zeile.Trim.StartsWith("- - - -") Then
                        teil = 4
                    Else
                        zubereitung.Add(zeile.Trim)
                    End If
                Case 4
                    anmerkung.Add(zeile.Trim)
            End Select
        End While
        If rezept.Name.Length > 0 Then
            rezept.Zutaten = Text(zutaten)
            rezept.Zubereitung = Text(zubereitung)
            rezept.Anmerkung = Text(anmerkung)
            ziel.Add(rezept, kategorien)
        End If
        Return i
    End Function
#End Region

#Region "Regi Dean's Recipes"
    ''' <summary>
    ''' Regi Dean's Recipes (.rip one recipe, .rbk a recipe book).
    ''' </summary>
    ''' <remarks>
    ''' No published description of this format was found. The reader expects text with lines
    ''' "Field: value", each recipe beginning with "Recipe: [name]", then the fields "Category:"
    ''' (separated by commas), "Servings:", "Preparation Time:", "Cooking Time:", "Source:", and
    ''' the blocks "Ingredients:", "Directions:" and "Notes:", whose text is on the following lines
    ''' up to the next field.
    ''' </remarks>
    Friend Shared Sub LeseRegiDean(text As String, ziel As ImportDaten)
        Dim rezept As Rezept = Nothing
        Dim kategorien As New List(Of String)
        Dim zutaten As New List(Of String)
        Dim zubereitung As New List(Of String)
        Dim anmerkung As New List(Of String)
        Dim block As List(Of String) = Nothing
        For Each zeile In Zeilen(text).Concat({"Recipe:"})
            Dim wert As String = Nothing
            If Feld(zeile, wert, "Recipe") Then
                If rezept IsNot Nothing Then
                    rezept.Zutaten = ImportText.Text(zutaten)
                    rezept.Zubereitung = ImportText.Text(zubereitung)
                    rezept.Anmerkung = ImportText.Text(anmerkung)
                    ziel.Add(rezept, kategorien)
                End If
                rezept = New Rezept With {.Name = wert}
                kategorien = New List(Of String)
                zutaten = New List(Of String)
                zubereitung = New List(Of String)
                anmerkung = New List(Of String)
                block = Nothing
            ElseIf rezept Is Nothing Then
                Continue For
            ElseIf Feld(zeile, wert, "Category") Then
                kategorien.AddRange(wert.Split(","c))
                block = Nothing
            ElseIf Feld(zeile, wert, "Servings") Then
                rezept.Personenzahl = wert
                block = Nothing
            ElseIf Feld(zeile, wert, "Preparation Time") Then
                rezept.Zubereitungszeit = wert
                block = Nothing
            ElseIf Feld(zeile, wert, "Cooking Time") Then
                rezept.Kochzeit = wert
                block = Nothing
            ElseIf Feld(zeile, wert, "Source") Then
                rezept.Quelle = wert
                block = Nothing
            ElseIf Feld(zeile, wert, "Ingredients") Then
                block = zutaten
            ElseIf Feld(zeile, wert, "Directions") Then
                block = zubereitung
            ElseIf Feld(zeile, wert, "Notes") Then
                block = anmerkung
            Else
                block?.Add(zeile.Trim)
            End If
            If wert IsNot Nothing AndAlso wert.Length > 0 Then block?.Add(wert)
        Next
    End Sub
#End Region

    Private Shared Function Zeilen(text As String) As String()
        Return text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ChrW(10))
    End Function

    ''' <summary>
    ''' True if the line is "[one of the names] : value" (any case and blanks); wert gets the value.
    ''' </summary>
    Private Shared Function Feld(zeile As String, ByRef wert As String, ParamArray namen As String()) As Boolean
        Dim t = zeile.TrimStart
        For Each name In namen
            If t.StartsWith(name, StringComparison.OrdinalIgnoreCase) AndAlso t.Substring(name.Length).TrimStart.StartsWith(":") Then
                wert = t.Substring(name.Length).TrimStart.Substring(1).Trim
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The lines without the blank lines at the beginning and end, joined by line breaks.
    ''' </summary>
    Private Shared Function Text(zeilen As List(Of String)) As String
        Return String.Join(Environment.NewLine, zeilen).Trim(ControlChars.Cr, ControlChars.Lf, " "c)
    End Function
End Class
