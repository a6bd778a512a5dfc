''' <summary>
''' A SplitContainer that shades its splitter bar darker when the mouse enters over it; the shading
''' is drawn directly and later painting removes it.
''' </summary>
Public Class HighlightSplitContainer
    Inherits SplitContainer

    Private ReadOnly highlightColor As Color

    Public Sub New()
        MyBase.New()
        ' BackColor darkened to 80%, read once here: 240,240,240 becomes 192,192,192.
        highlightColor = Color.FromArgb(255, CInt(BackColor.R * 0.8), CInt(BackColor.G * 0.8), CInt(BackColor.B * 0.8))
    End Sub

    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        ' MousePosition is in screen coordinates, so it is converted before testing against the
        ' client-space splitter rectangle.
        If SplitterRectangle.Contains(PointToClient(MousePosition)) Then
            ' Drawing through CreateGraphics is not retained.
            Using g = CreateGraphics(), pinsel As New SolidBrush(highlightColor)
                g.FillRectangle(pinsel, SplitterRectangle)
            End Using
        End If
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        ' Repaints only the splitter area, which removes the highlight.
        Invalidate(SplitterRectangle, False)
        MyBase.OnMouseLeave(e)
    End Sub

End Class
