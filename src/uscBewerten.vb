' A rating control built from a row of PictureBoxes, where box 0 shows the X image for "no rating"
' and boxes 1 to N are stars. Hovering previews a rating, and clicks or arrow keys set SterneZahl
' and raise SterneChanged. Setting BewertenBild or XBild derives tinted copies through
' KochbuchLib.ThumbnailImageCreator. After that, AlignImages positions the boxes and sizes the
' control, and ZeigeSterne picks each box's image from the rating and Enabled. BeginUpdate and
' EndUpdate suspend both so several properties can be set and then laid out once. Until
' BewertenBild is set, the control has zero width and shows nothing.
Imports System.ComponentModel

''' <summary>
''' Makes SterneChanged the event the designer creates on double-click.
''' </summary>
<DefaultEvent("SterneChanged")> _
Public Class uscBewerten

    ''' <summary>
    ''' Box index equals the rating it stands for, and the length is NumberOfStars + 1.
    ''' </summary>
    Private picBilder() As PictureBox
    Private Bild As Image
    ''' <summary>
    ''' GrauBild is used when disabled, DunkelBild for stars above the rating, and LeichtDunkelBild
    ''' for stars under a mouse preview.
    ''' </summary>
    Private GrauBild As Image
    Private LeichtDunkelBild As Image
    Private DunkelBild As Image
    Private sSterneZahl As Integer
    Private rReadonly As Boolean
    ''' <summary>
    ''' XGrau is the lightened X shown when a rating is set or the control is disabled.
    ''' </summary>
    Private XSchwarz As Image
    Private XGrau As Image
    Private tToolTips() As String
    ''' <summary>
    ''' While True, AlignImages and ZeigeSterne do nothing.
    ''' </summary>
    Private updating As Boolean
    ''' <summary>
    ''' Pixel gap placed after every box.
    ''' </summary>
    Private Const innerMargin As Integer = 2

    ''' <summary>
    ''' Switches between coloured and grey images.
    ''' </summary>
    Private Sub uscBewerten_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.EnabledChanged
        ZeigeSterne()
    End Sub
    Public Sub New()
        Me.New(5)
    End Sub
    Public Sub New(ByVal numberOfStars As Integer)
        Me.InitializeComponent()
        Me.NumberOfStars = numberOfStars
    End Sub

    <DefaultValue(5)> _
    Public Property NumberOfStars() As Integer
        Get
            Return picBilder.Length - 1
        End Get
        Set(ByVal value As Integer)
            Dim idx As Integer
            ' The same count returns early, so existing boxes and tooltips survive.
            If picBilder IsNot Nothing Then
                If value = picBilder.Length - 1 Then
                    Exit Property
                End If
                For Each picBild As PictureBox In picBilder
                    Controls.Remove(picBild)
                    RemoveHandler picBild.MouseEnter, AddressOf MausEnter
                    RemoveHandler picBild.MouseClick, AddressOf MausClick
                    RemoveHandler picBild.MouseLeave, AddressOf MausLeave
                    picBild.Dispose()
                Next picBild
            End If
            ' A negative value leaves only the X box. ReDim without Preserve empties all tooltip
            ' texts.
            If value < 0 Then value = 0
            ReDim picBilder(value)
            ReDim tToolTips(value)
            For idx = 0 To picBilder.Length - 1
                picBilder(idx) = New PictureBox()
                Controls.Add(picBilder(idx))

                AddHandler picBilder(idx).MouseEnter, AddressOf MausEnter
                AddHandler picBilder(idx).MouseClick, AddressOf MausClick
                AddHandler picBilder(idx).MouseLeave, AddressOf MausLeave
            Next idx
            ' The X box is as tall as a star but may hold a shorter image, so it is centred.
            picBilder(0).SizeMode = PictureBoxSizeMode.CenterImage
            Me.AlignImages()
            ' Reassigning clamps the stored rating to the new count and redraws without raising
            ' SterneChanged. For example, rating 5 becomes 3 when NumberOfStars is set to 3.
            SterneZahl = SterneZahl
        End Set
    End Property
    <DefaultValue(DirectCast(Nothing, Image))> _
    Public Property XBild() As Image
        Get
            Return XSchwarz
        End Get
        Set(ByVal value As Image)
            ' Compares by reference, so assigning the same image skips the recomputation.
            If Me.XBild IsNot value Then
                XSchwarz = value
                XGrau = If(XSchwarz Is Nothing, Nothing, KochbuchLib.ThumbnailImageCreator.LightenImage(XSchwarz))
                AlignImages()
                ZeigeSterne()
            End If
        End Set
    End Property
    <DefaultValue(DirectCast(Nothing, Image))> _
    Public Property BewertenBild() As Image
        Get
            Return Bild
        End Get
        Set(ByVal value As Image)
            ' With Nothing, the old tinted images stay but go unused, because layout and drawing
            ' check Bild.
            If Me.Bild IsNot value Then
                Me.Bild = value
                If Me.Bild IsNot Nothing Then
                    GrauBild = KochbuchLib.ThumbnailImageCreator.GrayScale(Me.Bild)
                    DunkelBild = KochbuchLib.ThumbnailImageCreator.DarkenImage(Me.Bild)
                    LeichtDunkelBild = KochbuchLib.ThumbnailImageCreator.LightDarkenImage(Me.Bild)
                End If
                AlignImages()
                ZeigeSterne()
            End If
        End Set
    End Property
    ''' <summary>
    ''' For an X image 16 wide and a 20x20 star with 5 stars, star 1 sits at 18 and star 2 at 40.
    ''' The control width is 16 + 2 + 5 × 22 = 128, trailing gap included.
    ''' </summary>
    Private Sub AlignImages()
        If updating Then Exit Sub
        If Bild Is Nothing Then
            Me.Width = 0
        Else
            Dim idx As Integer
            If XSchwarz IsNot Nothing Then
                picBilder(0).Size = New Size(XSchwarz.Width, Bild.Height)
                For idx = 1 To picBilder.GetUpperBound(0)
                    picBilder(idx).Size = Bild.Size
                    picBilder(idx).Location = New Point(XSchwarz.Width + innerMargin + (idx - 1) * (Bild.Width + innerMargin), 0)
                Next idx
                Me.Size = New Size(XSchwarz.Width + innerMargin + (picBilder.Length - 1) * (Bild.Width + innerMargin), Bild.Height)
            Else
                ' Without an X image its box takes no room, so it covers no star.
                picBilder(0).Size = Size.Empty
                For idx = 1 To picBilder.GetUpperBound(0)
                    picBilder(idx).Size = Bild.Size
                    picBilder(idx).Location = New Point((idx - 1) * (Bild.Width + innerMargin), 0)
                Next idx
                ' For a 20-wide star with 5 stars, the width is 5 × 22 = 110.
                Me.Size = New Size((picBilder.Length - 1) * (Bild.Width + innerMargin), Bild.Height)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Blocks only mouse and key input, so setting SterneZahl in code still works.
    ''' </summary>
    <DefaultValue(False)> _
    Public Property Schreibgeschützt() As Boolean
        Get
            Return rReadonly
        End Get
        Set(ByVal value As Boolean)
            Me.rReadonly = value
        End Set
    End Property
    ''' <summary>
    ''' Index 0 is the X box's tooltip, so valid indexes run from 0 to NumberOfStars.
    ''' </summary>
    Public Property ToolTips(ByVal index As Integer) As String
        Get
            If index < 0 OrElse index >= tToolTips.Length Then
                Throw New ArgumentOutOfRangeException("index", index, "Index must not be greater than " & tToolTips.Length - 1)
            End If
            Return tToolTips(index)
        End Get
        Set(ByVal value As String)
            If index < 0 OrElse index >= tToolTips.Length Then
                Throw New ArgumentOutOfRangeException("index", index, "Index must not be greater than " & tToolTips.Length - 1)
            End If
            tToolTips(index) = value
            tlpToolTip.SetToolTip(picBilder(index), tToolTips(index))
        End Set
    End Property
    ''' <summary>
    ''' The getter hands out the stored array itself. The setter copies up to the shorter length, so
    ''' missing entries keep their old text.
    ''' </summary>
    Public Property ToolTips() As String()
        Get
            Return tToolTips
        End Get
        Set(ByVal value As String())
            If value Is Nothing Then
                Array.Clear(tToolTips, 0, tToolTips.Length)
            Else
                Array.Copy(value, tToolTips, Math.Min(tToolTips.Length, value.Length))
                For idx As Integer = 0 To Math.Min(picBilder.Length, value.Length) - 1
                    tlpToolTip.SetToolTip(picBilder(idx), tToolTips(idx))
                Next
            End If
        End Set
    End Property
    ''' <summary>
    ''' The hovered box's index is the previewed rating, so hovering the X previews 0.
    ''' </summary>
    Private Sub MausEnter(ByVal sender As Object, ByVal e As EventArgs)
        If Not rReadonly Then
            ZeigeSterne(Array.IndexOf(picBilder, sender), True)
        End If
    End Sub

    Private Sub MausClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Taking focus lets the arrow keys work right after a click.
        If Not Focused Then Focus()
        If Not rReadonly Then
            Dim NewSterneZahl As Integer = Array.IndexOf(picBilder, sender)
            If sSterneZahl <> NewSterneZahl Then
                sSterneZahl = NewSterneZahl
                RaiseEvent SterneChanged(sSterneZahl)
            End If
            ZeigeSterne()
        End If
    End Sub

    ''' <summary>
    ''' Also handles the boxes' MouseLeave, so it fires when the mouse moves from star to star. The
    ''' preview is only reset when the cursor is outside the control, where the edge pixels count as
    ''' outside.
    ''' </summary>
    Private Sub MausLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseLeave
        If Not Me.rReadonly Then
            Dim p As Point = Me.PointToClient(Cursor.Position)
            If p.X <= 0 OrElse p.X >= Me.Width OrElse p.Y <= 0 OrElse p.Y >= Me.Height Then
                Me.ZeigeSterne()
            End If
        End If
    End Sub
    Public Event SterneChanged(ByVal SterneAnzahl As Integer)
    <DefaultValue(0)> _
    Public Property SterneZahl() As Integer
        Get
            Return sSterneZahl
        End Get
        Set(ByVal value As Integer)
            ' Clamps to 0 through the star count. Only clicks and keys raise SterneChanged.
            sSterneZahl = value
            If sSterneZahl < 0 Then
                sSterneZahl = 0
            End If
            If sSterneZahl > picBilder.GetUpperBound(0) Then
                sSterneZahl = picBilder.GetUpperBound(0)
            End If
            Me.ZeigeSterne()
        End Set
    End Property
    Private Overloads Sub ZeigeSterne()
        ZeigeSterne(sSterneZahl)
    End Sub
    ''' <summary>
    ''' For rating 3 of 5 without the mouse, the X box is grey, stars 1 to 3 use Bild and stars 4
    ''' and 5 use DunkelBild. During a mouse preview, stars 1 to 3 use LeichtDunkelBild instead.
    ''' </summary>
    Private Overloads Sub ZeigeSterne(ByVal SterneZahl As Integer, Optional ByVal Maus As Boolean = False)
        If updating OrElse Bild Is Nothing Then Exit Sub
        If Me.Enabled Then
            If SterneZahl > 0 Then
                picBilder(0).Image = XGrau
            Else
                picBilder(0).Image = XSchwarz
            End If
            For i As Integer = 1 To picBilder.GetUpperBound(0)
                If i > SterneZahl Then
                    picBilder(i).Image = DunkelBild
                ElseIf Maus Then
                    picBilder(i).Image = LeichtDunkelBild
                Else
                    picBilder(i).Image = Bild
                End If
            Next i
        Else
            picBilder(0).Image = XGrau
            For i As Integer = 1 To picBilder.GetUpperBound(0)
                picBilder(i).Image = GrauBild
            Next
        End If
    End Sub

    ''' <summary>
    ''' The setter's clamping means a key at either limit changes nothing, so no event is raised.
    ''' </summary>
    Private Sub uscBewerten_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If Not rReadonly Then
            Dim alteSterneZahl As Integer = sSterneZahl
            If e.KeyCode = Windows.Forms.Keys.Left OrElse e.KeyCode = Windows.Forms.Keys.Down Then
                Me.SterneZahl -= 1
                e.Handled = True
            ElseIf e.KeyCode = Windows.Forms.Keys.Right OrElse e.KeyCode = Windows.Forms.Keys.Up Then
                Me.SterneZahl += 1
                e.Handled = True
            End If
            If alteSterneZahl <> sSterneZahl Then
                RaiseEvent SterneChanged(sSterneZahl)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Without this, arrow keys would move focus instead of reaching KeyUp.
    ''' </summary>
    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Windows.Forms.Keys.Left, Windows.Forms.Keys.Down, Windows.Forms.Keys.Right, Windows.Forms.Keys.Up
                Return True
            Case Else
                Return MyBase.IsInputKey(keyData)
        End Select
    End Function

    ''' <summary>
    ''' Not counted, so a single EndUpdate ends any number of BeginUpdate calls.
    ''' </summary>
    Public Sub BeginUpdate()
        updating = True
    End Sub

    Public Sub EndUpdate()
        updating = False
        Me.AlignImages()
        Me.ZeigeSterne()
    End Sub
End Class
