' Lists recipes deleted on the server, one page at a time, and lets the user check some of them
' and restore them into the local cookbook. The constructor subscribes to the server's download
' event and requests page 0. Each finished download adds its recipes under a list group for that
' page, and the "show more" button requests the page held in currentPage. deletedRecipes stores
' downloaded recipes by Uid, which is also each list item's Name, so GetRecipeFromItem can map an
' item back to its data. Restoring runs an AddRezepte command and closes the form with OK.
' RestoredRecipes then exposes the keys the command reported.
Imports ValdaVio.KochbuchLib

Public Class frmDeletedRecipes
    Private ReadOnly cookbook As KochbuchManager
    ''' <summary>
    ''' Keyed by server Uid, so a recipe that comes back in a repeated download is skipped instead
    ''' of being listed twice.
    ''' </summary>
    Private ReadOnly deletedRecipes As New Dictionary(Of Int64, RezeptUid)
    Private ReadOnly mRestoredRecipes As New List(Of Int32)
    ''' <summary>
    ''' This is the next page to request. It moves past a page only when that page contained
    ''' recipes.
    ''' </summary>
    Private currentPage As Integer = 0

    Public Sub New(cookbook As KochbuchManager)
        InitializeComponent()
        Me.cookbook = cookbook
        Me.recipeView.Kochbuch = cookbook
        AddHandler cookbook.Server.DownloadedDeletedRecipes, AddressOf Server_DownloadedDeletedRecipes
        cookbook.Server.StartDownloadDeletedRecipes(currentPage)
        Übersetzen.TranslateControl(Me)
    End Sub

    Public ReadOnly Property RestoredRecipes As IList(Of Int32)
        Get
            Return mRestoredRecipes.AsReadOnly
        End Get
    End Property

    Private Sub Server_DownloadedDeletedRecipes(page As Integer, serverCookbook As KochbuchServerData)
        lsvRecipes.BeginUpdate()
        Try
            ' Groups are keyed by page number, so a repeated page reuses its group. The caption
            ' counts from 1, so page 0 is shown as page 1.
            Dim group As ListViewGroup = lsvRecipes.Groups(CStr(page))
            If group Is Nothing Then
                group = lsvRecipes.Groups.Add(CStr(page), Übersetzen.Translate("Seite") & " " & (page + 1))
            End If
            ' An empty page means there is nothing more to fetch. The button is disabled, and the
            ' page is then handled like a missing result, which shows the placeholder.
            If serverCookbook IsNot Nothing AndAlso serverCookbook.Rezepte.Count = 0 Then
                Me.cmdShowMore.Enabled = False
                serverCookbook = Nothing
            End If
            If serverCookbook Is Nothing Then
                ' The placeholder item named "-1" is added only if none exists yet.
                If lsvRecipes.Items.IndexOfKey("-1") > -1 Then
                    lsvRecipes.EndUpdate()
                    Return
                End If
                Dim lvi As New ListViewItem(Übersetzen.Translate("KeineGelöschtenVorhanden"))
                lvi.ForeColor = Drawing.Color.Gray
                lvi.Group = group
                lvi.Name = "-1"
                lsvRecipes.Items.Add(lvi)
                Return
            End If
            For Each rezept In serverCookbook.Rezepte
                If deletedRecipes.ContainsKey(rezept.Uid) Then
                    'Already in the list
                    Continue For
                End If
                Dim lvi As New ListViewItem(rezept.Name)
                lvi.Name = CStr(rezept.Uid)
                lvi.Group = group
                lsvRecipes.Items.Add(lvi)
                deletedRecipes.Add(rezept.Uid, rezept)
            Next
            ' If the download for page 2 succeeds, the next click on "show more" requests page 3.
            currentPage = page + 1
        Finally
            lsvRecipes.EndUpdate()
        End Try
    End Sub

    Private Sub lsvRecipes_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lsvRecipes.ItemCheck
        ' The placeholder can never be checked, so it never counts as a recipe to restore.
        If lsvRecipes.Items(e.Index).Name = "-1" Then
            e.NewValue = CheckState.Unchecked
        End If
    End Sub

    Private Sub lsvRecipes_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lsvRecipes.ItemChecked
        Dim selCount As Int32
        ' Every checked item is counted. With 3 checked, the button shows the plural text with "3"
        ' and stays enabled.
        For Each lvi As ListViewItem In lsvRecipes.Items
            If lvi.Checked Then
                selCount += 1
            End If
        Next
        If selCount = 0 Then
            cmdRestore.Text = Übersetzen.Translate("RezepteWiederherstellen", "")
            cmdRestore.Enabled = False
        ElseIf selCount = 1 Then
            cmdRestore.Text = Übersetzen.Translate("RezeptWiederherstellen")
            cmdRestore.Enabled = True
        Else
            cmdRestore.Text = Übersetzen.Translate("RezepteWiederherstellen", selCount.ToString)
            cmdRestore.Enabled = True
        End If
    End Sub

    Private Sub lsvRecipes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lsvRecipes.SelectedIndexChanged
        ' A preview is shown only when exactly one item is selected. Zero or several selected
        ' items clear it.
        If lsvRecipes.SelectedItems.Count <> 1 Then
            recipeView.Recipe = Nothing
        Else
            recipeView.Recipe = GetRecipeFromItem(lsvRecipes.SelectedItems(0))
        End If
    End Sub

    Private Sub cmdShowMore_Click(sender As Object, e As EventArgs) Handles cmdShowMore.Click
        cookbook.Server.StartDownloadDeletedRecipes(currentPage)
    End Sub

    Private Sub cmdRestore_Click(sender As Object, e As EventArgs) Handles cmdRestore.Click
        ' Cleared first so that RestoredRecipes reflects only this restore.
        mRestoredRecipes.Clear()
        Dim rezeptList As New List(Of Rezept)
        For Each lvi As ListViewItem In lsvRecipes.CheckedItems
            Dim rezept As Rezept = GetRecipeFromItem(lvi)
            ' Checked items that cannot be mapped to a downloaded recipe are left out.
            If rezept IsNot Nothing Then rezeptList.Add(rezept)
        Next
        ' The callback adds the keys reported by the command to mRestoredRecipes, which callers
        ' read through RestoredRecipes.
        cookbook.ExecuteCommand(New AddRezepte(rezeptList, Sub(keys As ICollection(Of Int32)) mRestoredRecipes.AddRange(keys)))
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Function GetRecipeFromItem(item As ListViewItem) As Rezept
        Dim id As Int64 = CLng(item.Name)
        Dim rezeptUid As RezeptUid = Nothing
        ' Returns Nothing when the item's Uid is not among the downloaded recipes.
        If (Not deletedRecipes.TryGetValue(id, rezeptUid)) Then Return Nothing
        Return cookbook.Data.ConvertServerRezeptToLocal(rezeptUid)
    End Function

End Class
