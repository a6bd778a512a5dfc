Public Class frmImport
    Private mImportfile As KochbuchLib.KochbuchData
    Private ReadOnly mKochbuch As KochbuchLib.KochbuchManager
    Private ReadOnly rezepteHash As IDictionary(Of String, KochbuchLib.Rezept)
    Private ReadOnly rezepteNamenHash As IDictionary(Of String, KochbuchLib.Rezept)
    Private ReadOnly importErrorMessages As String
    ''' <summary>
    ''' Konstruktor.
    ''' </summary>
    ''' <param name="kochbuch">Das Kochbuch, in welches importiert werden soll.</param>
    ''' <param name="rezepteHash">Die Rezepte, welche bereits im Kochbuch vorhanden sind. Ein Hash
    ''' von Hashcode zu Rezept.</param>
    ''' <param name="rezepteNamenHash">Die Namen aller Rezepte aus <paramref name="kochbuch"/>.</param>
    ''' <param name="importErrorMessages">Gibt an, ob beim Importieren der Export-Dateien bereits
    ''' ein Fehler aufgetreten ist.</param>
    Public Sub New(kochbuch As KochbuchLib.KochbuchManager, rezepteHash As IDictionary(Of String, KochbuchLib.Rezept), rezepteNamenHash As Dictionary(Of String, KochbuchLib.Rezept), importErrorMessages As String)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Übersetzen.TranslateControl(Me)

        'Instanzvariablen initialisieren
        mKochbuch = kochbuch
        Me.rezepteHash = rezepteHash
        Me.rezepteNamenHash = rezepteNamenHash
        ' The error bar and its Details button appear only for a non-empty message. Otherwise
        ' importErrorMessages stays Nothing.
        If Not String.IsNullOrEmpty(importErrorMessages) Then
            Me.importErrorMessages = importErrorMessages
            Me.tlpError.Visible = True
        End If
    End Sub

    Private Sub frmImport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Activate()
    End Sub

    ''' <summary>
    ''' Ermittelt das Ergebnis des Dialogs. Nach Schließen des Dialogs kann dadurch abgefragt werden,
    ''' welche Einträge ausgewählt wurden.
    ''' </summary>
    ''' <value>Ein <see cref="System.Tuple(Of T1, T2, T3)"/>. Das erste Element hält eine Liste
    ''' der ausgewählten Rezepten, das zweite eine Liste der ausgewählten Kategorien, das dritte
    ''' gibt an, ob Menüspläne importiert werden sollen.</value>
    Public ReadOnly Property Result As Tuple(Of List(Of Integer), List(Of Integer), Boolean)
        Get
            Dim selectedRecipes As List(Of Integer) = New List(Of Integer)
            For Each recipeItem As ListViewItem In Me.lsvRezepte.Items
                If recipeItem.Checked Then
                    ' Only checked items count. Identical recipes can never be checked, so they
                    ' never appear here.
                    selectedRecipes.Add(CInt(recipeItem.Name))
                End If
            Next
            Dim selectedCategories As List(Of Integer) = New List(Of Integer)
            If Me.chkImportCategories.Checked Then
                ' Every category of the import file is returned, not only the new names shown in
                ' the list. ImportFile must be set before Result is read while the box is checked.
                For Each category As KochbuchLib.Kategorie In mImportfile.Kategorien
                    selectedCategories.Add(category.Key)
                Next
            End If
            Return Tuple.Create(selectedRecipes, selectedCategories, Me.chkImportMenus.Checked)
        End Get
    End Property


    ''' <summary>
    ''' Ermöglicht das Setzen der zu importierenden Rezeptbäume, damit diese im Dialog dargestellt
    ''' werden können.
    ''' </summary>
    Public WriteOnly Property ImportFile As KochbuchLib.KochbuchData
        Set(ByVal value As KochbuchLib.KochbuchData)
            'Füge Rezepte zur Liste hinzu
            mImportfile = value 'lsvRezepte.EndUpdate erst nach ListViewItemSorter, da sonst mehrfache Aktualisierung
            lsvRezepte.BeginUpdate()

            lsvRezepte.Items.Clear()
            Dim newRecipes As Integer = 0
            For Each Rezept As KochbuchLib.Rezept In mImportfile.Rezepte.Values
                Dim Eintrag As ListViewItem = New ListViewItem(Rezept.Name)
                ' Identical content is checked before the name, so a recipe that matches both
                ' lands in "identical". Only "name" and "new" items start checked and count toward
                ' the tab title.
                If rezepteHash.ContainsKey(Rezept.GetRezeptInhalt) Then
                    Eintrag.SubItems.Add(Übersetzen.Translate("ja"))
                    Eintrag.Group = lsvRezepte.Groups("identical")
                ElseIf rezepteNamenHash.ContainsKey(Rezept.Name) Then
                    Eintrag.SubItems.Add(Übersetzen.Translate("KName"))
                    Eintrag.Checked = True
                    Eintrag.Group = lsvRezepte.Groups("name")
                    newRecipes += 1
                Else
                    Eintrag.SubItems.Add("")
                    Eintrag.Checked = True
                    Eintrag.Group = lsvRezepte.Groups("new")
                    newRecipes += 1
                End If
                ' The item name holds the recipe key as text. Result and the preview parse it back
                ' with CInt.
                Eintrag.Name = CStr(Rezept.Key)
                lsvRezepte.Items.Add(Eintrag)
            Next
            ' Assigning the sorter sorts the items, so it comes before EndUpdate.
            lsvRezepte.ListViewItemSorter = New ListViewItemComparerImport
            lsvRezepte.EndUpdate()
            'Update tab name
            Me.tbcRezepte.TabPages(0).Text = Übersetzen.Translate("RezepteTitel") & " (" & newRecipes & ")"

            'Füge Kategorien zur Liste hinzu
            lstKategorien.BeginUpdate()
            lstKategorien.Items.Clear()
            For Each Kategorie As KochbuchLib.Kategorie In mImportfile.Kategorien
                ' A result of -1 means no existing category has this name. Only such names are
                ' listed and counted.
                If mKochbuch.Data.Kategorien.IndexOfName(Kategorie.Name) = -1 Then
                    lstKategorien.Items.Add(Kategorie.Name)
                End If
            Next
            lstKategorien.Sorted = True
            lstKategorien.EndUpdate()
            'Update tab name
            Me.tbcRezepte.TabPages(1).Text = Übersetzen.Translate("KategorienTitel") & " (" & lstKategorien.Items.Count & ")"

            'Füge Menüs zur Liste hinzu
            lstMenüs.BeginUpdate()
            lstMenüs.Items.Clear()
            For Each importMenü As KochbuchLib.Menü In mImportfile.Menüs
                Dim found As Boolean = False
                For Each existingMenu As KochbuchLib.Menü In mKochbuch.Data.Menüs
                    If importMenü.Name = existingMenu.Name Then
                        found = True
                        Exit For
                    End If
                Next

                If Not found Then
                    lstMenüs.Items.Add(importMenü.Name)
                End If
            Next
            lstMenüs.Sorted = True
            lstMenüs.EndUpdate()
            ' With no new menus the Menüs tab is removed. chkImportMenus keeps its state, and
            ' Result still reports it.
            If lstMenüs.Items.Count = 0 Then
                Me.tbcRezepte.TabPages.RemoveAt(2)
            Else
                Me.tbcRezepte.TabPages(2).Text = Übersetzen.Translate("MenüsTitel") & " (" & lstMenüs.Items.Count & ")"
            End If
        End Set
    End Property

#Region " Rezepte "
    Private column As Integer = 0 'Gibt die akt. Spalte an nach der sortiert werden soll
    Private mSortOrder As SortOrder = System.Windows.Forms.SortOrder.Ascending 'Gibt die Sortierungsreihenfolge an 
    Private Sub lsvRezepte_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvRezepte.ColumnClick
        'Sortierungsrichtung festlegen
        If e.Column <> column OrElse mSortOrder <> System.Windows.Forms.SortOrder.Ascending Then
            mSortOrder = System.Windows.Forms.SortOrder.Ascending
        Else
            mSortOrder = System.Windows.Forms.SortOrder.Descending
        End If

        ' Einstellungen auf die ListView übertragen
        column = e.Column
        lsvRezepte.ListViewItemSorter = New ListViewItemComparerImport(column, mSortOrder)
    End Sub

    Private Sub lsvRezepte_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lsvRezepte.ItemCheck
        ' Identical recipes are added unchecked, and this reverts every check change on them. They
        ' can never be selected, even through "Alle" or the space key.
        If lsvRezepte.Items(e.Index).Group Is lsvRezepte.Groups("identical") Then
            e.NewValue = e.CurrentValue
        End If
    End Sub

    Private Sub lsvRezepte_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lsvRezepte.ItemChecked
        ' Mono raises ItemCheck but ignores its NewValue, so an identical recipe is unchecked here.
        If e.Item.Checked AndAlso e.Item.Group Is lsvRezepte.Groups("identical") Then e.Item.Checked = False
    End Sub
#End Region

    ''' <summary>
    ''' Startet einen Timer, dann lange auf ein Ereignis gewartet wird, um die ListView neu zu
    ''' laden.
    ''' </summary>
    Private Sub lsvRezepte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvRezepte.SelectedIndexChanged
        ' Turning the timer off and on restarts its 10 ms interval. The preview loads only once
        ' the selection has stopped changing, not for every intermediate event.
        tmrRezeptAuswahl.Enabled = False
        tmrRezeptAuswahl.Enabled = True
    End Sub

    Private Sub cmdAlleAuswählen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        For Each Eintrag As ListViewItem In lsvRezepte.Items
            Eintrag.Checked = True
        Next
    End Sub

    Private Sub cmdKeineAuswählen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectNone.Click
        For Each Eintrag As ListViewItem In lsvRezepte.Items
            Eintrag.Checked = False
        Next
    End Sub

    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        ' Setting DialogResult closes the modal dialog with OK, after which Result can be read.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub chkImportCategories_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportCategories.CheckedChanged
        Me.lstKategorien.Enabled = Me.chkImportCategories.Checked
    End Sub

    Private Sub chkImportMenus_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportMenus.CheckedChanged
        Me.lstMenüs.Enabled = Me.chkImportMenus.Checked
    End Sub

    Private Sub cmdError_Click(sender As Object, e As EventArgs) Handles cmdError.Click
        MessageBox.Show(Übersetzen.Translate("Fehler", importErrorMessages), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub tmrRezeptAuswahl_Tick(sender As Object, e As EventArgs) Handles tmrRezeptAuswahl.Tick
        ' Stop the timer first so that each restart produces exactly one preview load.
        Me.tmrRezeptAuswahl.Enabled = False
        ' A preview needs exactly one selected item. With none or several selected, the view is
        ' cleared and disabled.
        If lsvRezepte.SelectedItems.Count <> 1 Then
            Me.recipeView.Recipe = Nothing
            Me.recipeView.Enabled = False
        Else
            Me.recipeView.Recipe = mImportfile.FindRezeptByKey(CInt(lsvRezepte.SelectedItems(0).Name))
            Me.recipeView.Enabled = True
        End If
    End Sub

    Private Sub lsvRezepte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lsvRezepte.KeyPress
        If e.KeyChar = " "c Then
            ' With a single selected item that also has the focus, the ListView's own space
            ' handling toggles it, so nothing is done here.
            If lsvRezepte.SelectedItems.Count = 1 AndAlso lsvRezepte.SelectedItems(0) Is lsvRezepte.FocusedItem Then
                Return
            End If
            ' Toggle every selected item, then mark the key as handled so the focused item is not
            ' toggled a second time.
            For Each item As ListViewItem In lsvRezepte.SelectedItems
                item.Checked = Not item.Checked
            Next
            e.Handled = True
        End If
    End Sub
End Class
