Imports System.IO
Imports ValdaVio.Kochbuch
Imports ValdaVio.KochbuchLib
Imports Xunit

''' <summary>
''' Answers the modal windows a handler opens (dialogs, message boxes, input boxes): a timer,
''' which also runs inside the modal loop, waits for the next new modal window.
''' </summary>
Friend Module Dialoge
    ''' <summary>
    ''' Call this before the action that opens the window, because that action blocks inside the
    ''' modal loop until the window closes. The snapshot of forms taken now lets the tick tell the
    ''' new window apart from windows that were already open.
    ''' </summary>
    Public Sub Antworten(antwort As Action(Of Form))
        Dim offen = Application.OpenForms.Cast(Of Form).ToList
        ' A Windows Forms timer ticks on the UI thread, so it keeps firing while a modal
        ' ShowDialog loop pumps messages. Every 50 ms it looks for a modal form that was not in
        ' the snapshot.
        Dim uhr As New Timer With {.Interval = 50}
        AddHandler uhr.Tick, Sub()
                                 Dim neu = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso Not offen.Contains(f))
                                 If neu Is Nothing Then Return
                                 ' The timer is disposed before the answer runs, so each call
                                 ' answers one window only. An answer that opens a further window,
                                 ' such as a confirmation box, must register its own Antworten
                                 ' first, which is what the nested calls in the tests do.
                                 uhr.Dispose()
                                 antwort(neu)
                             End Sub
        uhr.Start()
    End Sub

    ''' <summary>
    ''' Fills the category name dialog and presses its OK button.
    ''' </summary>
    Public Sub NameEingeben(dialog As Form, name As String, Optional beschreibung As String = "")
        Feld(Of TextBox)(dialog, "txtName").Text = name
        Feld(Of TextBox)(dialog, "txtBeschreibung").Text = beschreibung
        ' Pressing OK hands the text to the dialog's own check, which trims the name and rejects a
        ' blank one (see the name dialog test).
        Feld(Of Button)(dialog, "cmdOk").PerformClick()
    End Sub

    Public Function Kochbuch(fenster As formKochbuch) As KochbuchManager
        Return Feld(Of KochbuchManager)(fenster, "kochbuch")
    End Function

    ''' <summary>
    ''' Makes a recipe as "Neues Rezept" does and puts it into the categories given.
    ''' </summary>
    Public Function NeuesRezept(km As KochbuchManager, name As String, ParamArray kategorien As Integer()) As Rezept
        Dim rezept As Rezept = Nothing
        ' The new recipe only arrives through the callback. The next line dereferences it, so this
        ' relies on ExecuteCommand calling the callback before it returns.
        km.ExecuteCommand(New AddRezept(0, Sub(r) rezept = r))
        rezept.Name = name
        ' UnionWith adds the given category keys to whatever the command already set, and ignores
        ' duplicates.
        rezept.Kategorien.UnionWith(kategorien)
        Return rezept
    End Function
End Module

''' <summary>
''' The category manager (J25, J78-J83) on the default categories Vorspeisen(1), Suppen(2),
''' Salate(3), Hauptgerichte(4), Beilagen(5), Desserts(6), Kuchen und Gebäck(7), Getränke(8).
''' </summary>
Public Class KategorienTests
    ''' <summary>
    ''' Opens the category manager through the main window's menu handler and returns the dialog the
    ''' window holds in frmKategorienBearbeiten. J25 relies on a second open returning the same
    ''' instance.
    ''' </summary>
    Private Shared Function Öffnen(fenster As formKochbuch) As frmKategorien
        Klicken(fenster, "KategorienBearbeitenToolStripMenuItem_Click")
        Warten(100)
        Return Feld(Of frmKategorien)(fenster, "frmKategorienBearbeiten")
    End Function

    ''' <summary>
    ''' The arguments are list rows, not category keys. In the default order, row 2 is Salate, whose
    ''' key is 3. Clearing the selection first makes it exactly the rows given.
    ''' </summary>
    Private Shared Sub Auswählen(dialog As frmKategorien, ParamArray zeilen As Integer())
        Dim liste = Feld(Of ListView)(dialog, "lsvKategorien")
        liste.SelectedItems.Clear()
        For Each i In zeilen
            liste.Items(i).Selected = True
        Next
    End Sub

    Private Shared Function Namen(km As KochbuchManager) As String
        ' Names are joined in stored order, so assertions check both the names and their order.
        Return String.Join(",", km.Data.Kategorien.Select(Function(k) k.Name))
    End Function

    <Fact>
    Public Sub J25_FensterZeigtKategorienMitRezeptzahl()
        Starten()
        Using fenster = Hauptfenster()
            Dim km = Kochbuch(fenster)
            NeuesRezept(km, "Gulasch", 4)
            NeuesRezept(km, "Gulaschsuppe", 2, 4)
            Dim dialog = Öffnen(fenster)
            Dim liste = Feld(Of ListView)(dialog, "lsvKategorien")
            Assert.Equal(8, liste.Items.Count)
            Assert.Equal("Hauptgerichte", liste.Items(3).Text)
            ' Hauptgerichte (key 4) holds both Gulasch and Gulaschsuppe, so its row 3 must show
            ' "2" in the third column.
            Assert.Equal("2", liste.Items(3).SubItems(2).Text)
            Assert.Same(dialog, Öffnen(fenster))
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J78_NeuLegtKategorieAnOderWähltDieVorhandene()
        Starten()
        Using fenster = Hauptfenster()
            Dim km = Kochbuch(fenster)
            Dim dialog = Öffnen(fenster)
            Dim liste = Feld(Of ListView)(dialog, "lsvKategorien")
            ' The padded name " Fisch " must be stored trimmed at index 8, after the 8 defaults,
            ' and the new row must be selected.
            Antworten(Sub(f) NameEingeben(f, " Fisch ", "Aus dem Meer"))
            Klicken(dialog, "cmdNeu_Click")
            Assert.Equal("Fisch", km.Data.Kategorien(8).Name)
            Assert.Equal("Aus dem Meer", km.Data.Kategorien(8).Beschreibung)
            Assert.Equal("Fisch", liste.SelectedItems(0).Text)

            Dim gemeldet = False
            ' Entering "suppen" matches the existing Suppen regardless of case. A message box is
            ' answered, the count stays at 9, and the existing row is selected instead of a new
            ' one being made.
            Antworten(Sub(f)
                          Antworten(Sub(m)
                                        gemeldet = True
                                        m.DialogResult = DialogResult.OK
                                    End Sub)
                          NameEingeben(f, "suppen")
                      End Sub)
            Klicken(dialog, "cmdNeu_Click")
            Assert.True(gemeldet)
            Assert.Equal(9, km.Data.Kategorien.Count)
            Assert.Equal("Suppen", liste.SelectedItems(0).Text)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub NameDialog_LeererNameBleibtOffen_NameWirdGetrimmt()
        Starten()
        ' The name dialog is built without being shown, so the OK handler can be called directly
        ' and DialogResult read afterwards.
        Using dialog As New frmKategorieNameBearbeiten()
            Assert.Equal("Neue Kategorie", Feld(Of TextBox)(dialog, "txtName").Text)
            Feld(Of TextBox)(dialog, "txtName").Text = "   "
            Klicken(dialog, "cmdOk_Click")
            ' A blank name leaves DialogResult at None, which keeps the dialog open.
            Assert.Equal(DialogResult.None, dialog.DialogResult)
            Feld(Of TextBox)(dialog, "txtName").Text = " Eintopf "
            Klicken(dialog, "cmdOk_Click")
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
            Assert.Equal("Eintopf", dialog.KategorieName)
        End Using
    End Sub

    <Fact>
    Public Sub J79_UmbenennenUndBeiVorhandenemNamenVereinen()
        Starten()
        Using fenster = Hauptfenster()
            Dim km = Kochbuch(fenster)
            Dim salat = NeuesRezept(km, "Kartoffelsalat", 3)
            Dim torte = NeuesRezept(km, "Torte", 6)
            Dim dialog = Öffnen(fenster)
            ' Row 2 is Salate (key 3). Renaming it keeps the key and changes only the name and
            ' description.
            Auswählen(dialog, 2)
            Antworten(Sub(f) NameEingeben(f, "Rohkost", "frisch"))
            Klicken(dialog, "cmdBearbeiten_Click")
            Assert.Equal("Rohkost", km.Data.FindCategoryByKey(3).Name)
            Assert.Equal("frisch", km.Data.FindCategoryByKey(3).Beschreibung)

            ' Renaming to an existing name asks for confirmation, and Yes merges the two. Desserts
            ' (key 6) disappears, key 3 takes the name at its own position, and the cake moves
            ' from 6 to 3 while the potato salad stays in 3.
            Antworten(Sub(f)
                          Antworten(Sub(m) m.DialogResult = DialogResult.Yes)
                          NameEingeben(f, "Desserts", "süß")
                      End Sub)
            Klicken(dialog, "cmdBearbeiten_Click")
            Assert.Equal("Vorspeisen,Suppen,Desserts,Hauptgerichte,Beilagen,Kuchen und Gebäck,Getränke", Namen(km))
            Assert.Equal({3}, salat.Kategorien.ToArray)
            Assert.Equal({3}, torte.Kategorien.ToArray)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J80_LöschenLässtRezepteUndRückgängigStelltHer()
        Starten()
        Using fenster = Hauptfenster()
            Dim km = Kochbuch(fenster)
            Dim suppe = NeuesRezept(km, "Linsensuppe", 2, 4)
            Dim dialog = Öffnen(fenster)
            Dim popup = Feld(Of Control)(dialog, "PopupDeleted")
            ' Row 1 is Suppen (key 2). Deleting it removes only the category: the soup still
            ' exists and keeps its other category, 4.
            Auswählen(dialog, 1)
            Klicken(dialog, "cmdEntfernen_Click")
            Assert.Equal(-1, km.Data.Kategorien.IndexOfKey(2))
            Assert.True(km.Data.RecipeExists(suppe.Key))
            Assert.Equal({4}, suppe.Kategorien.ToArray)
            Assert.True(popup.Visible)

            ' The popup's button undoes the deletion. Suppen returns at index 1, the soup regains
            ' key 2, and the popup hides.
            Klicken(dialog, "PopupDeleted_ButtonClicked")
            Assert.Equal(1, km.Data.Kategorien.IndexOfKey(2))
            Assert.True(suppe.Kategorien.SetEquals({2, 4}))
            Assert.False(popup.Visible)

            ' Rows 0 and 3 are Vorspeisen (1) and Hauptgerichte (4), and both are removed in one
            ' step. This leaves the soup only in Suppen and the list with six rows.
            Auswählen(dialog, 0, 3)
            Klicken(dialog, "cmdEntfernen_Click")
            Assert.Equal("Suppen,Salate,Beilagen,Desserts,Kuchen und Gebäck,Getränke", Namen(km))
            Assert.Equal({2}, suppe.Kategorien.ToArray)
            Assert.Equal(6, Feld(Of ListView)(dialog, "lsvKategorien").Items.Count)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J81_MehrereVereinen_NameAußerhalbDerAuswahlAbgelehnt()
        Starten()
        Using fenster = Hauptfenster()
            Dim km = Kochbuch(fenster)
            Dim a = NeuesRezept(km, "Bruschetta", 1)
            Dim b = NeuesRezept(km, "Brühe", 2)
            Dim c = NeuesRezept(km, "Salat", 3)
            Dim dialog = Öffnen(fenster)
            ' Rows 0 to 2 are Vorspeisen, Suppen and Salate. The name dialog must be prefilled
            ' with their names joined by ", ".
            Auswählen(dialog, 0, 1, 2)
            Dim vorgabe As String = Nothing
            Antworten(Sub(f)
                          vorgabe = Feld(Of TextBox)(f, "txtName").Text
                          Antworten(Sub(m) m.DialogResult = DialogResult.OK)
                          ' "Desserts" names a category outside the selection, so the merge is
                          ' refused after a message box and all 8 categories remain.
                          NameEingeben(f, "Desserts")
                      End Sub)
            Klicken(dialog, "cmdVereinen_Click")
            Assert.Equal("Vorspeisen, Suppen, Salate", vorgabe)
            Assert.Equal(8, km.Data.Kategorien.Count)

            ' A new name merges the selection into key 1 at its position. The three recipes, from
            ' keys 1, 2 and 3, all end up in {1}.
            Antworten(Sub(f) NameEingeben(f, "Kleinigkeiten"))
            Klicken(dialog, "cmdVereinen_Click")
            Assert.Equal("Kleinigkeiten,Hauptgerichte,Beilagen,Desserts,Kuchen und Gebäck,Getränke", Namen(km))
            Assert.True({a, b, c}.All(Function(r) r.Kategorien.SetEquals({1})))
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J82_VerschiebenUndSortierenBestimmtDieReihenfolge()
        Starten()
        Using fenster = Hauptfenster()
            Dim km = Kochbuch(fenster)
            Dim dialog = Öffnen(fenster)
            ' Row 2, Salate, moves up one place and swaps with Suppen.
            Auswählen(dialog, 2)
            Klicken(dialog, "cmdOben_Click")
            Assert.Equal("Vorspeisen,Salate,Suppen,Hauptgerichte,Beilagen,Desserts,Kuchen und Gebäck,Getränke", Namen(km))
            ' Rows 0, 3 and 7 each move down one place. Vorspeisen passes Salate and Hauptgerichte
            ' passes Beilagen, while Getränke is already last and stays.
            Auswählen(dialog, 0, 3, 7)
            Klicken(dialog, "cmdUnten_Click")
            Assert.Equal("Salate,Vorspeisen,Suppen,Beilagen,Hauptgerichte,Desserts,Kuchen und Gebäck,Getränke", Namen(km))

            ' Clicking column 0 sorts by name and stores that as the category order, which the
            ' main window's combo follows. One Undo brings back the order with Salate first.
            Aufrufen(dialog, "lsvKategorien_ColumnClick", dialog, New ColumnClickEventArgs(0))
            Assert.Equal("Beilagen,Desserts,Getränke,Hauptgerichte,Kuchen und Gebäck,Salate,Suppen,Vorspeisen", Namen(km))
            Dim combo = Feld(Of ComboBox)(fenster, "cmbKategorien")
            Assert.Equal("Beilagen", combo.Items(1).ToString)
            km.Undo()
            Assert.Equal("Salate", km.Data.Kategorien(0).Name)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J83_SchließenUndDanachRückgängigUndWiederholen()
        Starten()
        Using fenster = Hauptfenster()
            Dim km = Kochbuch(fenster)
            Dim dialog = Öffnen(fenster)
            Antworten(Sub(f) NameEingeben(f, "Fisch"))
            Klicken(dialog, "cmdNeu_Click")
            Klicken(dialog, "cmdAbbrechen_Click")
            Warten(100)
            Assert.False(dialog.Visible)
            ' After the dialog closes, the assertion expects Handler to count no
            ' invoker_UndoRedoChange subscription on UndoRedoChange. Undo and redo then run with
            ' the dialog hidden, and the addition made before closing is redone.
            Assert.Equal(0, Handler(km.invoker, "UndoRedoChange", "invoker_UndoRedoChange"))
            km.Undo()
            km.Redo()
            Assert.Equal("Fisch", km.Data.Kategorien(8).Name)
            fenster.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Each command, undone, leaves categories and recipe categories as before; redone, as after.
    ''' </summary>
    <Fact>
    Public Sub Befehle_RückgängigUndWiederholen()
        Dim ordner = Starten()
        ' This test uses a manager without a window, and all of its files lie in the folder that
        ' Starten returns.
        Dim km As New KochbuchManager(Path.Combine(ordner, "Rezepte.rez"), Path.Combine(ordner, "Menüs.mnu"), ordner, ordner, ordner)
        km.LoadFiles(False)
        NeuesRezept(km, "Gulasch", 4)
        NeuesRezept(km, "Gulaschsuppe", 2, 4)
        NeuesRezept(km, "Tiramisu", 6)
        ' The snapshot records names, key-plus-description pairs and each recipe's sorted category
        ' keys. Comparing snapshots therefore catches any change to order, keys, descriptions or
        ' recipe membership.
        Dim zustand = Function() Namen(km) & "|" & String.Join(",", km.Data.Kategorien.Select(Function(k) k.Key & k.Beschreibung)) & "|" &
                                 String.Join(";", km.Data.Rezepte.Values.Select(Function(r) String.Join(",", r.Kategorien.OrderBy(Function(k) k))))
        ' The commands run in sequence, each on the state the previous one left. Their keys refer
        ' to the defaults and to Fisch, which the later moves address as key 9.
        Dim befehle As KochbuchCommand() = {
            New AddCategory(New Kategorie("Fisch", "Meer"), Nothing),
            New CommitCategory(3, New Kategorie("Rohkost", "frisch")),
            New RemoveCategory(4),
            New MergeCategories({6, 2, 5}, "Allerlei", "x"),
            New RemoveCategories(New List(Of Integer) From {7, 1}),
            New MoveCategory(8, 0),
            New MoveCategories(New List(Of Tuple(Of Integer, Integer)) From {Tuple.Create(3, 3), Tuple.Create(9, 0)})}
        For Each befehl In befehle
            Dim vorher = zustand()
            km.ExecuteCommand(befehl)
            Dim nachher = zustand()
            ' This check makes sure every command changes something, so Undo and Redo are tested
            ' against a real difference.
            Assert.NotEqual(vorher, nachher)
            km.Undo()
            Assert.Equal(vorher, zustand())
            km.Redo()
            Assert.Equal(nachher, zustand())
        Next
        ' Removing 4 leaves Gulasch with no category and Gulaschsuppe in {2}. Merging 6, 2 and 5
        ' keeps key 6, so the soup and Tiramisu end in 6. Removing 7 and 1 leaves keys 3, 6, 8 and
        ' 9, which the moves put in the order Fisch, Getränke, Allerlei, Rohkost.
        Assert.Equal("Fisch,Getränke,Allerlei,Rohkost", Namen(km))
        Assert.Equal({"Gulasch", "Gulaschsuppe 6", "Tiramisu 6"}, km.Data.Rezepte.Values.Select(Function(r) Trim(r.Name & " " & String.Join(",", r.Kategorien))).ToArray)
    End Sub
End Class
