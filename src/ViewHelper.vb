' Shared, stateless helpers for Windows Forms views. The first is a TextBox substitution that
' keeps the caret after the text the user typed. The second fits a window rectangle onto a screen,
' optionally centred over another rectangle. The last pulls the first web address out of free
' text. Sonderzeichen runs the substitution only when the setting in mdlKochbuch.Einstellungen is
' on, passing the paired search and replace arrays from KochbuchLib.SonderZeichenErsetzen.
Imports System.Text.RegularExpressions

Friend Class ViewHelper

    Friend Shared Sub Sonderzeichen(ByVal Textbox As TextBox)
        If mdlKochbuch.Einstellungen.Sonderzeichen Then
            ReplaceTextboxZeichen(Textbox, KochbuchLib.SonderZeichenErsetzen.SonderS, KochbuchLib.SonderZeichenErsetzen.SonderZ)
        End If
    End Sub
    ''' <summary>
    ''' ZeichenSuchen and ZeichenReplace are paired by index, so ZeichenReplace needs at least as
    ''' many entries. Each search string is searched again from the start after every Paste until
    ''' none is left.
    ''' </summary>
    Friend Shared Sub ReplaceTextboxZeichen(ByVal Textbox As TextBox, ByVal ZeichenSuchen() As String, ByVal ZeichenReplace() As String)
        Dim Index As Integer
        Dim SelStart As Integer = Textbox.SelectionStart
        Dim Erneuert As Boolean
        Dim gefunden As Integer
        For Index = 0 To ZeichenSuchen.GetUpperBound(0)
            gefunden = Textbox.Text.IndexOf(ZeichenSuchen(Index), StringComparison.Ordinal)
            Do While gefunden <> -1
                Textbox.SelectionStart = gefunden
                Textbox.SelectionLength = ZeichenSuchen(Index).Length
                Erneuert = True
                Textbox.Paste(ZeichenReplace(Index))
                ' Only matches before the caret move it. A 2-character match at 3 with the caret
                ' at 7 moves the caret to 6. A caret inside the match, at 4, lands at 3 + 1 = 4.
                If gefunden < SelStart Then
                    If SelStart - gefunden >= ZeichenSuchen(Index).Length Then
                        SelStart -= (ZeichenSuchen(Index).Length - 1)
                    Else
                        SelStart = gefunden + 1
                    End If
                End If
                gefunden = Textbox.Text.IndexOf(ZeichenSuchen(Index), StringComparison.Ordinal)
            Loop
        Next Index
        ' The selection is only touched when something was replaced, so an unchanged box keeps its
        ' selection.
        If Erneuert Then
            Textbox.SelectionStart = SelStart
            Textbox.SelectionLength = 0
            Textbox.ScrollToCaret()
        End If
    End Sub
    ''' <summary>
    ''' Shrinks, centres, then pushes back inside, with top and left checked last so they win. For
    ''' example, with screen 0,0,1000x800, window 1200x600 and Zentrieren 800,0,400x400, the width
    ''' becomes 1000 and X = 800 + (400 − 1000) \ 2 = 500. The right edge at 1500 is off screen, so
    ''' X becomes 0, and Y = −100 becomes 0.
    ''' </summary>
    Public Shared Function OptimiereFensterGröße(ByVal Fenster As Rectangle, ByVal Bildschirm As Rectangle, ByVal Zentrieren As Rectangle) As Rectangle
        If Fenster.Height > Bildschirm.Height Then Fenster.Height = Bildschirm.Height
        If Fenster.Width > Bildschirm.Width Then Fenster.Width = Bildschirm.Width
        Fenster.X = Zentrieren.Left + (Zentrieren.Width - Fenster.Width) \ 2
        Fenster.Y = Zentrieren.Top + (Zentrieren.Height - Fenster.Height) \ 2
        If Fenster.Bottom > Bildschirm.Bottom Then Fenster.Y = Bildschirm.Bottom - Fenster.Height
        If Fenster.Right > Bildschirm.Right Then Fenster.X = Bildschirm.Right - Fenster.Width
        If Fenster.Top < Bildschirm.Top Then Fenster.Y = Bildschirm.Top
        If Fenster.Left < Bildschirm.Left Then Fenster.X = Bildschirm.Left
        Return Fenster
    End Function
    ''' <summary>
    ''' Same clamping without centring, so the window keeps its position unless it sticks out of the
    ''' screen.
    ''' </summary>
    Public Shared Function OptimiereFensterGröße(ByVal Fenster As Rectangle, ByVal Bildschirm As Rectangle) As Rectangle
        If Fenster.Height > Bildschirm.Height Then Fenster.Height = Bildschirm.Height
        If Fenster.Width > Bildschirm.Width Then Fenster.Width = Bildschirm.Width
        If Fenster.Bottom > Bildschirm.Bottom Then Fenster.Y = Bildschirm.Bottom - Fenster.Height
        If Fenster.Right > Bildschirm.Right Then Fenster.X = Bildschirm.Right - Fenster.Width
        If Fenster.Top < Bildschirm.Top Then Fenster.Y = Bildschirm.Top
        If Fenster.Left < Bildschirm.Left Then Fenster.X = Bildschirm.Left
        Return Fenster
    End Function

    Public Shared Function GetUrlFromText(ByVal text As String) As String
        Dim treffer As Match
        treffer = Regex.Match(text, "< *((http://|https://|www.)[^>]*)>")
        If treffer.Success Then
            Return treffer.Groups(1).Value
        End If

        treffer = Regex.Match(text, "((http://|https://|www.)[^ \t]*)")
        If treffer.Success Then
            Return treffer.Groups(1).Value
        End If

        Return Nothing
    End Function

End Class
