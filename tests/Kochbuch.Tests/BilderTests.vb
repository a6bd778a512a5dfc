Imports System.Drawing.Imaging
Imports System.IO
Imports ValdaVio.Kochbuch
Imports ValdaVio.KochbuchLib
Imports Xunit

''' <summary>
''' A recipe's pictures: adding, browsing and removing them in the recipe pane, the large view, the
''' picture overview, and the picture names and list merge the library gives them.
''' </summary>
Public Class BilderTests
    ''' <summary>
    ''' Returns the KochbuchManager the main window keeps under "kochbuch", so pictures the tests
    ''' add through it go into the same data folder the window's picture area shows.
    ''' </summary>
    Private Shared Function Manager(fenster As formKochbuch) As KochbuchManager
        Return Feld(Of KochbuchManager)(fenster, "kochbuch")
    End Function

    ''' <summary>
    ''' Clicks the window's "new" handler and returns the recipe its recipeView now holds; tests
    ''' change that recipe's Bilder list directly and check it afterwards.
    ''' </summary>
    Private Shared Function NeuesRezept(fenster As formKochbuch) As Rezept
        Klicken(fenster, "cmdNeu_Click")
        Return Feld(Of RecipeView)(fenster, "recipeView").Recipe
    End Function

    ''' <summary>
    ''' The picture area sits two levels down: the window's recipeView, then that view's ctrImage.
    ''' </summary>
    Private Shared Function Bildbereich(fenster As formKochbuch) As ControlImage
        Return Feld(Of ControlImage)(Feld(Of RecipeView)(fenster, "recipeView"), "ctrImage")
    End Function

    ''' <summary>
    ''' A tiny picture file of the given size and format.
    ''' </summary>
    Private Shared Function NeuesBild(ordner As String, name As String, breite As Integer, höhe As Integer, format As ImageFormat) As String
        ' The full path is returned, so callers can pass it straight to AddPicture or put it in a
        ' drop.
        Dim datei = Path.Combine(ordner, name)
        Using bmp As New Bitmap(breite, höhe)
            Using g = Graphics.FromImage(bmp)
                ' A single fill colour is enough to give a valid image of exactly breite by höhe
                ' pixels; the tests later compare shown image sizes such as 40×30 with these
                ' numbers.
                g.Clear(Color.Orange)
            End Using
            bmp.Save(datei, format)
        End Using
        Return datei
    End Function

    ''' <summary>
    ''' Answers each message box the code shows with the next answer; the texts shown are collected.
    ''' </summary>
    Private Shared Function Antworten(ParamArray wahl As DialogResult()) As List(Of String)
        ' The list goes back to the caller before any box appears and is filled by later ticks, so
        ' the caller reads it after the click that shows the boxes. Its count also picks the next
        ' answer: with Antworten(Yes, No) the first box gets wahl(0) = Yes, the second wahl(1) =
        ' No.
        Dim gezeigt As New List(Of String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       ' Only boxes that are visible and still have no result are
                                       ' taken, so a box that was answered but is not yet closed
                                       ' is not counted or answered a second time.
                                       If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                                           gezeigt.Add(Feld(Of String)(f, "msgbox_text"))
                                           f.DialogResult = wahl(gezeigt.Count - 1)
                                           ' Once every given answer is used the timer stops, so a
                                           ' later test's boxes are not answered by this one.
                                           If gezeigt.Count = wahl.Length Then timer.Stop()
                                           ' One box per tick: two boxes open at once are answered
                                           ' on two ticks, in the order Application.OpenForms
                                           ' lists them.
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return gezeigt
    End Function

    ''' <summary>
    ''' A drag event at the screen point, handed to the overview's handler as its picture panel gets it.
    ''' </summary>
    Private Shared Function Fallen(übersicht As frmBilderÜbersicht, punkt As Point, data As DataObject, handler As String) As DragEventArgs
        ' The point is in screen coordinates, as a real drop delivers it. Copy, Move and Link are
        ' all allowed, so whatever Effect the handler picks shows in e.
        Dim e As New DragEventArgs(data, 0, punkt.X, punkt.Y, DragDropEffects.Copy Or DragDropEffects.Move Or DragDropEffects.Link, DragDropEffects.None)
        Dim flp = Feld(Of FlowLayoutPanel)(übersicht, "flpBilder")
        ' The handler gets the picture panel as sender, as in a real drag; e comes back so the
        ' caller can read the Effect that DragEnter set.
        Aufrufen(übersicht, handler, flp, e)
        Return e
    End Function

    <Fact>
    Public Sub J54_BilderPerDialogUndPerDropHinzufügen()
        ' Starten returns the data folder; the copies of added pictures are looked for in its
        ' RezepteBilder subfolder.
        Dim ordner = Starten()
        Dim fotos = NeuerOrdner()
        NeuesBild(fotos, "suppe.png", 40, 30, ImageFormat.Png)
        NeuesBild(fotos, "kuchen.jpg", 30, 40, ImageFormat.Jpeg)
        Dim notiz = Path.Combine(fotos, "notiz.txt")
        File.WriteAllText(notiz, "kein Bild")
        ' The names typed into the dialog are bare file names, so the dialog has to start in
        ' fotos; after the drop the test checks the setting still holds that folder, without a
        ' trailing separator.
        mdlKochbuch.Einstellungen.LetzterBilderOrdner = fotos
        Using fenster = Hauptfenster()
            Dim rezept = NeuesRezept(fenster)
            Dim bereich = Bildbereich(fenster)
            ' Mono's own open-file dialog, filled in and confirmed as a user would.
            Dim timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       Dim dialog = Feld(Of OpenFileDialog)(bereich, "ofdÖffnen")
                                       If dialog Is Nothing OrElse Not Feld(Of Form)(dialog, "form").Visible Then Return
                                       timer.Stop()
                                       ' Two quoted names select both files; they are added in
                                       ' this order, and the second one (index 1) becomes the
                                       ' current picture.
                                       Feld(Of ComboBox)(dialog, "fileNameComboBox").Text = """suppe.png"" ""kuchen.jpg"""
                                       Feld(Of Button)(dialog, "openSaveButton").PerformClick()
                                   End Sub
            timer.Start()
            Klicken(bereich, "cmdBildLaden_Click")
            Assert.Equal({"suppe.png", "kuchen.jpg"}, rezept.Bilder)
            Assert.Equal(1, bereich.AktuellesBild)

            ' The drop holds a text file and a picture that is already in the recipe. DragEnter
            ' still offers Copy; the drop skips notiz.txt and adds suppe.png again under the free
            ' name "suppe (2).png" as the third entry, index 2, which becomes current. The label
            ' counts from 1, so it reads "Bild 3 von 3".
            Dim drop As New DataObject(DataFormats.FileDrop, {notiz, Path.Combine(fotos, "suppe.png")})
            Dim e As New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
            Aufrufen(bereich, "ctrImage_DragEnter", bereich, e)
            Assert.Equal(DragDropEffects.Copy, e.Effect)
            Aufrufen(bereich, "ctrImage_DragDrop", bereich, e)
            Assert.Equal("suppe (2).png", rezept.Bilder(2))
            Assert.Equal(2, bereich.AktuellesBild)
            Assert.Equal("Bild 3 von 3", Feld(Of Label)(bereich, "lblVorschau").Text)
            Dim bilderOrdner = Path.Combine(ordner, "RezepteBilder")
            Assert.Equal({"kuchen.jpg", "suppe (2).png", "suppe.png"}, Directory.GetFiles(bilderOrdner).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
            Assert.Equal(fotos.TrimEnd(Path.DirectorySeparatorChar), mdlKochbuch.Einstellungen.LetzterBilderOrdner)
            ' A read-only recipe pane takes no drop.
            Feld(Of RecipeView)(fenster, "recipeView").ReadOnly = True
            ' The same drop is handed in again; the count stays at 3 because the pane is
            ' read-only.
            Aufrufen(bereich, "ctrImage_DragDrop", bereich, e)
            Assert.Equal(3, rezept.Bilder.Count)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J55_BlätternZeigtBildNummerUndFürFehlendeDateiDasFehlerbild()
        Dim ordner = Starten()
        Dim fotos = NeuerOrdner()
        Using fenster = Hauptfenster()
            Dim rezept = NeuesRezept(fenster)
            Dim bereich = Bildbereich(fenster)
            For Each name In {"a.png", "b.png"}
                ' An index of -1 appends, so a.png ends up at 0 and b.png at 1; each file is
                ' copied into RezepteBilder.
                Manager(fenster).AddPicture(NeuesBild(fotos, name, 40, 30, ImageFormat.Png), rezept.Bilder, -1)
            Next
            bereich.Bilder = rezept.Bilder
            ' b.png's copy is deleted after it is in the list, so paging to it has to show the
            ' error image.
            File.Delete(Path.Combine(ordner, "RezepteBilder", "b.png"))
            Dim bild = Feld(Of RecipePictureBox)(bereich, "picVorschau")
            Warten(500)
            ' The 40×30 picture is shown at its own size, not enlarged, and its thumbnail is
            ' written under RezepteBilder\thumb.
            Assert.Equal(New Size(40, 30), bild.Image.Size)
            Assert.True(File.Exists(Path.Combine(ordner, "RezepteBilder", "thumb", "a.png")))
            Dim navigation = Feld(Of PictureNavigation)(bereich, "navigation")
            ' At the first picture there is nothing to the left, so the left arrow is hidden.
            Assert.False(navigation.LeftArrowVisible)

            ' The right button only opens the context menu.
            Aufrufen(navigation, "PictureNavigation_MouseClick", navigation, New MouseEventArgs(MouseButtons.Right, 1, navigation.Width - 3, 50, 0))
            Assert.Equal(0, bereich.AktuellesBild)
            ' A click in the right fifth of the picture.
            Aufrufen(navigation, "PictureNavigation_MouseClick", navigation, New MouseEventArgs(MouseButtons.Left, 1, navigation.Width - 3, 50, 0))
            Warten(500)
            Assert.Equal("Bild 2 von 2", Feld(Of Label)(bereich, "lblVorschau").Text)
            ' The error image has the box's full size, a picture is never enlarged.
            Assert.Equal(bild.MaxSize, bild.Image.Size)
            ' On the last picture only the left arrow is shown.
            Assert.True(navigation.LeftArrowVisible)
            Assert.False(navigation.RightArrowVisible)

            ' The Left key pages back from index 1 to 0.
            Aufrufen(navigation, "PictureNavigation_KeyDown", navigation, New KeyEventArgs(Keys.Left))
            Assert.Equal(0, bereich.AktuellesBild)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J56_EntfernenLöschtDieDateiNurWennKeinAnderesRezeptSieNutzt()
        Dim ordner = Starten()
        Dim fotos = NeuerOrdner()
        Using fenster = Hauptfenster()
            Dim km = Manager(fenster)
            Dim anderes = NeuesRezept(fenster)
            ' The shared picture belongs to the first recipe, which is committed, so the manager
            ' sees a second recipe using the file.
            km.AddPicture(NeuesBild(fotos, "geteilt.png", 4, 3, ImageFormat.Png), anderes.Bilder, -1)
            km.CommitEditedRecipe(anderes)
            Dim rezept = NeuesRezept(fenster)
            ' The second recipe names the same file without a new copy, so both recipes point at
            ' one file in RezepteBilder.
            rezept.Bilder.Add("geteilt.png")
            km.AddPicture(NeuesBild(fotos, "eigen.png", 4, 3, ImageFormat.Png), rezept.Bilder, -1)
            km.CommitEditedRecipe(rezept)
            Dim bereich = Bildbereich(fenster)
            ' The area shows rezept's list; the current picture is index 0, "geteilt.png".
            bereich.Bilder = rezept.Bilder

            ' "geteilt.png" is used by the other recipe too: one question, and the file stays.
            Dim gezeigt = Antworten(DialogResult.Yes)
            ' Removing the current picture asks only one question here, because the committed
            ' other recipe still uses the file, so the file stays.
            Klicken(bereich, "BildLöschenToolStripMenuItem_Click")
            Assert.Equal({"Wollen Sie das Bild wirklich aus dem Rezept entfernen?"}, gezeigt)
            Assert.Equal({"eigen.png"}, rezept.Bilder)
            Assert.True(File.Exists(Path.Combine(ordner, "RezepteBilder", "geteilt.png")))

            ' "eigen.png" only here: the second question (default No) is answered Yes.
            gezeigt = Antworten(DialogResult.Yes, DialogResult.Yes)
            Klicken(bereich, "BildLöschenToolStripMenuItem_Click")
            Assert.Equal("Das Bild wird von keinem anderen Rezept verwendet. Soll die Bilddatei auch gelöscht werden?", gezeigt(1))
            Assert.Empty(rezept.Bilder)
            Assert.False(File.Exists(Path.Combine(ordner, "RezepteBilder", "eigen.png")))

            ' A read-only recipe pane removes nothing.
            bereich.Bilder = anderes.Bilder
            Feld(Of RecipeView)(fenster, "recipeView").ReadOnly = True
            ' Although the answers would confirm, the read-only pane leaves the other recipe's
            ' list as it is.
            gezeigt = Antworten(DialogResult.Yes, DialogResult.No)
            Klicken(bereich, "BildLöschenToolStripMenuItem_Click")
            Assert.Equal({"geteilt.png"}, anderes.Bilder)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J57_GroßesBildBlätternZoomenUndVerschieben()
        Starten()
        Dim fotos = NeuerOrdner()
        Using fenster = Hauptfenster()
            Dim km = Manager(fenster)
            Dim bilder As New List(Of String)
            ' The two pictures go into a list of no recipe; the large view gets it read-only and
            ' starts at index 0.
            km.AddPicture(NeuesBild(fotos, "quer.png", 40, 30, ImageFormat.Png), bilder, -1)
            km.AddPicture(NeuesBild(fotos, "hoch.jpg", 30, 40, ImageFormat.Jpeg), bilder, -1)
            Using groß As New frmGroßBild(km)
                groß.Initialize(bilder.AsReadOnly, 0)
                groß.Show(fenster)
                Warten(500)
                ' Fitted to the screen: 4:3 keeps its aspect.
                Dim bild = Feld(Of RecipePictureBox)(groß, "picVorschau")
                Assert.Equal(New Size(40, 30), bild.Image.Size)
                ' The window keeps the 40:30 shape within 2 pixels; for example a width of 800
                ' gives 800 * 3 \ 4 = 600, so a height of 598 to 602 passes.
                Assert.InRange(groß.Height, groß.Width * 3 \ 4 - 2, groß.Width * 3 \ 4 + 2)
                Dim breite = bild.Width

                ' A wheel delta of 120 is one notch and zooms by 1.2: a width of 500 becomes
                ' CInt(600.0) = 600.
                Aufrufen(groß, "picVorschau_MouseWheel", bild, New MouseEventArgs(MouseButtons.None, 0, 100, 100, 120))
                Assert.Equal(CInt(breite * 1.2), bild.Width)
                Dim navigation = Feld(Of PictureNavigation)(groß, "navigation")
                ' Left button pressed at (300,300), moved to (290,280), released: after the zoom,
                ' this drag leaves the picture's left and top edges negative.
                Aufrufen(groß, "navigation_MouseDown", navigation, New MouseEventArgs(MouseButtons.Left, 1, 300, 300, 0))
                Aufrufen(groß, "navigation_MouseMove", navigation, New MouseEventArgs(MouseButtons.Left, 0, 290, 280, 0))
                Aufrufen(groß, "navigation_MouseUp", navigation, New MouseEventArgs(MouseButtons.Left, 1, 290, 280, 0))
                Assert.True(bild.Left < 0 AndAlso bild.Top < 0)

                ' The click that ends the drag does not page; the next one does.
                Aufrufen(groß, "GoRight")
                ' The second GoRight shows hoch.jpg at 30×40, and the new picture starts again at
                ' Left 0, so the pan from the drag does not carry over.
                Aufrufen(groß, "GoRight")
                Warten(500)
                Assert.Equal(New Size(30, 40), bild.Image.Size)
                Assert.Equal(0, bild.Left)
                ' Closing through the navigation only hides the form; the Using block disposes it.
                Aufrufen(groß, "navigation_CloseClicked")
                Assert.False(groß.Visible)
            End Using
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J59_ÜbersichtGibtDieGeänderteListeAnsRezept()
        Starten()
        Dim fotos = NeuerOrdner()
        Using fenster = Hauptfenster()
            Dim rezept = NeuesRezept(fenster)
            For Each name In {"a.png", "b.png", "c.png"}
                Manager(fenster).AddPicture(NeuesBild(fotos, name, 4, 3, ImageFormat.Png), rezept.Bilder, -1)
            Next
            ' The overview is shown by the click below, which only returns after the overview
            ' closes, so the timer does the user's part.
            Dim timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       Dim übersicht = Application.OpenForms.OfType(Of frmBilderÜbersicht).FirstOrDefault
                                       If übersicht Is Nothing OrElse Not übersicht.Visible Then Return
                                       timer.Stop()
                                       ' Right-click on "b.png" (the menu learns its control as Mono's right-click
                                       ' tells it) > "Bild löschen", then "Schließen".
                                       Dim menü = Feld(Of ContextMenuStrip)(übersicht, "cmsBild")
                                       ' Controls(1) is the box of "b.png", the second picture in
                                       ' the list.
                                       Dim box = Feld(Of FlowLayoutPanel)(übersicht, "flpBilder").Controls(1)
                                       Aufrufen(menü, "SetSourceControl", box)
                                       menü.Show(box, New Point(5, 5))
                                       Klicken(übersicht, "BildLöschenToolStripMenuItem_Click")
                                       menü.Close()
                                       ' OK hands the changed list back to the recipe; the area
                                       ' then shows the first of the two remaining pictures.
                                       Feld(Of Button)(übersicht, "cmdOK").PerformClick()
                                   End Sub
            timer.Start()
            Klicken(Bildbereich(fenster), "cmdBildÜbersicht_Click")
            Assert.Equal({"a.png", "c.png"}, rezept.Bilder)
            Assert.Equal("Bild 1 von 2", Feld(Of Label)(Bildbereich(fenster), "lblVorschau").Text)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J92_ÜbersichtVerschiebenHineinziehenUndZurücksetzen()
        Dim ordner = Starten()
        Dim fotos = NeuerOrdner()
        Using fenster = Hauptfenster()
            Dim km = Manager(fenster)
            ' The overview is built directly on a plain list, without a recipe, so its own list
            ' and result can be checked.
            Dim bilder As New List(Of String)
            For Each name In {"a.png", "b.png", "c.png"}
                km.AddPicture(NeuesBild(fotos, name, 4, 3, ImageFormat.Png), bilder, -1)
            Next
            Dim neu = NeuesBild(fotos, "neu.jpg", 4, 3, ImageFormat.Jpeg)
            Using übersicht As New frmBilderÜbersicht(bilder, km, New clsFormBilderGröße)
                übersicht.Show(fenster)
                Warten()
                Dim flp = Feld(Of FlowLayoutPanel)(übersicht, "flpBilder")
                Dim boxen = flp.Controls.Cast(Of RecipePictureBox).ToList

                ' "c.png" dragged onto the place of "a.png"; the pointer stays while the boxes move.
                Dim punkt = boxen(0).PointToScreen(New Point(5, 5))
                ' MouseDown on c.png's box starts a drag from inside the overview; DragEnter then
                ' answers Move for the overview's own file and, further down, Copy for a file from
                ' outside.
                Aufrufen(übersicht, "Pic_MouseDown", boxen(2), New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                ' The picture folder setting is joined to the bare name with &, so it already ends
                ' with a separator.
                Dim eigen As New DataObject(DataFormats.FileDrop, {mdlKochbuch.Einstellungen.KochbuchBilderPfad & "c.png"})
                Assert.Equal(DragDropEffects.Move, Fallen(übersicht, punkt, eigen, "picturesDragEnter").Effect)
                Fallen(übersicht, punkt, eigen, "picturesDragOver")
                Fallen(übersicht, punkt, eigen, "picturesDragDrop")

                ' A file from outside dropped between "c.png" and "a.png".
                punkt = boxen(0).PointToScreen(New Point(5, 5))
                Dim fremd As New DataObject(DataFormats.FileDrop, {neu})
                Assert.Equal(DragDropEffects.Copy, Fallen(übersicht, punkt, fremd, "picturesDragEnter").Effect)
                Fallen(übersicht, punkt, fremd, "picturesDragOver")
                Fallen(übersicht, punkt, fremd, "picturesDragDrop")
                Dim gezeigt = flp.Controls.Cast(Of RecipePictureBox).Select(Function(p) p.GetPicture).ToList
                Assert.Equal({"c.png", "neu.jpg", "a.png", "b.png"}, gezeigt)
                ' A file dropped from outside is copied into RezepteBilder.
                Assert.True(File.Exists(Path.Combine(ordner, "RezepteBilder", "neu.jpg")))

                Klicken(übersicht, "cmdZurücksetzen_Click")
                ' Resetting shows the list the overview was opened with: a, b, c.
                Assert.Equal(bilder, flp.Controls.Cast(Of RecipePictureBox).Select(Function(p) p.GetPicture))
                übersicht.Close()
                ' Closing without pressing OK still gives DialogResult.OK, and Bilder holds the
                ' reset list.
                Assert.Equal(DialogResult.OK, übersicht.DialogResult)
                Assert.Equal(bilder, übersicht.Bilder)
            End Using
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J93_ZoomÄndertVorschaugrößeUndWirdGespeichert()
        Starten()
        Dim fotos = NeuerOrdner()
        Using fenster = Hauptfenster()
            Dim km = Manager(fenster)
            Dim bilder As New List(Of String)
            km.AddPicture(NeuesBild(fotos, "a.png", 4, 3, ImageFormat.Png), bilder, -1)
            Using übersicht As New frmBilderÜbersicht(bilder, km, New clsFormBilderGröße)
                übersicht.Show(fenster)
                ' Setting Value in code raises no Scroll event, so the Scroll handler and then the
                ' timer's Tick handler are called directly. A value of 30 gives 60×60 boxes.
                Feld(Of TrackBar)(übersicht, "trbZoom").Value = 30
                Klicken(übersicht, "trbZoom_Scroll")
                Klicken(übersicht, "tmrZoom_Tick")
                Assert.Equal(New Size(60, 60), Feld(Of FlowLayoutPanel)(übersicht, "flpBilder").Controls(0).Size)
                übersicht.Close()
            End Using
            ' The zoom of 60 is saved once the overview has closed.
            Assert.Equal(60, mdlKochbuch.Einstellungen.BilderÜbersichtZoom)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Bildnamen_EindeutigOhneAlteVorschauUndOhneDoppelteEinträge()
        Dim ordner = NeuerOrdner()
        Dim fotos = NeuerOrdner()
        Dim bilderOrdner = Path.Combine(ordner, "RezepteBilder")
        ' A manager on an empty folder, with no window: recipe file, menu file, data folder,
        ' picture folder and thumbnail folder.
        Dim km As New KochbuchManager(Path.Combine(ordner, "Rezepte.rez"), Path.Combine(ordner, "Menüs.mnu"), ordner, bilderOrdner, Path.Combine(bilderOrdner, "thumb"))
        Dim foto = NeuesBild(fotos, "Foto.JPG", 4, 3, ImageFormat.Jpeg)
        Dim liste As New List(Of String) From {"x.png"}

        ' -1 appends: the list {"x.png"} becomes {"x.png", "Foto.JPG"} and the index of the new
        ' entry, 1, is returned.
        Assert.Equal(1, km.AddPicture(foto, liste, -1))
        ' A thumbnail left by a deleted "Foto (2).JPG" and a list entry whose file is gone keep
        ' their names.
        Directory.CreateDirectory(Path.Combine(bilderOrdner, "thumb"))
        ' "Foto (2).JPG" is taken by the old thumbnail and "Foto (3).JPG" by the list entry, so
        ' the next copy is named "Foto (4).JPG" and goes in at index 0.
        File.WriteAllText(Path.Combine(bilderOrdner, "thumb", "Foto (2).JPG"), "")
        liste.Add("Foto (3).JPG")
        Assert.Equal(0, km.AddPicture(foto, liste, 0))
        Assert.Equal({"Foto (4).JPG", "x.png", "Foto.JPG", "Foto (3).JPG"}, liste)
        ' A file of the picture folder that the list holds is not added twice.
        Assert.Equal(2, km.AddPicture(Path.Combine(bilderOrdner, "Foto.JPG"), liste, 0))
        Assert.Equal(4, liste.Count)
        ' A missing file and a file that is no picture both give -1 and leave the list as it was.
        Assert.Equal(-1, km.AddPicture(Path.Combine(fotos, "fehlt.png"), liste, -1))
        File.WriteAllText(Path.Combine(fotos, "notiz.txt"), "")
        Assert.Equal(-1, km.AddPicture(Path.Combine(fotos, "notiz.txt"), liste, -1))
        Assert.Equal(4, liste.Count)
    End Sub

    <Fact>
    Public Sub ListenMerge_BehältZugefügtesLässtEntferntesWeg()
        Dim herkunft As New List(Of String) From {"a", "b", "c"}
        Dim lokal As New List(Of String) From {"c", "a", "d"}
        Dim fern As New List(Of String) From {"a", "b", "e", "c"}
        ' Nothing and an empty list count as equal.
        Assert.True(Merge.AreListsEqual(Nothing, New List(Of String)))
        ' The same items in another order count as different.
        Assert.False(Merge.AreListsEqual(herkunft, lokal))
        ' Local's order without "b" (local removed it), with remote's "e" before its successor "c".
        Assert.Equal({"e", "c", "a", "d"}, Merge.MergeLists(herkunft, lokal, fern))
        ' Unchanged locally: remote's list as it is.
        Assert.Equal(fern, Merge.MergeLists(herkunft, New List(Of String)(herkunft), fern))
    End Sub

    <Fact>
    Public Sub J58_DrehenSchreibtDasBildGedrehtZurück()
        Dim ordner = Starten()
        Dim fotos = NeuerOrdner()
        Using fenster = Hauptfenster()
            Dim bilder As New List(Of String)
            ' 6×2 landscape, so a quarter turn has to give 2×6.
            Manager(fenster).AddPicture(NeuesBild(fotos, "quer.png", 6, 2, ImageFormat.Png), bilder, -1)
            ' The large view's context menu turns the picture, and closing writes it back.
            Using groß As New frmGroßBild(Manager(fenster))
                groß.Initialize(bilder.AsReadOnly, 0)
                groß.Show(fenster)
                Warten(500)
                Dim menü = Feld(Of PictureNavigation)(groß, "navigation").ContextMenuStrip
                ' The navigation's context menu is the large view's turn menu.
                Assert.Same(Feld(Of ContextMenuStrip)(groß, "TurnImageStrip"), menü)
                Dim öffnen As New ComponentModel.CancelEventArgs
                ' With a picture shown, opening the turn menu is not cancelled.
                Aufrufen(groß, "TurnImageStrip_Opening", menü, öffnen)
                Assert.False(öffnen.Cancel)
                Feld(Of ToolStripMenuItem)(groß, "TurnLeft").PerformClick()
                groß.Close()
            End Using
            fenster.Close()
        End Using
        ' Read back after both windows are closed: width and height are swapped, so the turned
        ' picture was written to the file.
        Using gedreht = New ThumbnailImageCreator(False, Color.White).CreateThumbnail(Path.Combine(ordner, "RezepteBilder", "quer.png"), Size.Empty)
            Assert.Equal(New Size(2, 6), gedreht.Size)
        End Using
    End Sub
End Class
