''' <summary>
''' Dialog for choosing the category that one or more recipes are moved into. The constructor lists
''' every category except the source one and preselects the first. The button only sets OK when an
''' entry is selected. Closing without OK clears the selection, so NewCategoryKey then returns -1
''' for the caller.
''' </summary>
Public Class frmRezeptVerschieben
    Public Sub New(ByVal kategorieKeyVon As Integer, ByVal rezepteCount As Integer, ByVal kategorien As KochbuchLib.Kategorien)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        mdlKochbuch.Übersetzen.TranslateControl(Me)
        ' The singular title is used for one recipe; otherwise the count is passed into the plural
        ' text.
        If rezepteCount = 1 Then
            Me.Text = mdlKochbuch.Übersetzen.Translate("RezeptVerschieben")
        Else
            Me.Text = mdlKochbuch.Übersetzen.Translate("RezepteVerschieben", rezepteCount.ToString)
        End If

        'Kategorien hinzufügen:
        For Each curKategorie As KochbuchLib.Kategorie In kategorien
            ' The source category is left out, so any chosen target differs from the source.
            If curKategorie.Key <> kategorieKeyVon Then lstKategorien.Items.Add(curKategorie)
        Next
        If lstKategorien.Items.Count > 0 Then lstKategorien.SelectedIndex = 0
    End Sub

    'Verschieben wurde geklickt:
    Private Sub cmdVerschieben_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdVerschieben.Click
        ' With no selection, DialogResult is left unchanged here.
        If lstKategorien.SelectedIndex > -1 Then Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    'Neuen Key auslesen
    Public ReadOnly Property NewCategoryKey As Integer
        Get
            If lstKategorien.SelectedItem Is Nothing Then
                Return -1
            Else
                Return CType(lstKategorien.SelectedItem, KochbuchLib.Kategorie).Key
            End If
        End Get
    End Property

    Private Sub frmRezeptVerschieben_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Any close other than OK clears the selection, so a cancelled dialog cannot return a key.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then
            lstKategorien.SelectedItems.Clear()
        End If
    End Sub
End Class
