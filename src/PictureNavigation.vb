' Overlays a picture with three clickable boxes (left arrow, right arrow and close cross) and
' turns mouse clicks and the arrow and Escape keys into LeftClicked, RightClicked and CloseClicked
' events. The constructor builds a darkened resting image and a lighter hover image for each box,
' and MouseMove and MouseLeave swap between them. FindMouseRegion maps a point to a region for
' both click and hover handling. Resize keeps the boxes pinned to the edges, and the visibility
' properties decide which regions and keys are active.
Imports System.ComponentModel
Imports ValdaVio.KochbuchLib.ThumbnailImageCreator

''' <summary>
''' Benutzersteuerelement zum Anzeigen von Navigations-Pfeilen an einem Bild
''' </summary>
Public Class PictureNavigation

    Private Enum MouseRegion
        Left = 0
        Close = 1
        Right = 2
    End Enum

#Region "Objekte"
    Private ReadOnly leftArrow, leftArrowOver, rightArrow, rightArrowOver, closeImage, closeImageOver As Image
#End Region

#Region "Events"
    ''' <summary>
    ''' Tritt auf, wenn eine Navigation nach links ausgelöst werden soll
    ''' </summary>
    Public Event LeftClicked()

    ''' <summary>
    ''' Tritt auf, wenn eine Navigation nach rechts ausgelöst werden soll
    ''' </summary>
    Public Event RightClicked()

    ''' <summary>
    ''' Tritt auf, wenn ein Schließen oder Wechsel in den Ansicht-Modus ausgelöst werden soll
    ''' </summary>
    Public Event CloseClicked()
#End Region

#Region "Konstruktoren"
    ''' <summary>
    ''' Erzeugt ein neues PictureNavigation-Objekt
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        rightArrowOver = My.Resources.Pfeilgrau
        ' The resource is the hover image and its darkened copy is the resting image. picLeftArrow
        ' shows this right-pointing image and sits at the right edge.
        rightArrow = DarkenImage(rightArrowOver)
        SetUpArrowBox(picLeftArrow, rightArrow)

        ' Cloned so that the horizontal flip changes a separate image and not rightArrowOver.
        leftArrowOver = CType(rightArrowOver.Clone, Image)
        leftArrowOver.RotateFlip(RotateFlipType.RotateNoneFlipX)
        leftArrow = DarkenImage(leftArrowOver)
        SetUpArrowBox(picRightArrow, leftArrow)

        closeImageOver = My.Resources.Kreuzgrau
        closeImage = DarkenImage(closeImageOver)
        SetUpArrowBox(picClose, closeImage)

        Me.DoubleBuffered = True
    End Sub
#End Region

#Region "Hilfsmethoden"
    Private Sub SetUpArrowBox(pictureBox As PictureBox, image As Image)
        pictureBox.Image = image
    End Sub

    ''' <summary>
    ''' DefaultValue only guides the designer and sets nothing at runtime. This property toggles
    ''' picLeftArrow, the right-edge box.
    ''' </summary>
    <DefaultValue(False)>
    Public Property RightArrowVisible() As Boolean
        Get
            Return picLeftArrow.Visible
        End Get
        Set(value As Boolean)
            picLeftArrow.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Toggles picRightArrow, the left-edge box, which also enables the Left key and the left click
    ''' region.
    ''' </summary>
    <DefaultValue(False)>
    Public Property LeftArrowVisible() As Boolean
        Get
            Return picRightArrow.Visible
        End Get
        Set(value As Boolean)
            picRightArrow.Visible = value
        End Set
    End Property

    <DefaultValue(False)>
    Public Property CloseVisible() As Boolean
        Get
            Return picClose.Visible
        End Get
        Set(value As Boolean)
            picClose.Visible = value
        End Set
    End Property
#End Region

#Region "Event-Handler"
    ''' <summary>
    ''' Arrow keys normally move focus, so marking them as input keys lets KeyDown receive them.
    ''' </summary>
    Private Sub PictureNavigation_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        Select Case e.KeyCode
            Case Keys.Left, Keys.Right
                e.IsInputKey = True
        End Select
    End Sub

    Private Sub PictureNavigation_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each key raises its event only while the matching box is visible, and only then is the
        ' key marked handled.
        Select Case e.KeyCode
            Case Keys.Escape
                If picClose.Visible Then
                    RaiseEvent CloseClicked()
                    e.Handled = True
                End If
            Case Keys.Left
                If picRightArrow.Visible Then
                    RaiseEvent LeftClicked()
                    e.Handled = True
                End If
            Case Keys.Right
                If picLeftArrow.Visible Then
                    RaiseEvent RightClicked()
                    e.Handled = True
                End If
        End Select
    End Sub

    Private Sub PictureNavigation_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        ' The right button opens the context menu only.
        If e.Button <> MouseButtons.Left Then Return
        Dim region = FindMouseRegion(e.Location)

        Select Case region
            Case MouseRegion.Left
                RaiseEvent LeftClicked()

            Case MouseRegion.Close
                RaiseEvent CloseClicked()

            Case MouseRegion.Right
                RaiseEvent RightClicked()
        End Select
    End Sub

    Private Sub PictureNavigation_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove

        Dim region = FindMouseRegion(e.Location)

        ' The hovered region gets its light image and the others revert to darkened. A hidden
        ' arrow box is left unchanged.
        Select Case region
            Case MouseRegion.Left
                picLeftArrow.Image = rightArrow
                picClose.Image = closeImage
                If picRightArrow.Visible Then picRightArrow.Image = leftArrowOver
            Case MouseRegion.Close
                picLeftArrow.Image = rightArrow
                picRightArrow.Image = leftArrow
                picClose.Image = closeImageOver
            Case MouseRegion.Right
                picRightArrow.Image = leftArrow
                picClose.Image = closeImage
                If picLeftArrow.Visible Then picLeftArrow.Image = rightArrowOver
        End Select
    End Sub

    Private Sub PictureNavigation_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave

        ' Restores the three darkened images unless Control.MousePosition lies within
        ' ClientRectangle.
        If Not ClientRectangle.Contains(Control.MousePosition) Then
            picLeftArrow.Image = rightArrow
            picRightArrow.Image = leftArrow
            picClose.Image = closeImage
        End If
    End Sub

    Private Function FindMouseRegion(location As Point) As MouseRegion
        ' While the close box is visible, its area (above its bottom and right of its left edge)
        ' takes priority over the side regions.
        If location.Y < picClose.Bottom AndAlso location.X > picClose.Left AndAlso picClose.Visible Then Return MouseRegion.Close

        ' Integer X divided by Width gives a Double fraction. With Width 500, X 90 gives 0.18
        ' (Left), X 450 gives 0.9 (Right) and X 250 gives 0.5, which falls through to Close.
        Dim relativePosition As Double = location.X / Me.Width
        If relativePosition < 0.2 AndAlso picRightArrow.Visible Then
            Return MouseRegion.Left
        ElseIf relativePosition > 0.8 AndAlso picLeftArrow.Visible Then
            Return MouseRegion.Right
        Else
            ' The middle band, and a side band whose arrow is hidden, counts as Close, so a left
            ' click there raises CloseClicked.
            Return MouseRegion.Close
        End If
    End Function

    ''' <summary>
    ''' picLeftArrow goes to the right edge, picRightArrow to the left margin and picClose to the
    ''' top-right corner.
    ''' </summary>
    Private Sub PictureNavigation_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' LeftArrow
        picLeftArrow.Left = picLeftArrow.Parent.Width - picLeftArrow.Width - picLeftArrow.Margin.Right
        ' Integer division centres the box vertically: a parent height of 300 and a box height of
        ' 32 give a Top of 134.
        picLeftArrow.Top = (picLeftArrow.Parent.Height - picLeftArrow.Height) \ 2

        ' RightArrow
        picRightArrow.Left = picRightArrow.Margin.Left
        picRightArrow.Top = (picRightArrow.Parent.Height - picRightArrow.Height) \ 2

        ' CloseBox
        picClose.Left = picClose.Parent.Width - picClose.Width - picClose.Margin.Left
        picClose.Top = picClose.Margin.Top
    End Sub

#End Region

End Class
