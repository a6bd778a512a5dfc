Imports System.Drawing.Printing
Imports System.IO
Imports ValdaVio.Kochbuch
Imports ValdaVio.KochbuchLib
Imports Xunit

''' <summary>
''' The print dialog and the pages as Drucken lays them out. The pages are drawn by Drucken's own
''' PrintPage handler into bitmaps of an A4 page (1 unit = 1 pixel), as the preview draws them, so
''' no printer is needed; pictures are single-coloured, so they can be found on the page.
''' </summary>
Public Class DruckenTests
    ''' <summary>
    ''' Margin bounds handed to each page: left and top 79, width 669 and height 1011, so the right
    ''' edge is 748 and the bottom 1090 on an 827 × 1169 page. The assertions compare found outlines
    ''' with these edges, allowing a few units either way.
    ''' </summary>
    Private Shared ReadOnly Rand As New Rectangle(79, 79, 669, 1011)
    ''' <summary>
    ''' Text pixels have all three channels below 110. The pure red (255, 0, 0) and lime (0, 255, 0)
    ''' pictures each have one channel at 255, so they never count as dark and never blur the text
    ''' outlines.
    ''' </summary>
    Private Shared ReadOnly Dunkel As Func(Of Color, Boolean) = Function(c) c.R < 110 AndAlso c.G < 110 AndAlso c.B < 110
    ''' <summary>
    ''' Matches only saturated red, so black text and the white background never match, and a red
    ''' picture can be located on its own.
    ''' </summary>
    Private Shared ReadOnly Rot As Func(Of Color, Boolean) = Function(c) c.R > 200 AndAlso c.G < 60 AndAlso c.B < 60
    ''' <summary>
    ''' Matches only saturated green, so Color.Lime pictures can be told apart from red ones and
    ''' from text on the same page.
    ''' </summary>
    Private Shared ReadOnly Grün As Func(Of Color, Boolean) = Function(c) c.G > 200 AndAlso c.R < 60 AndAlso c.B < 60

    ''' <summary>
    ''' Reads the main window's field named kochbuch; every helper below works on that manager, so
    ''' recipes added here are the ones printed.
    ''' </summary>
    Private Shared Function Kochbuch(fenster As formKochbuch) As KochbuchManager
        Return Feld(Of KochbuchManager)(fenster, "kochbuch")
    End Function

    ''' <summary>
    ''' Makes a recipe that serves 4, with two fixed ingredients, in the cookbook's second category,
    ''' and returns its key. With a colour it also writes a single-coloured PNG into a fresh folder
    ''' and attaches it through AddPicture before AddRezepte runs, so the recipe already carries the
    ''' picture when it is added.
    ''' </summary>
    Private Shared Function NeuesRezept(fenster As formKochbuch, name As String, Optional farbe As Color? = Nothing, Optional zubereitung As String = "Alles verrühren und backen.", Optional bildGröße As Size = Nothing) As Integer
        Dim km = Kochbuch(fenster)
        Dim rezept As New Rezept With {.Name = name, .Zutaten = "200 g Mehl" & vbCrLf & "2 Eier", .Zubereitung = zubereitung, .Personenzahl = "4"}
        ' Index 1 needs the started cookbook to have at least two categories.
        rezept.Kategorien.Add(km.Data.Kategorien(1).Key)
        If farbe.HasValue Then
            Dim datei = Path.Combine(NeuerOrdner(), name & ".png")
            ' Leaving bildGröße out gives Size.Empty (0 × 0), which picks 400 × 300. New Size(100,
            ' 300) gives a tall 1:3 picture instead.
            Using bmp As New Bitmap(If(bildGröße.IsEmpty, 400, bildGröße.Width), If(bildGröße.IsEmpty, 300, bildGröße.Height))
                Using g = Graphics.FromImage(bmp)
                    g.Clear(farbe.Value)
                End Using
                bmp.Save(datei, Imaging.ImageFormat.Png)
            End Using
            km.AddPicture(datei, rezept.Bilder, -1)
        End If
        km.ExecuteCommand(New AddRezepte(New List(Of Rezept) From {rezept}, Nothing))
        Return rezept.Key
    End Function

    ''' <summary>
    ''' Builds the given number of paragraphs, separated by blank lines. The tests use 60 paragraphs
    ''' to run over several pages, and 12 or 30 to fill part of a page or make the page count react
    ''' to the font size.
    ''' </summary>
    Private Shared Function LangerText(absätze As Integer) As String
        Return String.Join(vbCrLf & vbCrLf, Enumerable.Range(1, absätze).Select(Function(i) "Absatz " & i & ": Butter und Zucker schaumig rühren, die Eier einzeln unterrühren und das Mehl unterheben."))
    End Function

    ''' <summary>
    ''' Drucken as the dialog's buttons make it, from the main window's print settings.
    ''' </summary>
    Private Shared Function NeuesDrucken(fenster As formKochbuch, keys As List(Of Integer), Optional druck As DruckenView = Nothing) As Drucken
        ' Defaults to the view held by the main window. J73 passes a DruckenView created after the
        ' font setting changes, so that view's font dialog is used instead.
        druck = If(druck, Feld(Of DruckenView)(fenster, "druck"))
        Dim dokument = Feld(Of PrintDocument)(druck, "DruckDokument")
        ' The tests change settings between calls and build a new Drucken each time before
        ' printing again.
        Return New Drucken(dokument.DefaultPageSettings, dokument.DocumentName, dokument.PrinterSettings, Feld(Of FontDialog)(druck, "DruckFont"), keys, Kochbuch(fenster).Data)
    End Function

    ''' <summary>
    ''' Runs the PrintPage handler page by page, as the preview does, until it has no more pages.
    ''' </summary>
    Private Shared Function Gedruckt(drucken As Drucken) As List(Of Bitmap)
        Dim pd = Feld(Of PrintDocument)(drucken, "pd")
        pd.PrintController = New PreviewPrintController
        Dim liste As New List(Of Bitmap)
        Dim weiter As Boolean
        Do
            ' 827 × 1169 is A4 (8.27 × 11.69 inches) in hundredths of an inch, drawn one unit per
            ' pixel. Each page gets its own white bitmap, so nothing carries over from the
            ' previous page.
            Dim bmp As New Bitmap(827, 1169)
            Using g = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                ' Arguments in order: graphics, margin bounds (Rand), page bounds (the whole
                ' bitmap), and the document's page settings.
                Dim e As New PrintPageEventArgs(g, Rand, New Rectangle(0, 0, 827, 1169), pd.DefaultPageSettings)
                ' Calls the private handler by name, as the PrintDocument would, and then reads
                ' HasMorePages from the same arguments.
                Aufrufen(drucken, "pd_PrintPage", pd, e)
                weiter = e.HasMorePages
            End Using
            liste.Add(bmp)
        Loop While weiter AndAlso liste.Count < 30
        Return liste
    End Function

    ''' <summary>
    ''' The smallest rectangle around the pixels of a kind within the area; empty when there is none.
    ''' </summary>
    Private Shared Function Umriss(bmp As Bitmap, art As Func(Of Color, Boolean), Optional bereich As Rectangle = Nothing) As Rectangle
        ' A missing area is Rectangle.Empty and means the whole bitmap. An area must lie inside
        ' the bitmap, or the index into werte goes out of range.
        If bereich.IsEmpty Then bereich = New Rectangle(0, 0, bmp.Width, bmp.Height)
        ' Locking as 32bppArgb makes every pixel one Integer with a stride of exactly width × 4.
        ' One Marshal.Copy therefore brings the whole image into werte, and the bits can be
        ' unlocked before the scan.
        Dim daten = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
        Dim werte(bmp.Width * bmp.Height - 1) As Integer
        Runtime.InteropServices.Marshal.Copy(daten.Scan0, werte, 0, werte.Length)
        bmp.UnlockBits(daten)
        ' The sentinels stay in place when nothing matches. rechts = -1 is then the signal for an
        ' empty result.
        Dim links = Integer.MaxValue, oben = Integer.MaxValue, rechts = -1, unten = -1
        For y = bereich.Top To bereich.Bottom - 1
            For x = bereich.Left To bereich.Right - 1
                ' Pixels are stored row by row, so (x, y) sits at y × Width + x. For example, (10,
                ' 2) on an 827-wide page is index 1664.
                If art(Color.FromArgb(werte(y * bmp.Width + x))) Then
                    links = Math.Min(links, x) : rechts = Math.Max(rechts, x)
                    oben = Math.Min(oben, y) : unten = Math.Max(unten, y)
                End If
            Next
        Next
        ' Right and bottom are exclusive in FromLTRB, hence the + 1. A single matching pixel at
        ' (5, 7) gives a 1 × 1 rectangle at (5, 7).
        Return If(rechts < 0, Rectangle.Empty, Rectangle.FromLTRB(links, oben, rechts + 1, unten + 1))
    End Function

    <Fact>
    Public Sub J37_DrucklisteDrucktJedesRezeptAufSeinerSeiteInIhrerReihenfolge()
        Starten()
        Using fenster = Hauptfenster()
            Dim km = Kochbuch(fenster)
            ' Red and lime pictures mark which recipe lands on which page.
            Dim tomate = NeuesRezept(fenster, "Tomatensuppe", Color.Red)
            Dim salat = NeuesRezept(fenster, "Salat", Color.Lime)
            ' The salad is added first, so the print list is salad, then tomato soup, and the
            ' pages must follow that order.
            km.recipeBox.AddToRecipeBox(New List(Of Integer) From {salat, tomate})
            ' True opens the dialog for the print list; its title shows the list's size.
            Using dialog As New frmDrucken(km.recipeBox, True, km.Data, Feld(Of DruckenView)(fenster, "druck"))
                Assert.Equal("Druckliste drucken (2 Rezepte)", dialog.Text)
                ' What cmdDrucken_Click prints: the dialog's list, cookbook and print settings.
                Dim seiten = Gedruckt(NeuesDrucken(fenster, Feld(Of List(Of Integer))(dialog, "Rezeptliste")))
                ' With the default one recipe per page, two recipes give exactly two pages: green
                ' only on the first, red on the second.
                Assert.Equal(2, seiten.Count)
                Assert.False(Umriss(seiten(0), Grün).IsEmpty)
                Assert.True(Umriss(seiten(0), Rot).IsEmpty)
                Assert.False(Umriss(seiten(1), Rot).IsEmpty)
            End Using
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J37_OhneGültigenDruckerSindDieDruckknöpfeAusUndDruckenBrichtAb()
        Starten()
        Using fenster = Hauptfenster()
            Dim druck = Feld(Of DruckenView)(fenster, "druck")
            ' An empty printer name is how this test makes the print settings point at no usable
            ' printer.
            Feld(Of PrintDocument)(druck, "DruckDokument").PrinterSettings.PrinterName = ""
            Dim keys As New List(Of Integer) From {NeuesRezept(fenster, "Salat")}
            ' False opens the dialog for a single recipe. Only the printer-settings button stays
            ' enabled, so a printer can still be chosen.
            Using dialog As New frmDrucken(keys, False, Kochbuch(fenster).Data, druck)
                Assert.Equal("Rezept drucken", dialog.Text)
                Assert.False(Feld(Of Button)(dialog, "cmdDrucken").Enabled)
                Assert.False(Feld(Of Button)(dialog, "cmdDruckvorschau").Enabled)
                Assert.False(Feld(Of Button)(dialog, "cmdSeiteeinrichten").Enabled)
                Assert.True(Feld(Of Button)(dialog, "cmdDruckeinstellungen").Enabled)
            End Using
            ' Built after the dialog has closed. Calling BeginPrint directly must set Cancel, so
            ' no pages are produced.
            Dim drucken = NeuesDrucken(fenster, keys)
            Dim beginn As New PrintEventArgs()
            Aufrufen(drucken, "pd_BeginPrint", Feld(Of PrintDocument)(drucken, "pd"), beginn)
            Assert.True(beginn.Cancel)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J69_VorschauZeigtDasDokumentUndLässtDenDialogOffen()
        Starten()
        Using fenster = Hauptfenster()
            Dim keys As New List(Of Integer) From {NeuesRezept(fenster, "Salat")}
            Using dialog As New frmDrucken(keys, False, Kochbuch(fenster).Data, Feld(Of DruckenView)(fenster, "druck"))
                dialog.Show()
                Dim vorschau As PrintPreviewDialog = Nothing, größe As Size, dokument As PrintDocument = Nothing
                ' The click does not return while the preview is open. This timer runs during the
                ' click, finds the preview among the open forms, records its size and document,
                ' and closes it so the click can finish.
                Dim uhr As New Timer With {.Interval = 300}
                AddHandler uhr.Tick, Sub()
                                         vorschau = Application.OpenForms.OfType(Of PrintPreviewDialog).FirstOrDefault
                                         ' Ticks before the preview appears do nothing.
                                         If vorschau Is Nothing Then Return
                                         ' Stopped first so that a later tick cannot act on the
                                         ' preview again while it is closing.
                                         uhr.Stop()
                                         größe = vorschau.Size
                                         dokument = vorschau.Document
                                         vorschau.Close()
                                     End Sub
                uhr.Start()
                Klicken(dialog, "cmdDruckvorschau_Click")
                uhr.Dispose()
                Assert.NotNull(vorschau)
                ' The preview opens at 600 × 800, shows the document named Kochbuch, and leaves
                ' the print dialog visible with no DialogResult.
                Assert.Equal(New Size(600, 800), größe)
                Assert.Equal("Kochbuch", dokument.DocumentName)
                Assert.True(dialog.Visible)
                Assert.Equal(DialogResult.None, dialog.DialogResult)
                dialog.Close()
            End Using
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J70_OptionenGeltenSofortUndWerdenBeimSchließenGespeichert()
        ' Starten's folder is where the settings file is written on closing.
        Dim ordner = Starten()
        Using fenster = Hauptfenster()
            Using dialog As New frmDrucken(New List(Of Integer), True, Kochbuch(fenster).Data, Feld(Of DruckenView)(fenster, "druck"))
                dialog.Show()
                Feld(Of CheckBox)(dialog, "chkDatum").Checked = True
                Feld(Of CheckBox)(dialog, "chkRezeptNamenZentrieren").Checked = True
                ' Index 1 is EDruckPosition.UntenDrunter, stored as Position=1 in the file.
                Feld(Of ComboBox)(dialog, "cmbBildPosition").SelectedIndex = 1
                Feld(Of CheckBox)(dialog, "chkEinRezept").Checked = False
                Dim breite = Feld(Of TextBox)(dialog, "txtBildBreite")
                ' A value typed without a space is rewritten as "7.0 cm" after validation. The
                ' decimal separator depends on the culture, hence the Replace in the check.
                breite.Text = "7cm"
                Klicken(dialog, "txtBildBreite_Validated")
                Assert.Equal("7.0 cm", breite.Text.Replace(",", "."))
                ' Each option is already in Einstellungen while the dialog is still open.
                Assert.True(mdlKochbuch.Einstellungen.DruckenDatum)
                Assert.Equal(StringAlignment.Center, mdlKochbuch.Einstellungen.DruckenRezeptNamePosition)
                Assert.Equal(EDruckPosition.UntenDrunter, mdlKochbuch.Einstellungen.DruckenBildPosition)
                Assert.False(mdlKochbuch.Einstellungen.DruckenEinRezeptProSeite)
                Assert.Equal(7.0, mdlKochbuch.Einstellungen.DruckenBildBreite)
                ' Closing the dialog writes the settings file read below.
                dialog.Close()
            End Using
            Dim datei = File.ReadAllText(Path.Combine(ordner, "NeuSettings.txt"))
            Assert.Contains("/Drucken/Datum=True", datei)
            Assert.Contains("/Drucken/Bild/Position=1", datei)
            Assert.Contains("/Drucken/EinRezeptProSeite=False", datei)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J70_KopfzeileKategorienUndZentrierterName()
        Starten()
        Using fenster = Hauptfenster()
            Dim keys As New List(Of Integer) From {NeuesRezept(fenster, "Salat")}
            Dim ohne = Gedruckt(NeuesDrucken(fenster, keys))(0)
            ' A 25-unit strip from the top margin holds only the recipe name when there is no
            ' header. Left-aligned, it starts within 4 units of the left margin.
            Dim titelLinks = Umriss(ohne, Dunkel, New Rectangle(0, Rand.Top, 827, 25))
            Assert.InRange(titelLinks.Left, Rand.Left, Rand.Left + 4)

            mdlKochbuch.Einstellungen.DruckenSeitenzahl = True
            mdlKochbuch.Einstellungen.DruckenDatum = True
            mdlKochbuch.Einstellungen.DruckenKategorie = True
            mdlKochbuch.Einstellungen.DruckenRezeptNamePosition = StringAlignment.Center
            Dim mit = Gedruckt(NeuesDrucken(fenster, keys))(0)
            ' Page number and date on the first line, the categories right-aligned below them.
            Dim kopf = Umriss(mit, Dunkel, New Rectangle(0, Rand.Top, 827, 15))
            ' The header ends at the right margin (748) and starts right of the page centre (414)
            ' but at least 60 units before the margin, so it is right-aligned.
            Assert.InRange(kopf.Right, Rand.Right - 4, Rand.Right + 1)
            Assert.InRange(kopf.Left, 414, Rand.Right - 60)
            ' The category line is looked for in a 12-unit strip starting 3 units below the
            ' header.
            Dim kategorien = Umriss(mit, Dunkel, New Rectangle(0, kopf.Bottom + 3, 827, 12))
            Assert.InRange(kategorien.Right, Rand.Right - 4, Rand.Right + 1)
            ' The name is centred on the width between the margins.
            Dim titel = Umriss(mit, Dunkel, New Rectangle(0, kategorien.Bottom + 4, 650, 20))
            ' The margins 79 and 748 have their centre at 413.5, so a centred name's midpoint must
            ' lie within 6 units of 414.
            Assert.InRange((titel.Left + titel.Right) \ 2, 414 - 6, 414 + 6)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J70_InfosZutatenZubereitungUndTrennstrich()
        Starten()
        Using fenster = Hauptfenster()
            Dim keys As New List(Of Integer) From {NeuesRezept(fenster, "Salat")}
            ' The separator reaches 30 units past the left margin; nothing else does.
            Dim linkerRand As New Rectangle(Rand.Left - 30, 0, 25, 1169)
            Dim seite = Gedruckt(NeuesDrucken(fenster, keys))(0)
            ' With the default settings nothing is drawn between 30 and 5 units left of the
            ' margin.
            Assert.True(Umriss(seite, Dunkel, linkerRand).IsEmpty)
            Dim textOhneInfos = Umriss(seite, Dunkel, Rand)

            mdlKochbuch.Einstellungen.DruckenTrennstrich = True
            mdlKochbuch.Einstellungen.DruckenRezeptInfos = True
            seite = Gedruckt(NeuesDrucken(fenster, keys))(0)
            Dim strich = Umriss(seite, Dunkel, linkerRand)
            ' The separator is a thin horizontal line, 1 or 2 units high, and the recipe infos
            ' make the text reach lower than before.
            Assert.InRange(strich.Height, 1, 2)
            Assert.True(Umriss(seite, Dunkel, Rand).Bottom > textOhneInfos.Bottom)

            ' Without printed ingredients there is nothing to separate.
            mdlKochbuch.Einstellungen.DruckenZutaten = False
            seite = Gedruckt(NeuesDrucken(fenster, keys))(0)
            Assert.True(Umriss(seite, Dunkel, linkerRand).IsEmpty)
            mdlKochbuch.Einstellungen.DruckenZubereitung = False
            mdlKochbuch.Einstellungen.DruckenRezeptInfos = False
            ' With ingredients, preparation and infos all off, only the name is left, which is
            ' less than 30 units high.
            Dim nurName = Umriss(Gedruckt(NeuesDrucken(fenster, keys))(0), Dunkel, Rand)
            Assert.True(nurName.Height < 30)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub BildRechtsObenNebenDemTextMitDreißigProzentDerBreite()
        Starten()
        Using fenster = Hauptfenster()
            Dim seite = Gedruckt(NeuesDrucken(fenster, New List(Of Integer) From {NeuesRezept(fenster, "Tomatensuppe", Color.Red)}))(0)
            ' The 400 × 300 picture is scaled to 30 % of the 669-unit width (about 200) and keeps
            ' its 4:3 shape (about 150 high). It is aligned to the right margin.
            Dim bild = Umriss(seite, Rot)
            Assert.InRange(bild.Right, Rand.Right - 2, Rand.Right + 1)
            Assert.InRange(bild.Width, 198, 202)
            Assert.InRange(bild.Height, 148, 152)
            Dim titel = Umriss(seite, Dunkel, New Rectangle(0, Rand.Top, 827, 25))
            ' The picture starts below the name line.
            Assert.True(bild.Top > titel.Bottom)
            ' The text beside the picture stays left of it.
            Assert.True(Umriss(seite, Dunkel, New Rectangle(0, bild.Top, 827, bild.Height)).Right < bild.Left)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub BildUntenDrunterNachDemTextUndVonHandGesetzteGröße()
        Starten()
        Using fenster = Hauptfenster()
            Dim keys As New List(Of Integer) From {NeuesRezept(fenster, "Tomatensuppe", Color.Red)}
            mdlKochbuch.Einstellungen.DruckenBildPosition = EDruckPosition.UntenDrunter
            Dim seite = Gedruckt(NeuesDrucken(fenster, keys))(0)
            ' With UntenDrunter the picture follows the text.
            Dim bild = Umriss(seite, Rot)
            ' One recipe per page: the full width between the margins.
            Assert.InRange(bild.Left, Rand.Left, Rand.Left + 1)
            Assert.InRange(bild.Width, Rand.Width - 2, Rand.Width)
            ' The gap between the last text above the picture and the picture's top is at most 40
            ' units.
            Assert.InRange(bild.Top - Umriss(seite, Dunkel, New Rectangle(0, 0, 827, bild.Top)).Bottom, 0, 40)

            ' 5 cm wide and high by hand: 197 hundredths of an inch, the 4:3 picture 148 high.
            mdlKochbuch.Einstellungen.DruckenBildManuellGröße = True
            mdlKochbuch.Einstellungen.DruckenBildBreite = 5
            mdlKochbuch.Einstellungen.DruckenBildHöhe = 5
            bild = Umriss(Gedruckt(NeuesDrucken(fenster, keys))(0), Rot)
            ' A tolerance of 2 either way allows for rounding in the centimetre conversion.
            Assert.InRange(bild.Width, 195, 199)
            Assert.InRange(bild.Height, 146, 150)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub BildAusDemVorschauordnerWennDasBildFehlt()
        Starten()
        Using fenster = Hauptfenster()
            Dim key = NeuesRezept(fenster, "Tomatensuppe", Color.Red)
            ' Bilder holds the picture's file name, which is the same in the picture and thumbnail
            ' folders.
            Dim name = Kochbuch(fenster).Data.FindRezeptByKey(key).Bilder(0)
            Directory.CreateDirectory(mdlKochbuch.Einstellungen.KochbuchBilderThumbPfad)
            File.Copy(Path.Combine(mdlKochbuch.Einstellungen.KochbuchBilderPfad, name), Path.Combine(mdlKochbuch.Einstellungen.KochbuchBilderThumbPfad, name), True)
            ' Only the copy in the thumbnail folder is left. The red picture still printing shows
            ' the thumbnail is used in its place.
            File.Delete(Path.Combine(mdlKochbuch.Einstellungen.KochbuchBilderPfad, name))
            Assert.False(Umriss(Gedruckt(NeuesDrucken(fenster, New List(Of Integer) From {key}))(0), Rot).IsEmpty)
            ' With pictures switched off, even an existing picture is left out.
            mdlKochbuch.Einstellungen.DruckenBild = False
            Assert.True(Umriss(Gedruckt(NeuesDrucken(fenster, New List(Of Integer) From {key}))(0), Rot).IsEmpty)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SeitenumbruchFührtLangenTextAufDerNächstenSeiteFort()
        Starten()
        Using fenster = Hauptfenster()
            ' Sixty paragraphs of preparation are more than one page holds.
            Dim drucken = NeuesDrucken(fenster, New List(Of Integer) From {NeuesRezept(fenster, "Kuchen", zubereitung:=LangerText(60))})
            Dim seiten = Gedruckt(drucken)
            Assert.InRange(seiten.Count, 2, 6)
            For Each seite In seiten
                Dim text = Umriss(seite, Dunkel)
                ' Every page starts its text within 30 units of the top margin and never runs more
                ' than 2 units past the bottom margin.
                Assert.InRange(text.Top, Rand.Top, Rand.Top + 30)
                Assert.True(text.Bottom <= Rand.Bottom + 2)
            Next
            ' Every page but the last is filled to near the bottom margin.
            Assert.True(Umriss(seiten(0), Dunkel).Bottom > Rand.Bottom - 60)
            ' After the last page, nothing is left in restText waiting to be printed.
            Assert.Equal("", Feld(Of String)(drucken, "restText"))
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub MehrereRezepteTeilenSichEineSeiteWennNichtEinsProSeite()
        Starten()
        Using fenster = Hauptfenster()
            Dim keys As New List(Of Integer) From {NeuesRezept(fenster, "Salat"), NeuesRezept(fenster, "Suppe"), NeuesRezept(fenster, "Brot")}
            ' By default each recipe gets its own page; when recipes may share, three short
            ' recipes fit on one page.
            Assert.Equal(3, Gedruckt(NeuesDrucken(fenster, keys)).Count)
            mdlKochbuch.Einstellungen.DruckenEinRezeptProSeite = False
            Assert.Single(Gedruckt(NeuesDrucken(fenster, keys)))
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RezeptOhnePlatzFürSeinBildBeginntAufDerNächstenSeite()
        Starten()
        Using fenster = Hauptfenster()
            mdlKochbuch.Einstellungen.DruckenEinRezeptProSeite = False
            ' A tall picture beside the text: 200 wide, 600 high, more than is left below the first recipe.
            Dim keys As New List(Of Integer) From {NeuesRezept(fenster, "Kuchen", zubereitung:=LangerText(12)), NeuesRezept(fenster, "Salat", Color.Lime, bildGröße:=New Size(100, 300))}
            Dim seiten = Gedruckt(NeuesDrucken(fenster, keys))
            ' The first recipe and its 12 paragraphs leave too little room below them, so the
            ' salad and its whole picture move to page 2. Its picture starts near that page's top,
            ' with its full height of about 600.
            Assert.Equal(2, seiten.Count)
            Assert.True(Umriss(seiten(0), Grün).IsEmpty)
            Dim bild = Umriss(seiten(1), Grün)
            Assert.InRange(bild.Height, 598, 604)
            Assert.True(bild.Top < Rand.Top + 60)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SeitenzahlBeginntBeiJedemDurchlaufBeiEins()
        Starten()
        Using fenster = Hauptfenster()
            mdlKochbuch.Einstellungen.DruckenSeitenzahl = True
            Dim drucken = NeuesDrucken(fenster, New List(Of Integer) From {NeuesRezept(fenster, "Salat"), NeuesRezept(fenster, "Suppe")})
            Dim pd = Feld(Of PrintDocument)(drucken, "pd")
            ' BeginPrint is called before the first run, as a real print run does.
            Aufrufen(drucken, "pd_BeginPrint", pd, New PrintEventArgs())
            Assert.Equal(2, Gedruckt(drucken).Count)
            ' After two pages, the counter stands at 2.
            Assert.Equal(2, Feld(Of Integer)(drucken, "seitenNummer"))
            ' A second run, as the preview's print button makes: numbered from 1 again.
            Aufrufen(drucken, "pd_BeginPrint", pd, New PrintEventArgs())
            Assert.Equal(2, Gedruckt(drucken).Count)
            ' Still 2 and not 4, so BeginPrint reset the counter before the second run.
            Assert.Equal(2, Feld(Of Integer)(drucken, "seitenNummer"))
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J73_SchriftartAusDenEinstellungenFürTextUndNamen()
        Starten()
        Using fenster = Hauptfenster()
            Dim keys As New List(Of Integer) From {NeuesRezept(fenster, "Kuchen", zubereitung:=LangerText(30))}
            ' The page count with the default font is the baseline for the larger font.
            Dim klein = Gedruckt(NeuesDrucken(fenster, keys)).Count
            mdlKochbuch.Einstellungen.DruckenFont = New Font("Arial", 22)
            ' The dialogs take the saved font when the main window makes them.
            Dim druck As New DruckenView()
            Assert.Equal(22.0F, Feld(Of FontDialog)(druck, "DruckFont").Font.Size)
            Dim drucken = NeuesDrucken(fenster, keys, druck)
            ' Which font "Arial" resolves to depends on the installed fonts; the pages get more either way.
            Assert.True(Gedruckt(drucken).Count > klein)
            Assert.Equal(22.0F, Feld(Of Font)(drucken, "textFont").Size)
            Dim name = Feld(Of Font)(drucken, "überschriftFont")
            ' The name font is 1.5 times the text size (22 × 1.5 = 33) and bold.
            Assert.Equal(33.0F, name.Size)
            Assert.True(name.Bold)
            fenster.Close()
        End Using
    End Sub
End Class
