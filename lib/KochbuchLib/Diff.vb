''' <summary>
''' Kind of a part of a diff line.
''' </summary>
Public Enum LineTyp
    Equal
    Added
    Removed
End Enum

''' <summary>
''' A piece of a diff line: text that is in both texts, only in the second (Added) or only in the
''' first (Removed). The text holds no line break.
''' </summary>
Public Class LinePart
    Private ReadOnly tTyp As LineTyp
    Private ReadOnly tText As String

    Public Sub New(typ As LineTyp, text As String)
        tTyp = typ
        tText = text
    End Sub

    Public ReadOnly Property Typ As LineTyp
        Get
            Return tTyp
        End Get
    End Property

    Public ReadOnly Property Text As String
        Get
            Return tText
        End Get
    End Property
End Class

''' <summary>
''' One shown line of a diff, made of parts.
''' </summary>
Public Class Line
    Private ReadOnly pParts As New List(Of LinePart)

    Public ReadOnly Property Parts As List(Of LinePart)
        Get
            Return pParts
        End Get
    End Property
End Class

''' <summary>
''' Diff of two texts for showing: first line by line; a line that was changed is paired with its
''' old version and compared word by word, so only the changed words are marked. Removed lines
''' and parts come before added ones. An empty line still has one (empty) part.
''' </summary>
Public Class clsDiff
    Private ReadOnly lLines As New List(Of Line)

    Public Sub New(text1 As String, text2 As String)
        Dim lines1 As String() = SplitLines(If(text1, String.Empty))
        Dim lines2 As String() = SplitLines(If(text2, String.Empty))

        Dim removed As New List(Of String)
        Dim added As New List(Of String)
        For Each schritt As KeyValuePair(Of LineTyp, String) In Compare(lines1, lines2)
            Select Case schritt.Key
                Case LineTyp.Removed
                    removed.Add(schritt.Value)
                Case LineTyp.Added
                    added.Add(schritt.Value)
                Case Else
                    AddChangedLines(removed, added)
                    lLines.Add(NewLine(LineTyp.Equal, schritt.Value))
            End Select
        Next
        AddChangedLines(removed, added)
    End Sub

    ''' <summary>
    ''' The diff, one entry per shown line.
    ''' </summary>
    Public ReadOnly Property diff As List(Of Line)
        Get
            Return lLines
        End Get
    End Property

    ''' <summary>
    ''' A block of removed and added lines: pairs are compared word by word, the rest is shown as
    ''' whole removed or added lines.
    ''' </summary>
    Private Sub AddChangedLines(removed As List(Of String), added As List(Of String))
        Dim paare As Integer = Math.Min(removed.Count, added.Count)
        For i As Integer = 0 To paare - 1
            lLines.Add(CompareWords(removed(i), added(i)))
        Next
        For i As Integer = paare To removed.Count - 1
            lLines.Add(NewLine(LineTyp.Removed, removed(i)))
        Next
        For i As Integer = paare To added.Count - 1
            lLines.Add(NewLine(LineTyp.Added, added(i)))
        Next
        removed.Clear()
        added.Clear()
    End Sub

    Private Shared Function NewLine(typ As LineTyp, text As String) As Line
        Dim l As New Line()
        l.Parts.Add(New LinePart(typ, text))
        Return l
    End Function

    Private Shared Function CompareWords(alt As String, neu As String) As Line
        Dim l As New Line()
        Dim typ As LineTyp
        Dim sb As New System.Text.StringBuilder()

        For Each schritt As KeyValuePair(Of LineTyp, String) In Compare(SplitWords(alt), SplitWords(neu))
            ' Neighbouring tokens of the same kind become one part.
            If sb.Length > 0 AndAlso schritt.Key <> typ Then
                l.Parts.Add(New LinePart(typ, sb.ToString()))
                sb.Clear()
            End If
            typ = schritt.Key
            sb.Append(schritt.Value)
        Next
        If sb.Length > 0 OrElse l.Parts.Count = 0 Then
            l.Parts.Add(New LinePart(If(sb.Length > 0, typ, LineTyp.Equal), sb.ToString()))
        End If
        Return l
    End Function

    ''' <summary>
    ''' lcs(i, j) is the length of the longest common subsequence of x from i and y from j.
    ''' </summary>
    Friend Shared Function LcsTable(x As String(), y As String()) As Integer(,)
        Dim lcs(x.Length, y.Length) As Integer
        For i As Integer = x.Length - 1 To 0 Step -1
            For j As Integer = y.Length - 1 To 0 Step -1
                If String.Equals(x(i), y(j), StringComparison.Ordinal) Then
                    lcs(i, j) = lcs(i + 1, j + 1) + 1
                Else
                    lcs(i, j) = Math.Max(lcs(i + 1, j), lcs(i, j + 1))
                End If
            Next
        Next
        Return lcs
    End Function

    ''' <summary>
    ''' Edit steps from x to y along a longest common subsequence; at a change the removed items
    ''' come first.
    ''' </summary>
    Private Shared Function Compare(x As String(), y As String()) As List(Of KeyValuePair(Of LineTyp, String))
        Dim lcs = LcsTable(x, y)

        Dim schritte As New List(Of KeyValuePair(Of LineTyp, String))
        Dim ii As Integer = 0, jj As Integer = 0
        Dim removed As New List(Of String)
        Dim added As New List(Of String)
        While ii < x.Length OrElse jj < y.Length
            If ii < x.Length AndAlso jj < y.Length AndAlso String.Equals(x(ii), y(jj), StringComparison.Ordinal) Then
                AddSteps(schritte, removed, added)
                schritte.Add(New KeyValuePair(Of LineTyp, String)(LineTyp.Equal, x(ii)))
                ii += 1 : jj += 1
            ElseIf jj >= y.Length OrElse (ii < x.Length AndAlso lcs(ii + 1, jj) >= lcs(ii, jj + 1)) Then
                removed.Add(x(ii))
                ii += 1
            Else
                added.Add(y(jj))
                jj += 1
            End If
        End While
        AddSteps(schritte, removed, added)
        Return schritte
    End Function

    Private Shared Sub AddSteps(schritte As List(Of KeyValuePair(Of LineTyp, String)), removed As List(Of String), added As List(Of String))
        For Each s As String In removed
            schritte.Add(New KeyValuePair(Of LineTyp, String)(LineTyp.Removed, s))
        Next
        For Each s As String In added
            schritte.Add(New KeyValuePair(Of LineTyp, String)(LineTyp.Added, s))
        Next
        removed.Clear()
        added.Clear()
    End Sub

    Private Shared Function SplitLines(text As String) As String()
        Return text.Split({ControlChars.CrLf, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.None)
    End Function

    ''' <summary>
    ''' Words (letters and digits), runs of white space and single other characters.
    ''' </summary>
    Private Shared Function SplitWords(text As String) As String()
        Dim tokens As New List(Of String)
        Dim i As Integer = 0
        While i < text.Length
            Dim start As Integer = i
            If Char.IsLetterOrDigit(text(i)) Then
                While i < text.Length AndAlso Char.IsLetterOrDigit(text(i))
                    i += 1
                End While
            ElseIf Char.IsWhiteSpace(text(i)) Then
                While i < text.Length AndAlso Char.IsWhiteSpace(text(i))
                    i += 1
                End While
            Else
                i += 1
            End If
            tokens.Add(text.Substring(start, i - start))
        End While
        Return tokens.ToArray()
    End Function
End Class
