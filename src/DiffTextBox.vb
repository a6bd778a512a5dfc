' Fills the rich text box rtfDiff with a coloured, line-by-line comparison of two texts and keeps
' both texts for later reading. SetDiff hands the texts to clsDiff, walks each returned line and
' its parts, formats every part by its type, and puts the caret on the first change. Text1 and
' Text2 return the texts from the last SetDiff call.
Imports ValdaVio.KochbuchLib

Public Class DiffTextBox
    Private tText1 As String
    Private tText2 As String

    Public Function SetDiff(text1 As String, text2 As String) As Boolean
        Dim diff As New clsDiff(text1, text2)
        tText1 = text1
        tText2 = text2

        Dim Lines As List(Of Line) = diff.diff
        Dim i As Integer, j As Integer
        Dim Color As Color
        Dim sBlack As Color = Drawing.Color.Black
        Dim sGreen As Color = Drawing.Color.Green
        Dim sRed As Color = Drawing.Color.Red
        Dim Style As FontStyle
        ' Stays -1 until the first added or removed part; it then holds the text length at that
        ' moment, which is where that part starts.
        Dim StartDiffPos As Integer = -1

        rtfDiff.Text = String.Empty
        ' Mono keeps the colours only when the box already has its window handle.
        Dim handle As IntPtr = rtfDiff.Handle

        For i = 0 To Lines.Count - 1
            For j = 0 To Lines(i).Parts.Count - 1
                Select Case Lines(i).Parts(j).Typ
                    Case LineTyp.Equal
                        Color = sBlack
                        Style = FontStyle.Regular
                    Case LineTyp.Added
                        Color = sGreen
                        Style = FontStyle.Underline
                        If StartDiffPos = -1 Then
                            StartDiffPos = rtfDiff.TextLength
                        End If
                    Case LineTyp.Removed
                        Color = sRed
                        Style = FontStyle.Strikeout
                        If StartDiffPos = -1 Then
                            StartDiffPos = rtfDiff.TextLength
                        End If
                End Select

                ' Font and colour are set on the selection before AppendText, so the appended part
                ' takes them; Equal parts reset to black regular so a change does not carry into
                ' later text.
                rtfDiff.SelectionFont = New Font(rtfDiff.SelectionFont, Style)
                rtfDiff.SelectionColor = Color
                rtfDiff.AppendText(Lines(i).Parts(j).Text)
            Next

            ' Each line, even the last, is followed by a line break.
            rtfDiff.AppendText(Environment.NewLine)
        Next

        'Find first diff and set cursor on it
        If StartDiffPos = -1 Then
            rtfDiff.SelectionStart = 0
        Else
            rtfDiff.SelectionStart = StartDiffPos
        End If

        rtfDiff.ScrollToCaret()

        ' True only if at least one part was added or removed; two identical texts give False and
        ' leave the caret at 0.
        Return (StartDiffPos > -1)
    End Function

    Public ReadOnly Property Text1 As String
        Get
            Return tText1
        End Get
    End Property

    Public ReadOnly Property Text2 As String
        Get
            Return tText2
        End Get
    End Property
End Class
