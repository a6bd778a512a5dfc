''' <summary>
''' Edits the menus of a cookbook on the working collection from kochbuch.Menüs.Clone. OK hands that
''' collection back to the cookbook; cancel or a declined close leaves the cookbook's menus as they
''' were. lstMenüs shows one row per entry of tmpMenüs at the same index, and trvRezepte shows the
''' selected menu as root nodes for its Menüpunkte with child nodes for their recipes, also matched
''' by index. Model and tree are always changed together so those index lookups stay valid. The
''' NichtsÄndern flag is raised around programmatic control changes so that the change handlers do
''' not write back into the model or flag changes.
''' </summary>
Public Class formMenü
    ''' <summary>
    ''' Cookbook being edited; supplies categories and recipes for linking and receives tmpMenüs on
    ''' OK.
    ''' </summary>
    Private kochbuch As KochbuchLib.KochbuchData
    ''' <summary>
    ''' Working collection edited by the form; its order matches lstMenüs row by row.
    ''' </summary>
    Private tmpMenüs As KochbuchLib.Menüs
    ''' <summary>
    ''' While True, the change handlers of the tree, combos, options and name box skip their model
    ''' updates, so code can set controls without side effects.
    ''' </summary>
    Private NichtsÄndern As Boolean
    ''' <summary>
    ''' Set by OK and Cancel so FormClosing does not ask again about unsaved changes.
    ''' </summary>
    Private ButtonClick As Boolean
    ''' <summary>
    ''' Menu shown in trvRezepte; Nothing when no list row is selected.
    ''' </summary>
    Private AktuellesMenü As KochbuchLib.Menü
    ''' <summary>
    ''' Dirty flag for tmpMenüs; Neuladen resets it after it has reselected a row.
    ''' </summary>
    Friend MenüsGeändert As Boolean
    Private schreibgeschützt As Boolean
    ''' <summary>
    ''' WithEvents so ÜbersetzeForm can handle the language-change event.
    ''' </summary>
    Private WithEvents programmEinstellungen As clsEinstellungen
    ''' <summary>
    ''' The cookbook may have changed while another window was active, so a linked recipe's
    ''' categories and combo selection are rebuilt from kochbuch.
    ''' </summary>
    Private Sub frmMenü_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        If optLink.Checked AndAlso trvRezepte.SelectedNode IsNot Nothing Then
            RefreshKategorien()
            RefreshSelectedRezept()
        End If
    End Sub
    ''' <summary>
    ''' Only a close by the window frame asks; if the user answers Yes, cmdOk_Click commits and sets
    ''' ButtonClick, so the nested Close does not prompt a second time.
    ''' </summary>
    Private Sub frmMenü_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not ButtonClick AndAlso MenüsGeändert AndAlso Not schreibgeschützt _
           AndAlso MessageBox.Show(Übersetzen.Translate("ÄnderungenÜbernehmen"), Übersetzen.Translate("Menü"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
            cmdOk_Click(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' The order matters: the image list must exist before the grayscale copy is appended, and
    ''' SchreibgeschütztÄndern runs before Neuladen, so RefreshEnabledStates first sees no selection
    ''' and disables the frame until a menu is selected.
    ''' </summary>
    Public Sub New(ByVal schreibgeschützt As Boolean, ByVal kochbuch As KochbuchLib.KochbuchData)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.Icon = My.Resources.Menü
        programmEinstellungen = Einstellungen

        ' Appends a grayscale copy of image 1. SetNodeIcon uses index 3 for free-text entries.
        imlRezept.Images.Add(KochbuchLib.ThumbnailImageCreator.GrayScale(imlRezept.Images(1)))

        ÜbersetzeForm()


        SchreibgeschütztÄndern(schreibgeschützt)
        Neuladen(kochbuch)
    End Sub

    ''' <summary>
    ''' Runs once from New and again on each ProgrammspracheChanged event; the context menu is
    ''' translated separately because it is not part of the form's control tree.
    ''' </summary>
    Private Sub ÜbersetzeForm() Handles programmEinstellungen.ProgrammspracheChanged
        Übersetzen.TranslateControl(Me)
        Übersetzen.TranslateControl(cmsMenüs)
    End Sub

    ''' <summary>
    ''' Adjusts the window bounds against the working area and the owner's bounds before it shows
    ''' the form as owned, which lets trvRezepte_DoubleClick reach the owner.
    ''' </summary>
    Public Overloads Sub Show(ByVal owner As Form)
        Me.Bounds = ViewHelper.OptimiereFensterGröße(Me.Bounds, Screen.GetWorkingArea(Me), owner.Bounds)
        MyBase.Show(owner)
    End Sub

    ''' <summary>
    ''' Throws away the working copy and takes a new one from kochbuch, so any unsaved edits are
    ''' lost. It tries to keep the row selection; for example, with oldIndex 5 and only 3 menus, row
    ''' 2 is selected.
    ''' </summary>
    Friend Sub Neuladen(ByVal kochbuch As KochbuchLib.KochbuchData)
        Me.kochbuch = kochbuch

        'Index des ausgewählten Menüs aufheben
        'nach der Aktualisierung wird dann dieses Menü wieder markiert
        Dim oldIndex As Integer = lstMenüs.SelectedIndex

        'Tmp-Menüs löschen
        If tmpMenüs IsNot Nothing Then
            ' Releases the previous working copy before it is replaced.
            tmpMenüs.Dispose()
        End If

        'Kopie der Menüs einlesen
        tmpMenüs = kochbuch.Menüs.Clone

        ' Filling the list inside BeginUpdate/EndUpdate avoids a redraw for each added name.
        lstMenüs.BeginUpdate()
        'Liste löschen
        lstMenüs.Items.Clear()

        'Menüs hinzufügen
        For i As Integer = 0 To tmpMenüs.Count - 1
            lstMenüs.Items.Add(tmpMenüs(i).Name)
        Next i

        'Erstes Menü auswählen
        If lstMenüs.Items.Count > 0 Then

            ' Without a previous selection the first menu is shown.
            If oldIndex = -1 Then
                lstMenüs.SelectedIndex = 0
            Else
                'wenn index ausserhalb des Gültigkeitsbereichs liegt:
                If lstMenüs.Items.Count <= oldIndex Then
                    oldIndex = lstMenüs.Items.Count - 1
                End If

                ' Raises lstMenüs_SelectedIndexChanged, which builds the tree for this menu.
                lstMenüs.SelectedIndex = oldIndex
            End If

        End If
        lstMenüs.EndUpdate()

        ' Reset last, because selecting a row can go through handlers that set the flag.
        MenüsGeändert = False

    End Sub

    ''' <summary>
    ''' Can also be called while the form is open. It switches only the add buttons and the direct
    ''' text editing; the rest follows from RefreshEnabledStates.
    ''' </summary>
    Friend Sub SchreibgeschütztÄndern(ByVal schreibgeschützt As Boolean)
        Me.schreibgeschützt = schreibgeschützt

        If schreibgeschützt Then
            cmdMenüHinzufügen.Enabled = False
            cmdRezeptHinzufügen.Enabled = False
            txtBeschreibung.ReadOnly = True
            txtName.ReadOnly = True
            trvRezepte.LabelEdit = False
        Else
            cmdMenüHinzufügen.Enabled = True
            cmdRezeptHinzufügen.Enabled = True
            txtBeschreibung.ReadOnly = False
            txtName.ReadOnly = False
            trvRezepte.LabelEdit = True
        End If

        ' Remove buttons, the recipe panel and the up/down buttons also depend on
        ' schreibgeschützt, so they are refreshed here.
        RefreshEnabledStates()
    End Sub

    ''' <summary>
    ''' In read-only mode OK only closes. Otherwise the cookbook's own menus are disposed and
    ''' replaced by the working collection, and the cookbook is marked unsaved.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not schreibgeschützt Then

            'Originale Menüs löschen
            If kochbuch.Menüs IsNot Nothing Then
                kochbuch.Menüs.Dispose()
            End If

            kochbuch.Menüs = tmpMenüs
            kochbuch.Gespeichert = False
        End If

        ButtonClick = True

        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without copying tmpMenüs into the cookbook.
    ''' </summary>
    Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        ButtonClick = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' InputBox returns an empty string when cancelled, so an empty result adds nothing.
    ''' </summary>
    Private Sub cmdMenüHinzufügen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMenüHinzufügen.Click
        Dim menüName As String = InputBox(Übersetzen.Translate("NeuMenüName"), Übersetzen.Translate("NeuMenüNameCaption"))

        If Not String.IsNullOrEmpty(menüName) Then
            MenüsGeändert = True
            tmpMenüs.Add(New KochbuchLib.Menü(menüName, Übersetzen.Translate("NeuMenüNameCaption")))

            ' The menu is appended to tmpMenüs and the list at the same time, so the returned list
            ' index also addresses the new menu; selecting it shows its empty tree.
            lstMenüs.SelectedIndex = lstMenüs.Items.Add(menüName)

            RefreshEnabledStates()
        End If

    End Sub

    ''' <summary>
    ''' Double-click is a shortcut for the rename command of the context menu.
    ''' </summary>
    Private Sub lstMenüs_DoubleClick(sender As Object, e As System.EventArgs) Handles lstMenüs.DoubleClick
        If Not schreibgeschützt AndAlso AktuellesMenü IsNot Nothing Then
            BearbeitenToolStripMenuItem_Click(sender, e)
        End If
    End Sub

    Private Sub lstMenüs_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstMenüs.MouseDown
        ' A right click first selects the row under the cursor, so the context menu acts on that
        ' row; on empty space IndexFromPoint gives -1 and cmsMenüs_Opening then cancels the menu.
        If e.Button = Windows.Forms.MouseButtons.Right Then lstMenüs.SelectedIndex = lstMenüs.IndexFromPoint(e.Location)
    End Sub
    ''' <summary>
    ''' Rebuilds the tree only when a different menu object is selected. With no selection it
    ''' empties the tree and sets AktuellesMenü to Nothing.
    ''' </summary>
    Private Sub lstMenüs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstMenüs.SelectedIndexChanged
        If lstMenüs.SelectedIndex > -1 Then

            'nur ändern, wenn es notwendig ist
            If AktuellesMenü IsNot tmpMenüs(lstMenüs.SelectedIndex) Then
                'Events kurzzeitig deaktivieren
                NichtsÄndern = True
                ' Clear changes the tree selection; NichtsÄndern keeps AfterSelect from clearing
                ' or filling the detail controls during this.
                trvRezepte.BeginUpdate()
                trvRezepte.Nodes.Clear()
                NichtsÄndern = False

                ' From here on AktuellesMenü is the menu that the tree indexes refer to.
                AktuellesMenü = tmpMenüs(lstMenüs.SelectedIndex)
                txtBeschreibung.Text = AktuellesMenü.Beschreibung

                For Each mp As KochbuchLib.Menüpunkt In AktuellesMenü.Menüpunkte
                    ' Root nodes use image 0 in both states.
                    Dim MPNode As New TreeNode(mp.Name, 0, 0)
                    ' The node Name is the key by which AddRezeptToMenüPunkt finds a Menüpunkt by
                    ' name.
                    MPNode.Name = MPNode.Text

                    For Each item As KochbuchLib.MenüRezept In mp.Rezepte
                        ' Names of linked recipes are refreshed from the cookbook, so renamed
                        ' recipes show their current name; if the key is not found, the stored
                        ' name stays.
                        Dim rezeptImKochbuch As KochbuchLib.Rezept = kochbuch.FindRezeptByKey(item.Key)
                        If rezeptImKochbuch IsNot Nothing Then item.Name = rezeptImKochbuch.Name

                        SetNodeIcon(MPNode.Nodes.Add(item.Name), item.Key)
                    Next item

                    trvRezepte.Nodes.Add(MPNode)
                Next mp

                ' Selects the first recipe of the first Menüpunkt, or that Menüpunkt if it is
                ' empty. NichtsÄndern is False here, so AfterSelect fills the detail panel.
                If trvRezepte.Nodes.Count > 0 Then
                    If trvRezepte.Nodes(0).Nodes.Count > 0 Then
                        trvRezepte.SelectedNode = trvRezepte.Nodes(0).Nodes(0)
                    Else
                        trvRezepte.SelectedNode = trvRezepte.Nodes(0)
                    End If
                Else
                    trvRezepte.SelectedNode = Nothing
                End If
            End If

        Else
            'Events kurzzeitig deaktivieren
            NichtsÄndern = True
            ' Same quiet clear as above; the common EndUpdate follows at the end.
            trvRezepte.BeginUpdate()
            trvRezepte.Nodes.Clear()
            NichtsÄndern = False

            AktuellesMenü = Nothing
        End If

        RefreshEnabledStates()

        ' Ends the update begun in either branch.
        trvRezepte.EndUpdate()
    End Sub

    ''' <summary>
    ''' The new entry goes into the Menüpunkt of the selection: a selected root is used directly and
    ''' a selected recipe gives its parent. With nothing selected the name stays Nothing and
    ''' AddRezeptToMenü uses the default point.
    ''' </summary>
    Private Sub cmdRezeptHinzufügen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRezeptHinzufügen.Click
        Dim menüPunktName As String = Nothing

        If trvRezepte.SelectedNode IsNot Nothing Then
            If trvRezepte.SelectedNode.Level = 0 Then
                menüPunktName = trvRezepte.SelectedNode.Text
            Else
                menüPunktName = trvRezepte.SelectedNode.Parent.Text
            End If
        End If

        ' Key -1 marks a free-text entry, which gets the free-text icon and can be renamed in the
        ' tree.
        Dim menüRezept As New KochbuchLib.MenüRezept(Übersetzen.Translate("NeuesRezept"), -1)

        trvRezepte.SelectedNode = AddRezeptToMenü(menüPunktName, menüRezept)
    End Sub

    ''' <summary>
    ''' Adds the recipe to the model and to the tree under the same Menüpunkt name and returns the
    ''' new node for selection. The tree position must match the model position, because later
    ''' lookups go by index.
    ''' </summary>
    Private Function AddRezeptToMenü(ByVal menüPunktName As String, ByVal MenüRezept As KochbuchLib.MenüRezept) As TreeNode
        MenüsGeändert = True
        ' An empty or missing name falls back to the translated "Hauptgericht" point, for example
        ' for a drop on an empty tree.
        If String.IsNullOrEmpty(menüPunktName) Then menüPunktName = Übersetzen.Translate("Hauptgericht")

        AktuellesMenü.AddRezeptToMenüPunkt(MenüRezept, menüPunktName)

        Dim RezeptNode As New TreeNode(MenüRezept.Name)
        SetNodeIcon(RezeptNode, MenüRezept.Key)
        ' The node is added only after the icon is set, so it shows the right image at once.
        AddRezeptToMenüPunkt(RezeptNode, menüPunktName)

        Return RezeptNode
    End Function

    ''' <summary>
    ''' A positive key selects the linked pair of images 1 and 2; zero or negative keys use image 3
    ''' for both states.
    ''' </summary>
    Private Shared Sub SetNodeIcon(ByVal node As TreeNode, ByVal rezeptKey As Integer)
        If rezeptKey > 0 Then
            node.ImageIndex = 1
            node.SelectedImageIndex = 2
        Else
            node.ImageIndex = 3
            node.SelectedImageIndex = 3
        End If
    End Sub

    ''' <summary>
    ''' A null label means nothing changed. A blank label is refused, so no Menüpunkt or recipe ever
    ''' gets an empty name.
    ''' </summary>
    Private Sub trvRezepte_AfterLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trvRezepte.AfterLabelEdit
        If e.Label Is Nothing OrElse e.Label.Trim = String.Empty Then
            e.CancelEdit = True
        Else
            MenüsGeändert = True
            If e.Node.Level = 0 Then
                ' Renaming a root renames the Menüpunkt at the same index, and it also updates the
                ' node key so name lookups find the new name.
                AktuellesMenü.Menüpunkte(e.Node.Index).Name = e.Label

                e.Node.Name = e.Label
            Else
                AktuellesMenü.Menüpunkte(e.Node.Parent.Index).Rezepte(e.Node.Index).Name = e.Label
                ' Mirrors the new name into the name box. Its TextChanged handler writes the same
                ' name again.
                txtName.Text = e.Label
            End If
        End If
    End Sub

    ''' <summary>
    ''' Combo index 0 is "all categories", so category i of kochbuch.Kategorien is at combo index i
    ''' + 1. cmbRezept is emptied because its contents depend on the chosen category.
    ''' </summary>
    Private Sub RefreshKategorien()
        'Kategorien aktualisieren
        cmbKategorie.BeginUpdate()
        cmbKategorie.Items.Clear()

        'Rezepte löschen (werden wieder hinzugefügt)
        cmbRezept.Items.Clear()

        cmbKategorie.Items.Add(Übersetzen.Translate("AlleKategorien"))

        For i As Integer = 0 To kochbuch.Kategorien.Count - 1
            cmbKategorie.Items.Add(kochbuch.Kategorien(i).Name)
        Next i

        cmbKategorie.EndUpdate()
    End Sub

    ''' <summary>
    ''' Lists the names of the current menu's points as targets for cmbMenüPunkt; typing a new name
    ''' there creates a new point.
    ''' </summary>
    Private Sub RefreshMenüPunkte()
        cmbMenüPunkt.BeginUpdate()
        cmbMenüPunkt.Items.Clear()

        For i As Integer = 0 To AktuellesMenü.Menüpunkte.Count - 1
            cmbMenüPunkt.Items.Add(AktuellesMenü.Menüpunkte(i).Name)
        Next i

        cmbMenüPunkt.EndUpdate()
    End Sub

    ''' <summary>
    ''' Shows whether the selected entry links to a cookbook recipe. The whole update runs under
    ''' NichtsÄndern so setting the options and combos does not relink or rename the entry.
    ''' </summary>
    Private Sub RefreshSelectedRezept()

        NichtsÄndern = True

        Dim MenüRezept As KochbuchLib.MenüRezept = GetSelectedMenüRezept()

        If MenüRezept IsNot Nothing Then

            'Methode 1 - Kochbuchrezepte, Methode 2: Anderes Rezept
            Dim rezeptImKochbuch As KochbuchLib.Rezept = Nothing

            ' Only positive keys are looked up; for example, key -1 stays Nothing and the entry is
            ' shown as free text.
            If MenüRezept.Key > 0 Then rezeptImKochbuch = kochbuch.FindRezeptByKey(MenüRezept.Key)

            If rezeptImKochbuch Is Nothing Then
                optAnderes.Checked = True
                txtName.Text = MenüRezept.Name
                ' A key that no longer exists in the cookbook is shown as free text with the
                ' unlinked icon.
                SetNodeIcon(trvRezepte.SelectedNode, -1)
            Else
                ' Linked entries take their name from the recipe, so the free-text box is cleared.
                txtName.Text = String.Empty

                If rezeptImKochbuch.Kategorien.Count = 0 Then
                    cmbKategorie.SelectedIndex = 0
                Else
                    ' Shows the recipe's first category. For example, if that category is at
                    ' position 2 in kochbuch.Kategorien, combo index 3 is selected.
                    cmbKategorie.SelectedIndex = kochbuch.Kategorien.IndexOfKey(rezeptImKochbuch.GetFirstCategoryKey) + 1
                End If

                ' The category change has already refilled cmbRezept, but without choosing an item
                ' because of NichtsÄndern; the item is then found by object equality with the
                ' cookbook's Rezept instance.
                cmbRezept.SelectedItem = rezeptImKochbuch

                optLink.Checked = True
            End If

        End If
        NichtsÄndern = False
    End Sub

    ''' <summary>
    ''' Recipe nodes fill the detail panel from the model; roots and an empty selection clear it.
    ''' </summary>
    Private Sub trvRezepte_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvRezepte.AfterSelect
        If Not NichtsÄndern Then
            If e.Node IsNot Nothing AndAlso e.Node.Level = 1 Then
                RefreshKategorien()

                RefreshMenüPunkte()

                ' Setting the combo text can raise SelectedIndexChanged and so Validated; the flag
                ' keeps that from being taken as a move to another point.
                NichtsÄndern = True

                cmbMenüPunkt.Text = e.Node.Parent.Text

                NichtsÄndern = False

                RefreshSelectedRezept()
            Else
                cmbMenüPunkt.Text = String.Empty
                txtName.Text = String.Empty
                cmbKategorie.Items.Clear()
                cmbRezept.Items.Clear()
            End If

            RefreshEnabledStates()

        End If
    End Sub

    ''' <summary>
    ''' Relies on the tree mirroring the model: for example, child 1 under root 2 is
    ''' Menüpunkte(2).Rezepte(1).
    ''' </summary>
    Private Function GetSelectedMenüRezept() As KochbuchLib.MenüRezept
        If trvRezepte.SelectedNode Is Nothing OrElse trvRezepte.SelectedNode.Level = 0 Then
            Return Nothing
        Else
            Return AktuellesMenü.Menüpunkte(trvRezepte.SelectedNode.Parent.Index).Rezepte(trvRezepte.SelectedNode.Index)
        End If
    End Function

    ''' <summary>
    ''' The button is only enabled while a node is selected. A root is removed with all its recipes
    ''' and needs confirmation only if it has any; a recipe always needs confirmation.
    ''' </summary>
    Private Sub cmdRezeptEntfernen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRezeptEntfernen.Click
        If trvRezepte.SelectedNode.Level = 0 Then
            If trvRezepte.SelectedNode.Nodes.Count > 0 Then
                If DialogResult.No = MessageBox.Show(Übersetzen.Translate("KategorieEntfernen"), Übersetzen.Translate("KategorieEntfernenCaption"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) Then
                    Exit Sub
                End If
            End If

            MenüsGeändert = True

            Dim IndexMenüPunkt As Integer = trvRezepte.SelectedNode.Index
            AktuellesMenü.Menüpunkte.RemoveAt(IndexMenüPunkt)

            ' Removing the selected node changes the selection; the flag keeps AfterSelect quiet
            ' until a neighbour is chosen below.
            NichtsÄndern = True
            trvRezepte.SelectedNode.Remove()
            NichtsÄndern = False

            If trvRezepte.Nodes.Count > 0 Then
                ' Selects the root that moved into the removed position, or the new last one; for
                ' example, after removing index 2 of 3 roots, index 1 is selected.
                If IndexMenüPunkt >= trvRezepte.Nodes.Count Then
                    IndexMenüPunkt = trvRezepte.Nodes.Count - 1
                End If

                trvRezepte.SelectedNode = trvRezepte.Nodes(IndexMenüPunkt)
            End If

            RefreshEnabledStates()
        Else
            If MessageBox.Show(Übersetzen.Translate("RezeptEntfernen"), Übersetzen.Translate("RezeptEntfernenCaption"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                MenüsGeändert = True

                AktuellesMenü.Menüpunkte(trvRezepte.SelectedNode.Parent.Index).Rezepte.RemoveAt(trvRezepte.SelectedNode.Index)

                ' Index and parent are read before Remove, because afterwards the node no longer
                ' has a parent.
                Dim index As Integer = trvRezepte.SelectedNode.Index
                Dim parentNode As TreeNode = trvRezepte.SelectedNode.Parent

                trvRezepte.SelectedNode.Remove()

                ' The next sibling moves into the old position. If the removed recipe was the last
                ' one, the previous sibling is selected, and in an empty point the parent.
                If parentNode.Nodes.Count > 0 Then
                    If index >= parentNode.Nodes.Count Then
                        index = parentNode.Nodes.Count - 1
                    End If

                    trvRezepte.SelectedNode = parentNode.Nodes(index)
                Else
                    trvRezepte.SelectedNode = parentNode
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter commits the move at once instead of waiting for the combo to lose focus.
    ''' </summary>
    Private Sub cmbMenüPunkt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbMenüPunkt.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            cmbMenüPunkt_Validated(sender, e)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected recipe to the Menüpunkt named in the combo, which may be a new name. It
    ''' acts only for recipe nodes, outside NichtsÄndern, and only when the trimmed name differs
    ''' from the current point.
    ''' </summary>
    Private Sub cmbMenüPunkt_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMenüPunkt.Validated
        Dim trvNode As TreeNode = trvRezepte.SelectedNode

        If Not NichtsÄndern AndAlso trvNode IsNot Nothing AndAlso trvNode.Level = 1 AndAlso trvNode.Parent.Index > -1 Then

            ' An empty name becomes "x", so the target point never has an empty name.
            If cmbMenüPunkt.Text.Length = 0 Then cmbMenüPunkt.Text = "x"

            If AktuellesMenü.Menüpunkte(trvNode.Parent.Index).Name.Trim <> cmbMenüPunkt.Text.Trim Then

                MenüsGeändert = True

                Dim MenüRezept As KochbuchLib.MenüRezept = GetSelectedMenüRezept()

                ' The model and the tree are moved by name in the same way; the tree side creates
                ' a missing root at the end.
                AktuellesMenü.MoveRezeptToMenüPunkt(MenüRezept, trvNode.Parent.Text, cmbMenüPunkt.Text)

                trvRezepte.BeginUpdate()

                NichtsÄndern = True

                ' Remove and re-add lose the selection, so the node is selected again under
                ' NichtsÄndern to keep the detail panel as it is.
                MoveRezeptToMenüPunkt(trvNode, cmbMenüPunkt.Text)

                trvRezepte.SelectedNode = trvNode
                trvNode.EnsureVisible()

                NichtsÄndern = False

                ' The node now has different siblings, so the up and down states are recalculated.
                RefreshUpDownButtons()

                trvRezepte.EndUpdate()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Up and down are only offered where a sibling exists at the same level in that direction, and
    ''' never in read-only mode.
    ''' </summary>
    Private Sub RefreshUpDownButtons()
        If Not schreibgeschützt AndAlso trvRezepte.SelectedNode IsNot Nothing Then
            If trvRezepte.SelectedNode.PrevNode IsNot Nothing Then
                cmdUp.Enabled = True
            Else
                cmdUp.Enabled = False
            End If

            If trvRezepte.SelectedNode.NextNode IsNot Nothing Then
                cmdDown.Enabled = True
            Else
                cmdDown.Enabled = False
            End If
        Else
            cmdUp.Enabled = False
            cmdDown.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Finds the root by key, and TreeNodeCollection.IndexOfKey ignores case. A missing root is
    ''' added at the end with key and text set to the name, so the next lookup finds it.
    ''' </summary>
    Private Sub AddRezeptToMenüPunkt(ByVal rezeptNode As TreeNode, ByVal menüPunktName As String)
        Dim index As Integer = trvRezepte.Nodes.IndexOfKey(menüPunktName)

        If index = -1 Then
            index = trvRezepte.Nodes.Add(menüPunktName, menüPunktName, 0).Index
        End If

        trvRezepte.Nodes(index).Nodes.Add(rezeptNode)
    End Sub

    ''' <summary>
    ''' Re-adding appends the node as the last child of the target point.
    ''' </summary>
    Private Sub MoveRezeptToMenüPunkt(ByVal rezeptNode As TreeNode, ByVal menüPunktName As String)
        rezeptNode.Remove()
        AddRezeptToMenüPunkt(rezeptNode, menüPunktName)
    End Sub

    ''' <summary>
    ''' Enabled states are refreshed on every change, including programmatic ones. Only a user
    ''' switch to "link" changes the model.
    ''' </summary>
    Private Sub optLink_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLink.CheckedChanged
        RefreshEnabledStates()

        If Not NichtsÄndern AndAlso GetSelectedMenüRezept() IsNot Nothing AndAlso optLink.Checked Then
            MenüsGeändert = True

            ' No category is chosen after a free-text entry was shown, so the typed name is
            ' matched against the cookbook recipe names, ignoring case and surrounding spaces.
            If cmbKategorie.SelectedIndex = -1 Then
                'altes Rezept finden
                For Each rezept As KochbuchLib.Rezept In kochbuch.Rezepte.Values
                    If String.Compare(txtName.Text.Trim, rezept.Name.Trim, StringComparison.CurrentCultureIgnoreCase) = 0 Then
                        ' Only the category change is quiet. Selecting the recipe afterwards
                        ' raises cmbRezept_SelectedIndexChanged, which links the entry.
                        NichtsÄndern = True

                        If rezept.Kategorien.Count = 0 Then
                            cmbKategorie.SelectedIndex = 0
                        Else
                            cmbKategorie.SelectedIndex = kochbuch.Kategorien.IndexOfKey(rezept.GetFirstCategoryKey) + 1
                        End If
                        NichtsÄndern = False

                        cmbRezept.SelectedItem = rezept
                        cmbKategorie.Focus()
                        SetNodeIcon(trvRezepte.SelectedNode, rezept.Key)

                        ' The first match wins; the focus has already been set, and nothing
                        ' further is done.
                        Exit Sub
                    End If
                Next rezept

            Else
                ' Any positive key gives the linked icon before the recipe shown in cmbRezept is
                ' linked by its handler.
                SetNodeIcon(trvRezepte.SelectedNode, 1)
                cmbRezept_SelectedIndexChanged(sender, e)
            End If

            cmbKategorie.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A user switch to free text unlinks the entry. A name typed in the box wins; with an empty
    ''' box the box shows the entry's current name.
    ''' </summary>
    Private Sub optAnderes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAnderes.CheckedChanged
        RefreshEnabledStates()
        If Not NichtsÄndern AndAlso optAnderes.Checked Then
            MenüsGeändert = True

            Dim menüRezept As KochbuchLib.MenüRezept = GetSelectedMenüRezept()

            If menüRezept IsNot Nothing Then
                menüRezept.SetzeRezept(Nothing)
                If txtName.Text.Length > 0 Then
                    menüRezept.Name = txtName.Text
                    trvRezepte.SelectedNode.Text = menüRezept.Name
                Else
                    txtName.Text = menüRezept.Name
                End If
                ' The icon follows the key after unlinking.
                SetNodeIcon(trvRezepte.SelectedNode, menüRezept.Key)
                txtName.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills cmbRezept with the cookbook recipes of the chosen category; combo index 0 gives key 0,
    ''' which means all recipes.
    ''' </summary>
    Private Sub cmbKategorie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbKategorie.SelectedIndexChanged
        cmbRezept.BeginUpdate()

        'Sort deaktivieren um verlangsamung zu vermeiden
        cmbRezept.Sorted = False

        ' Sorted is off while adding and switched on once at the end, so the list is sorted once
        ' instead of for each added item.
        cmbRezept.Items.Clear()

        If cmbKategorie.SelectedIndex > -1 Then
            Dim ausgewählteKategorieKey As Integer

            If cmbKategorie.SelectedIndex = 0 Then
                ausgewählteKategorieKey = 0
            Else
                ' Shifted by one because index 0 is the "all" entry.
                ausgewählteKategorieKey = kochbuch.Kategorien(cmbKategorie.SelectedIndex - 1).Key
            End If

            For Each rezept As KochbuchLib.Rezept In kochbuch.Rezepte.Values
                If ausgewählteKategorieKey = 0 OrElse rezept.Kategorien.Contains(ausgewählteKategorieKey) Then cmbRezept.Items.Add(rezept)
            Next rezept

            'Sort aktivieren
            cmbRezept.Sorted = True

            ' On a user change the first recipe is selected, and its handler links it. Under
            ' NichtsÄndern the caller selects the recipe itself.
            If Not NichtsÄndern AndAlso cmbRezept.Items.Count > 0 Then
                cmbRezept.SelectedIndex = 0
            End If
        End If

        cmbRezept.EndUpdate()
    End Sub

    ''' <summary>
    ''' Links the selected entry to the chosen cookbook recipe. The tree text and icon are then
    ''' taken from the entry, which gets its name and key from SetzeRezept.
    ''' </summary>
    Private Sub cmbRezept_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRezept.SelectedIndexChanged
        If Not NichtsÄndern AndAlso cmbKategorie.SelectedIndex <> -1 Then

            Dim menüRezept As KochbuchLib.MenüRezept = GetSelectedMenüRezept()

            If menüRezept IsNot Nothing Then

                Dim rezept As KochbuchLib.Rezept = DirectCast(cmbRezept.SelectedItem, KochbuchLib.Rezept)

                menüRezept.SetzeRezept(rezept)

                trvRezepte.SelectedNode.Text = menüRezept.Name

                SetNodeIcon(trvRezepte.SelectedNode, menüRezept.Key)

                MenüsGeändert = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every keystroke renames the free-text entry and its tree node; programmatic changes under
    ''' NichtsÄndern are ignored.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        If Not NichtsÄndern Then
            Dim menüRezept As KochbuchLib.MenüRezept = GetSelectedMenüRezept()

            If menüRezept IsNot Nothing Then
                menüRezept.Name = txtName.Text
                trvRezepte.SelectedNode.Text = menüRezept.Name
                MenüsGeändert = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recipe nodes with a key above -1 cannot be edited in the tree, so only free-text entries and
    ''' root nodes can be renamed there.
    ''' </summary>
    Private Sub trvRezepte_BeforeLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trvRezepte.BeforeLabelEdit
        If Not schreibgeschützt Then
            If e.Node.Level = 1 AndAlso AktuellesMenü.Menüpunkte(e.Node.Parent.Index).Rezepte(e.Node.Index).Key > -1 Then
                'Elemente aus dem Kochbuch können nicht bearbeitet werden
                e.CancelEdit = True
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picking a name from the dropdown is treated like confirming typed text.
    ''' </summary>
    Private Sub cmbMenüPunkt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMenüPunkt.SelectedIndexChanged
        cmbMenüPunkt_Validated(sender, e)
    End Sub

    ''' <summary>
    ''' A linked entry is shown in the owning cookbook form. The category key is -1 for "all
    ''' categories", otherwise the key of the selected category. Nothing happens if the owner is not
    ''' a formKochbuch.
    ''' </summary>
    Private Sub trvRezepte_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvRezepte.DoubleClick
        Dim menüRezept As KochbuchLib.MenüRezept = GetSelectedMenüRezept()

        If menüRezept IsNot Nothing AndAlso menüRezept.Key <> -1 Then
            'Wenn Rezept aus Kochbuch, auswählen

            Dim rezept As KochbuchLib.Rezept = kochbuch.FindRezeptByKey(menüRezept.Key)

            If rezept IsNot Nothing Then
                Dim kategorieKey As Integer

                If cmbKategorie.SelectedIndex = 0 Then
                    kategorieKey = -1
                Else
                    kategorieKey = kochbuch.Kategorien(cmbKategorie.SelectedIndex - 1).Key
                End If

                Dim kochbuchForm As formKochbuch = TryCast(Me.Owner, formKochbuch)

                If kochbuchForm IsNot Nothing Then
                    kochbuchForm.SelectRecipe(rezept, kategorieKey)
                    kochbuchForm.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Removes the menu from tmpMenüs and the list at the same index, which keeps both aligned. The
    ''' following menu is selected, or the previous one if the last was removed; for example, after
    ''' removing index 2 of 3, index 1 is selected.
    ''' </summary>
    Private Sub cmdMenüEntfernen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdMenüEntfernen.Click
        If MessageBox.Show(Übersetzen.Translate("MenüEntfernen"), Übersetzen.Translate("MenüEntfernenCaption"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
            MenüsGeändert = True
            Dim index As Integer = lstMenüs.SelectedIndex

            tmpMenüs.RemoveAt(index)
            lstMenüs.Items.RemoveAt(index)

            If lstMenüs.Items.Count > 0 Then
                If index > lstMenüs.Items.Count - 1 Then
                    index = index - 1
                End If
                lstMenüs.SelectedIndex = index
            End If

            RefreshEnabledStates()
        End If
    End Sub
    ''' <summary>
    ''' Adds each dropped cookbook key as a linked entry; keys that are not in the cookbook are
    ''' skipped.
    ''' </summary>
    Private Sub trvRezepte_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles trvRezepte.DragDrop
        If IsDropKeysData(e.Data) Then
            Dim rezeptKeys As Integer() = GetDropKeys(e.Data)
            If rezeptKeys IsNot Nothing AndAlso rezeptKeys.Length <> 0 Then
                Dim p As Point
                ' Turns the screen position of the drop into tree client coordinates by
                ' subtracting the tree, frame and form offsets. The Y value also subtracts the
                ' difference between the form height and the drawable height.
                p.X = e.X - trvRezepte.Left - fraMenü.Left - Me.Left
                p.Y = e.Y - trvRezepte.Top - fraMenü.Top - Me.Top - (Me.Size.Height - CInt(Me.CreateGraphics.VisibleClipBounds.Height))
                Dim targetNode As TreeNode = trvRezepte.HitTest(p).Node
                ' A drop outside any node goes to the selected node's point; with no selection
                ' either, the empty name leads AddRezeptToMenü to the default point.
                If targetNode Is Nothing Then targetNode = trvRezepte.SelectedNode

                Dim targetMenüPunkt As String

                If targetNode IsNot Nothing Then
                    If targetNode.Level = 1 Then
                        targetMenüPunkt = targetNode.Parent.Text
                    Else
                        targetMenüPunkt = targetNode.Text
                    End If
                Else
                    targetMenüPunkt = String.Empty
                End If

                trvRezepte.BeginUpdate()

                Dim lastAddedNode As TreeNode = Nothing
                For Each key As Integer In rezeptKeys
                    Dim rezept As KochbuchLib.Rezept = kochbuch.FindRezeptByKey(key)
                    If rezept IsNot Nothing Then
                        lastAddedNode = AddRezeptToMenü(targetMenüPunkt, New KochbuchLib.MenüRezept(rezept.Name, key))
                    End If
                Next key

                ' Only the point of the last added entry is expanded and that entry is selected;
                ' selecting after EndUpdate lets AfterSelect fill the panel.
                If lastAddedNode IsNot Nothing Then
                    lastAddedNode.Parent.Expand()
                End If

                trvRezepte.EndUpdate()

                trvRezepte.SelectedNode = lastAddedNode
            End If
        End If
    End Sub
    ''' <summary>
    ''' If the effect is not set, it stays None and the tree gets no DragDrop. So drops need an
    ''' editable form, a selected menu and integer-key data.
    ''' </summary>
    Private Sub trvRezepte_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles trvRezepte.DragEnter
        If Not schreibgeschützt AndAlso lstMenüs.SelectedIndex > -1 AndAlso IsDropKeysData(e.Data) Then
            e.Effect = DragDropEffects.Link
        End If
    End Sub

    ''' <summary>
    ''' Only the first format offered is checked; it must be the type name of an Integer array.
    ''' </summary>
    Private Shared Function IsDropKeysData(ByVal data As System.Windows.Forms.IDataObject) As Boolean
        Return data.GetFormats()(0) = "System.Int32[]"
    End Function

    Private Shared Function GetDropKeys(ByVal data As System.Windows.Forms.IDataObject) As Integer()
        Return DirectCast(data.GetData(GetType(Integer())), Integer())
    End Function
    ''' <summary>
    ''' Relinks the selected entry to the single dropped recipe and updates the combos to show it.
    ''' </summary>
    Private Sub pnlRezept_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles pnlRezept.DragDrop
        If IsDropKeysData(e.Data) Then
            Dim rezeptKeys As Integer() = GetDropKeys(e.Data)
            Dim MenüRezept As KochbuchLib.MenüRezept = GetSelectedMenüRezept()

            If MenüRezept IsNot Nothing Then
                Dim rezept As KochbuchLib.Rezept = kochbuch.FindRezeptByKey(rezeptKeys(0))
                MenüsGeändert = True
                MenüRezept.SetzeRezept(rezept)
                trvRezepte.SelectedNode.Text = MenüRezept.Name
                SetNodeIcon(trvRezepte.SelectedNode, MenüRezept.Key)

                ' The combos and the link option are set quietly, so their handlers neither relink
                ' nor auto-select another recipe.
                NichtsÄndern = True

                If rezept.Kategorien.Count = 0 Then
                    cmbKategorie.SelectedIndex = 0
                Else
                    cmbKategorie.SelectedIndex = kochbuch.Kategorien.IndexOfKey(rezept.GetFirstCategoryKey) + 1
                End If

                cmbRezept.SelectedItem = rezept
                optLink.Checked = True

                NichtsÄndern = False

                cmbKategorie.Focus()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Accepts exactly one key, which pnlRezept_DragDrop reads as rezeptKeys(0).
    ''' </summary>
    Private Sub pnlRezept_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles pnlRezept.DragEnter
        If Not schreibgeschützt AndAlso lstMenüs.SelectedIndex > -1 AndAlso IsDropKeysData(e.Data) AndAlso GetDropKeys(e.Data).Length = 1 Then
            e.Effect = DragDropEffects.Link
        End If
    End Sub
    ''' <summary>
    ''' The description is stored only when it really changed, so leaving the box alone does not
    ''' flag the menus as changed.
    ''' </summary>
    Private Sub txtBeschreibung_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtBeschreibung.Validated
        If AktuellesMenü IsNot Nothing AndAlso AktuellesMenü.Beschreibung <> txtBeschreibung.Text Then
            AktuellesMenü.Beschreibung = txtBeschreibung.Text
            MenüsGeändert = True
        End If
    End Sub

    Private Sub cmdUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUp.Click
        If trvRezepte.SelectedNode IsNot Nothing AndAlso trvRezepte.SelectedNode.PrevNode IsNot Nothing Then
            Verschiebe(trvRezepte.SelectedNode, -1)
        End If
    End Sub
    Private Sub cmdDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDown.Click
        If trvRezepte.SelectedNode IsNot Nothing AndAlso trvRezepte.SelectedNode.NextNode IsNot Nothing Then
            Verschiebe(trvRezepte.SelectedNode, 1)
        End If
    End Sub
    ''' <summary>
    ''' Swaps the node with its neighbour in direction Richtung (-1 up, +1 down), first in the model
    ''' and then in the tree.
    ''' </summary>
    Private Sub Verschiebe(ByVal Node As TreeNode, ByVal Richtung As Integer)
        MenüsGeändert = True
        If Node.Level = 0 Then
            'Menüpunkt verschieben
            'Menüpunkte vertauschen
            AktuellesMenü.SwapMenüpunkte(Node.Index, Node.Index + Richtung)
        ElseIf Node.Level = 1 Then
            'Rezept verschieben
            AktuellesMenü.Menüpunkte(Node.Parent.Index).SwapMenüRezepte(Node.Index, Node.Index + Richtung)
        End If

        'TreeNode verschieben
        trvRezepte.BeginUpdate()

        Dim NachbarNode As TreeNode

        ' The neighbour is moved instead of the node itself, so the selected node stays selected.
        ' For example, node at 1 and next at 2: the next is removed and inserted at index 1, which
        ' places it before the node, now at 2.
        If Richtung = 1 Then
            NachbarNode = Node.NextNode
            Node.NextNode.Remove()
            If Node.Parent Is Nothing Then
                trvRezepte.Nodes.Insert(Node.Index, NachbarNode)
            Else
                Node.Parent.Nodes.Insert(Node.Index, NachbarNode)
            End If
        Else
            ' After the previous sibling is removed, the node's index drops by one; inserting at
            ' Index + 1 puts the neighbour after it. For example, node 2 and previous 1: the node
            ' becomes 1 and the neighbour is inserted at 2.
            NachbarNode = Node.PrevNode
            Node.PrevNode.Remove()
            If Node.Parent Is Nothing Then
                trvRezepte.Nodes.Insert(Node.Index + 1, NachbarNode)
            Else
                Node.Parent.Nodes.Insert(Node.Index + 1, NachbarNode)
            End If
        End If

        Node.EnsureVisible()

        trvRezepte.EndUpdate()

        ' Lets the tree finish processing the moves before the details and the up/down buttons are
        ' refreshed.
        Windows.Forms.Application.DoEvents()

        ' Called directly because the selection did not change, so no AfterSelect event would
        ' fire.
        trvRezepte_AfterSelect(Nothing, New TreeViewEventArgs(Node))
    End Sub

    ''' <summary>
    ''' Enables controls from the outside in. Without a menu the whole frame is disabled; the recipe
    ''' panel needs a recipe node; inside it the option chooses between the link combos and the
    ''' free-text box.
    ''' </summary>
    Private Sub RefreshEnabledStates()
        If lstMenüs.SelectedIndex > -1 Then
            cmdMenüEntfernen.Enabled = Not schreibgeschützt
            fraMenü.Enabled = True
            RefreshUpDownButtons()

            If trvRezepte.SelectedNode IsNot Nothing Then
                cmdRezeptEntfernen.Enabled = Not schreibgeschützt

                If trvRezepte.SelectedNode.Level = 1 Then
                    pnlRezept.Enabled = True
                    cmbMenüPunkt.Enabled = Not schreibgeschützt
                    optLink.Enabled = Not schreibgeschützt
                    optAnderes.Enabled = Not schreibgeschützt

                    If optLink.Checked Then
                        cmbKategorie.Enabled = Not schreibgeschützt
                        cmbRezept.Enabled = Not schreibgeschützt
                        txtName.Enabled = False
                    Else
                        cmbKategorie.Enabled = False
                        cmbRezept.Enabled = False
                        txtName.Enabled = True
                    End If
                Else
                    pnlRezept.Enabled = False
                End If
            Else
                pnlRezept.Enabled = False
                cmdRezeptEntfernen.Enabled = False
            End If
        Else
            fraMenü.Enabled = False
            cmdMenüEntfernen.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Appends a copy of the current menu with the same name to tmpMenüs and the list at the same
    ''' time, then selects it.
    ''' </summary>
    Private Sub DuplizierenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DuplizierenToolStripMenuItem.Click
        If AktuellesMenü IsNot Nothing Then
            MenüsGeändert = True
            Dim neuesMenü As KochbuchLib.Menü = AktuellesMenü.Clone
            tmpMenüs.Add(neuesMenü)
            lstMenüs.SelectedIndex = lstMenüs.Items.Add(neuesMenü.Name)
        End If
    End Sub

    ''' <summary>
    ''' The context menu offers nothing for a read-only form or an empty selection.
    ''' </summary>
    Private Sub cmsMenüs_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsMenüs.Opening
        If schreibgeschützt Or lstMenüs.SelectedIndex = -1 Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Renames through an InputBox filled with the current name; an empty result (cancel) or an
    ''' unchanged name changes nothing.
    ''' </summary>
    Private Sub BearbeitenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BearbeitenToolStripMenuItem.Click
        Dim newName As String = InputBox(Übersetzen.Translate("NeuMenüName"), Übersetzen.Translate("MenüBearbeiten"), AktuellesMenü.Name)

        If Not ((String.IsNullOrEmpty(newName)) OrElse (AktuellesMenü.Name = newName)) Then
            MenüsGeändert = True
            AktuellesMenü.Name = newName
            ' Replacing the list item changes the shown text; the selected index stays the same.
            lstMenüs.Items(lstMenüs.SelectedIndex) = newName
        End If
    End Sub

End Class
