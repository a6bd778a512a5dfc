Imports System.IO
Imports ValdaVio.Kochbuch
Imports ValdaVio.KochbuchLib
Imports Xunit

''' <summary>
''' The menu planner (J38, J84-J91, drops of J31 and J77) and the storage of the menus.
''' </summary>
Public Class MenueTests
    Implements IDisposable
    ''' <summary>
    ''' Öffnen sets these fields and Dispose reads them. xUnit creates a new instance for each test
    ''' and disposes it afterwards, so the fields never carry over between tests.
    ''' </summary>
    Private fenster As formKochbuch
    Private km As KochbuchManager
    Private gulasch, tiramisu As Rezept

    ''' <summary>
    ''' Main window with two recipes and the menu "Sonntag" (Vorspeise: free "Salat vom Markt";
    ''' Hauptgericht: Gulasch, stored under an old name) and the empty menu "Montag".
    ''' </summary>
    Private Function Öffnen(Optional menüs As Boolean = True) As formMenü
        Starten()
        fenster = Hauptfenster()
        km = Kochbuch(fenster)
        gulasch = NeuesRezept(km, "Gulasch", 4)
        tiramisu = NeuesRezept(km, "Tiramisu", 6)
        If menüs Then
            Dim sonntag As New Menü("Sonntag", "Familie")
            ' Key -1 marks a free-text entry that is not linked to a recipe. The Gulasch entry is
            ' linked by key but stores "alter Name", which lets tests tell the stored name from
            ' the current recipe name.
            sonntag.AddRezeptToMenüPunkt(New MenüRezept("Salat vom Markt", -1), "Vorspeise")
            sonntag.AddRezeptToMenüPunkt(New MenüRezept("alter Name", gulasch.Key), "Hauptgericht")
            km.Data.Menüs.Add(sonntag)
            km.Data.Menüs.Add(New Menü("Montag", ""))
        End If
        ' The menus are in the data before the planner opens, so they are what the planner copies
        ' into its working copy.
        Klicken(fenster, "mnuExtrasMenüs_Click")
        Warten(100)
        Return Feld(Of formMenü)(fenster, "frmMenü")
    End Function

    Private Shared Function BaumVon(dialog As formMenü) As TreeView
        Return Feld(Of TreeView)(dialog, "trvRezepte")
    End Function

    ''' <summary>
    ''' The tree as text, e.g. "Vorspeise: Salat vom Markt | Hauptgericht: Gulasch".
    ''' </summary>
    Private Shared Function Text(knoten As TreeNodeCollection) As String
        ' A course with no entries renders as "Name: " with nothing after the colon. That is why
        ' some expected strings contain "Vorspeise:  |".
        Return String.Join(" | ", knoten.Cast(Of TreeNode).Select(Function(n) n.Text & ": " & String.Join(", ", n.Nodes.Cast(Of TreeNode).Select(Function(r) r.Text))))
    End Function

    Private Shared Function Text(menü As Menü) As String
        ' This uses the same format as the tree version, so a tree and a model menu can be
        ' compared directly.
        Return String.Join(" | ", menü.Menüpunkte.Select(Function(p) p.Name & ": " & String.Join(", ", p.Rezepte.Select(Function(r) r.Name))))
    End Function

    Private Shared Function Arbeitskopie(dialog As formMenü) As Menüs
        ' The planner edits tmpMenüs, not km.Data.Menüs. Changes reach the book only on OK (J91).
        Return Feld(Of Menüs)(dialog, "tmpMenüs")
    End Function

    ''' <summary>
    ''' Types the text into an input box and presses its OK button.
    ''' </summary>
    Private Shared Sub Eingeben(box As Form, text As String)
        ' Takes the first TextBox and the first OK button in depth-first order, so it suits input
        ' boxes with a single text field.
        Dim alle = Steuerelemente(box).ToList
        alle.OfType(Of TextBox).First.Text = text
        alle.OfType(Of Button).First(Function(b) b.DialogResult = DialogResult.OK OrElse b.Text = "OK").PerformClick()
    End Sub

    Private Shared Iterator Function Steuerelemente(c As Control) As IEnumerable(Of Control)
        ' Pre-order recursion: each control is yielded before its children, to any depth.
        For Each kind As Control In c.Controls
            Yield kind
            For Each k In Steuerelemente(kind)
                Yield k
            Next
        Next
    End Function

    Private Shared Sub Ablegen(dialog As formMenü, ziel As Control, punkt As Point, ParamArray keys As Integer())
        ' DragEventArgs carries screen coordinates, so the client point is converted first. The
        ' handler is picked by the target's name, and the data object holds the Integer array of
        ' recipe keys.
        Dim p = ziel.PointToScreen(punkt)
        Aufrufen(dialog, If(ziel.Name = "pnlRezept", "pnlRezept_DragDrop", "trvRezepte_DragDrop"), ziel,
                 New DragEventArgs(New DataObject(keys), 0, p.X, p.Y, DragDropEffects.Link, DragDropEffects.Link))
    End Sub

    ''' <summary>
    ''' After each test: the menu window is cancelled, the main window closed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' If a test failed before Öffnen ran, no window was set and there is nothing to close.
        If fenster Is Nothing Then Return
        Dim dialog = Feld(Of formMenü)(fenster, "frmMenü")
        ' Cancel discards the working copy without a question, whereas Close asks when changes are
        ' pending (J91). Using Cancel means no modal box can block the end of a test.
        If dialog IsNot Nothing AndAlso dialog.Visible Then Klicken(dialog, "cmdAbbrechen_Click")
        fenster.Close()
        fenster.Dispose()
    End Sub

    <Fact>
    Public Sub J38_ZeigtMenüsUndGängeMitAktuellenRezeptnamen()
        Dim dialog = Öffnen()
        Dim liste = Feld(Of ListBox)(dialog, "lstMenüs")
        Assert.Equal({"Sonntag", "Montag"}, liste.Items.Cast(Of String).ToArray)
        Assert.Equal(0, liste.SelectedIndex)
        Assert.Equal("Familie", Feld(Of TextBox)(dialog, "txtBeschreibung").Text)
        Dim baum = BaumVon(dialog)
        ' The tree shows Gulasch's current name, while the stored entry still reads "alter Name".
        ' Image 3 marks the free entry and image 1 the linked one.
        Assert.Equal("Vorspeise: Salat vom Markt | Hauptgericht: Gulasch", Text(baum.Nodes))
        Assert.Equal(3, baum.Nodes(0).Nodes(0).ImageIndex)
        Assert.Equal(1, baum.Nodes(1).Nodes(0).ImageIndex)
        Assert.Equal("alter Name", km.Data.Menüs(0).Menüpunkte(1).Rezepte(0).Name)
    End Sub

    <Fact>
    Public Sub J84_NeuesMenüWirdAngehängtUndAusgewählt()
        Dim dialog = Öffnen()
        ' The input box is answered before the click, because the click opens it modally.
        Antworten(Sub(f) Eingeben(f, "Geburtstag"))
        Klicken(dialog, "cmdMenüHinzufügen_Click")
        Dim liste = Feld(Of ListBox)(dialog, "lstMenüs")
        Assert.Equal("Geburtstag", liste.SelectedItem)
        Assert.Equal("Geburtstag", Arbeitskopie(dialog)(2).Name)
        Assert.Equal(0, BaumVon(dialog).Nodes.Count)
        ' The new menu is empty and selected, but the book still has 2 menus because only the
        ' working copy changed.
        Assert.Equal(2, km.Data.Menüs.Count)
    End Sub

    <Fact>
    Public Sub J85_MenüLöschenNachRückfrage()
        Dim dialog = Öffnen()
        Dim liste = Feld(Of ListBox)(dialog, "lstMenüs")
        ' Answering No keeps both menus. Answering Yes removes the selected Sonntag, after which
        ' Montag moves to index 0 and is selected.
        Antworten(Sub(m) m.DialogResult = DialogResult.No)
        Klicken(dialog, "cmdMenüEntfernen_Click")
        Assert.Equal(2, liste.Items.Count)
        Antworten(Sub(m) m.DialogResult = DialogResult.Yes)
        Klicken(dialog, "cmdMenüEntfernen_Click")
        Assert.Equal({"Montag"}, liste.Items.Cast(Of String).ToArray)
        Assert.Equal("Montag", Arbeitskopie(dialog)(0).Name)
        Assert.Equal(0, liste.SelectedIndex)
    End Sub

    <Fact>
    Public Sub J86_UmbenennenUndDuplizieren()
        Dim dialog = Öffnen()
        Dim liste = Feld(Of ListBox)(dialog, "lstMenüs")
        ' The copy is appended at index 2 and selected, and MenüsGeändert records the change.
        Klicken(dialog, "DuplizierenToolStripMenuItem_Click")
        Assert.Equal(2, liste.SelectedIndex)
        Assert.True(dialog.MenüsGeändert)

        Antworten(Sub(f) Eingeben(f, "Sonntagsbraten"))
        Klicken(dialog, "BearbeitenToolStripMenuItem_Click")
        Assert.Equal({"Sonntag", "Montag", "Sonntagsbraten"}, liste.Items.Cast(Of String).ToArray)
        Assert.Equal("Sonntagsbraten", Arbeitskopie(dialog)(2).Name)
        Klicken(dialog, "cmdRezeptHinzufügen_Click")
        ' Adding an entry to the renamed copy leaves the original Sonntag unchanged, so the copy
        ' has its own course lists.
        Assert.Equal("Vorspeise: Salat vom Markt, Neues Rezept | Hauptgericht: Gulasch", Text(Arbeitskopie(dialog)(2)))
        Assert.Equal("Vorspeise: Salat vom Markt | Hauptgericht: Gulasch", Text(Arbeitskopie(dialog)(0)))
    End Sub

    <Fact>
    Public Sub J87_GerichtPerKnopfInDenHauptgang()
        Dim dialog = Öffnen()
        ' Montag has no courses. Adding an entry there creates a Hauptgericht course holding a
        ' free entry (key -1), selects that entry and shows its name in the detail fields.
        Feld(Of ListBox)(dialog, "lstMenüs").SelectedIndex = 1
        Klicken(dialog, "cmdRezeptHinzufügen_Click")
        Assert.Equal("Hauptgericht: Neues Rezept", Text(BaumVon(dialog).Nodes))
        Assert.Equal(-1, Arbeitskopie(dialog)(1).Menüpunkte(0).Rezepte(0).Key)
        Assert.Equal("Neues Rezept", BaumVon(dialog).SelectedNode.Text)
        Assert.Equal("Neues Rezept", Feld(Of TextBox)(dialog, "txtName").Text)
    End Sub

    <Fact>
    Public Sub J31_RezepteAusDerHauptlisteAufEinenGangZiehen()
        Dim dialog = Öffnen()
        Dim baum = BaumVon(dialog)
        Dim ziel = baum.Nodes(0).Bounds
        ' The point lies 3 pixels into the bounds of course node 0, at mid height, so it hits
        ' Vorspeise. The keys are appended in the order given, the last one is selected, and the
        ' course expands.
        Ablegen(dialog, baum, New Point(ziel.X + 3, ziel.Y + ziel.Height \ 2), tiramisu.Key, gulasch.Key)
        Assert.Equal("Vorspeise: Salat vom Markt, Tiramisu, Gulasch | Hauptgericht: Gulasch", Text(baum.Nodes))
        Assert.Equal(Text(baum.Nodes), Text(Arbeitskopie(dialog)(0)))
        Assert.Equal("Gulasch", baum.SelectedNode.Text)
        Assert.True(baum.Nodes(0).IsExpanded)
    End Sub

    <Fact>
    Public Sub J77_SuchtrefferNebenDieGängeZiehenGehtInDenGewähltenGang()
        Dim dialog = Öffnen()
        Dim baum = BaumVon(dialog)
        baum.SelectedNode = baum.Nodes(1).Nodes(0)
        ' A point near the bottom-right corner hits no node, so the drop goes to the course of the
        ' selected entry, Hauptgericht.
        Ablegen(dialog, baum, New Point(baum.ClientSize.Width - 5, baum.ClientSize.Height - 5), tiramisu.Key)
        Assert.Equal("Vorspeise: Salat vom Markt | Hauptgericht: Gulasch, Tiramisu", Text(baum.Nodes))
        Assert.Equal(Text(baum.Nodes), Text(Arbeitskopie(dialog)(0)))
    End Sub

    <Fact>
    Public Sub J88_EintragVerknüpfenOderFreierText()
        Dim dialog = Öffnen()
        Dim baum = BaumVon(dialog)
        ' The entry object is taken from the working copy once. The later checks on it show that
        ' edits change this same object in place.
        Dim eintrag = Arbeitskopie(dialog)(0).Menüpunkte(0).Rezepte(0)
        baum.SelectedNode = baum.Nodes(1).Nodes(0)
        ' Dropping Tiramisu on the detail panel while Gulasch's entry is selected counts as a
        ' change to the menus.
        Ablegen(dialog, Feld(Of Control)(dialog, "pnlRezept"), New Point(2, 2), tiramisu.Key)
        Assert.True(dialog.MenüsGeändert)
        baum.SelectedNode = baum.Nodes(0).Nodes(0)
        Feld(Of TextBox)(dialog, "txtName").Text = " tiramisu"
        ' With the link option on, " tiramisu" is matched to the Tiramisu recipe despite the space
        ' and the case. The node then shows the recipe's own name.
        Feld(Of RadioButton)(dialog, "optLink").Checked = True
        Assert.Equal(tiramisu.Key, eintrag.Key)
        Assert.Equal("Tiramisu", baum.SelectedNode.Text)

        ' Switching to free text sets the key to -1. The typed name becomes the entry's name, and
        ' the node gets image 3.
        Feld(Of RadioButton)(dialog, "optAnderes").Checked = True
        Assert.Equal(-1, eintrag.Key)
        Feld(Of TextBox)(dialog, "txtName").Text = "Obstsalat"
        Assert.Equal("Obstsalat", eintrag.Name)
        Assert.Equal(3, baum.SelectedNode.ImageIndex)

        ' Dropping Gulasch on the panel relinks the free entry and checks the link option. The
        ' category box then shows Gulasch's category, Hauptgerichte.
        Ablegen(dialog, Feld(Of Control)(dialog, "pnlRezept"), New Point(2, 2), gulasch.Key)
        Assert.Equal(gulasch.Key, eintrag.Key)
        Assert.Equal("Gulasch", baum.SelectedNode.Text)
        Assert.True(Feld(Of RadioButton)(dialog, "optLink").Checked)
        Assert.Equal("Hauptgerichte", Feld(Of ComboBox)(dialog, "cmbKategorie").Text)
    End Sub

    <Fact>
    Public Sub J89_GängeUndReihenfolgeBleibenMitDemMenüGleich()
        Dim dialog = Öffnen()
        Dim baum = BaumVon(dialog)
        Dim gang = Feld(Of ComboBox)(dialog, "cmbMenüPunkt")
        Dim menü = Arbeitskopie(dialog)(0)
        baum.SelectedNode = baum.Nodes(0).Nodes(0)
        gang.Text = "Dessert"
        ' The course box takes effect on Validated. "Dessert" is new, so a Dessert course is
        ' appended and the entry moves into it, leaving Vorspeise empty but still in place.
        Klicken(dialog, "cmbMenüPunkt_Validated")
        Assert.Equal("Vorspeise:  | Hauptgericht: Gulasch | Dessert: Salat vom Markt", Text(baum.Nodes))
        Assert.Equal(Text(baum.Nodes), Text(menü))

        ' "hauptgericht" matches the existing course regardless of case. The entry is appended
        ' after Gulasch, and the now empty Dessert course remains.
        gang.Text = "hauptgericht"
        Klicken(dialog, "cmbMenüPunkt_Validated")
        Assert.Equal("Vorspeise:  | Hauptgericht: Gulasch, Salat vom Markt | Dessert: ", Text(baum.Nodes))
        Assert.Equal(Text(baum.Nodes), Text(menü))

        ' With the entry selected, cmdUp moves it above Gulasch. With course node 2 selected, it
        ' moves Dessert above Hauptgericht.
        Klicken(dialog, "cmdUp_Click")
        baum.SelectedNode = baum.Nodes(2)
        Klicken(dialog, "cmdUp_Click")
        ' Calling AfterLabelEdit directly updates only the model. The node's text is set by hand
        ' because a TreeView applies an edited label only after a real edit ends.
        Aufrufen(dialog, "trvRezepte_AfterLabelEdit", baum, New NodeLabelEditEventArgs(baum.Nodes(1), "Nachtisch"))
        baum.Nodes(1).Text = "Nachtisch"
        Assert.Equal("Vorspeise:  | Nachtisch:  | Hauptgericht: Salat vom Markt, Gulasch", Text(baum.Nodes))
        Assert.Equal("Vorspeise:  | Nachtisch:  | Hauptgericht: Salat vom Markt, Gulasch", Text(menü))

        baum.SelectedNode = baum.Nodes(0)
        ' Removing the empty Vorspeise course needs no answer. Removing Salat vom Markt, now the
        ' first entry under Hauptgericht at tree index 1, is confirmed with Yes.
        Klicken(dialog, "cmdRezeptEntfernen_Click")
        baum.SelectedNode = baum.Nodes(1).Nodes(0)
        Antworten(Sub(m) m.DialogResult = DialogResult.Yes)
        Klicken(dialog, "cmdRezeptEntfernen_Click")
        Feld(Of TextBox)(dialog, "txtBeschreibung").Text = "Nur Gulasch"
        ' The description is written to the menu on Validated.
        Klicken(dialog, "txtBeschreibung_Validated")
        Assert.Equal("Nachtisch:  | Hauptgericht: Gulasch", Text(baum.Nodes))
        Assert.Equal(Text(baum.Nodes), Text(menü))
        Assert.Equal("Nur Gulasch", menü.Beschreibung)
    End Sub

    <Fact>
    Public Sub Aktivieren_MitGangAusgewählt_DanachZeigtDieAuswahlDenEintrag()
        Dim dialog = Öffnen()
        Dim baum = BaumVon(dialog)
        baum.SelectedNode = baum.Nodes(1).Nodes(0)
        ' The test selects an entry and then its course before activation. After activation,
        ' selecting another entry must fill the detail fields from that entry.
        baum.SelectedNode = baum.Nodes(1)
        Klicken(dialog, "frmMenü_Activated")
        baum.SelectedNode = baum.Nodes(0).Nodes(0)
        Assert.Equal("Vorspeise", Feld(Of ComboBox)(dialog, "cmbMenüPunkt").Text)
        Assert.Equal("Salat vom Markt", Feld(Of TextBox)(dialog, "txtName").Text)
    End Sub

    <Fact>
    Public Sub J90_DoppelklickZeigtDasRezeptImHauptfenster()
        Dim dialog = Öffnen()
        ' A category other than Hauptgerichte is chosen first, so that the switch to Gulasch's
        ' category can be seen.
        Feld(Of ComboBox)(fenster, "cmbKategorien").SelectedIndex = 6
        Dim baum = BaumVon(dialog)
        baum.SelectedNode = baum.Nodes(1).Nodes(0)
        Klicken(dialog, "trvRezepte_DoubleClick")
        Dim liste = Feld(Of ListView)(fenster, "lsvRezepte")
        ' Main-list items are named by recipe key. Double-clicking the linked entry must select
        ' exactly Gulasch.
        Assert.Equal({gulasch.Key.ToString}, liste.SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.Name).ToArray)
        Assert.Equal("Hauptgerichte", Feld(Of ComboBox)(fenster, "cmbKategorien").Text)
    End Sub

    <Fact>
    Public Sub J91_OkÜbernimmtAbbrechenVerwirftSchließenFragt()
        Dim dialog = Öffnen()
        ' The original collection object is kept so the test can tell whether it was replaced or
        ' edited in place.
        Dim vorher = km.Data.Menüs
        ' The book is marked saved, so the test can see whether Cancel or OK changes that state.
        km.Save(True)
        Klicken(dialog, "cmdRezeptHinzufügen_Click")
        ' Cancel drops the working copy. The same collection stays, the stored name "alter Name"
        ' is not refreshed, and the book remains saved.
        Klicken(dialog, "cmdAbbrechen_Click")
        Assert.Same(vorher, km.Data.Menüs)
        Assert.Equal("Vorspeise: Salat vom Markt | Hauptgericht: alter Name", Text(km.Data.Menüs(0)))
        Assert.True(km.Data.Gespeichert)

        Klicken(fenster, "mnuExtrasMenüs_Click")
        dialog = Feld(Of formMenü)(fenster, "frmMenü")
        Klicken(dialog, "cmdRezeptHinzufügen_Click")
        ' OK replaces the collection. The new entry is present, the Gulasch entry now stores the
        ' current name, the old collection is emptied, and the book becomes unsaved.
        Klicken(dialog, "cmdOk_Click")
        Assert.Equal("Vorspeise: Salat vom Markt, Neues Rezept | Hauptgericht: Gulasch", Text(km.Data.Menüs(0)))
        Assert.Equal(0, vorher.Count)
        Assert.False(km.Data.Gespeichert)

        Klicken(fenster, "mnuExtrasMenüs_Click")
        dialog = Feld(Of formMenü)(fenster, "frmMenü")
        Feld(Of ListBox)(dialog, "lstMenüs").SelectedIndex = 1
        Klicken(dialog, "cmdRezeptHinzufügen_Click")
        ' Closing with pending changes asks for confirmation, and Yes keeps the change in menu 1,
        ' Montag.
        Antworten(Sub(m) m.DialogResult = DialogResult.Yes)
        dialog.Close()
        Assert.Equal("Hauptgericht: Neues Rezept", Text(km.Data.Menüs(1)))
    End Sub

    <Fact>
    Public Sub J91_SchreibgeschütztNurAnsehen()
        Dim dialog = Öffnen()
        ' In read-only mode, adding, removing and label editing are off, and a drag is refused
        ' with effect None.
        Aufrufen(dialog, "SchreibgeschütztÄndern", True)
        Assert.False(Feld(Of Button)(dialog, "cmdMenüHinzufügen").Enabled)
        Assert.False(Feld(Of Button)(dialog, "cmdRezeptHinzufügen").Enabled)
        Assert.False(Feld(Of Button)(dialog, "cmdMenüEntfernen").Enabled)
        Assert.False(BaumVon(dialog).LabelEdit)
        Dim ziehen As New DragEventArgs(New DataObject({gulasch.Key}), 0, 0, 0, DragDropEffects.Link, DragDropEffects.None)
        Aufrufen(dialog, "trvRezepte_DragEnter", dialog, ziehen)
        Assert.Equal(DragDropEffects.None, ziehen.Effect)
        Dim vorher = km.Data.Menüs
        Feld(Of TextBox)(dialog, "txtBeschreibung").Text = "anders"
        Klicken(dialog, "txtBeschreibung_Validated")
        ' OK writes nothing back in read-only mode, so the collection is the same and the
        ' description is still "Familie".
        Klicken(dialog, "cmdOk_Click")
        Assert.Same(vorher, km.Data.Menüs)
        Assert.Equal("Familie", km.Data.Menüs(0).Beschreibung)
    End Sub

    <Fact>
    Public Sub Menüs_WerdenMitDemKochbuchGespeichertUndGeladen()
        Dim ordner = Starten()
        Dim datei = Path.Combine(ordner, "Rezepte.rez"), menüDatei = Path.Combine(ordner, "Menüs.mnu")
        Dim km As New KochbuchManager(datei, menüDatei, ordner, ordner, ordner)
        km.LoadFiles(False)
        Dim menüs As New Menüs
        Dim sonntag As New Menü("Sonntag", "Familie")
        sonntag.AddRezeptToMenüPunkt(New MenüRezept("Salat", -1), "Vorspeise")
        sonntag.AddRezeptToMenüPunkt(New MenüRezept("Gulasch", 7), "Hauptgericht")
        sonntag.AddRezeptToMenüPunkt(New MenüRezept("Tiramisu", 9), "Hauptgericht")
        ' Moving Tiramisu to the new course Dessert gives Vorspeise, Hauptgericht, Dessert.
        ' Swapping 0 and 2 gives Dessert, Hauptgericht, Vorspeise. Course 2 is therefore
        ' Vorspeise, whose free Salat entry is relinked to key 3 under the name Bruschetta.
        sonntag.MoveRezeptToMenüPunkt(sonntag.Menüpunkte(1).Rezepte(1), "Hauptgericht", "Dessert")
        sonntag.SwapMenüpunkte(0, 2)
        sonntag.Menüpunkte(2).Rezepte(0).SetzeRezept(New Rezept With {.Key = 3, .Name = "Bruschetta"})
        menüs.Add(New Menü("Leer", Nothing))
        menüs.Add(sonntag)
        ' The old collection is disposed before the new one takes its place.
        km.Data.Menüs.Dispose()
        km.Data.Menüs = menüs
        ' Clearing Gespeichert makes IsSaved false, and the save must make it true again.
        km.Data.Gespeichert = False
        Assert.False(km.IsSaved)
        km.Save(True)
        Assert.True(km.IsSaved)

        Dim geladen As New KochbuchManager(datei, menüDatei, ordner, ordner, ordner)
        geladen.LoadFiles(False)
        Assert.Equal({"Leer", "Sonntag"}, geladen.Data.Menüs.Select(Function(m) m.Name).ToArray)
        ' A description of Nothing is read back as "".
        Assert.Equal("", geladen.Data.Menüs(0).Beschreibung)
        Dim m1 = geladen.Data.Menüs(1)
        Assert.Equal("Familie", m1.Beschreibung)
        Assert.Equal("Dessert: Tiramisu | Hauptgericht: Gulasch | Vorspeise: Bruschetta", Text(m1))
        ' These are the first keys of each course, in course order: Dessert 9, Hauptgericht 7,
        ' Vorspeise 3.
        Assert.Equal({9, 7, 3}, m1.Menüpunkte.Select(Function(p) p.Rezepte(0).Key).ToArray)
        km.Dispose()
        geladen.Dispose()
    End Sub
End Class
