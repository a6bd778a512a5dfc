' Shows one image of a list at a time. Initialize stores the list and the start index and displays
' that image. The navigation overlay's left, right and close events step through the list or close
' the form, and every image change resizes the form to fit the picture. The mouse wheel zooms the
' picture around the cursor, and dragging on the overlay pans it. Both keep the picture covering
' the form and shift the overlay opposite to the picture so it stays aligned with the form, and a
' drag sets a flag that makes the next navigation click be ignored.
Imports ValdaVio.KochbuchLib

Public Class frmGroßBild

	''' <summary>
	''' Entries passed to picVorschau.SetPicture; Initialize must set this before any navigation
	''' handler or ShowImage runs.
	''' </summary>
	Private bilder As IList(Of String)
	Private index As Integer
	Private ReadOnly standardTransparencyKey As Color
	''' <summary>
	''' Set by a drag so that the click ending it neither navigates nor closes; the first navigation
	''' handler that runs clears it and returns.
	''' </summary>
	Private ignoreNextMouseClick As Boolean = False
	Private mouseMoved As Boolean
	''' <summary>
	''' Grabbed point in picVorschau coordinates while the button is down; Nothing when no drag is
	''' active.
	''' </summary>
	Private mouseDownPos As Point?

	Private Sub frmGroßBild_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		picVorschau.SetPicture(Nothing, False)
	End Sub

	Private Sub GoLeft() Handles navigation.LeftClicked
		If ignoreNextMouseClick = True Then
			ignoreNextMouseClick = False
			Return
		End If
		' At the first image nothing happens, so index never drops below 0.
		If index > 0 Then
			index -= 1
			ShowImage(index)
		End If
	End Sub

	Private Sub GoRight() Handles navigation.RightClicked
		If ignoreNextMouseClick = True Then
			ignoreNextMouseClick = False
			Return
		End If
		If index < bilder.Count - 1 Then
			index += 1
			ShowImage(index)
		End If
	End Sub

	Private Sub navigation_CloseClicked() Handles navigation.CloseClicked
		If ignoreNextMouseClick = True Then
			ignoreNextMouseClick = False
			Return
		End If
		Me.Close()
	End Sub

	Public Sub New(ByVal kochbuch As KochbuchLib.KochbuchManager)

		' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
		InitializeComponent()

		' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

		standardTransparencyKey = Me.TransparencyKey
		' The form stays transparent until the first image arrives; ResizePicture restores the
		' saved key.
		Me.TransparencyKey = Me.BackColor
		picVorschau.Kochbuch = kochbuch
		' Because the overlay is a child of the picture, its bounds are later set to minus the
		' picture's offset.
		navigation.Parent = picVorschau
		Me.DoubleBuffered = True
	End Sub

	Public Sub Initialize(ByVal bilder As IList(Of String), ByVal index As Integer)
		Me.bilder = bilder
		Me.index = index
		ShowImage(index)

	End Sub



	Private Sub ShowImage(ByVal index As Integer)

		picVorschau.SetPicture(bilder(index), False)

		'Zwar alles nach tragen, auch wenn Pfeil nicht angzeigt wird,
		'damit beim nächsten anzeigen die aktuellen Grenzen verwendet werden,
		'da aktuell sichtbarer Bereich korrekt ist
		navigation.RightArrowVisible = index < bilder.Count - 1
		navigation.LeftArrowVisible = index > 0
	End Sub


	Private Sub ResizePicture() Handles picVorschau.ImageChanged

		' Each new image resets zoom and pan: the form is sized from the image, at least 256
		' pixels each way, and the picture and overlay fill it from the origin.
		Me.TransparencyKey = standardTransparencyKey
		Dim workingArea = Screen.GetWorkingArea(Me)
		Dim imageSize = ThumbnailImageCreator.FitSizeInSize(picVorschau.Image.Size, workingArea.Size)
		If imageSize.Height < 256 Then imageSize.Height = 256
        If imageSize.Width < 256 Then imageSize.Width = 256
		If Owner IsNot Nothing Then
			Me.Bounds = ViewHelper.OptimiereFensterGröße(New Rectangle(0, 0, imageSize.Width, imageSize.Height), workingArea, Me.Owner.Bounds)
		Else
			Me.Bounds = ViewHelper.OptimiereFensterGröße(New Rectangle(0, 0, imageSize.Width, imageSize.Height), workingArea)
		End If
        picVorschau.SetBounds(0, 0, Me.Width, Me.Height)
        navigation.SetBounds(0, 0, Me.Width, Me.Height)
	End Sub


	Private Sub TurnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TurnLeft.Click
		picVorschau.TurnLeft()
	End Sub

	Private Sub TurnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TurnRight.Click
		picVorschau.TurnRight()
	End Sub

	Private Sub TurnImageStrip_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TurnImageStrip.Opening
		' Cancelling keeps the rotate menu closed for pictures that picVorschau reports it cannot
		' turn.
		If picVorschau.CanTurn() = False Then
			e.Cancel = True
		End If
	End Sub

	Private Sub picVorschau_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picVorschau.MouseWheel
		'Hmm, Bild größer / kleiner machen? Starten wir es mal ;-)
		Dim newSize = picVorschau.Size
		' One wheel notch forward (Delta 120) gives 1.2 and one notch back gives 0.8, so a 500x400
		' picture becomes 600x480 or 400x320.
		Dim scaleFactor = 1 + 0.2 * e.Delta / 120
		newSize.Height = CInt(newSize.Height * scaleFactor)
		newSize.Width = CInt(newSize.Width * scaleFactor)

		'Wenn größer walles, nur wenn größer als vorher, und zwar in beiden größen
		If e.Delta >= 0 OrElse (newSize.Height >= 256 AndAlso newSize.Width >= 256) Then
			Dim workingArea = Screen.GetWorkingArea(Me)
			SuspendLayout()

			If Owner IsNot Nothing Then
				Me.Bounds = ViewHelper.OptimiereFensterGröße(New Rectangle(0, 0, newSize.Width, newSize.Height), workingArea, Owner.Bounds)
			Else
				Me.Bounds = ViewHelper.OptimiereFensterGröße(New Rectangle(0, 0, newSize.Width, newSize.Height), workingArea)
			End If

			Dim newMousePos = CInt(e.X * scaleFactor)
			' Keeps the point under the cursor fixed: with Left 0, e.X 100 and factor 1.2 the
			' candidate is 100 - 120 = -20. It is clamped between 0 and the form width minus the
			' picture width so no gap shows.
			Dim newLeft = Math.Max(Math.Min(0, picVorschau.Left + e.X - newMousePos), Me.Bounds.Width - newSize.Width)
			Dim newMouseYPos = CInt(e.Y * scaleFactor)
			Dim newTop = Math.Max(Math.Min(0, picVorschau.Top + e.Y - newMouseYPos), Me.Bounds.Height - newSize.Height)
			picVorschau.SetBounds(newLeft, newTop, newSize.Width, newSize.Height)
			navigation.SetBounds(0 - picVorschau.Left, 0 - picVorschau.Top, Width, Height)
			ResumeLayout()

		End If
	End Sub
	Private Sub navigation_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles navigation.MouseDown
		' The overlay sits at minus the picture offset, so adding it converts the overlay position
		' into picture coordinates.
		mouseDownPos = New Point(0 - picVorschau.Left + e.X, 0 - picVorschau.Top + e.Y)
		' A drag that ended outside the arrows and close button swallowed no click.
		ignoreNextMouseClick = False
	End Sub

	Private Sub navigation_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles navigation.MouseMove
		If mouseDownPos.HasValue Then
			ignoreNextMouseClick = True
			' Moves the picture so the grabbed point stays under the cursor, clamped the same way
			' as the wheel zoom.
			Dim newLeft = Math.Max(Math.Min(0, e.X - mouseDownPos.Value.X), Me.Bounds.Width - picVorschau.Width)
			Dim newTop = Math.Max(Math.Min(0, e.Y - mouseDownPos.Value.Y), Me.Bounds.Height - picVorschau.Height)
			picVorschau.SetBounds(newLeft, newTop, picVorschau.Width, picVorschau.Height)
			navigation.SetBounds(0 - picVorschau.Left, 0 - picVorschau.Top, Me.Width, Me.Height)
			mouseMoved = True
		End If
	End Sub

	Private Sub navigation_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles navigation.MouseUp
		' Ends the drag; ignoreNextMouseClick keeps whatever MouseMove set.
		mouseDownPos = Nothing
	End Sub

 
End Class
