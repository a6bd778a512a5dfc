Imports System.Collections.Specialized
Imports System.Globalization
Imports System.IO
Imports System.Text

''' <summary>
''' A hierarchical key/value store kept in a plain text file. Keys are paths such as
''' "/Drucken/Bild/Höhe"; a key without the leading "/" means the same key ("Drucken/Quer" is
''' "/Drucken/Quer"). Entries keep the order in which they were first put.
''' </summary>
''' <remarks>
''' File format (UTF-8, no header): one entry a line, <c>key=value</c>, in stored order. In both
''' key and value a backslash is written "\\", a line feed "\n" and a carriage return "\r"; in the
''' key an equals sign is written "\=", so the first unescaped "=" ends the key. Empty lines and
''' lines without "=" are skipped. Values are written culture-invariant: Boolean "True"/"False",
''' numbers with "." as decimal point (Double round-trips), dates in the round-trip format "o"
''' (e.g. 2024-05-01T12:30:00.0000000Z), which keeps the ticks and the Kind.
''' </remarks>
Public Class SettingsFile

    ' Normalized key -> text value. OrderedDictionary keeps the insertion order, and replacing a
    ' value keeps its place.
    Private ReadOnly Einträge As New OrderedDictionary(StringComparer.Ordinal)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Loads the file. A missing file gives empty settings.
    ''' </summary>
    Public Sub New(path As String)
        If Not File.Exists(path) Then Return
        For Each Zeile In File.ReadAllLines(path, Encoding.UTF8)
            Dim pos = 0
            Dim Schlüssel = LeseTeil(Zeile, pos, True)
            ' Nothing means the line has no "=": it is skipped.
            If Schlüssel Is Nothing Then Continue For
            Einträge(Normalisiere(Schlüssel)) = LeseTeil(Zeile, pos, False)
        Next
    End Sub

    Public Sub Save(path As String)
        Dim Ordner = IO.Path.GetDirectoryName(IO.Path.GetFullPath(path))
        If Not Directory.Exists(Ordner) Then Directory.CreateDirectory(Ordner)
        Using SW As New StreamWriter(path, False, New UTF8Encoding(False))
            For Each Eintrag As DictionaryEntry In Einträge
                SW.Write(Escape(CStr(Eintrag.Key)).Replace("=", "\="))
                SW.Write("="c)
                SW.Write(Escape(CStr(Eintrag.Value)))
                SW.Write(vbLf)
            Next
        End Using
    End Sub

#Region "Werte lesen und schreiben"
    Public Function GetString(key As String, defaultValue As String) As String
        Dim Wert = Lese(key)
        Return If(Wert, defaultValue)
    End Function

    Public Sub PutString(key As String, value As String)
        Einträge(Normalisiere(key)) = If(value, "")
    End Sub

    Public Function GetBoolean(key As String, defaultValue As Boolean) As Boolean
        Dim Ergebnis As Boolean
        If Boolean.TryParse(Lese(key), Ergebnis) Then Return Ergebnis
        Return defaultValue
    End Function

    Public Sub PutBoolean(key As String, value As Boolean)
        PutString(key, value.ToString(CultureInfo.InvariantCulture))
    End Sub

    Public Function GetInteger(key As String, defaultValue As Integer) As Integer
        Dim Ergebnis As Integer
        If Integer.TryParse(Lese(key), NumberStyles.Integer, CultureInfo.InvariantCulture, Ergebnis) Then Return Ergebnis
        Return defaultValue
    End Function

    Public Sub PutInteger(key As String, value As Integer)
        PutString(key, value.ToString(CultureInfo.InvariantCulture))
    End Sub

    Public Function GetDouble(key As String, defaultValue As Double) As Double
        Dim Ergebnis As Double
        If Double.TryParse(Lese(key), NumberStyles.Float, CultureInfo.InvariantCulture, Ergebnis) Then Return Ergebnis
        Return defaultValue
    End Function

    Public Sub PutDouble(key As String, value As Double)
        PutString(key, value.ToString("R", CultureInfo.InvariantCulture))
    End Sub

    Public Function GetDateTime(key As String, defaultValue As Date) As Date
        Dim Ergebnis As Date
        If Date.TryParseExact(Lese(key), "o", CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, Ergebnis) Then Return Ergebnis
        Return defaultValue
    End Function

    Public Sub PutDateTime(key As String, value As Date)
        PutString(key, value.ToString("o", CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>
    ''' Returns every entry below keyPrefix in stored order, keyed by the rest of its key (for
    ''' "/Export/RTF/Pfade/" the entry "/Export/RTF/Pfade/0" has the key "0"). Entries whose value
    ''' does not convert to T are left out.
    ''' </summary>
    Public Function GetAll(Of T)(keyPrefix As String) As IDictionary(Of String, T)
        ' A Dictionary that is only added to enumerates in the order of the Add calls.
        Dim Ergebnis As New Dictionary(Of String, T)
        Dim Basis = Normalisiere(keyPrefix) & "/"
        For Each Eintrag As DictionaryEntry In Einträge
            Dim Schlüssel = CStr(Eintrag.Key)
            If Not Schlüssel.StartsWith(Basis, StringComparison.Ordinal) Then Continue For
            Dim Wert = Wandle(CStr(Eintrag.Value), GetType(T))
            If Wert IsNot Nothing Then Ergebnis.Add(Schlüssel.Substring(Basis.Length), CType(Wert, T))
        Next
        Return Ergebnis
    End Function

    ''' <summary>
    ''' Removes the key; with recursive also every key below it ("/Export/RTF/Pfade/" removes
    ''' "/Export/RTF/Pfade/0", "/Export/RTF/Pfade/1", ...).
    ''' </summary>
    Public Sub RemoveKey(key As String, recursive As Boolean)
        Dim Basis = Normalisiere(key)
        Einträge.Remove(Basis)
        If Not recursive Then Return
        Dim Weg As New List(Of String)
        For Each Schlüssel As String In Einträge.Keys
            If Schlüssel.StartsWith(Basis & "/", StringComparison.Ordinal) Then Weg.Add(Schlüssel)
        Next
        For Each Schlüssel In Weg
            Einträge.Remove(Schlüssel)
        Next
    End Sub
#End Region

#Region "Hilfsfunktionen"
    ''' <summary>
    ''' Gives every key a leading "/" and drops trailing ones, so "Drucken/Quer", "/Drucken/Quer"
    ''' and "/Drucken/Quer/" are the same key.
    ''' </summary>
    Private Shared Function Normalisiere(key As String) As String
        Return "/" & If(key, "").Trim("/"c)
    End Function

    ''' <summary>
    ''' The stored text, or Nothing when the key is missing.
    ''' </summary>
    Private Function Lese(key As String) As String
        Return CStr(Einträge(Normalisiere(key)))
    End Function

    ''' <summary>
    ''' Converts a stored text the way the Get functions read it; Nothing when it does not parse.
    ''' </summary>
    Private Shared Function Wandle(text As String, typ As Type) As Object
        Select Case typ
            Case GetType(String), GetType(Object)
                Return text
            Case GetType(Boolean)
                Dim b As Boolean
                If Boolean.TryParse(text, b) Then Return b
            Case GetType(Integer)
                Dim i As Integer
                If Integer.TryParse(text, NumberStyles.Integer, CultureInfo.InvariantCulture, i) Then Return i
            Case GetType(Double)
                Dim d As Double
                If Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
            Case GetType(Date)
                Dim dt As Date
                If Date.TryParseExact(text, "o", CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, dt) Then Return dt
            Case Else
                Try
                    Return Convert.ChangeType(text, typ, CultureInfo.InvariantCulture)
                Catch
                End Try
        End Select
        Return Nothing
    End Function

    Private Shared Function Escape(text As String) As String
        Return text.Replace("\", "\\").Replace(vbCr, "\r").Replace(vbLf, "\n")
    End Function

    ''' <summary>
    ''' Reads from pos and undoes the escaping. With bisGleich it stops after the first unescaped
    ''' "=" and returns Nothing if there is none; otherwise it reads to the end of the line.
    ''' </summary>
    Private Shared Function LeseTeil(zeile As String, ByRef pos As Integer, bisGleich As Boolean) As String
        Dim SB As New StringBuilder
        While pos < zeile.Length
            Dim c = zeile(pos)
            pos += 1
            If c = "\"c AndAlso pos < zeile.Length Then
                Dim n = zeile(pos)
                pos += 1
                Select Case n
                    Case "n"c : SB.Append(vbLf)
                    Case "r"c : SB.Append(vbCr)
                    Case Else : SB.Append(n)
                End Select
            ElseIf c = "="c AndAlso bisGleich Then
                Return SB.ToString()
            Else
                SB.Append(c)
            End If
        End While
        Return If(bisGleich, Nothing, SB.ToString())
    End Function
#End Region

End Class
