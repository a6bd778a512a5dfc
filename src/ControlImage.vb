' Shows one picture at a time from a list of image file names, with arrow navigation, a full-size
' view, adding by file dialog or drag-and-drop, and deleting. The list and the index into it are
' shared state, and every change ends in BildAnzeigen, which clamps the index, loads the preview
' and sets the arrows. Adding pictures needs Kochbuch to be set first, because both add paths exit
' while it is Nothing. Changes to the list are reported through ImageListChanged.
Imports ValdaVio.KochbuchLib

Public Class ControlImage
    ''' <summary>
    ''' Index into bBilder of the shown picture, or -1 when the list is empty.
    ''' </summary>
    Private aAktuellesBild As Integer = -1
    Private sSchreibgeschützt As Boolean
    Private bBilder As New List(Of String)
    Private ofdÖffnen As OpenFileDialog
    Private kKochbuch As KochbuchManager

    Public Property Kochbuch As KochbuchManager
        Get
            Return kKochbuch
        End Get
        Set(ByVal value As KochbuchManager)
            kKochbuch = value
            ' The preview control gets the same manager, so it stays in step with this control.
            picVorschau.Kochbuch = value
        End Set
    End Property
    Public Event ImageListChanged()
    Public Event BildÜbersicht()

    Public Sub New()
        Me.InitializeComponent()

        ' Parenting the navigation overlay to the preview lets its arrows sit on top of the
        ' picture.
        Me.navigation.Parent = Me.picVorschau
        ' Limits the preview to a square as wide as the picture box.
        Me.picVorschau.MaxSize = New Size(Me.picVorschau.Width, Me.picVorschau.Width)
    End Sub

    <System.ComponentModel.DefaultValue(-1)> _
    Public Property AktuellesBild As Integer
        Get
            Return Me.aAktuellesBild
        End Get
        Set(ByVal value As Integer)
            ' A negative index is moved to 0 only when pictures exist, so an empty list keeps -1.
            If value < 0 AndAlso Me.bBilder.Count > 0 Then value = 0

            ' Setting the current index again does nothing, so callers that need a redraw use
            ' Reload instead.
            If Me.aAktuellesBild <> value Then
                Me.aAktuellesBild = value
                'Neues Bild anzeigen
                Me.BildAnzeigen(False)
            End If
        End Set
    End Property

    Public Sub Reload()
        Me.BildAnzeigen(False)
    End Sub

    Public WriteOnly Property Bilder As List(Of String)
        Set(ByVal value As List(Of String))
            ' The list is kept by reference, not copied, so deleting and adding pictures here also
            ' changes the caller's list.
            If value Is Nothing Then Throw New ArgumentException("Bilder dürfen nicht Nothing sein!")

            Me.bBilder = value

            If Me.bBilder.Count = 0 Then
                'Kein Bild markieren
                Me.aAktuellesBild = -1
            ElseIf Me.aAktuellesBild = -1 Then
                Me.aAktuellesBild = 0
            End If

            Me.BildAnzeigen(True)
        End Set
    End Property

    ''' <summary>
    ''' Assigning through the AktuellesBild property can call this method again when the index
    ''' changes. For example, with 3 pictures and index 5 it is set to 2, and the inner call then
    ''' finds nothing to change. With an empty list, Min gives -1.
    ''' </summary>
    Private Sub BildAnzeigen(ByVal BildgleichEntfernen As Boolean)
        'Vorschaubild neu laden
        Me.AktuellesBild = Math.Min(Me.bBilder.Count - 1, Me.AktuellesBild)

        If bBilder.Count > 0 Then
            'Bild anzeigen
            Me.picVorschau.Enabled = True
            Me.aAktuellesBild = Math.Min(Me.aAktuellesBild, Me.bBilder.Count - 1)
            ' Stores the one-based position, the count and a key before TranslateControl runs at
            ' the end. Index 0 of 3 pictures gives "1,3,Vorschau".
            Me.lblVorschau.Tag = (Me.aAktuellesBild + 1).ToString & "," & Me.bBilder.Count.ToString & ",Vorschau"
            Me.picVorschau.SetPicture(bBilder(aAktuellesBild), BildgleichEntfernen)
        Else
            'Nicht vorhandene Bilder behandeln
            Me.picVorschau.SetPicture(Nothing, False)
            Me.lblVorschau.Tag = String.Empty
            Me.lblVorschau.Text = String.Empty
            Me.picVorschau.Enabled = False
        End If

        ' With an empty list the index is -1 and Count - 1 is -1, so both arrows are hidden.
        Me.navigation.LeftArrowVisible = AktuellesBild > 0
        Me.navigation.RightArrowVisible = AktuellesBild < bBilder.Count - 1

        Übersetzen.TranslateControl(Me)
        Übersetzen.TranslateControl(Me.contextMenu)
    End Sub

    Private Sub picVorschau_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picVorschau.Resize
        ' Keeps the overlay covering the whole preview so its arrows follow the picture size.
        Me.navigation.Bounds = New Rectangle(New Point(0, 0), Me.picVorschau.Size)
    End Sub

    <System.ComponentModel.DefaultValue(False)> _
    Public Property [ReadOnly] As Boolean
        Get
            Return Me.sSchreibgeschützt
        End Get
        Set(ByVal value As Boolean)
            Me.sSchreibgeschützt = value
            ' Only disables the load button; delete and drop check the flag themselves.
            Me.cmdBildLaden.Enabled = Not value
        End Set
    End Property

    Private Sub navigation_LeftClicked() Handles navigation.LeftClicked
        ' No bound check is done here; BildAnzeigen clamps the index, and each arrow is only
        ' visible when a move in its direction stays in range.
        Me.aAktuellesBild -= 1
        Me.BildAnzeigen(False)
    End Sub

    Private Sub navigation_RightClicked() Handles navigation.RightClicked
        Me.aAktuellesBild += 1
        Me.BildAnzeigen(False)
    End Sub

    Private Sub navigation_CloseClicked() Handles navigation.CloseClicked
        'Großes Bild anzeigen
        Using frmGroß As New frmGroßBild(Me.Kochbuch)
            ' The dialog gets a read-only view of the list, so it cannot add or remove entries.
            frmGroß.Initialize(Me.bBilder.AsReadOnly(), Me.aAktuellesBild)
            frmGroß.ShowDialog(Me.ParentForm)

            'Bild bei Verändern erneut laden
            Me.picVorschau.ReloadPicture()
        End Using
    End Sub

    Public ReadOnly Property PreferredHeight As Integer
        Get
            ' Swaps the preview height for its width, so the picture area becomes square. Height
            ' 300 with a 150x200 preview gives 300 - 200 + 150 = 250.
            Return Me.Height - Me.picVorschau.Height + Me.picVorschau.Width
        End Get
    End Property

    Private Sub BildLöschenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BildLöschenToolStripMenuItem.Click
        If Me.sSchreibgeschützt Then Exit Sub
        ' List entries are names relative to the picture folder in the settings.
        Dim BildPfad As String = Einstellungen.KochbuchBilderPfad & Me.bBilder(Me.aAktuellesBild)

        If MessageBox.Show(Übersetzen.Translate("BildWirklichLöschen"), Übersetzen.Translate("BildWirklichLöschenCaption"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' The file is only offered for deletion if it exists and at most one recipe uses it.
            ' That second question defaults to No.
            If IO.File.Exists(BildPfad) AndAlso Me.Kochbuch.GetRecipesWithPicture(Me.bBilder(Me.aAktuellesBild)).Count <= 1 AndAlso MessageBox.Show(Übersetzen.Translate("BilddateiLöschen"), Übersetzen.Translate("BildWirklichLöschenCaption"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Try
                    'Datei löschen
                    IO.File.Delete(BildPfad)
                Catch : End Try
            End If

            'Aus der Liste entfernen
            bBilder.RemoveAt(Me.aAktuellesBild)

            ' Clamps the index after removal, so deleting the last of 3 pictures moves from index
            ' 2 to 1.
            Me.BildAnzeigen(False)
            RaiseEvent ImageListChanged()
        End If
    End Sub

    ''' <summary>
    ''' Created on the first load click and reused after that, so the dialog keeps its state between
    ''' uses.
    ''' </summary>
    Private Sub SetUpOpenFileDialog()
        Me.ofdÖffnen = New OpenFileDialog()
        Me.ofdÖffnen.Filter = Übersetzen.Translate("AlleBilddateien", "*.jpg;*.jpeg;*.gif;*.png;*.bmp;*.wmf;*.ico")
        Me.ofdÖffnen.Title = Übersetzen.Translate("WählenSieBild")

        Try
            ' If the stored folder cannot be applied, the dialog keeps its default folder.
            Me.ofdÖffnen.InitialDirectory = Einstellungen.LetzterBilderOrdner
        Catch : End Try

        Me.ofdÖffnen.Multiselect = True
    End Sub

    Private Sub cmdBildLaden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBildLaden.Click
        If Me.Kochbuch Is Nothing Then Exit Sub

        'Neues Bild laden
        If Me.ofdÖffnen Is Nothing Then Call Me.SetUpOpenFileDialog()

        If Me.ofdÖffnen.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim neuindex As Integer
            Dim returned As Integer

            For Each Datei As String In Me.ofdÖffnen.FileNames
                returned = Me.Kochbuch.AddPicture(Datei, bBilder, -1)

                ' The last file that AddPicture accepts decides the shown picture. If no file is
                ' accepted, neuindex stays 0.
                If returned > -1 Then neuindex = returned
            Next

            'Pfad sichern
            Einstellungen.LetzterBilderOrdner = IO.Path.GetDirectoryName(Me.ofdÖffnen.FileName)
            Einstellungen.Speichern()

            Me.ofdÖffnen.InitialDirectory = String.Empty
            Me.ofdÖffnen.FileName = String.Empty

            Me.AktuellesBild = neuindex

            RaiseEvent ImageListChanged()
        End If
    End Sub

    Private Sub ctrImage_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        ' Unlike the load button, dropping is also blocked in read-only mode.
        If Me.Kochbuch Is Nothing OrElse Me.sSchreibgeschützt Then Exit Sub

        Dim Bilder() As String = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
        Dim neuindex As Integer
        Dim returned As Integer

        For i As Integer = 0 To Bilder.GetUpperBound(0)
            returned = Me.Kochbuch.AddPicture(Bilder(i), bBilder, -1)

            If returned > -1 Then neuindex = returned
        Next

        Me.AktuellesBild = neuindex

        RaiseEvent ImageListChanged()
    End Sub

    Private Sub ctrImage_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Exit Sub

        Dim Bilder() As String = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())

        For i As Integer = 0 To Bilder.GetUpperBound(0)
            Select Case System.IO.Path.GetExtension(Bilder(i)).ToLower
                Case ".jpg", ".jpeg", ".gif", ".png", ".bmp", ".wmf", ".ico"
                    ' One file with a known extension is enough to allow a copy drop; the check
                    ' ignores case. Otherwise the effect is left unchanged.
                    e.Effect = DragDropEffects.Copy
            End Select
        Next
    End Sub

    Private Sub cmdBildÜbersicht_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBildÜbersicht.Click
        ' The control only raises the event; what an overview shows is left to whoever handles it.
        RaiseEvent BildÜbersicht()
    End Sub
End Class
