Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net
Imports System.Text

''' <summary>
''' Writes a web site: index.htm with the heading, an optional table of contents and a section per
''' recipe; pictures in the sub-folder "Bilder" (thumbnails in "Bilder/Vorschau"). As zip, all of it
''' goes into "Kochbuch Webseite.zip" in the folder.
''' </summary>
Public Class ExportHtml
    Inherits Export

    Private Const ZipName As String = "Kochbuch Webseite.zip"
    Private Shared ReadOnly VorschauGröße As New Size(200, 200)

    Public Sub New(kochbuch As KochbuchData, auswahlRezepte As IList(Of Rezept), bilderPfad As String, bilderThumbPfad As String)
        MyBase.New(kochbuch, auswahlRezepte, bilderPfad, bilderThumbPfad)
    End Sub

    ''' <param name="bilder">thumbnails of the pictures</param>
    ''' <param name="großeBilder">the thumbnails link the pictures (shrunk by auflösung and qualität)</param>
    Public Sub ExportHTML(zielOrdner As String, überschrift As String, inhaltsverzeichnis As Boolean, bilder As Boolean, großeBilder As Boolean, qualität As Integer, auflösung As Size, zip As Boolean)
        Directory.CreateDirectory(zielOrdner)
        Dim datei = Path.Combine(zielOrdner, If(zip, ZipName, "index.htm"))
        Using ziel As New Ziel(If(zip, datei, zielOrdner), zip)
            Dim html As New StringBuilder()
            html.AppendLine("<!DOCTYPE html>")
            html.AppendLine("<html><head><meta charset=""utf-8"">")
            html.Append("<title>").Append(HtmlText(überschrift)).AppendLine("</title>")
            html.AppendLine("<style>body{font-family:sans-serif;max-width:50em;margin:auto;padding:1em} .rezept{border-top:1px solid #ccc;margin-top:2em} " &
                            ".bilder img{margin:0 .5em .5em 0;border:1px solid #ccc} .infos th{text-align:left;font-weight:normal;color:#555;padding-right:1em;vertical-align:top}</style>")
            html.AppendLine("</head><body>")
            html.Append("<h1>").Append(HtmlText(überschrift)).AppendLine("</h1>")
            If inhaltsverzeichnis Then
                html.Append("<h2>").Append(HtmlText(Text("ExportInhalt"))).AppendLine("</h2><ul class=""inhalt"">")
                For i = 0 To rezepte.Count - 1
                    html.Append("<li><a href=""#rezept").Append(i + 1).Append(""">").Append(HtmlText(rezepte(i).Name)).AppendLine("</a></li>")
                Next
                html.AppendLine("</ul>")
            End If

            Dim geschrieben As New HashSet(Of String)
            For i = 0 To rezepte.Count - 1
                Dim rezept = rezepte(i)
                html.Append("<div class=""rezept"" id=""rezept").Append(i + 1).Append("""><h2>").Append(HtmlText(rezept.Name)).AppendLine("</h2>")
                If bilder Then html.Append(BilderHtml(ziel, rezept, großeBilder, auflösung, qualität, geschrieben))
                Dim infos = Me.Infos(rezept)
                If infos.Count > 0 Then
                    html.AppendLine("<table class=""infos"">")
                    For Each info In infos
                        html.Append("<tr><th>").Append(HtmlText(info.Key)).Append("</th><td>").Append(HtmlText(info.Value)).AppendLine("</td></tr>")
                    Next
                    html.AppendLine("</table>")
                End If
                Abschnitt(html, Text("Zutaten"), rezept.Zutaten)
                Abschnitt(html, Text("Zubereitung"), rezept.Zubereitung)
                html.AppendLine("</div>")
            Next
            html.AppendLine("</body></html>")
            ziel.Schreiben("index.htm", New UTF8Encoding(False).GetBytes(html.ToString()))
        End Using
        exportDatei = datei
    End Sub

    ''' <summary>
    ''' Writes the thumbnails (and the large pictures) of the recipe once each and gives the
    ''' paragraph that shows them.
    ''' </summary>
    Private Function BilderHtml(ziel As Ziel, rezept As Rezept, großeBilder As Boolean, auflösung As Size, qualität As Integer, geschrieben As HashSet(Of String)) As String
        Dim html As New StringBuilder()
        Dim erzeuger As New ThumbnailImageCreator(False, Color.White)
        For Each name In rezept.Bilder
            Dim datei = Path.Combine(bilderPfad, name)
            If Not File.Exists(datei) Then Continue For
            Dim vorschau = "Bilder/Vorschau/" & name & ".jpg"
            Dim groß = "Bilder/" & name
            If geschrieben.Add(name) Then
                Using bild = erzeuger.CreateThumbnail(datei, VorschauGröße)
                    ziel.Schreiben(vorschau, Kodieren(bild, ImageFormat.Jpeg, -1))
                End Using
                If großeBilder Then ziel.Schreiben(groß, BildDaten(name, auflösung, qualität))
            End If
            Dim img = "<img src=""" & Adresse(vorschau) & """ alt=""" & HtmlText(rezept.Name) & """>"
            html.Append(If(großeBilder, "<a href=""" & Adresse(groß) & """>" & img & "</a>", img))
        Next
        If html.Length = 0 Then Return String.Empty
        Return "<p class=""bilder"">" & html.ToString() & "</p>" & vbCrLf
    End Function

    ''' <summary>
    ''' A heading and the text below it, its lines kept; nothing for an empty text.
    ''' </summary>
    Private Shared Sub Abschnitt(html As StringBuilder, überschrift As String, inhalt As String)
        If inhalt.Trim.Length = 0 Then Return
        html.Append("<h3>").Append(HtmlText(überschrift)).AppendLine("</h3>")
        html.Append("<p>").Append(String.Join("<br>" & vbCrLf, Zeilen(inhalt).Select(AddressOf HtmlText))).AppendLine("</p>")
    End Sub

    Private Shared Function HtmlText(text As String) As String
        Return WebUtility.HtmlEncode(text)
    End Function

    ''' <summary>
    ''' A relative path as it goes into href or src: each part escaped.
    ''' </summary>
    Private Shared Function Adresse(pfad As String) As String
        Return String.Join("/", pfad.Split("/"c).Select(AddressOf Uri.EscapeDataString))
    End Function
End Class
