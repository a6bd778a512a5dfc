Imports System.IO
Imports System.Text

''' <summary>
''' Writes the recipes as one LaTeX document (UTF-8, for pdflatex): a table of contents when
''' there is more than one recipe, then a page per recipe with name, infos, ingredients and
''' preparation. Pictures stay out, so the .tex is complete on its own.
''' </summary>
Public Class ExportLatex
    Inherits Export

    ''' <summary>Characters beyond Latin-1 and Latin Extended-A that inputenc (utf8) knows (VB reads “ and ” as quotes, hence ChrW).</summary>
    Private Const WeitereZeichen As String = "–—‘’‚„•…€" & ChrW(&H201C) & ChrW(&H201D)
    ''' <summary>Characters of Latin Extended-A that it doesn't know.</summary>
    Private Const FehlendeZeichen As String = "ĦħĸĿŀŉŦŧſ"

    Public Sub New(kochbuch As KochbuchData, auswahlRezepte As IList(Of Rezept), bilderPfad As String, bilderThumbPfad As String)
        MyBase.New(kochbuch, auswahlRezepte, bilderPfad, bilderThumbPfad)
    End Sub

    Public Sub Export(datei As String)
        Dim tex As New StringBuilder()
        tex.AppendLine("\documentclass[a4paper,11pt]{article}")
        tex.AppendLine("\usepackage[utf8]{inputenc}")
        tex.AppendLine("\usepackage[T1]{fontenc}")
        tex.AppendLine("\usepackage{lmodern}")
        tex.AppendLine("\usepackage{textcomp}")
        tex.AppendLine("\setlength{\parindent}{0pt}")
        tex.Append("\renewcommand{\contentsname}{").Append(Latex(Text("ExportInhalt"))).AppendLine("}")
        tex.AppendLine("\begin{document}")
        If rezepte.Count > 1 Then tex.AppendLine("\tableofcontents")
        For i = 0 To rezepte.Count - 1
            Dim rezept = rezepte(i)
            If rezepte.Count > 1 Then tex.AppendLine("\clearpage")
            Dim name = Latex(rezept.Name)
            tex.Append("\section*{").Append(name).AppendLine("}")
            tex.Append("\addcontentsline{toc}{section}{").Append(name).AppendLine("}")
            For Each info In Infos(rezept)
                tex.Append("\textbf{").Append(Latex(info.Key)).Append("} ").Append(String.Join("\newline ", Zeilen(info.Value).Select(AddressOf Latex))).AppendLine("\par")
            Next
            Abschnitt(tex, Text("Zutaten"), rezept.Zutaten)
            Abschnitt(tex, Text("Zubereitung"), rezept.Zubereitung)
        Next
        tex.AppendLine("\end{document}")
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(datei)))
        File.WriteAllText(datei, tex.ToString(), New UTF8Encoding(False))
        exportDatei = datei
    End Sub

    ''' <summary>
    ''' A heading and the text below it, a paragraph a line, a small gap for an empty line.
    ''' </summary>
    Private Shared Sub Abschnitt(tex As StringBuilder, überschrift As String, inhalt As String)
        If inhalt.Trim.Length = 0 Then Return
        tex.Append("\subsection*{").Append(Latex(überschrift)).AppendLine("}")
        For Each zeile In Zeilen(inhalt)
            If zeile.Trim.Length = 0 Then
                tex.AppendLine("\medskip")
            Else
                tex.Append(Latex(zeile)).AppendLine("\par")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Text for LaTeX: the special characters escaped, tabs as blanks, characters that inputenc
    ''' doesn't know as "?".
    ''' </summary>
    Private Shared Function Latex(wert As String) As String
        Dim sb As New StringBuilder(wert.Length)
        For Each c In wert
            Select Case c
                Case "\"c : sb.Append("\textbackslash{}")
                Case "{"c, "}"c, "$"c, "&"c, "#"c, "_"c, "%"c : sb.Append("\"c).Append(c)
                Case "~"c : sb.Append("\textasciitilde{}")
                Case "^"c : sb.Append("\textasciicircum{}")
                Case vbTab : sb.Append(" "c)
                Case Else
                    If AscW(c) < 32 OrElse (AscW(c) >= 127 AndAlso AscW(c) < 160) Then
                        ' control characters are left out
                    ElseIf (AscW(c) < &H180 AndAlso FehlendeZeichen.IndexOf(c) < 0) OrElse WeitereZeichen.IndexOf(c) >= 0 Then
                        sb.Append(c)
                    Else
                        sb.Append("?"c)
                    End If
            End Select
        Next
        Return sb.ToString()
    End Function
End Class
