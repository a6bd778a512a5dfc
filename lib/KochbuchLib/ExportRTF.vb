Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text

''' <summary>
''' Writes the recipes into one RTF document, one recipe a page: name, infos, ingredients,
''' preparation, and the pictures embedded (JPEG and PNG as they are, others as PNG).
''' </summary>
Public Class ExportRTF
    Inherits Export

    ''' <summary>Largest width and height of a picture in the document: 8 cm in twips.</summary>
    Private Const BildMaxTwips As Integer = 4536
    ''' <summary>Twips per pixel at 96 dpi.</summary>
    Private Const TwipsProPixel As Integer = 15

    Public Sub New(kochbuch As KochbuchData, auswahlRezepte As IList(Of Rezept), bilderPfad As String, bilderThumbPfad As String)
        MyBase.New(kochbuch, auswahlRezepte, bilderPfad, bilderThumbPfad)
    End Sub

    ''' <param name="bilderExportieren">embed the pictures</param>
    ''' <param name="onlyFirstPicture">only each recipe's first picture</param>
    ''' <param name="picturesLast">pictures after the preparation, else right below the name</param>
    Public Sub Export(datei As String, bilderExportieren As Boolean, auflösung As Size, qualität As Integer, onlyFirstPicture As Boolean, picturesLast As Boolean)
        Dim rtf As New StringBuilder()
        rtf.Append("{\rtf1\ansi\ansicpg1252\deff0\uc1{\fonttbl{\f0\fswiss\fcharset0 Arial;}}").AppendLine()
        rtf.Append("\viewkind4\pard\plain\f0\fs22").AppendLine()
        For i = 0 To rezepte.Count - 1
            Dim rezept = rezepte(i)
            If i > 0 Then rtf.Append("\page").AppendLine()
            rtf.Append("{\pard\keepn\sa120\b\fs36 ").Append(RtfText(rezept.Name)).Append("\par}").AppendLine()
            For Each info In Infos(rezept)
                rtf.Append("{\pard\sa40\fs20{\b ").Append(RtfText(info.Key)).Append("} ").Append(String.Join("\line ", Zeilen(info.Value).Select(AddressOf RtfText))).Append("\par}").AppendLine()
            Next
            Dim gezeigt = If(Not bilderExportieren, New List(Of String), If(onlyFirstPicture, rezept.Bilder.Take(1).ToList, rezept.Bilder))
            If Not picturesLast Then Bilder(rtf, gezeigt, auflösung, qualität)
            Abschnitt(rtf, Text("Zutaten"), rezept.Zutaten)
            Abschnitt(rtf, Text("Zubereitung"), rezept.Zubereitung)
            If picturesLast Then Bilder(rtf, gezeigt, auflösung, qualität)
        Next
        rtf.Append("}").AppendLine()
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(datei)))
        File.WriteAllText(datei, rtf.ToString(), Encoding.ASCII)
        exportDatei = datei
    End Sub

    ''' <summary>
    ''' A heading and the text below it, a paragraph a line; nothing for an empty text.
    ''' </summary>
    Private Shared Sub Abschnitt(rtf As StringBuilder, überschrift As String, inhalt As String)
        If inhalt.Trim.Length = 0 Then Return
        rtf.Append("{\pard\keepn\sb240\sa80\b\fs26 ").Append(RtfText(überschrift)).Append("\par}").AppendLine()
        For Each zeile In Zeilen(inhalt)
            rtf.Append("{\pard\sa20 ").Append(RtfText(zeile)).Append("\par}").AppendLine()
        Next
    End Sub

    ''' <summary>
    ''' The pictures, each shrunk into 8 x 8 cm, in one paragraph.
    ''' </summary>
    Private Sub Bilder(rtf As StringBuilder, namen As IList(Of String), auflösung As Size, qualität As Integer)
        Dim teile As New List(Of String)
        For Each name In namen
            Dim daten = BildDaten(name, auflösung, qualität)
            If daten Is Nothing Then Continue For
            Dim größe As Size
            Using bild = Image.FromStream(New MemoryStream(daten))
                größe = bild.Size
                If Not IstJpeg(daten) AndAlso Not IstPng(daten) Then daten = Kodieren(bild, ImageFormat.Png, -1)
            End Using
            Dim anzeige As New Size(größe.Width * TwipsProPixel, größe.Height * TwipsProPixel)
            If anzeige.Width > BildMaxTwips OrElse anzeige.Height > BildMaxTwips Then anzeige = ThumbnailImageCreator.FitSizeInSize(anzeige, New Size(BildMaxTwips, BildMaxTwips))
            teile.Add("{\pict" & If(IstJpeg(daten), "\jpegblip", "\pngblip") &
                      "\picw" & größe.Width & "\pich" & größe.Height & "\picwgoal" & anzeige.Width & "\pichgoal" & anzeige.Height & vbCrLf &
                      HexText(daten) & "}")
        Next
        If teile.Count = 0 Then Return
        rtf.Append("{\pard\sb120\sa120 ").Append(String.Join(" ", teile)).Append("\par}").AppendLine()
    End Sub

    ''' <summary>
    ''' The bytes in hexadecimal, 64 bytes a line.
    ''' </summary>
    Private Shared Function HexText(daten As Byte()) As String
        Dim sb As New StringBuilder(daten.Length * 2 + daten.Length \ 32)
        For i = 0 To daten.Length - 1
            sb.Append(daten(i).ToString("x2"))
            If i Mod 64 = 63 Then sb.AppendLine()
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Text for RTF: \ { } escaped, tabs as \tab, every character beyond ASCII as \u.
    ''' </summary>
    Private Shared Function RtfText(text As String) As String
        Dim sb As New StringBuilder(text.Length)
        For Each c In text
            Select Case c
                Case "\"c, "{"c, "}"c
                    sb.Append("\"c).Append(c)
                Case vbTab
                    sb.Append("\tab ")
                Case Else
                    If AscW(c) > 127 Then
                        sb.Append("\u").Append(CShort(If(AscW(c) > 32767, AscW(c) - 65536, AscW(c)))).Append("?"c)
                    ElseIf AscW(c) >= 32 Then
                        sb.Append(c)
                    End If
            End Select
        Next
        Return sb.ToString()
    End Function
End Class
