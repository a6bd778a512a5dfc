''' <summary>
''' Helpers for recipe texts: white space and preparation/cooking times.
''' </summary>
''' <remarks>
''' Times are written as "30 min", "2 h" or "1 h 30 min" (see ZeitToString). ZeitAuslesen reads
''' these back and also what users type: "1:30", "1,5 h", "2 Std.", "45 Minuten", "1 Tag".
''' A number without a unit counts as hours, as the recipe view does with a plain integer
''' (RecipeViewBase.validateTimeTextBox: "2" becomes 120 minutes). So ZeitToString never writes a
''' bare number.
''' </remarks>
Public Class ModelHelper

    Private Const MinutenProStunde As Integer = 60
    Private Const MinutenProTag As Integer = 24 * 60

    ''' <summary>
    ''' Replaces every run of white space (blanks, tabs, line breaks) with one blank. Nothing gives
    ''' an empty string; the text is not trimmed.
    ''' </summary>
    Public Shared Function NurEinLeer(text As String) As String
        If String.IsNullOrEmpty(text) Then Return String.Empty

        Dim sb As New System.Text.StringBuilder(text.Length)
        Dim letztesLeer As Boolean = False
        For Each c As Char In text
            If Char.IsWhiteSpace(c) Then
                If Not letztesLeer Then sb.Append(" "c)
                letztesLeer = True
            Else
                sb.Append(c)
                letztesLeer = False
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Writes minutes as "45 min", "2 h" or "1 h 30 min". Negative values give an empty string.
    ''' </summary>
    Public Shared Function ZeitToString(minuten As Integer) As String
        If minuten < 0 Then Return String.Empty

        Dim stunden As Integer = minuten \ MinutenProStunde
        Dim rest As Integer = minuten Mod MinutenProStunde

        If stunden = 0 Then
            Return rest.ToString() & " min"
        ElseIf rest = 0 Then
            Return stunden.ToString() & " h"
        Else
            Return stunden.ToString() & " h " & rest.ToString() & " min"
        End If
    End Function

    ''' <summary>
    ''' Reads a time in minutes from a text such as "30 min", "1 h 30 min", "1:30", "1,5 h",
    ''' "2 Std.", "ca. 20 Minuten" or "30-40 min" (a range gives its upper end).
    ''' </summary>
    ''' <param name="text">the text to read</param>
    ''' <param name="fehlerWert">returned when the text holds no time</param>
    ''' <param name="nichtErkannteZeichen">gets the characters that were skipped, e.g. "ca." (blank
    ''' separated groups); empty when everything was read</param>
    ''' <returns>the minutes (rounded), or fehlerWert</returns>
    ''' <remarks>
    ''' A number without a unit is taken as hours, except after an hour value ("1 h 30" is 90
    ''' minutes). "h:mm" is hours and minutes. Units: h, Std, Stunde(n), hour(s), hr(s); min, m,
    ''' Minute(n), minute(s); d, Tag(e), day(s). A unit's trailing dot is part of it.
    ''' </remarks>
    Public Shared Function ZeitAuslesen(text As String, fehlerWert As Integer, ByRef nichtErkannteZeichen As String) As Integer
        Dim übersprungen As New System.Text.StringBuilder()
        nichtErkannteZeichen = String.Empty
        If text Is Nothing Then Return fehlerWert

        Dim summe As Double = 0
        Dim offeneZahl As Double? = Nothing       ' number read, its unit not yet known
        Dim zahlGefunden As Boolean = False
        Dim letzteEinheit As Double = 0            ' factor of the last unit used
        Dim bereich As Boolean = False             ' "-" or "bis" seen after a number
        Dim letzteÜbersprungenPos As Integer = -2

        Dim pos As Integer = 0
        While pos < text.Length
            Dim c As Char = text(pos)

            If Char.IsWhiteSpace(c) Then
                pos += 1

            ElseIf Char.IsDigit(c) OrElse BruchWert(c) > 0 Then
                Dim stundenUndMinuten As Boolean
                Dim zahl As Double = LeseZahl(text, pos, stundenUndMinuten)
                If bereich AndAlso offeneZahl.HasValue Then
                    ' "30-40 min": the range counts with its upper end.
                    offeneZahl = Nothing
                ElseIf offeneZahl.HasValue Then
                    ' Two numbers in a row: the first one stands alone.
                    summe += offeneZahl.Value * OhneEinheitFaktor(letzteEinheit)
                    offeneZahl = Nothing
                End If
                bereich = False
                zahlGefunden = True
                If stundenUndMinuten Then
                    ' "1:30" is already in minutes; a following "h" only repeats it.
                    summe += zahl
                    letzteEinheit = MinutenProStunde
                    pos = ÜberspringeEinheit(text, pos, {MinutenProStunde})
                Else
                    offeneZahl = zahl
                End If

            ElseIf Char.IsLetter(c) Then
                Dim start As Integer = pos
                While pos < text.Length AndAlso Char.IsLetter(text(pos))
                    pos += 1
                End While
                Dim wort As String = text.Substring(start, pos - start)
                Dim faktor As Double = EinheitFaktor(wort)
                If faktor > 0 AndAlso offeneZahl.HasValue Then
                    summe += offeneZahl.Value * faktor
                    offeneZahl = Nothing
                    letzteEinheit = faktor
                    If pos < text.Length AndAlso text(pos) = "."c Then pos += 1
                ElseIf wort.Equals("bis", StringComparison.OrdinalIgnoreCase) OrElse wort.Equals("to", StringComparison.OrdinalIgnoreCase) Then
                    bereich = offeneZahl.HasValue
                Else
                    MerkeÜbersprungen(übersprungen, text, start, pos - start, letzteÜbersprungenPos)
                End If

            ElseIf (c = "-"c OrElse c = "–"c) AndAlso offeneZahl.HasValue Then
                bereich = True
                pos += 1

            Else
                MerkeÜbersprungen(übersprungen, text, pos, 1, letzteÜbersprungenPos)
                pos += 1
            End If
        End While

        If offeneZahl.HasValue Then
            summe += offeneZahl.Value * OhneEinheitFaktor(letzteEinheit)
        End If

        nichtErkannteZeichen = übersprungen.ToString()

        If Not zahlGefunden OrElse summe < 0 OrElse summe > Integer.MaxValue Then
            Return fehlerWert
        End If
        Return CInt(Math.Round(summe, MidpointRounding.AwayFromZero))
    End Function

    ''' <summary>
    ''' A number without a unit: hours, but minutes right after an hour value, and hours after
    ''' a day value.
    ''' </summary>
    Private Shared Function OhneEinheitFaktor(letzteEinheit As Double) As Double
        If letzteEinheit = MinutenProStunde Then Return 1
        Return MinutenProStunde
    End Function

    ''' <summary>
    ''' Reads "12", "1,5", "1.5", "1/2", "1½", "½" or "1:30" (then in minutes, and
    ''' stundenUndMinuten = True) from pos on and moves pos behind it.
    ''' </summary>
    Private Shared Function LeseZahl(text As String, ByRef pos As Integer, ByRef stundenUndMinuten As Boolean) As Double
        stundenUndMinuten = False
        Dim start As Integer = pos
        While pos < text.Length AndAlso Char.IsDigit(text(pos))
            pos += 1
        End While
        Dim wert As Double = 0
        If pos > start Then wert = Double.Parse(text.Substring(start, pos - start), Globalization.CultureInfo.InvariantCulture)

        If pos + 1 < text.Length AndAlso pos > start AndAlso (text(pos) = ","c OrElse text(pos) = "."c) AndAlso Char.IsDigit(text(pos + 1)) Then
            pos += 1
            Dim nachkommaStart As Integer = pos
            While pos < text.Length AndAlso Char.IsDigit(text(pos))
                pos += 1
            End While
            wert += Double.Parse("0." & text.Substring(nachkommaStart, pos - nachkommaStart), Globalization.CultureInfo.InvariantCulture)
        ElseIf pos + 2 < text.Length AndAlso pos > start AndAlso text(pos) = ":"c AndAlso Char.IsDigit(text(pos + 1)) AndAlso Char.IsDigit(text(pos + 2)) Then
            Dim minuten As Integer = Integer.Parse(text.Substring(pos + 1, 2), Globalization.CultureInfo.InvariantCulture)
            pos += 3
            stundenUndMinuten = True
            Return wert * MinutenProStunde + minuten
        ElseIf pos + 1 < text.Length AndAlso pos > start AndAlso text(pos) = "/"c AndAlso Char.IsDigit(text(pos + 1)) Then
            pos += 1
            Dim nennerStart As Integer = pos
            While pos < text.Length AndAlso Char.IsDigit(text(pos))
                pos += 1
            End While
            Dim nenner As Double = Double.Parse(text.Substring(nennerStart, pos - nennerStart), Globalization.CultureInfo.InvariantCulture)
            If nenner > 0 Then wert /= nenner
        ElseIf pos < text.Length AndAlso BruchWert(text(pos)) > 0 Then
            wert += BruchWert(text(pos))
            pos += 1
        End If
        Return wert
    End Function

    Private Shared Function BruchWert(c As Char) As Double
        Select Case c
            Case "½"c : Return 0.5
            Case "¼"c : Return 0.25
            Case "¾"c : Return 0.75
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' Skips blanks and one unit word whose factor is one of the given ones, e.g. the "h" of
    ''' "1:30 h". Returns the position behind it, or pos if there is no such word.
    ''' </summary>
    Private Shared Function ÜberspringeEinheit(text As String, pos As Integer, faktoren As Double()) As Integer
        Dim p As Integer = pos
        While p < text.Length AndAlso Char.IsWhiteSpace(text(p))
            p += 1
        End While
        Dim start As Integer = p
        While p < text.Length AndAlso Char.IsLetter(text(p))
            p += 1
        End While
        If p > start AndAlso Array.IndexOf(faktoren, EinheitFaktor(text.Substring(start, p - start))) >= 0 Then
            If p < text.Length AndAlso text(p) = "."c Then p += 1
            Return p
        End If
        Return pos
    End Function

    ''' <summary>
    ''' Minutes per unit for a unit word, 0 if the word is no unit.
    ''' </summary>
    Private Shared Function EinheitFaktor(wort As String) As Double
        Select Case wort.ToLowerInvariant()
            Case "m", "min", "mins", "minute", "minuten", "minutes"
                Return 1
            Case "h", "std", "stdn", "stde", "stunde", "stunden", "hour", "hours", "hr", "hrs"
                Return MinutenProStunde
            Case "d", "tag", "tage", "day", "days"
                Return MinutenProTag
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Adds skipped characters; groups that do not touch are separated by a blank.
    ''' </summary>
    Private Shared Sub MerkeÜbersprungen(sb As System.Text.StringBuilder, text As String, start As Integer, länge As Integer, ByRef letztesEnde As Integer)
        If sb.Length > 0 AndAlso start <> letztesEnde Then sb.Append(" "c)
        sb.Append(text, start, länge)
        letztesEnde = start + länge
    End Sub
End Class
