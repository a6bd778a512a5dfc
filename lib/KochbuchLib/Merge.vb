''' <summary>
''' Three-way merges of texts and picture lists: origin is the common ancestor, local and remote
''' are the two changed versions.
''' </summary>
''' <remarks>
''' Texts are merged line by line. A region that only one side changed takes that side; a region
''' that both changed in the same way is taken once; a region that both changed differently is a
''' conflict. With markConflicts a conflict is written as
''' "{{|" &amp; local lines &amp; "|" &amp; remote lines &amp; "|}}" (lines joined by the line
''' break of the texts); frmMergeConflict looks for "{{|" and "|}}". Without it the local lines
''' are taken. Nothing counts as an empty text.
''' </remarks>
Public Class Merge

    Private Const KonfliktAnfang As String = "{{|"
    Private Const KonfliktTrenner As String = "|"
    Private Const KonfliktEnde As String = "|}}"

    ''' <summary>
    ''' True if both lists hold the same items in the same order. Nothing counts as an empty list.
    ''' </summary>
    Public Shared Function AreListsEqual(list1 As List(Of String), list2 As List(Of String)) As Boolean
        Dim count1 As Integer = If(list1 Is Nothing, 0, list1.Count)
        Dim count2 As Integer = If(list2 Is Nothing, 0, list2.Count)
        If count1 <> count2 Then Return False

        For i As Integer = 0 To count1 - 1
            If Not String.Equals(list1(i), list2(i), StringComparison.Ordinal) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Merges picture-name lists: what local or remote added stays, what either removed goes.
    ''' The order is local's, with remote's additions put before their successor in remote (at the
    ''' end if none); if local kept origin's order, remote's order is taken. Always a new list.
    ''' </summary>
    Public Shared Function MergeLists(origin As List(Of String), local As List(Of String), remote As List(Of String)) As IList(Of String)
        origin = If(origin, New List(Of String))
        local = If(local, New List(Of String))
        remote = If(remote, New List(Of String))

        If AreListsEqual(origin, local) Then Return New List(Of String)(remote)
        If AreListsEqual(origin, remote) OrElse AreListsEqual(local, remote) Then Return New List(Of String)(local)

        Dim result As New List(Of String)
        ' Local's items without those remote removed.
        For Each item As String In local
            If Not result.Contains(item) AndAlso (remote.Contains(item) OrElse Not origin.Contains(item)) Then
                result.Add(item)
            End If
        Next

        ' Remote's additions, each before the nearest item after it in remote that is in the
        ' result, or at the end.
        For i As Integer = remote.Count - 1 To 0 Step -1
            Dim item As String = remote(i)
            If Not origin.Contains(item) AndAlso Not result.Contains(item) Then
                Dim insertAt As Integer = result.Count
                For j As Integer = i + 1 To remote.Count - 1
                    Dim nachfolger As Integer = result.IndexOf(remote(j))
                    If nachfolger >= 0 Then
                        insertAt = nachfolger
                        Exit For
                    End If
                Next
                result.Insert(insertAt, item)
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' True if both sides changed a one-line value, each to something else.
    ''' </summary>
    Public Shared Function IsSingleLineConflict(origin As String, local As String, remote As String) As Boolean
        origin = If(origin, String.Empty)
        local = If(local, String.Empty)
        remote = If(remote, String.Empty)
        Return local <> origin AndAlso remote <> origin AndAlso local <> remote
    End Function

    ''' <summary>
    ''' True if the line merge of the texts has at least one conflicting region.
    ''' </summary>
    Public Shared Function IsConflict(origin As String, local As String, remote As String) As Boolean
        Dim conflict As Boolean
        MergeText(origin, local, remote, True, conflict)
        Return conflict
    End Function

    ''' <summary>
    ''' Merges the texts line by line; conflicts are marked (markConflicts) or take the local
    ''' lines.
    ''' </summary>
    Public Shared Function Merge(origin As String, local As String, remote As String, markConflicts As Boolean) As String
        Dim conflict As Boolean
        Return MergeText(origin, local, remote, markConflicts, conflict)
    End Function

    Private Shared Function MergeText(origin As String, local As String, remote As String, markConflicts As Boolean, ByRef conflict As Boolean) As String
        origin = If(origin, String.Empty)
        local = If(local, String.Empty)
        remote = If(remote, String.Empty)
        conflict = False

        ' Whole texts first, so unchanged sides keep their exact line breaks.
        If local = remote OrElse remote = origin Then Return local
        If local = origin Then Return remote

        Dim newLine As String = FindNewLine(local, remote, origin)
        Dim o As String() = SplitLines(origin)
        Dim a As String() = SplitLines(local)
        Dim b As String() = SplitLines(remote)
        Dim matchA As Integer() = MatchLines(o, a)
        Dim matchB As Integer() = MatchLines(o, b)

        Dim result As New List(Of String)
        Dim io As Integer = 0, ia As Integer = 0, ib As Integer = 0

        Do
            ' Lines that are unchanged on both sides.
            While io < o.Length AndAlso matchA(io) = ia AndAlso matchB(io) = ib
                result.Add(o(io))
                io += 1 : ia += 1 : ib += 1
            End While

            ' The next origin line both sides kept ends the changed region.
            Dim nextO As Integer = io
            While nextO < o.Length AndAlso (matchA(nextO) < 0 OrElse matchB(nextO) < 0)
                nextO += 1
            End While
            Dim nextA As Integer = If(nextO < o.Length, matchA(nextO), a.Length)
            Dim nextB As Integer = If(nextO < o.Length, matchB(nextO), b.Length)

            If nextO = io AndAlso nextA = ia AndAlso nextB = ib Then Exit Do

            Dim partO As String() = Slice(o, io, nextO)
            Dim partA As String() = Slice(a, ia, nextA)
            Dim partB As String() = Slice(b, ib, nextB)

            If LinesEqual(partA, partO) Then
                result.AddRange(partB)
            ElseIf LinesEqual(partB, partO) OrElse LinesEqual(partA, partB) Then
                result.AddRange(partA)
            Else
                conflict = True
                If markConflicts Then
                    result.Add(KonfliktAnfang & String.Join(newLine, partA) & KonfliktTrenner & String.Join(newLine, partB) & KonfliktEnde)
                Else
                    result.AddRange(partA)
                End If
            End If

            io = nextO : ia = nextA : ib = nextB
        Loop

        Return String.Join(newLine, result)
    End Function

    Private Shared Function FindNewLine(ParamArray texts As String()) As String
        For Each t As String In texts
            Dim i As Integer = t.IndexOfAny({ControlChars.Cr, ControlChars.Lf})
            If i >= 0 Then
                If t(i) = ControlChars.Cr AndAlso i + 1 < t.Length AndAlso t(i + 1) = ControlChars.Lf Then Return ControlChars.CrLf
                Return t(i).ToString()
            End If
        Next
        Return ControlChars.CrLf
    End Function

    Private Shared Function SplitLines(text As String) As String()
        Return text.Split({ControlChars.CrLf, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.None)
    End Function

    Private Shared Function Slice(lines As String(), von As Integer, bis As Integer) As String()
        Dim part(bis - von - 1) As String
        Array.Copy(lines, von, part, 0, bis - von)
        Return part
    End Function

    Private Shared Function LinesEqual(x As String(), y As String()) As Boolean
        If x.Length <> y.Length Then Return False
        For i As Integer = 0 To x.Length - 1
            If Not String.Equals(x(i), y(i), StringComparison.Ordinal) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' For each line of x the index of the same line in y along a longest common subsequence,
    ''' or -1.
    ''' </summary>
    Private Shared Function MatchLines(x As String(), y As String()) As Integer()
        Dim lcs = clsDiff.LcsTable(x, y)

        Dim match(x.Length - 1) As Integer
        Dim ii As Integer = 0, jj As Integer = 0
        For k As Integer = 0 To x.Length - 1
            match(k) = -1
        Next
        While ii < x.Length AndAlso jj < y.Length
            If String.Equals(x(ii), y(jj), StringComparison.Ordinal) Then
                match(ii) = jj
                ii += 1 : jj += 1
            ElseIf lcs(ii + 1, jj) >= lcs(ii, jj + 1) Then
                ii += 1
            Else
                jj += 1
            End If
        End While
        Return match
    End Function
End Class
