Imports System.Drawing
Imports System.IO

''' <summary>
''' Writes the cookbook export file (.reze), which the program's import reads back.
''' </summary>
''' <remarks>
''' The .reze is one SQLite file as Database writes it: the recipe tables (the recipes, the
''' categories they use, or all categories for the whole cookbook, no sync account) and, when asked,
''' the menu tables. The pictures go into the folder "[export name] RezepteBilder" beside it, their
''' thumbnails into its sub-folder "thumb". As zip, the file holds "[export name].reze" and the
''' picture folder under the same names.
''' </remarks>
Public Class ExportReze
    Inherits Export

    Private ReadOnly ganzesKochbuch As Boolean

    Public Sub New(kochbuch As KochbuchData, auswahlRezepte As IList(Of Rezept), bilderPfad As String, bilderThumbPfad As String)
        MyBase.New(kochbuch, auswahlRezepte, bilderPfad, bilderThumbPfad)
        ganzesKochbuch = auswahlRezepte Is Nothing
    End Sub

    ''' <summary>
    ''' Writes datei (.reze, or .zip when zip is set). Throws SaveKochbuchException on failure.
    ''' </summary>
    Public Sub ExportReze(datei As String, menüsExportieren As Boolean, bilderExportieren As Boolean, auflösung As Size, qualität As Integer, zip As Boolean)
        Try
            Dim name = Path.GetFileNameWithoutExtension(datei)
            Dim bilderOrdner = name & " RezepteBilder"
            ' The proposed folder (the desktop) may not exist yet.
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(datei)))
            Dim auszug As New KochbuchData
            For Each k In kochbuch.Kategorien
                If ganzesKochbuch OrElse rezepte.Any(Function(r) r.Kategorien.Contains(k.Key)) Then
                    auszug.AddCategory(k, auszug.Kategorien.Count)
                End If
            Next

            Dim temp = Path.GetTempFileName()
            Try
                Database.SaveKochbuch(temp, auszug, rezepte)
                If menüsExportieren Then Database.SaveMenüs(temp, kochbuch.Menüs)
                If zip Then
                    Using ziel As New Ziel(datei, True)
                        ziel.Schreiben(name & ".reze", File.ReadAllBytes(temp))
                        If bilderExportieren Then BilderSchreiben(ziel, bilderOrdner & "/", auflösung, qualität)
                    End Using
                Else
                    File.WriteAllBytes(datei, File.ReadAllBytes(temp))
                    If bilderExportieren Then
                        Using ziel As New Ziel(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(datei)), bilderOrdner), False)
                            BilderSchreiben(ziel, String.Empty, auflösung, qualität)
                        End Using
                    End If
                End If
            Finally
                File.Delete(temp)
            End Try
            exportDatei = datei
        Catch ex As Exception When Not TypeOf ex Is SaveKochbuchException
            Throw New SaveKochbuchException(ex.Message, ex)
        End Try
    End Sub

    Private Sub BilderSchreiben(ziel As Ziel, ordner As String, auflösung As Size, qualität As Integer)
        For Each name In BildNamen()
            Dim daten = BildDaten(name, auflösung, qualität)
            If daten Is Nothing Then Continue For
            ziel.Schreiben(ordner & name, daten)
            Dim thumb = Path.Combine(bilderThumbPfad, name)
            If File.Exists(thumb) Then ziel.Schreiben(ordner & "thumb/" & name, File.ReadAllBytes(thumb))
        Next
    End Sub
End Class
