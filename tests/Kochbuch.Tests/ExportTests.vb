Imports System.Drawing.Imaging
Imports System.IO
Imports System.IO.Compression
Imports ValdaVio.Kochbuch
Imports ValdaVio.KochbuchLib
Imports Xunit

''' <summary>
''' Exports through the dialogs and through the export classes, then checks the written files: .reze
''' with its pictures folder and a read-back, RTF, HTML, LaTeX, email with a zip, JPEG compression,
''' and the proposed path.
''' </summary>
Public Class ExportTests
    ''' <summary>
    ''' A cookbook as the program holds it: three recipes in two categories, the first with a
    ''' large JPEG and a PNG picture, the second with a JPEG, and a menu. The first two are on the
    ''' print list.
    ''' </summary>
    Private Shared Function Kochbuch() As KochbuchManager
        ' Starten's folder ends in a separator, since file names are appended to it with &.
        Dim ordner = Starten()
        Dim e = mdlKochbuch.Einstellungen
        Dim manager As New KochbuchManager(e.KochbuchDateiPfad, e.KochbuchMenüsPfad, e.KochbuchBackupPfad, e.KochbuchBilderPfad, e.KochbuchBilderThumbPfad)
        manager.LoadFiles(False)
        Dim k1 = manager.Data.Kategorien(0).Key, k2 = manager.Data.Kategorien(1).Key
        ' The name holds &, { } and %, and the ingredients hold Ä. The RTF and LaTeX tests check
        ' how these are escaped.
        Dim a As New Rezept With {.Name = "Apfelkuchen & Co {100%}", .Zutaten = "500 g Äpfel" & vbCrLf & "200 g Mehl", .Zubereitung = "Äpfel schälen." & vbCrLf & vbCrLf & "Backen: 45 min bei 180 °C.", .Personenzahl = "4", .Bewertung = 4}
        ' The _ and ~ in the preparation text are checked in the LaTeX output.
        Dim b As New Rezept With {.Name = "Brot", .Zutaten = "1 kg Mehl", .Zubereitung = "Kneten_und~backen", .Quelle = "Oma"}
        Dim c As New Rezept With {.Name = "Suppe", .Zutaten = "Wasser", .Zubereitung = "Kochen"}
        a.Kategorien.Add(k1) : b.Kategorien.Add(k1) : c.Kategorien.Add(k2)
        ' The 1600 × 1200 JPEG is large enough to be shrunk by compression, the PNG is meant to
        ' stay unchanged, and Brot.jpg is a second JPEG.
        manager.AddPicture(Bild(ordner & "Apfel.jpg", 1600, 1200, ImageFormat.Jpeg), a.Bilder, -1)
        manager.AddPicture(Bild(ordner & "Apfel Stück.png", 300, 200, ImageFormat.Png), a.Bilder, -1)
        manager.AddPicture(Bild(ordner & "Brot.jpg", 800, 600, ImageFormat.Jpeg), b.Bilder, -1)
        manager.ExecuteCommand(New AddRezepte(New List(Of Rezept) From {a, b, c}, Nothing))
        ' The menu points at Suppe, which is not on the print list. It is read back by name after
        ' the .reze round trip.
        Dim menü As New Menü("Sonntag", "Mittagessen")
        menü.AddRezeptToMenüPunkt(New MenüRezept(c.Name, c.Key), "Vorspeise")
        manager.Data.Menüs.Add(menü)
        ' Only the first two recipes go on the print list, so list exports hold Apfelkuchen and
        ' Brot.
        manager.recipeBox.AddToRecipeBox(New List(Of Integer) From {a.Key, b.Key})
        Return manager
    End Function

    Private Shared Function Bild(datei As String, breite As Integer, höhe As Integer, format As ImageFormat) As String
        Using bmp As New Bitmap(breite, höhe)
            ' Only every fourth pixel is coloured, from a pattern of x and y, so the images are
            ' not uniform and the JPEGs have real content. Mod 256 keeps each channel in range; x
            ' Xor y exceeds 255 for larger coordinates. For example, (4, 8) gives (132, 32, 12).
            For x = 0 To breite - 1 Step 4
                For y = 0 To höhe - 1 Step 4
                    bmp.SetPixel(x, y, Color.FromArgb((x * 7 + y * 13) Mod 256, (x * y) Mod 256, (x Xor y) Mod 256))
                Next
            Next
            bmp.Save(datei, format)
        End Using
        Return datei
    End Function

    ''' <summary>
    ''' Shows the dialog, clicks Exportieren and waits until it closes with OK or the time is up;
    ''' message boxes that come up get the answer. Gives the texts of the message boxes.
    ''' </summary>
    Private Shared Function Exportieren(dialog As Form, Optional antwort As DialogResult = DialogResult.OK, Optional sekunden As Integer = 30) As List(Of String)
        Dim texte As New List(Of String)
        ' Every 50 ms, open message boxes are found by type name. Each text is recorded once, and
        ' the box gets the given answer, which closes it.
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       For Each f In Application.OpenForms.Cast(Of Form).ToList
                                           ' A text already recorded is skipped, so each message
                                           ' appears once in the returned list.
                                           If f.GetType.Name = "MessageBoxForm" AndAlso Not texte.Contains(Feld(Of String)(f, "msgbox_text")) Then
                                               texte.Add(Feld(Of String)(f, "msgbox_text"))
                                               f.DialogResult = antwort
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            dialog.Show()
            ' The click can wait on a modal message box; the timer still ticks during it and
            ' answers the box.
            Klicken(dialog, "cmdExport_Click")
            Dim ende = Date.Now.AddSeconds(sekunden)
            ' Dialogs that never close with OK, such as on a blank name, just run until the
            ' deadline, which is why those tests pass sekunden:=1.
            While dialog.DialogResult <> DialogResult.OK AndAlso Date.Now < ende
                Warten(50)
            End While
            ' A last pause lets message boxes that appear after closing still be answered and
            ' recorded.
            Warten(200)
        End Using
        Return texte
    End Function

    Private Shared Function Erfolgreich() As String
        ' The expected success text goes through the same translation, so the check holds in any
        ' language.
        Return mdlKochbuch.Übersetzen.Translate("ExportErfolgreich")
    End Function

    <Fact>
    Public Sub J17_ExportRezeDerDrucklisteMitBildernUndMenüs()
        Using manager = Kochbuch()
            ' A desktop folder that doesn't exist yet, as on a fresh home.
            Dim datei = Path.Combine(NeuerOrdner(), "Desktop", "Druckliste.reze")
            Using dialog As New frmExport(manager.recipeBox.GetRecipeBoxRecipes(), manager.Data)
                Feld(Of ComboBox)(dialog, "cmbDatei").Text = datei
                Feld(Of CheckBox)(dialog, "chkMenüs").Checked = True
                Feld(Of CheckBox)(dialog, "chkBilder").Checked = True
                ' Exactly one message box, with the success text.
                Assert.Equal({Erfolgreich()}, Exportieren(dialog))
                Assert.Equal(DialogResult.OK, dialog.DialogResult)
            End Using
            ' Pictures go into a folder beside the file, named after the file with "
            ' RezepteBilder" appended.
            Dim bilder = Path.Combine(Path.GetDirectoryName(datei), "Druckliste RezepteBilder")
            Assert.Equal({"Apfel Stück.png", "Apfel.jpg", "Brot.jpg"}, Directory.GetFiles(bilder).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n, StringComparer.Ordinal))
            ' Without compression, the exported JPEG is byte for byte the cookbook's copy.
            Assert.Equal(File.ReadAllBytes(Path.Combine(mdlKochbuch.Einstellungen.KochbuchBilderPfad, "Apfel.jpg")), File.ReadAllBytes(Path.Combine(bilder, "Apfel.jpg")))
            ' The file just written heads the list of recent .reze paths.
            Assert.Equal(datei, mdlKochbuch.Einstellungen.ExportLetztePfadeREZE.First)
        End Using
    End Sub

    <Fact>
    Public Sub ExportRezeUndImportLiestDieselbenRezepteKategorienUndMenüs()
        Using manager = Kochbuch()
            Dim datei = NeuerOrdner() & "Alles.reze"
            Dim export As New ExportReze(manager.Data, manager.recipeBox.GetRecipeBoxRecipes(), mdlKochbuch.Einstellungen.KochbuchBilderPfad, mdlKochbuch.Einstellungen.KochbuchBilderThumbPfad)
            export.ExportReze(datei, True, False, Size.Empty, -1, False)
            ' The exported file is opened as both cookbook and menu file, with fresh folders for
            ' the rest, so only what the export wrote is read.
            Using gelesen As New KochbuchManager(datei, datei, NeuerOrdner(), NeuerOrdner(), NeuerOrdner())
                gelesen.LoadFiles(True)
                Dim original = manager.recipeBox.GetRecipeBoxRecipes()
                Assert.Equal(original.Count, gelesen.Data.Rezepte.Count)
                For Each r In original
                    ' Keys survive the round trip, since every original recipe is found by its key
                    ' and compares equal in content.
                    Assert.True(r.IsContentEqual(gelesen.Data.FindRezeptByKey(r.Key)))
                Next
                ' Only the category the recipes use, and no sync account.
                Assert.Equal({manager.Data.Kategorien(0).Name}, gelesen.Data.Kategorien.Select(Function(k) k.Name))
                Assert.Equal("Sonntag", gelesen.Data.Menüs(0).Name)
                Assert.Equal("Suppe", gelesen.Data.Menüs(0).Menüpunkte(0).Rezepte(0).Name)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ExportRezeUnterEinerDateiWirftSaveKochbuchException()
        Using manager = Kochbuch()
            Dim export As New ExportReze(manager.Data, Nothing, mdlKochbuch.Einstellungen.KochbuchBilderPfad, mdlKochbuch.Einstellungen.KochbuchBilderThumbPfad)
            Dim datei = NeuerOrdner() & "Datei"
            ' A plain file stands where a folder is needed, so writing beneath it must fail with a
            ' SaveKochbuchException that carries a message.
            File.WriteAllText(datei, "")
            Dim fehler = Assert.Throws(Of SaveKochbuchException)(Sub() export.ExportReze(Path.Combine(datei, "a.reze"), False, False, Size.Empty, -1, False))
            Assert.NotEmpty(fehler.Message)
        End Using
    End Sub

    <Fact>
    Public Sub LeererNameOderVorhandeneDateiOhneJaSchreibtNichts()
        Using manager = Kochbuch()
            Dim datei = NeuerOrdner() & "Da.tex"
            File.WriteAllText(datei, "alt")
            Using dialog As New frmExportLatex(manager.Data, Nothing)
                Feld(Of ComboBox)(dialog, "cmbDatei").Text = " "
                ' A blank name shows no message and the dialog does not close.
                Assert.Empty(Exportieren(dialog, sekunden:=1))
                Feld(Of ComboBox)(dialog, "cmbDatei").Text = datei
                ' Answering No to the "file exists" question leaves the dialog enabled and the old
                ' file content unchanged.
                Assert.Equal({mdlKochbuch.Übersetzen.Translate("ExportDateiExisiert")}, Exportieren(dialog, DialogResult.No, 1))
                Assert.True(dialog.Enabled)
            End Using
            Assert.Equal("alt", File.ReadAllText(datei))
        End Using
    End Sub

    <Fact>
    Public Sub J18_ExportRtfMitBildernNachDerZubereitung()
        Using manager = Kochbuch()
            Dim datei = Path.Combine(NeuerOrdner(), "Desktop", "Druckliste.rtf")
            Using dialog As New frmExportRTF(manager.Data, manager.recipeBox.GetRecipeBoxRecipes())
                Feld(Of ComboBox)(dialog, "cmbDatei").Text = datei
                Feld(Of CheckBox)(dialog, "chkBilderExportieren").Checked = True
                Feld(Of CheckBox)(dialog, "chkPicturesLast").Checked = True
                Assert.Equal({Erfolgreich()}, Exportieren(dialog))
            End Using
            Dim rtf = File.ReadAllText(datei)
            Assert.StartsWith("{\rtf1", rtf)
            Assert.Contains("Apfelkuchen & Co \{100%\}", rtf)
            Assert.Contains("500 g \u196?pfel", rtf)
            ' Two JPEGs (Apfel and Brot) and one PNG are embedded. The PNG comes after the
            ' preparation text because pictures are placed last, and one page break separates the
            ' two recipes.
            Assert.Equal(2, CountOf(rtf, "\jpegblip"))
            Assert.Equal(1, CountOf(rtf, "\pngblip"))
            Assert.True(rtf.IndexOf("\pngblip") > rtf.IndexOf("Backen"))
            Assert.Equal(1, CountOf(rtf, "\page"))
        End Using
    End Sub

    Private Shared Function CountOf(text As String, teil As String) As Integer
        ' Removing every occurrence shortens the text by count × length. For example, "\page"
        ' twice in 20 characters leaves 10, and (20 − 10) \ 5 = 2.
        Return (text.Length - text.Replace(teil, "").Length) \ teil.Length
    End Function

    <Fact>
    Public Sub J19_ExportWebseiteMitInhaltVorschauUndGroßenBildern()
        Using manager = Kochbuch()
            Dim ordner = NeuerOrdner() & "Seite"
            Using dialog As New frmExportHTML(manager.Data, New List(Of Rezept)(manager.getSortedRecipes()))
                Feld(Of ComboBox)(dialog, "cmbDatei").Text = ordner
                ' The heading's < and > must come out escaped as &lt; and &gt;.
                Feld(Of TextBox)(dialog, "txtÜberschrift").Text = "Unsere <Rezepte>"
                Feld(Of CheckBox)(dialog, "chkInhaltsverzeichnis").Checked = True
                Feld(Of CheckBox)(dialog, "chkBilder").Checked = True
                Feld(Of CheckBox)(dialog, "chkGroßBilder").Checked = True
                Assert.Equal({Erfolgreich()}, Exportieren(dialog))
            End Using
            Dim html = File.ReadAllText(Path.Combine(ordner, "index.htm"))
            Assert.Contains("<h1>Unsere &lt;Rezepte&gt;</h1>", html)
            ' Suppe is the third recipe in sorted order and gets anchor rezept3 in the contents.
            Assert.Contains("<a href=""#rezept3"">Suppe</a>", html)
            ' The space and ü in the file name are URL-encoded (ü as its UTF-8 bytes %C3%BC). The
            ' thumbnail lives under Bilder/Vorschau with .jpg appended, and links to the large
            ' picture.
            Assert.Contains("<a href=""Bilder/Apfel%20St%C3%BCck.png""><img src=""Bilder/Vorschau/Apfel%20St%C3%BCck.png.jpg""", html)
            Using vorschau As New Bitmap(Path.Combine(ordner, "Bilder", "Vorschau", "Apfel.jpg.jpg"))
                ' The 1600 × 1200 picture's thumbnail is 200 × 150, keeping 4:3.
                Assert.Equal(New Size(200, 150), vorschau.Size)
            End Using
            Assert.True(File.Exists(Path.Combine(ordner, "Bilder", "Brot.jpg")))
        End Using
    End Sub

    <Fact>
    Public Sub J20_ExportAlsEmailGehtAlsZipAnDasMailprogramm()
        ' Both XDG variables are saved and restored in Finally, so later tests see the old values
        ' even when this one fails.
        Dim alt = {"XDG_DATA_HOME", "XDG_CONFIG_HOME"}.ToDictionary(Function(n) n, Function(n) Environment.GetEnvironmentVariable(n))
        Dim xdg = NeuerOrdner()
        Try
            ' The mail stand-in, registered as mailto: handler in a folder of this test.
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", xdg & "data")
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", xdg & "config")
            ' The install script is found five folders above the test output and is run with bash,
            ' given the folder where mails are collected.
            Dim stub = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "Mail", "install"))
            Using install = Process.Start(New ProcessStartInfo("bash", "'" & stub & "' '" & xdg & "post'") With {.UseShellExecute = False})
                install.WaitForExit()
                Assert.Equal(0, install.ExitCode)
            End Using
            Using manager = Kochbuch()
                Using dialog As New frmExport(manager.recipeBox.GetRecipeBoxRecipes(), manager.Data)
                    Feld(Of CheckBox)(dialog, "chkEmail").Checked = True
                    ' Choosing email checks the zip option as well.
                    Assert.True(Feld(Of CheckBox)(dialog, "chkZip").Checked)
                    Assert.Equal({Erfolgreich()}, Exportieren(dialog))
                End Using
            End Using
            ' Exactly one mail arrives. Its body is the translated .reze mail text, and it carries
            ' a zip named after the translated export name that contains the .reze file.
            Dim mail = Directory.GetDirectories(xdg & "post").Single
            Assert.Equal(mdlKochbuch.Übersetzen.Translate("EmailBodyReze"), File.ReadAllText(Path.Combine(mail, "body.txt")).TrimEnd)
            Dim name = mdlKochbuch.Übersetzen.Translate("KochbuchExportDatei")
            Using zip As New ZipArchive(File.OpenRead(Path.Combine(mail, name & ".zip")))
                Assert.Contains(name & ".reze", zip.Entries.Select(Function(e) e.FullName))
            End Using
        Finally
            For Each v In alt
                Environment.SetEnvironmentVariable(v.Key, v.Value)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub OhneMailprogrammWirftSendEmailSaveKochbuchException()
        Dim pfad = Environment.GetEnvironmentVariable("PATH")
        Using manager = Kochbuch()
            Dim export As New ExportLatex(manager.Data, Nothing, mdlKochbuch.Einstellungen.KochbuchBilderPfad, mdlKochbuch.Einstellungen.KochbuchBilderThumbPfad)
            ' Exporting first gives SendEmail a file to send.
            export.Export(NeuerOrdner() & "a.tex")
            Try
                ' An empty new folder as PATH leaves no mail program to find; Finally restores
                ' PATH.
                Environment.SetEnvironmentVariable("PATH", NeuerOrdner())
                Assert.Throws(Of SaveKochbuchException)(Sub() export.SendEmail("Text"))
            Finally
                Environment.SetEnvironmentVariable("PATH", pfad)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub J21_KompressionVerkleinertNurDieJpegBilder()
        Using manager = Kochbuch()
            Dim kompression As New frmBildKompression(-1, Size.Empty)
            Feld(Of CheckBox)(kompression, "chkBilderVerkleinern").Checked = True
            ' Quality 50 and size index 1 bring the 1600 × 1200 JPEG down to 640 × 480, as checked
            ' below.
            Feld(Of TrackBar)(kompression, "trbQualität").Value = 50
            Feld(Of CheckBox)(kompression, "chkBildauflösung").Checked = True
            Feld(Of ComboBox)(kompression, "cmbBildGröße").SelectedIndex = 1
            Dim datei = NeuerOrdner() & "Klein.zip"
            Dim export As New ExportReze(manager.Data, Nothing, mdlKochbuch.Einstellungen.KochbuchBilderPfad, mdlKochbuch.Einstellungen.KochbuchBilderThumbPfad)
            ' Written as a zip; the pictures sit under "Klein RezepteBilder/" after the file's
            ' name.
            export.ExportReze(datei, False, True, kompression.Auflösung, kompression.Qualität, True)
            Dim original = mdlKochbuch.Einstellungen.KochbuchBilderPfad
            Using zip As New ZipArchive(File.OpenRead(datei))
                Dim jpeg = zip.GetEntry("Klein RezepteBilder/Apfel.jpg")
                Assert.True(jpeg.Length < New FileInfo(original & "Apfel.jpg").Length)
                Using bild = Image.FromStream(jpeg.Open())
                    Assert.Equal(New Size(640, 480), bild.Size)
                End Using
                ' The PNG keeps its original length, so only JPEGs are recompressed.
                Assert.Equal(New FileInfo(original & "Apfel Stück.png").Length, zip.GetEntry("Klein RezepteBilder/Apfel Stück.png").Length)
            End Using
            ' GetExportSize equals the zip's length on disk. GetPictureSize(True) is the sum of
            ' the three original picture files.
            Assert.Equal(New FileInfo(datei).Length, export.GetExportSize)
            Assert.Equal(New FileInfo(original & "Apfel.jpg").Length + New FileInfo(original & "Apfel Stück.png").Length + New FileInfo(original & "Brot.jpg").Length, export.GetPictureSize(True))
        End Using
    End Sub

    <Fact>
    Public Sub J22_ExportLatexMaskiertSonderzeichen()
        Using manager = Kochbuch()
            Dim datei = Path.Combine(NeuerOrdner(), "Desktop", "Kochbuch.tex")
            Using dialog As New frmExportLatex(manager.Data, New List(Of Rezept)(manager.getSortedRecipes()))
                Feld(Of ComboBox)(dialog, "cmbDatei").Text = datei
                Assert.Equal({Erfolgreich()}, Exportieren(dialog))
            End Using
            Dim tex = File.ReadAllText(datei)
            Assert.StartsWith("\documentclass", tex)
            ' &, {, } and % in the name are escaped with a backslash.
            Assert.Contains("\section*{Apfelkuchen \& Co \{100\%\}}", tex)
            ' _ becomes \_, ~ becomes \textasciitilde{}, and each paragraph ends with \par. The
            ' degree sign is written unchanged.
            Assert.Contains("Kneten\_und\textasciitilde{}backen\par", tex)
            Assert.Contains("Backen: 45 min bei 180 °C.\par", tex)
            ' The document ends with \end{document} and a line break.
            Assert.EndsWith("\end{document}" & Environment.NewLine, tex)
        End Using
    End Sub

    <Fact>
    Public Sub J68_LetzterExportpfadWirdVorgeschlagen()
        Using manager = Kochbuch()
            Dim datei = NeuerOrdner() & "Erst.rtf"
            Using dialog As New frmExportRTF(manager.Data, Nothing)
                Feld(Of ComboBox)(dialog, "cmbDatei").Text = datei
                ' The first export records its path.
                Exportieren(dialog)
            End Using
            Using dialog As New frmExportRTF(manager.Data, Nothing)
                ' A later dialog with no recipes given proposes the last path unchanged.
                Assert.Equal(datei, Feld(Of ComboBox)(dialog, "cmbDatei").Text)
            End Using
            Using dialog As New frmExportRTF(manager.Data, {manager.Data.Rezepte.Values.First(Function(r) r.Name = "Brot")})
                ' For a single recipe, the last folder is kept and the file is named after the
                ' recipe, Brot.rtf.
                Assert.Equal(Path.Combine(Path.GetDirectoryName(datei), "Brot.rtf"), Feld(Of ComboBox)(dialog, "cmbDatei").Text)
            End Using
        End Using
    End Sub
End Class
