' Shows a recipe's three-way change conflict (origin, local, remote) one part at a time and lets
' the user build a merged recipe to send back to the server. The constructor calls
' LoadRecipeConflict, which calls InitializeMerge to build mergedRezept and mark the conflicting
' list entries. Selecting an entry fills the two diff boxes and txt through GetTeil, and edits in
' txt flow back into mergedRezept through txt_TextChanged. The list index 0 to 7 links GetTeil,
' txt_TextChanged and the marking code, so the list order must stay in step with them.
' closeWithoutAsking decides whether FormClosing asks before closing, and server data changes
' reload the conflict while the form is open.
Imports ValdaVio.KochbuchLib

''' <summary>
''' Formular, um Änderungskonflikte eines Rezepts aufzulösen
''' </summary>
Partial Public Class frmMergeConflict
    ''' <summary>
    ''' Konfliktrezept
    ''' </summary>
    Private rezeptConflict As RezeptConflictUser

    ''' <summary>
    ''' Zusammengefügtes, zu korrigierendes Rezept
    ''' </summary>
    Private mergedRezept As Rezept

    ''' <summary>
    ''' Kochbuch für Zugriff auf Server und Serverdaten
    ''' </summary>
    Private ReadOnly kochbuch As KochbuchManager

    ''' <summary>
    ''' When True, FormClosing lets the form close without the resolve-later prompt; it is set
    ''' before Dispose or before DialogResult is assigned, so those intended closes are not
    ''' cancelled.
    ''' </summary>
    Private closeWithoutAsking As Boolean = False

    ''' <summary>
    ''' colorConflict marks parts that conflict or still contain merge markers; colorResolved marks
    ''' checked parts whose text no longer has markers.
    ''' </summary>
    Private Shared ReadOnly colorConflict As Color = Color.Coral
    Private Shared ReadOnly colorResolved As Color = Color.Green

    ''' <summary>
    ''' Erzeugt ein neues Formular
    ''' </summary>
    ''' <param name="recipeUid">Eindeutiger Schlüssel des Rezept</param>
    ''' <param name="kochbuch">Zugriffsobjekt für Server und Serverdaten</param>
    Public Sub New(ByVal recipeUid As Long, ByVal kochbuch As KochbuchManager)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.kochbuch = kochbuch

        ' If the server reports no conflict for the uid, the constructor returns an already
        ' disposed form, which must not be shown.
        If Not LoadRecipeConflict(recipeUid) Then
            Me.Dispose()
            Return
        End If
        ' InitializeMerge can dispose the form when the local or remote version is missing even
        ' though LoadRecipeConflict returned True, so this second check is needed before
        ' translating.
        If IsDisposed Then Return
        mdlKochbuch.Übersetzen.TranslateControl(Me)

        ' The handler is attached only after a successful load, so Server_DataChanged can rely on
        ' rezeptConflict being set.
        AddHandler kochbuch.Data.DataChanged, AddressOf Server_DataChanged
    End Sub

    ''' <summary>
    ''' Initialisiert die Komponenten nachdem Rezeptkonflikt geladen wurde
    ''' </summary>
    Private Sub InitializeMerge()
        If rezeptConflict.rezeptLokal Is Nothing Then
            closeWithoutAsking = True
            Me.Dispose()
            Return
        End If
        ' Prepends the local recipe name and a comma to the existing Tag text; this runs before
        ' TranslateControl in the constructor, so TranslateControl sees the extended Tags.
        Me.Tag = rezeptConflict.rezeptLokal.Name & "," & Me.Tag.ToString
        Label4.Tag = rezeptConflict.rezeptLokal.Name & "," & Label4.Tag.ToString


        If rezeptConflict.rezeptRemote Is Nothing Then
            closeWithoutAsking = True
            Me.Dispose()
            Return
        End If

        ' A reload may have ended the conflict of a part, so every mark is set anew.
        For Each teil As ListViewItem In lsvRezeptTeile.Items
            teil.Checked = False
            teil.BackColor = lsvRezeptTeile.BackColor
        Next

        ' Without an origin there is no common base, so the local version is the starting point
        ' and no part is checked, which keeps the three take buttons disabled.
        If rezeptConflict.rezeptOrigin Is Nothing Then
            mergedRezept = rezeptConflict.rezeptLokal
        Else
            ' Three-way merge of the whole recipe; its result may contain the markers {{| and |}}
            ' that txt_TextChanged and cmdResolve_Click look for.
            mergedRezept = MergeRezept.MergeRezept(rezeptConflict.rezeptOrigin, rezeptConflict.rezeptLokal, rezeptConflict.rezeptRemote, True)

            ' Item 0 is the fallback selection, so a part is shown even when no part conflicts;
            ' the selected flag then lets only the first conflicting part take the selection.
            lsvRezeptTeile.SelectedItems.Clear()
            lsvRezeptTeile.Items(0).Selected = True

            Dim selected As Boolean = False

            ' Name, Personenzahl, Zubereitungszeit, Kochzeit, Quelle and Anmerkung are tested as
            ' single lines, Zutaten and Zubereitung as multi-line texts. For example, if only
            ' Zutaten and Kochzeit conflict, items 1 and 5 turn coral and are checked, and item 1
            ' is selected because it comes first.
            If Merge.IsSingleLineConflict(rezeptConflict.rezeptOrigin.Name, rezeptConflict.rezeptLokal.Name, rezeptConflict.rezeptRemote.Name) Then
                lsvRezeptTeile.Items(0).BackColor = colorConflict
                lsvRezeptTeile.Items(0).Checked = True
                lsvRezeptTeile.Items(0).Selected = True
                selected = True
            End If
            If Merge.IsConflict(rezeptConflict.rezeptOrigin.Zutaten, rezeptConflict.rezeptLokal.Zutaten, rezeptConflict.rezeptRemote.Zutaten) Then
                lsvRezeptTeile.Items(1).BackColor = colorConflict
                lsvRezeptTeile.Items(1).Checked = True
                If Not selected Then
                    lsvRezeptTeile.Items(1).Selected = True
                    selected = True
                End If
            End If
            If Merge.IsConflict(rezeptConflict.rezeptOrigin.Zubereitung, rezeptConflict.rezeptLokal.Zubereitung, rezeptConflict.rezeptRemote.Zubereitung) Then
                lsvRezeptTeile.Items(2).BackColor = colorConflict
                lsvRezeptTeile.Items(2).Checked = True
                If Not selected Then
                    lsvRezeptTeile.Items(2).Selected = True
                    selected = True
                End If
            End If
            If Merge.IsSingleLineConflict(rezeptConflict.rezeptOrigin.Personenzahl, rezeptConflict.rezeptLokal.Personenzahl, rezeptConflict.rezeptRemote.Personenzahl) Then
                lsvRezeptTeile.Items(3).BackColor = colorConflict
                lsvRezeptTeile.Items(3).Checked = True
                If Not selected Then
                    lsvRezeptTeile.Items(3).Selected = True
                    selected = True
                End If
            End If
            If Merge.IsSingleLineConflict(rezeptConflict.rezeptOrigin.Zubereitungszeit, rezeptConflict.rezeptLokal.Zubereitungszeit, rezeptConflict.rezeptRemote.Zubereitungszeit) Then
                lsvRezeptTeile.Items(4).BackColor = colorConflict
                lsvRezeptTeile.Items(4).Checked = True
                If Not selected Then
                    lsvRezeptTeile.Items(4).Selected = True
                    selected = True
                End If
            End If
            If Merge.IsSingleLineConflict(rezeptConflict.rezeptOrigin.Kochzeit, rezeptConflict.rezeptLokal.Kochzeit, rezeptConflict.rezeptRemote.Kochzeit) Then
                lsvRezeptTeile.Items(5).BackColor = colorConflict
                lsvRezeptTeile.Items(5).Checked = True
                If Not selected Then
                    lsvRezeptTeile.Items(5).Selected = True
                    selected = True
                End If
            End If
            If Merge.IsSingleLineConflict(rezeptConflict.rezeptOrigin.Quelle, rezeptConflict.rezeptLokal.Quelle, rezeptConflict.rezeptRemote.Quelle) Then
                lsvRezeptTeile.Items(6).BackColor = colorConflict
                lsvRezeptTeile.Items(6).Checked = True
                If Not selected Then
                    lsvRezeptTeile.Items(6).Selected = True
                    selected = True
                End If
            End If
            If Merge.IsSingleLineConflict(rezeptConflict.rezeptOrigin.Anmerkung, rezeptConflict.rezeptLokal.Anmerkung, rezeptConflict.rezeptRemote.Anmerkung) Then
                lsvRezeptTeile.Items(7).BackColor = colorConflict
                lsvRezeptTeile.Items(7).Checked = True
                If Not selected Then
                    lsvRezeptTeile.Items(7).Selected = True
                    selected = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Teil ausgewählt
    ''' </summary>
    Private Sub lsvRezeptTeile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvRezeptTeile.SelectedIndexChanged
        ' The event also fires when the selection is cleared, leaving no selected index to show.
        If lsvRezeptTeile.SelectedIndices.Count = 0 Then
            Return
        End If
        ' Only checked, that is conflicting, parts can be replaced with the local, merged or
        ' remote text.
        cmdLokal.Enabled = lsvRezeptTeile.SelectedItems.Item(0).Checked
        cmdMerged.Enabled = cmdLokal.Enabled
        cmdRemote.Enabled = cmdLokal.Enabled

        Dim index As Integer = lsvRezeptTeile.SelectedIndices(0)
        ' Without an origin each version is compared with itself, so both diff boxes show their
        ' text with no differences.
        If rezeptConflict.rezeptOrigin Is Nothing Then
            dtbÄnderungenLokal.SetDiff(GetTeil(rezeptConflict.rezeptLokal, index), GetTeil(rezeptConflict.rezeptLokal, index))
            dtbÄnderungenRemote.SetDiff(GetTeil(rezeptConflict.rezeptRemote, index), GetTeil(rezeptConflict.rezeptRemote, index))
        Else
            dtbÄnderungenLokal.SetDiff(GetTeil(rezeptConflict.rezeptOrigin, index), GetTeil(rezeptConflict.rezeptLokal, index))
            dtbÄnderungenRemote.SetDiff(GetTeil(rezeptConflict.rezeptOrigin, index), GetTeil(rezeptConflict.rezeptRemote, index))
        End If

        ' Setting txt.Text can raise txt_TextChanged, which writes the same text back into
        ' mergedRezept for this index and recolors the entry if it is checked.
        txt.Text = GetTeil(mergedRezept, index)
        ' Zutaten and Zubereitung are always edited multi-line; the other parts only while they
        ' are checked.
        If index = 1 OrElse index = 2 Then
            txt.Multiline = True
        Else
            txt.Multiline = lsvRezeptTeile.Items(index).Checked
        End If

    End Sub

    ''' <summary>
    ''' Liefert das R-te Teil des Rezeptes
    ''' </summary>
    ''' <param name="rezept">Rezept</param>
    ''' <param name="teil">Nummer des gewünschten Teils</param>
    ''' <returns>Entsprechendes Rezeptteil</returns>
    Private Shared Function GetTeil(ByVal rezept As Rezept, ByVal teil As Integer) As String
        ' The numbers must match the order of lsvRezeptTeile items and the Select Case in
        ' txt_TextChanged; any other number yields Nothing.
        Select Case teil
            Case 0
                Return rezept.Name
            Case 1
                Return rezept.Zutaten
            Case 2
                Return rezept.Zubereitung
            Case 3
                Return rezept.Personenzahl
            Case 4
                Return rezept.Zubereitungszeit
            Case 5
                Return rezept.Kochzeit
            Case 6
                Return rezept.Quelle
            Case 7
                Return rezept.Anmerkung
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Lokale Version übernehmen
    ''' </summary>
    Private Sub cmdLokal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLokal.Click
        ' Text2 of the local diff box holds the local text of the selected part, as set in
        ' lsvRezeptTeile_SelectedIndexChanged.
        txt.Text = dtbÄnderungenLokal.Text2
    End Sub

    ''' <summary>
    ''' Automatisch zusammengefügte Änderungen übernehmen
    ''' </summary>
    Private Sub cmdMerged_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMerged.Click
        ' Merges only the selected part again: Text1 of the local box is the origin text, its
        ' Text2 the local text and the remote box's Text2 the remote text.
        txt.Text = Merge.Merge(dtbÄnderungenLokal.Text1, dtbÄnderungenLokal.Text2, dtbÄnderungenRemote.Text2, True)
    End Sub

    ''' <summary>
    ''' Remote Version übernehmen
    ''' </summary>
    Private Sub cmdRemote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemote.Click
        txt.Text = dtbÄnderungenRemote.Text2
    End Sub

    ''' <summary>
    ''' Text des zusammengefügten Rezeptes geändert: Übernehmen und Markierung anpassen
    ''' </summary>
    Private Sub txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt.TextChanged
        ' Ignores changes before mergedRezept exists or while no part is selected, since there is
        ' no target field then.
        If mergedRezept Is Nothing OrElse lsvRezeptTeile.SelectedIndices.Count = 0 Then
            Return
        End If

        Select Case lsvRezeptTeile.SelectedIndices(0)
            Case 0
                mergedRezept.Name = txt.Text
            Case 1
                mergedRezept.Zutaten = txt.Text
            Case 2
                mergedRezept.Zubereitung = txt.Text
            Case 3
                mergedRezept.Personenzahl = txt.Text
            Case 4
                mergedRezept.Zubereitungszeit = txt.Text
            Case 5
                mergedRezept.Kochzeit = txt.Text
            Case 6
                mergedRezept.Quelle = txt.Text
            Case 7
                mergedRezept.Anmerkung = txt.Text
        End Select

        ' Only checked parts are recolored, so typing markers into a part that had no conflict
        ' leaves its color unchanged.
        If lsvRezeptTeile.SelectedItems(0).Checked Then
            If txt.Text.Contains("{{|") OrElse txt.Text.Contains("|}}") Then
                lsvRezeptTeile.SelectedItems(0).BackColor = colorConflict
            Else
                lsvRezeptTeile.SelectedItems(0).BackColor = colorResolved
            End If
        End If
    End Sub

    ''' <summary>
    ''' Änderungskonflikt später lösen
    ''' </summary>
    Private Sub cmdResolveLater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResolveLater.Click
        ' Yes closes with Cancel; No sets DialogResult to None, which keeps the form open and lets
        ' FormClosing cancel a close.
        If MessageBox.Show(Übersetzen.Translate("KonfliktSpäterAuflösen"), Übersetzen.Translate("KonfliktSpäterBeheben"), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            closeWithoutAsking = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    ''' <summary>
    ''' Änderungskonflikt auflösen
    ''' </summary>
    Private Sub cmdResolve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResolve.Click
        ' Searches only checked parts for the first one still containing a marker; markers in
        ' unchecked parts are not reported.
        Dim firstUnresolved As Integer = -1

        For i As Integer = 0 To lsvRezeptTeile.Items.Count - 1
            If lsvRezeptTeile.Items.Item(i).Checked Then
                Dim t As String = GetTeil(mergedRezept, i)
                If t.Contains("{{|") OrElse t.Contains("|}}") Then
                    firstUnresolved = i
                    Exit For
                End If
            End If
        Next

        ' Answering No returns and keeps the form open; Yes saves the recipe with the markers
        ' still in its text.
        If firstUnresolved > -1 AndAlso MessageBox.Show(Übersetzen.Translate("KonfliktNichtAufgelöst", "{{|"), Übersetzen.Translate("KonfliktLösen"), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Return
        End If

        ' The single-line fields may have been edited in multi-line txt, so carriage returns and
        ' line feeds each become a space: "4" & vbCrLf & "Personen" becomes "4  Personen" with two
        ' spaces. Zutaten and Zubereitung keep their line breaks.
        mergedRezept.Name = mergedRezept.Name.Replace(vbCr, " ").Replace(vbLf, " ")
        mergedRezept.Personenzahl = mergedRezept.Personenzahl.Replace(vbCr, " ").Replace(vbLf, " ")
        mergedRezept.Zubereitungszeit = mergedRezept.Zubereitungszeit.Replace(vbCr, " ").Replace(vbLf, " ")
        mergedRezept.Kochzeit = mergedRezept.Kochzeit.Replace(vbCr, " ").Replace(vbLf, " ")
        mergedRezept.Quelle = mergedRezept.Quelle.Replace(vbCr, " ").Replace(vbLf, " ")
        mergedRezept.Anmerkung = mergedRezept.Anmerkung.Replace(vbCr, " ").Replace(vbLf, " ")

        ' Modified is True only if the merged content differs from the remote version; taking the
        ' remote text for every part gives False.
        mergedRezept.Modified = Not mergedRezept.IsContentEqual(rezeptConflict.rezeptRemote)
        ' The conflict is resolved under the local recipe's Key, with mergedRezept as the new
        ' content.
        kochbuch.Server.ResolveRecipeConflict(rezeptConflict.rezeptLokal.Key, mergedRezept)
        Me.closeWithoutAsking = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Fenster schließt
    ''' </summary>
    Private Sub frmMergeConflict_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closes started by resolve, resolve later, a vanished conflict or a missing version skip
        ' the prompt.
        If closeWithoutAsking Then
            Return
        End If
        ' Reuses the resolve-later prompt: Yes sets DialogResult to Cancel and closes, while No
        ' leaves it at None and the close is cancelled below.
        cmdResolveLater_Click(Nothing, Nothing)
        If Me.DialogResult = Windows.Forms.DialogResult.None Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Läd alle Daten, die zur Konfliktlösung benötigt werden
    ''' </summary>
    ''' <param name="uid">Eindeutiger Schlüssel des Rezeptes</param>
    ''' <returns>True, wenn erfolgreich geladen</returns>
    Private Function LoadRecipeConflict(ByVal uid As Long) As Boolean
        ' Nothing means the server holds no open conflict for this uid; rezeptConflict is then
        ' Nothing as well.
        rezeptConflict = kochbuch.GetRecipeConflict(uid)

        If rezeptConflict Is Nothing Then
            Return False
        End If

        ' Also runs on each reload from Server_DataChanged, resetting mergedRezept and every mark.
        InitializeMerge()
        Return True
    End Function

    ''' <summary>
    ''' Neue Daten wurden eingefügt. Neu laden
    ''' </summary>
    Private Sub Server_DataChanged(ByVal kategorienKey As System.Collections.Generic.ICollection(Of Integer), ByVal rezepteKey As System.Collections.Generic.ICollection(Of Integer), ByVal bilderKey As System.Collections.Generic.ICollection(Of String))
        ' A change of this recipe reloads the conflict and rebuilds mergedRezept, so edits typed
        ' into txt are lost. If the server no longer reports a conflict for this recipe, the
        ' dialog closes with OK.
        If Not rezepteKey.Contains(rezeptConflict.rezeptLokal.Key) Then Return
        ' Reloads by the Uid of the conflict that is currently shown.
        If Not LoadRecipeConflict(rezeptConflict.Uid) Then
            closeWithoutAsking = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

End Class
