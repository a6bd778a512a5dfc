Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.IO.Compression

Public Class SaveKochbuchException
    Inherits Exception

    Public Sub New(message As String, Optional inner As Exception = Nothing)
        MyBase.New(message, inner)
    End Sub
End Class

''' <summary>
''' What the exports share: the recipes (auswahlRezepte, or the whole cookbook when Nothing), the
''' picture folders, the pictures as exported and the e-mail of the written file.
''' </summary>
''' <remarks>
''' The e-mail goes to the desktop's mail program through xdg-email (package xdg-utils), which
''' hands a mailto: address with the body and the file as attachment to the program registered
''' for mailto:. stubs/Mail holds a stand-in for runs here.
''' </remarks>
Public MustInherit Class Export
    ''' <summary>Largest export file IsEmailSizeOk accepts: 5 MB.</summary>
    Private Const EmailMaxGröße As Long = 5 * 1024 * 1024
    ''' <summary>How long SendEmail waits for the mail program to take the mail.</summary>
    Private Const EmailWarteZeit As Integer = 10000

    Protected ReadOnly kochbuch As KochbuchData
    Protected ReadOnly rezepte As IList(Of Rezept)
    Protected ReadOnly bilderPfad, bilderThumbPfad As String
    ''' <summary>
    ''' The file the export wrote last: GetExportSize measures it and SendEmail attaches it.
    ''' </summary>
    Protected exportDatei As String

    Protected Sub New(kochbuch As KochbuchData, auswahlRezepte As IList(Of Rezept), bilderPfad As String, bilderThumbPfad As String)
        Me.kochbuch = kochbuch
        rezepte = If(auswahlRezepte, kochbuch.Rezepte.Values.ToList)
        Me.bilderPfad = bilderPfad
        Me.bilderThumbPfad = bilderThumbPfad
    End Sub

    ''' <summary>
    ''' Bytes of the pictures of the recipes in the picture folder, each picture once; with
    ''' bigPictures = False also of their thumbnails, which the .reze export carries along.
    ''' </summary>
    Public Function GetPictureSize(bigPictures As Boolean) As Long
        Dim summe As Long = 0
        For Each name In BildNamen()
            summe += DateiGröße(Path.Combine(bilderPfad, name))
            If Not bigPictures Then summe += DateiGröße(Path.Combine(bilderThumbPfad, name))
        Next
        Return summe
    End Function

    Public Function IsEmailSizeOk() As Boolean
        Return GetExportSize() <= EmailMaxGröße
    End Function

    ''' <summary>
    ''' Bytes of the file written by the last export, 0 before.
    ''' </summary>
    Public Function GetExportSize() As Long
        If exportDatei Is Nothing Then Return 0
        Return DateiGröße(exportDatei)
    End Function

    ''' <summary>
    ''' Hands the exported file with the body text to the desktop's mail program (xdg-email).
    ''' Throws SaveKochbuchException when it can't be started or refuses the mail.
    ''' </summary>
    Public Sub SendEmail(body As String)
        Try
            Dim start As New ProcessStartInfo("xdg-email", "--utf8 --body " & ShellArgument(body) & " --attach " & ShellArgument(exportDatei)) With {.UseShellExecute = False}
            Using programm = Process.Start(start)
                ' A mail program that stays open with the new mail is fine; one that ends at once
                ' tells by its exit code whether it took the mail.
                If programm.WaitForExit(EmailWarteZeit) AndAlso programm.ExitCode <> 0 Then
                    Throw New SaveKochbuchException(Text("EmailFehler", programm.ExitCode))
                End If
            End Using
        Catch ex As Exception When Not TypeOf ex Is SaveKochbuchException
            Throw New SaveKochbuchException(Text("EmailFehler", ex.Message), ex)
        End Try
    End Sub

    ''' <summary>
    ''' The argument quoted for the command line as Mono splits it on Linux (shell rules).
    ''' </summary>
    Private Shared Function ShellArgument(wert As String) As String
        Return "'" & If(wert, String.Empty).Replace("'", "'\''") & "'"
    End Function

    ''' <summary>
    ''' The names of the recipes' pictures, each once, in recipe order.
    ''' </summary>
    Protected Function BildNamen() As IEnumerable(Of String)
        Return rezepte.SelectMany(Function(r) r.Bilder).Distinct(StringComparer.Ordinal)
    End Function

    Private Shared Function DateiGröße(datei As String) As Long
        Return If(File.Exists(datei), New FileInfo(datei).Length, 0)
    End Function

    ''' <summary>
    ''' The picture's bytes as exported, Nothing when its file is missing. A JPEG picture is shrunk
    ''' into auflösung (Size.Empty keeps its size) and saved again with the JPEG quality qualität
    ''' (-1 keeps the encoder's default), unless both are left as they are or the result is not
    ''' smaller; other pictures keep their bytes.
    ''' </summary>
    Protected Function BildDaten(name As String, auflösung As Size, qualität As Integer) As Byte()
        Dim datei = Path.Combine(bilderPfad, name)
        If Not File.Exists(datei) Then Return Nothing
        Dim daten = File.ReadAllBytes(datei)
        If Not IstJpeg(daten) OrElse (qualität < 0 AndAlso auflösung.IsEmpty) Then Return daten
        Using bild = New ThumbnailImageCreator(False, Color.White).CreateThumbnail(datei, auflösung)
            Dim neu = Kodieren(bild, ImageFormat.Jpeg, qualität)
            Return If(neu.Length < daten.Length, neu, daten)
        End Using
    End Function

    Protected Shared Function IstJpeg(daten As Byte()) As Boolean
        Return daten.Length > 2 AndAlso daten(0) = &HFF AndAlso daten(1) = &HD8
    End Function

    Protected Shared Function IstPng(daten As Byte()) As Boolean
        Return daten.Length > 4 AndAlso daten(0) = &H89 AndAlso daten(1) = &H50 AndAlso daten(2) = &H4E AndAlso daten(3) = &H47
    End Function

    ''' <summary>
    ''' The image in the given format; for JPEG with the quality qualität (0 to 100, -1 the
    ''' encoder's default).
    ''' </summary>
    Protected Shared Function Kodieren(bild As Image, format As ImageFormat, qualität As Integer) As Byte()
        Using speicher As New MemoryStream()
            If format.Equals(ImageFormat.Jpeg) AndAlso qualität >= 0 Then
                Dim codec = ImageCodecInfo.GetImageEncoders().First(Function(c) c.FormatID = ImageFormat.Jpeg.Guid)
                Using parameter As New EncoderParameters(1)
                    parameter.Param(0) = New EncoderParameter(Encoder.Quality, CLng(Math.Min(100, qualität)))
                    bild.Save(speicher, codec, parameter)
                End Using
            Else
                bild.Save(speicher, format)
            End If
            Return speicher.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' The text of key in the program's language.
    ''' </summary>
    Protected Shared Function Text(key As String, ParamArray werte As Object()) As String
        If KochbuchManager.Übersetzen Is Nothing Then Return key
        Return KochbuchManager.Übersetzen.Translate(key, werte)
    End Function

    ''' <summary>
    ''' The recipe's infos that are set, as label and text, in the order the print shows them.
    ''' </summary>
    Protected Function Infos(rezept As Rezept) As List(Of KeyValuePair(Of String, String))
        Dim liste As New List(Of KeyValuePair(Of String, String))
        Dim neu = Sub(label As String, wert As String)
                      If wert.Trim.Length > 0 Then liste.Add(New KeyValuePair(Of String, String)(label, wert.Trim))
                  End Sub
        neu(Text("Personenanzahl"), rezept.Personenzahl)
        neu(Text("Vorbereitungszeit"), rezept.Zubereitungszeit)
        neu(Text("Kochzeit"), rezept.Kochzeit)
        If rezept.Bewertung > 0 Then neu(Text("Bewertung"), Text("Bewertung" & rezept.Bewertung) & " (" & rezept.Bewertung & "/5)")
        If rezept.Schwierigkeitsgrad > 0 Then neu(Text("Schwierigkeitsgrad"), Text("Schwierigkeit" & rezept.Schwierigkeitsgrad) & " (" & rezept.Schwierigkeitsgrad & "/5)")
        neu(Text("Kategorien"), kochbuch.GetCategoryNamesJoined(rezept.Kategorien))
        neu(Text("Quelle") & ":", rezept.Quelle)
        neu(Text("Anmerkung"), rezept.Anmerkung)
        Return liste
    End Function

    ''' <summary>
    ''' The lines of a recipe text, without the line break characters.
    ''' </summary>
    Protected Shared Function Zeilen(text As String) As String()
        Return text.TrimEnd().Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ChrW(10))
    End Function

    ''' <summary>
    ''' Where an export puts its files: into a folder, or into a zip file under the same paths.
    ''' </summary>
    Protected NotInheritable Class Ziel
        Implements IDisposable

        Private ReadOnly ordner As String
        Private ReadOnly archiv As ZipArchive

        ''' <param name="pfad">the folder, or the zip file (it is written anew)</param>
        Public Sub New(pfad As String, alsZip As Boolean)
            If alsZip Then
                archiv = New ZipArchive(File.Create(pfad), ZipArchiveMode.Create)
            Else
                ordner = pfad
            End If
        End Sub

        ''' <param name="relativerPfad">parts separated by "/"</param>
        Public Sub Schreiben(relativerPfad As String, daten As Byte())
            If archiv IsNot Nothing Then
                Using eintrag = archiv.CreateEntry(relativerPfad).Open()
                    eintrag.Write(daten, 0, daten.Length)
                End Using
            Else
                Dim datei = Path.Combine(ordner, relativerPfad.Replace("/"c, Path.DirectorySeparatorChar))
                Directory.CreateDirectory(Path.GetDirectoryName(datei))
                File.WriteAllBytes(datei, daten)
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            archiv?.Dispose()
        End Sub
    End Class
End Class
