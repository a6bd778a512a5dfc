Imports System.IO
Imports System.IO.Compression

''' <summary>
''' What the files of one import hold, read into a KochbuchData of its own (with keys of its own),
''' and the errors of the files that could not be read. A picture that was found is named by its
''' full path, so the previews show it. Dispose deletes the unpacked zip files.
''' </summary>
Friend Class ImportDaten
    Implements IDisposable

    ''' <summary>
    ''' The endings of the import files: those read from a zip file and from the command line.
    ''' </summary>
    Friend Shared ReadOnly Endungen As String() = {".rez", ".reze", ".mm", ".rk", ".rip", ".rbk", ".xml", ".mxp", ".zip"}

    Friend ReadOnly Property Data As New KochbuchData
    Friend ReadOnly Property Fehler As New Text.StringBuilder
    ''' <summary>
    ''' Set when the categories of Meal-Master and RezKonv recipes are read.
    ''' </summary>
    Friend ReadOnly Property RkMmKategorien As Boolean
    Private ReadOnly sonderzeichen As Boolean
    Private ReadOnly tempOrdner As New List(Of String)

    Friend Sub New(rkmmKategorien As Boolean, sonderzeichen As Boolean)
        Me.RkMmKategorien = rkmmKategorien
        Me.sonderzeichen = sonderzeichen
    End Sub

    ''' <summary>
    ''' Reads each file; one that can't be read is named in Fehler.
    ''' </summary>
    Friend Sub LeseDateien(dateien As IEnumerable(Of String))
        For Each datei In dateien
            Try
                LeseDatei(datei)
            Catch ex As Exception
                Fehler.AppendLine(Path.GetFileName(datei) & ": " & ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Reads the file by its content: the program's own SQLite files, zip files, XML, and the text
    ''' formats (Regi Dean's Recipes by the ending .rip or .rbk). Throws when nothing can be read.
    ''' </summary>
    Private Sub LeseDatei(datei As String)
        Dim kopf(14) As Byte
        Dim länge As Integer
        Using f = File.OpenRead(datei)
            länge = f.Read(kopf, 0, kopf.Length)
        End Using
        Dim anfang = Text.Encoding.ASCII.GetString(kopf, 0, länge)
        Dim vorher = Data.Rezepte.Count + Data.Menüs.Count
        If anfang = "SQLite format 3" Then
            LeseKochbuch(datei)
            Return
        ElseIf anfang.StartsWith("PK") AndAlso LeseZip(datei) Then
            Return
        End If
        Dim inhalt = LeseText(datei)
        Dim endung = Path.GetExtension(datei).ToLowerInvariant
        If inhalt.TrimStart.StartsWith("<") Then
            ImportXml.Lese(inhalt, Me, Path.GetDirectoryName(Path.GetFullPath(datei)))
        ElseIf endung = ".rip" OrElse endung = ".rbk" Then
            ImportText.LeseRegiDean(inhalt, Me)
        Else
            ImportText.LeseMealMasterRezKonv(inhalt, Me)
            ImportText.LeseMasterCook(inhalt, Me)
        End If
        If Data.Rezepte.Count + Data.Menüs.Count = vorher Then Throw New FormatException(KochbuchManager.Übersetzen.Translate("ImportFormatUnbekannt"))
    End Sub

    ''' <summary>
    ''' The text of the file: UTF-8, or else Windows-1252 as the older programs wrote it.
    ''' </summary>
    Private Shared Function LeseText(datei As String) As String
        Dim bytes = File.ReadAllBytes(datei)
        Dim inhalt As String
        Try
            inhalt = New Text.UTF8Encoding(False, True).GetString(bytes)
        Catch ex As ArgumentException
            inhalt = Text.Encoding.GetEncoding(1252).GetString(bytes)
        End Try
        Return inhalt.TrimStart(ChrW(&HFEFF))
    End Function

    ''' <summary>
    ''' A cookbook (.rez) or export file (.reze): recipes, categories and menus, read from a copy so
    ''' the file itself stays untouched. The pictures are looked for in "[name] RezepteBilder",
    ''' "RezepteBilder" and the folder of the file.
    ''' </summary>
    Private Sub LeseKochbuch(datei As String)
        Dim gelesen As New KochbuchData
        Dim menüs As Menüs
        Dim kopie = Path.GetTempFileName()
        Try
            File.Copy(datei, kopie, True)
            Database.LoadKochbuch(kopie, gelesen)
            menüs = Database.LoadMenüs(kopie)
        Finally
            File.Delete(kopie)
        End Try

        Dim ordner = Path.GetDirectoryName(Path.GetFullPath(datei))
        Dim bilder = {Path.Combine(ordner, Path.GetFileNameWithoutExtension(datei) & " RezepteBilder"), Path.Combine(ordner, "RezepteBilder"), ordner}
        Dim kategorieKeys As New Dictionary(Of Integer, Integer)
        For Each k In gelesen.Kategorien
            kategorieKeys(k.Key) = KategorieKey(k.Name, k.Beschreibung)
        Next
        Dim rezeptKeys As New Dictionary(Of Integer, Integer)
        For Each r In gelesen.Rezepte.Values
            Dim neu = r.Clone
            neu.Key = 0
            neu.Kategorien.Clear()
            neu.Kategorien.UnionWith(r.Kategorien.Where(Function(k) kategorieKeys.ContainsKey(k)).Select(Function(k) kategorieKeys(k)))
            BilderSuchen(neu, bilder)
            Data.AddRecipe(neu)
            rezeptKeys(r.Key) = neu.Key
        Next
        For Each m In menüs
            Dim menü = m.Clone
            For Each punkt In menü.Menüpunkte
                For i = 0 To punkt.Rezepte.Count - 1
                    Dim key As Integer
                    If Not rezeptKeys.TryGetValue(punkt.Rezepte(i).Key, key) Then key = -1
                    punkt.Rezepte(i) = New MenüRezept(punkt.Rezepte(i).Name, key)
                Next
            Next
            Data.Menüs.Add(menü)
        Next
    End Sub

    ''' <summary>
    ''' Unpacks the zip file into a temporary folder and reads every file in it that has an ending
    ''' of the import formats; the pictures are found beside them. False when it holds none.
    ''' </summary>
    Private Function LeseZip(datei As String) As Boolean
        Dim ziel = Path.Combine(Path.GetTempPath(), "KochbuchImport " & Guid.NewGuid.ToString("N"))
        tempOrdner.Add(ziel)
        ZipFile.ExtractToDirectory(datei, ziel)
        Dim gefunden = False
        For Each eintrag In Directory.GetFiles(ziel, "*", SearchOption.AllDirectories)
            If Not Endungen.Contains(Path.GetExtension(eintrag).ToLowerInvariant) Then Continue For
            gefunden = True
            Try
                LeseDatei(eintrag)
            Catch ex As Exception
                Fehler.AppendLine(Path.GetFileName(datei) & ", " & eintrag.Substring(ziel.Length + 1) & ": " & ex.Message)
            End Try
        Next
        Return gefunden
    End Function

    ''' <summary>
    ''' The key of the category of that name, which is added when missing.
    ''' </summary>
    Friend Function KategorieKey(name As String, beschreibung As String) As Integer
        Dim index = Data.Kategorien.IndexOfName(name)
        If index >= 0 Then Return Data.Kategorien(index).Key
        Dim kategorie As New Kategorie(name, beschreibung)
        Data.AddCategory(kategorie, Data.Kategorien.Count)
        Return kategorie.Key
    End Function

    ''' <summary>
    ''' Adds a recipe of a foreign format with the categories of these names; its pictures lie in
    ''' the folder given. With the sonderzeichen flag the texts get the special characters.
    ''' </summary>
    Friend Sub Add(rezept As Rezept, kategorien As IEnumerable(Of String), Optional bilderOrdner As String = Nothing)
        If sonderzeichen Then
            For i = 0 To SonderZeichenErsetzen.SonderS.Length - 1
                Dim s = SonderZeichenErsetzen.SonderS(i), z = SonderZeichenErsetzen.SonderZ(i)
                rezept.Name = rezept.Name.Replace(s, z)
                rezept.Zutaten = rezept.Zutaten.Replace(s, z)
                rezept.Zubereitung = rezept.Zubereitung.Replace(s, z)
                rezept.Anmerkung = rezept.Anmerkung.Replace(s, z)
            Next
        End If
        For Each name In kategorien
            If name.Trim.Length > 0 Then rezept.Kategorien.Add(KategorieKey(name.Trim, String.Empty))
        Next
        If bilderOrdner IsNot Nothing Then BilderSuchen(rezept, {bilderOrdner})
        Data.AddRecipe(rezept)
    End Sub

    ''' <summary>
    ''' Names each picture of the recipe that is found in one of the folders by its full path, the
    ''' others by their file name only.
    ''' </summary>
    Private Shared Sub BilderSuchen(rezept As Rezept, ordner As String())
        For i = 0 To rezept.Bilder.Count - 1
            rezept.Bilder(i) = Path.GetFileName(rezept.Bilder(i))
            For Each o In ordner
                Dim datei = Path.Combine(o, rezept.Bilder(i))
                If File.Exists(datei) Then
                    rezept.Bilder(i) = datei
                    Exit For
                End If
            Next
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each ordner In tempOrdner
            Try
                Directory.Delete(ordner, True)
            Catch
            End Try
        Next
    End Sub
End Class
