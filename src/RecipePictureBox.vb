' Displays a recipe picture that a background worker scales into a thumbnail. An hourglass appears
' only if loading takes longer than 300 ms, and an error image replaces the picture when no file
' is found or loading fails. SetPicture first saves any pending rotation of the old picture and
' then calls ReloadPicture. ReloadPicture resolves the file path and starts the hourglass timer
' and a fresh worker. The worker's completion handler hands the bitmap to
' ReplaceBitmapInPictureBox, which stops the hourglass, disposes the old image and raises
' ImageChanged. The manager's NewPictureAvailable event reloads the picture shown when its file is
' replaced.
Imports ValdaVio.KochbuchLib
Public Class RecipePictureBox
    Inherits PictureBox

    Private ReadOnly tmrSanduhr As New Timer
    ''' <summary>
    ''' The creator gets BackColor as it is while field initializers run, which is before the
    ''' constructor body and before the designer sets any properties.
    ''' </summary>
    Private ReadOnly thumbnailCreator As New ThumbnailImageCreator(False, BackColor)
    Private kKochbuch As KochbuchManager
    Private currentPictureName As String
    Private currentPicturePath As String
    Private imageLoaderWorker As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Clockwise rotation in degrees (0, 90, 180 or 270) that has not yet been written to the file;
    ''' every newly placed bitmap resets it to 0.
    ''' </summary>
    Private rotate As Integer

    Public Sub New()
        Me.DoubleBuffered = True
        ' With a 300 ms delay, loads that finish sooner never show the hourglass.
        tmrSanduhr.Interval = 300
        AddHandler tmrSanduhr.Tick, AddressOf tmrSanduhr_Tick
    End Sub

    <ComponentModel.DefaultValue(CStr(Nothing))>
    Public Property Kochbuch As KochbuchManager
        Get
            Return kKochbuch
        End Get
        Set(value As KochbuchManager)
            ' The old manager is unhooked first, so a replaced manager no longer triggers reloads
            ' here.
            If kKochbuch IsNot Nothing Then
                RemoveHandler kKochbuch.NewPictureAvailable, AddressOf RefreshImage
            End If

            kKochbuch = value

            If kKochbuch IsNot Nothing Then
                AddHandler value.NewPictureAvailable, AddressOf RefreshImage
            End If
        End Set
    End Property

    <ComponentModel.DefaultValue(False)>
    Public Property UseBigPicture As Boolean

    Public Property MaxSize As Size

    Public Function GetPicture() As String
        Return currentPictureName
    End Function

    Public Sub SetPicture(bild As String, Optional bildGleichEntfernen As Boolean = False)
        ' Setting the same name does nothing. Otherwise the pending rotation is saved before the
        ' name changes, because SaveChanges uses the old name and path.
        If currentPictureName <> bild Then
            SaveChanges()

            currentPictureName = bild

            ' Clears the old picture at once, instead of leaving it visible until the new one
            ' loads.
            If bildGleichEntfernen Then
                DisposeImage()
            End If

            ReloadPicture()
        End If
    End Sub

    Public Sub ReloadPicture()
        ' A manager maps the name to a path, with UseBigPicture choosing the size. Without a
        ' manager, the name itself must be an existing file path.
        If currentPictureName IsNot Nothing Then
            Dim newPicturePath As String = Nothing
            If Kochbuch IsNot Nothing Then
                newPicturePath = Kochbuch.GetPicturePath(currentPictureName, UseBigPicture)
            ElseIf IO.File.Exists(currentPictureName) Then
                newPicturePath = currentPictureName
            End If

            ' When no path is found, the error image is placed at once and no hourglass or worker
            ' is started.
            If newPicturePath Is Nothing Then
                ReplaceBitmapInPictureBox(thumbnailCreator.CreateErrorImage(Nothing, currentPictureName, MaxSize.Width, MaxSize.Height))
                currentPicturePath = Nothing
            Else
                currentPicturePath = newPicturePath
                StartSanduhr()
                RestartImageLoader(newPicturePath)
            End If
        Else
            HideSanduhr()
            StopImageLoader()
            DisposeImage()
            currentPicturePath = Nothing
        End If
    End Sub

    Private Sub RefreshImage(bild As String, success As Boolean)
        ' Reacts only to successful notifications for the picture on display; notifications for
        ' other names are ignored.
        If success AndAlso currentPictureName = bild Then
            DisposeImage()
            currentPicturePath = Nothing
            ReloadPicture()
        End If
    End Sub

    Private Sub RestartImageLoader(picturePath As String)
        ' Every load gets a new worker. The old worker's handlers are removed, so its late result
        ' can no longer overwrite a newer picture; CancelAsync only sets its cancellation flag.
        StopImageLoader()

        imageLoaderWorker = New System.ComponentModel.BackgroundWorker
        imageLoaderWorker.WorkerReportsProgress = False
        imageLoaderWorker.WorkerSupportsCancellation = True
        AddHandler imageLoaderWorker.DoWork, AddressOf ImageLoader_DoWork
        AddHandler imageLoaderWorker.RunWorkerCompleted, AddressOf ImageLoader_Completed
        imageLoaderWorker.RunWorkerAsync(picturePath)
    End Sub

    Private Sub StopImageLoader()
        If imageLoaderWorker IsNot Nothing Then
            RemoveHandler imageLoaderWorker.DoWork, AddressOf ImageLoader_DoWork
            RemoveHandler imageLoaderWorker.RunWorkerCompleted, AddressOf ImageLoader_Completed
            imageLoaderWorker.CancelAsync()
        End If
    End Sub

    Private Sub ReplaceBitmapInPictureBox(bmp As Bitmap)
        ' A newly placed bitmap is unrotated, so any pending rotation is dropped here.
        rotate = 0

        HideSanduhr()
        DisposeImage()
        Image = bmp
        RaiseEvent ImageChanged()
    End Sub

    Private Sub ImageLoader_Completed(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' If creating the error image also throws, bmp stays Nothing and the box is left empty.
        If Not e.Cancelled Then
            Dim bmp As Bitmap

            If e.Error IsNot Nothing Then
                Try
                    bmp = thumbnailCreator.CreateErrorImage(e.Error, currentPictureName, MaxSize.Width, MaxSize.Height)
                Catch
                    bmp = Nothing
                End Try
            Else
                bmp = CType(e.Result, Bitmap)
            End If

            ReplaceBitmapInPictureBox(bmp)
        End If
    End Sub

    Private Sub ImageLoader_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        ' Runs on the worker thread; the bitmap is handed to the UI thread through e.Result. A
        ' load cancelled meanwhile disposes its bitmap, because nothing receives it.
        Dim worker = DirectCast(sender, System.ComponentModel.BackgroundWorker)
        ' The flag is checked again after the thumbnail is made, since a cancel can arrive while
        ' it is being created.
        If Not worker.CancellationPending Then
            Dim picturePath = CStr(e.Argument)
            e.Result = thumbnailCreator.CreateThumbnail(picturePath, MaxSize)
            If worker.CancellationPending Then DirectCast(e.Result, Bitmap).Dispose()
        End If
    End Sub

    Private Sub StartSanduhr()
        tmrSanduhr.Stop()
        tmrSanduhr.Start()
    End Sub

    Private Sub HideSanduhr()
        tmrSanduhr.Stop()
    End Sub

    Private Sub tmrSanduhr_Tick(sender As Object, e As System.EventArgs)
        ' Shown only if the load is still running when the timer fires; the Stop call makes it a
        ' single shot.
        ReplaceBitmapInPictureBox(My.Resources.GreenHourglass)
        tmrSanduhr.Stop()
    End Sub

    Private Sub DisposeImage()
        If Image IsNot Nothing Then
            Image.Dispose()
            Image = Nothing
        End If
    End Sub

    Public Function CanTurn() As Boolean
        If currentPictureName Is Nothing OrElse Image Is Nothing Then
            Return False
        Else
            ' Turning is allowed only when a file with the picture's name exists in the picture
            ' folder.
            Return IO.File.Exists(IO.Path.Combine(Einstellungen.KochbuchBilderPfad, currentPictureName))
        End If
    End Function

    Public Sub TurnLeft()
        Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
        ' Reassigning the same image makes the PictureBox redraw the rotated bitmap.
        Image = Image
        ' Adding 360 keeps the value non-negative, because VB's Mod keeps the sign of the
        ' dividend: starting from 0, a left turn gives (0 - 90 + 360) Mod 360 = 270.
        rotate = (rotate - 90 + 360) Mod 360
        RaiseEvent ImageChanged()
    End Sub

    Public Sub TurnRight()
        Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
        Image = Image
        rotate = (rotate + 90) Mod 360
        RaiseEvent ImageChanged()
    End Sub

    Private Sub SaveChanges()
        ' The rotation is written to the file, and its cached thumbnail is deleted so it gets
        ' regenerated. On failure, rotate keeps its value, so a later save tries again.
        If rotate <> 0 Then
            Try
                ThumbnailImageCreator.RotateBitmapExif(currentPicturePath, rotate, 90)
                IO.File.Delete(IO.Path.Combine(Einstellungen.KochbuchBilderThumbPfad, currentPictureName))
                rotate = 0
            Catch ex As Exception
                Trace.TraceError("Error saving rotated image: {0}", ex.Message)
            End Try
        End If
    End Sub

    Public Event ImageChanged()
End Class
