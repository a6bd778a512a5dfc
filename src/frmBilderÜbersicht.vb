' A modal window that shows a recipe's picture file names as a flow of thumbnail boxes and lets
' the user reorder, add, delete and enlarge them. The name list lives in bBilder, which is
' refilled from the boxes in flpBilder only when the form closes, so Bilder returns the edited
' order only after the dialog has closed. The drag-and-drop handlers share DragPic and
' DragOldIndex: a drag of one of the form's own boxes keeps its old index, while a drop from
' outside sets the index to -1 and shows a placeholder box. The zoom trackbar value is doubled
' into a pixel size and applied after a timer delay. Editing is offered only while a cookbook
' manager exists and its files are not read-only.
Imports ValdaVio.KochbuchLib

Public Class frmBilderÜbersicht
    Private bBilder As New List(Of String)
    Private MyScreen As Rectangle
    Private ReadOnly formGröße As clsFormBilderGröße
    Private ReadOnly kochbuch As KochbuchManager

    ''' <summary>
    ''' A minimized window is saved as Normal. The zoom is stored in pixels. The final order is read
    ''' from the boxes before their pictures are cleared. The handler is removed so the manager no
    ''' longer calls into the closed form. A close without an explicit result is reported as OK.
    ''' </summary>
    Private Sub frmBilderÜbersicht_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.WindowState = FormWindowState.Minimized Then
            formGröße.WindowState = FormWindowState.Normal
        Else
            formGröße.WindowState = Me.WindowState
        End If

        Einstellungen.BilderÜbersichtZoom = trbZoom.Value * 2

        Einstellungen.Speichern()

        bBilder = CreateImagesList()

        DisposeImages()

        If kochbuch IsNot Nothing Then
            RemoveHandler kochbuch.FilesReadOnlyChanged, AddressOf ReadOnlyChanged
        End If

        If Me.DialogResult = Windows.Forms.DialogResult.None Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Clears each box's picture but leaves the boxes in the panel.
    ''' </summary>
    Private Sub DisposeImages()
        For Each c As Control In flpBilder.Controls
            CType(c, RecipePictureBox).SetPicture(Nothing, False)
        Next
    End Sub

    ''' <summary>
    ''' Returns file names in the current visual order. It skips controls that are not
    ''' RecipePictureBox, such as the drop placeholder, and boxes that hold no picture.
    ''' </summary>
    Private Function CreateImagesList() As List(Of String)
        Dim l As New List(Of String)(flpBilder.Controls.Count)

        For Each c As Control In flpBilder.Controls
            If TypeOf c Is RecipePictureBox Then
                Dim file As String = CType(c, RecipePictureBox).GetPicture()

                If file IsNot Nothing Then
                    l.Add(file)
                End If
            End If
        Next

        Return l
    End Function
    Public Property Bilder() As List(Of String)
        Get
            ' A copy, so callers cannot change the internal list.
            Return New List(Of String)(bBilder)
        End Get
        Set(ByVal value As List(Of String))
            If Not Merge.AreListsEqual(value, bBilder) Then
                ' The last stored list, the current box order and the new value all go to
                ' Merge.MergeLists. bBilder is replaced by the result before the boxes are
                ' rebuilt.
                Dim merged As IList(Of String) = Merge.MergeLists(bBilder, CreateImagesList(), value)
                bBilder.Clear()
                bBilder.AddRange(merged)

                ResetPictures()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds every box from bBilder, which drops edits made in the panel since the last close.
    ''' Layout is suspended so the panel lays out only once.
    ''' </summary>
    Private Sub ResetPictures()
        If bBilder IsNot Nothing Then
            Me.SuspendLayout()

            DisposeImages()

            ' Disposing a box also takes it out of flpBilder.
            For Each c As Control In flpBilder.Controls.Cast(Of Control).ToArray
                c.Dispose()
            Next
            flpBilder.Controls.Clear()
            For i As Integer = 0 To bBilder.Count - 1
                flpBilder.Controls.Add(CreatePictureBox(bBilder(i)))
            Next

            Me.ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' The side length is twice the trackbar value, so a value of 60 gives a 120x120 box. The
    ''' context menu is attached only when files are writable, and it stays as set at creation.
    ''' </summary>
    Private Function CreatePictureBox(ByVal Dateiname As String) As PictureBox
        Dim p As New RecipePictureBox() With {
            .Size = New Size(trbZoom.Value * 2, trbZoom.Value * 2),
            .SizeMode = PictureBoxSizeMode.Zoom,
            .BorderStyle = BorderStyle.FixedSingle
        }
        p.Kochbuch = kochbuch
        p.MaxSize = New Size(trbZoom.Maximum * 2, trbZoom.Maximum * 2)
        p.SetPicture(Dateiname, False)

        If kochbuch IsNot Nothing AndAlso Not kochbuch.FilesReadOnly Then
            p.ContextMenuStrip = cmsBild
        End If

        AddHandler p.MouseDown, AddressOf Pic_MouseDown
        AddHandler p.MouseMove, AddressOf Pic_MouseMove
        AddHandler p.MouseDoubleClick, AddressOf Pic_MouseDoubleClick

        Return p
    End Function

    ''' <summary>
    ''' Opens the large view at the clicked box's position in the current order. If the sender is
    ''' not found, it falls back to the first picture.
    ''' </summary>
    Private Sub Pic_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim Bilder As List(Of String) = Me.CreateImagesList()
        Dim index As Integer = flpBilder.Controls.IndexOf(CType(sender, Control))
        If index < 0 Then
            index = 0
        End If

        Using frmGroß As New frmGroßBild(kochbuch)
            frmGroß.Initialize(Bilder.AsReadOnly(), index)
            frmGroß.ShowDialog(Me)
        End Using
    End Sub

    Private MausPosition As Point
    Private DragPic As PictureBox
    ''' <summary>
    ''' Only a left press on a writable cookbook arms a drag. IsDragging is reset so the next mouse
    ''' move may start one.
    ''' </summary>
    Private Sub Pic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left _
            AndAlso kochbuch IsNot Nothing _
            AndAlso Not kochbuch.FilesReadOnly Then
            IsDragging = False
            MausPosition = e.Location
            DragPic = CType(sender, PictureBox)
        End If
    End Sub

    Private IsDragging As Boolean
    ''' <summary>
    ''' A drag starts once the pointer has moved DragWidth or DragHeight from the press point, and
    ''' only for the box that was pressed. The data carries the full path (picture folder plus
    ''' stored name), which DragEnter compares against to recognise the form's own box. DoDragDrop
    ''' returns only when the drag ends, so IsDragging blocks a second drag until the next press.
    ''' </summary>
    Private Sub Pic_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not IsDragging Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If Math.Abs(MausPosition.X - e.X) >= DragWidth OrElse Math.Abs(MausPosition.Y - e.Y) >= DragHeight Then
                    If DragPic Is sender Then
                        Dim da As New DataObject(DataFormats.FileDrop, New String() {Einstellungen.KochbuchBilderPfad & DirectCast(DragPic, RecipePictureBox).GetPicture})
                        DragOldIndex = flpBilder.Controls.GetChildIndex(DragPic)
                        DragPic.DoDragDrop(da, DragDropEffects.Copy Or DragDropEffects.Link)
                        IsDragging = True
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub frmBilderÜbersicht_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' The position is stored relative to the working area's top-left, and only while the form
        ' is visible and in Normal state.
        If Me.WindowState = FormWindowState.Normal AndAlso Me.Visible Then
            formGröße.Position = Me.Location - New Size(MyScreen.Left, MyScreen.Top)
        End If
    End Sub

    Private Sub frmBilderÜbersicht_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Caps the flow panel's width to the scroll panel so the thumbnails wrap; the height is
        ' effectively unbounded.
        flpBilder.MaximumSize = New Size(pnlBilder.Width, 99999999)

        If Me.WindowState = FormWindowState.Normal AndAlso Me.Visible Then
            formGröße.Größe = Me.Size
        End If
    End Sub

    Private DragOldIndex As Integer
    ''' <summary>
    ''' Only outside drops (DragOldIndex -1) are handled here. An internal reorder has already
    ''' happened in DragOver.
    ''' </summary>
    Private Sub picturesDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pnlBilder.DragDrop, flpBilder.DragDrop
        If DragOldIndex = -1 Then
            Dim index As Integer
            Try
                ' With no box under the cursor the lookup throws, and the drop goes to the last
                ' position.
                index = flpBilder.Controls.GetChildIndex(flpBilder.GetChildAtPoint(flpBilder.PointToClient(New Point(e.X, e.Y))))
            Catch
                index = flpBilder.Controls.Count - 1
            End Try

            ' The placeholder is removed first so the indexes match the real boxes.
            flpBilder.Controls.Remove(DragPic)

            Dim list As List(Of String) = CreateImagesList()

            Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())

            ' Files are passed to AddPicture from last to first with the same target index.
            For i As Integer = files.GetUpperBound(0) To 0 Step -1
                Dim count As Integer = list.Count
                Dim newIndex As Integer = kochbuch.AddPicture(files(i), list, index)

                ' A longer list means a new entry, which gets a new box at the returned index. The
                ' same count with a valid index means an existing entry, whose box is reloaded.
                If count <> list.Count Then
                    Dim p As PictureBox = CreatePictureBox(list(newIndex))
                    flpBilder.Controls.Add(p)
                    flpBilder.Controls.SetChildIndex(p, newIndex)
                ElseIf newIndex > -1 Then
                    CType(flpBilder.Controls(newIndex), RecipePictureBox).ReloadPicture()
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' A placeholder that marks where an outside drop will land. As a plain PictureBox, it is
    ''' skipped by CreateImagesList.
    ''' </summary>
    Private ReadOnly EmptyPictureBox As PictureBox
    Private Sub picturesDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pnlBilder.DragEnter, flpBilder.DragEnter
        If kochbuch Is Nothing OrElse kochbuch.FilesReadOnly OrElse Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
            DragPic = Nothing
        Else
            Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
            ' A single file equal to the dragged box's full path is the form's own drag, so it
            ' becomes a move.
            If DragPic IsNot Nothing AndAlso DragPic IsNot EmptyPictureBox AndAlso files.Length = 1 AndAlso files(0) = Einstellungen.KochbuchBilderPfad & DirectCast(DragPic, RecipePictureBox).GetPicture Then
                e.Effect = DragDropEffects.Move
            Else
                ' The first file with a listed image extension (compared in lower case) accepts
                ' the drop and inserts the placeholder. If no file qualifies, DragPic is cleared
                ' so DragOver ignores the drag.
                For Each File As String In files
                    Select Case IO.Path.GetExtension(File).ToLower
                        Case ".jpg", ".jpeg", ".gif", ".png", ".bmp", ".wmf", ".ico"
                            e.Effect = DragDropEffects.Copy
                            DragOldIndex = -1
                            DragPic = EmptyPictureBox
                            flpBilder.Controls.Add(DragPic)
                            Exit Sub
                    End Select
                Next
                DragPic = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' An internal drag puts the box back at its original index; an outside drag removes the
    ''' placeholder.
    ''' </summary>
    Private Sub picturesDragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBilder.DragLeave, flpBilder.DragLeave
        If DragPic IsNot Nothing Then
            If DragOldIndex > -1 Then
                flpBilder.Controls.SetChildIndex(DragPic, DragOldIndex)
            Else
                flpBilder.Controls.Remove(DragPic)
                DragPic = Nothing
            End If
        End If
    End Sub

    Private Sub picturesDragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles pnlBilder.DragOver, flpBilder.DragOver
        If DragPic IsNot Nothing Then
            Try
                Dim target As Control = flpBilder.GetChildAtPoint(flpBilder.PointToClient(New Point(e.X, e.Y)))
                If target IsNot Nothing Then
                    ' Moving the dragged box or the placeholder to the slot under the cursor gives
                    ' a live preview of the final order.
                    flpBilder.Controls.SetChildIndex(DragPic, flpBilder.Controls.GetChildIndex(target))
                    e.Effect = DragDropEffects.Copy
                Else
                    e.Effect = DragDropEffects.None
                End If
            Catch ex As Exception
                Trace.TraceError("Error while draggin over: {0}", ex.Message)
            End Try
        End If
    End Sub

    Private Sub BildLöschenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BildLöschenToolStripMenuItem.Click
        ' Removes the box from the panel only. bBilder changes on close, and the reset button
        ' restores the stored list.
        flpBilder.Controls.Remove(cmsBild.SourceControl)
    End Sub

    Private Sub cmdZurücksetzen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdZurücksetzen.Click
        ResetPictures()
    End Sub

    Private Sub trbZoom_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbZoom.Scroll
        ' Restarting the timer delays the resize until scrolling pauses.
        tmrZoom.Enabled = False
        tmrZoom.Enabled = True

        ToolTip1.Show(Übersetzen.Translate("Vorschaugröße", (trbZoom.Value * 2).ToString()), Me, Me.PointToClient(MousePosition), 3000)
    End Sub

    Private Sub tmrZoom_Tick(sender As System.Object, e As System.EventArgs) Handles tmrZoom.Tick
        ' Hiding the panel avoids repainting every box while it is resized. The placeholder is
        ' resized too, so later drops match.
        Me.SuspendLayout()
        pnlBilder.Hide()

        Dim size As New Size(trbZoom.Value * 2, trbZoom.Value * 2)
        For i As Integer = 0 To flpBilder.Controls.Count - 1
            DirectCast(flpBilder.Controls(i), PictureBox).Size = size
        Next
        EmptyPictureBox.Size = size

        Me.ResumeLayout()

        tmrZoom.Enabled = False
        pnlBilder.Show()
    End Sub

    Public Sub New(ByVal kochbuch As KochbuchManager, ByVal formGröße As clsFormBilderGröße)
        InitializeComponent()
        Me.kochbuch = kochbuch
        Me.formGröße = formGröße

        ' Called with an empty bBilder, so it only sets the reset button and clears the panel.
        ReadOnlyChanged(kochbuch Is Nothing OrElse kochbuch.FilesReadOnly)
        If kochbuch IsNot Nothing Then
            AddHandler kochbuch.FilesReadOnlyChanged, AddressOf ReadOnlyChanged
        End If

        Übersetzen.TranslateControl(Me)
        Übersetzen.TranslateControl(cmsBild)

        lblZoom.Left = trbZoom.Left - lblZoom.Margin.Right - lblZoom.Width

        ' The minimum width fits the help text plus the zoom area to the right of the label.
        Me.MinimumSize = New Size(lblHelpText.Width + (Me.Width - lblZoom.Left), 90)

        ' The saved zoom is in pixels, so it is halved and clamped. For example, 300 gives 150, or
        ' the trackbar maximum if 150 is above it.
        Dim z As Integer = Einstellungen.BilderÜbersichtZoom \ 2
        If z < trbZoom.Minimum Then
            trbZoom.Value = trbZoom.Minimum
        ElseIf z > trbZoom.Maximum Then
            trbZoom.Value = trbZoom.Maximum
        Else
            trbZoom.Value = z
        End If

        ' Built last, inside the constructor, because the field is ReadOnly.
        EmptyPictureBox = New PictureBox() With {
            .Width = trbZoom.Value * 2,
            .Height = trbZoom.Value * 2,
            .BorderStyle = BorderStyle.FixedSingle
        }
    End Sub

    ''' <summary>
    ''' A rebuild is needed because the context menu is assigned only when boxes are created.
    ''' </summary>
    Private Sub ReadOnlyChanged(ByVal isReadOnly As Boolean)
        cmdZurücksetzen.Enabled = Not isReadOnly
        ResetPictures()
    End Sub

    Public Sub New(Bilder As List(Of String), ByVal kochbuch As KochbuchManager, ByVal formGröße As clsFormBilderGröße)
        Me.New(kochbuch, formGröße)
        ' Because bBilder starts empty, the setter's merge begins from an empty list.
        Me.Bilder = Bilder
    End Sub

    ''' <summary>
    ''' Uses the working area of the owner's screen, or of the primary screen.
    ''' </summary>
    Public Overloads Function ShowDialog(owner As Form) As DialogResult
        If owner Is Nothing Then
            MyScreen = Screen.PrimaryScreen.WorkingArea
        Else
            MyScreen = Screen.GetWorkingArea(owner)
        End If

        If Einstellungen.PositionSpeichern _
            AndAlso Not formGröße.Größe.IsEmpty Then
            ' The saved position is relative, so it is turned back into screen coordinates before
            ' ViewHelper.OptimiereFensterGröße adjusts it.
            Dim Rect As New Rectangle(formGröße.Position.X + MyScreen.Left, formGröße.Position.Y + MyScreen.Top, formGröße.Größe.Width, formGröße.Größe.Height)
            Me.Bounds = ViewHelper.OptimiereFensterGröße(Rect, MyScreen)
            Me.WindowState = formGröße.WindowState
        Else
            If owner Is Nothing Then
                ' Without a saved size, it asks for five times the design size and keeps whatever
                ' OptimiereFensterGröße returns.
                Me.Bounds = ViewHelper.OptimiereFensterGröße(New Rectangle(0, 0, Me.Width * 5, Me.Height * 5), MyScreen)
            Else
                Me.Bounds = ViewHelper.OptimiereFensterGröße(New Rectangle(0, 0, Me.Width * 5, Me.Height * 5), MyScreen, owner.Bounds)
            End If

            ' Stores the resulting size so later openings restore from it.
            formGröße.Größe = Me.Size
        End If

        Return MyBase.ShowDialog(owner)
    End Function
End Class
