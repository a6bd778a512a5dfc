Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO

''' <summary>
''' Makes thumbnails and error images of recipe pictures, and holds the picture helpers: EXIF
''' orientation, fitting sizes, and darker, lighter or grey copies of images.
''' </summary>
''' <remarks>
''' Picture files are read from a copy in memory, so a file is never kept locked (a thumbnail is
''' made on a worker thread while the file may be turned or deleted). Their EXIF orientation is
''' read from the file's bytes, because libgdiplus (Mono) gives no EXIF tags for a picture read
''' from a stream.
''' </remarks>
Public Class ThumbnailImageCreator

    ''' <summary>EXIF tag of the orientation.</summary>
    Private Const PropertyTagOrientation As Integer = &H112
    ''' <summary>EXIF tag of the embedded thumbnail, which no longer fits after a turn.</summary>
    Private Const PropertyTagThumbnailData As Integer = &H501B

    Private Const ErrorImageDefaultWidth As Integer = 200
    Private Const ErrorImageDefaultHeight As Integer = 150

    Private ReadOnly fFixedSize As Boolean
    Private ReadOnly bBackColor As Color

    ''' <param name="fixedSize">True: every thumbnail is exactly maxSize, the picture centred on
    ''' backColor. False: the thumbnail has the picture's own (fitted) size.</param>
    ''' <param name="backColor">background behind transparent parts of a picture, around it when
    ''' fixedSize is set, and of the error image</param>
    Public Sub New(fixedSize As Boolean, backColor As Color)
        fFixedSize = fixedSize
        bBackColor = backColor
    End Sub

    ''' <summary>
    ''' Loads the picture, turns it as its EXIF orientation says and shrinks it into maxSize,
    ''' keeping its aspect; a smaller picture keeps its size. A width or height of 0 or less in
    ''' maxSize sets no limit on that side. Throws if the file can't be read as a picture.
    ''' </summary>
    Public Function CreateThumbnail(picturePath As String, maxSize As Size) As Bitmap
        Dim orientierung As RotateFlipType
        Using original As Image = LoadImage(picturePath, orientierung)
            Dim gedreht As Boolean = SwapsSides(orientierung)

            ' Size of the turned picture, fitted into maxSize.
            Dim bildGröße As Size = If(gedreht, New Size(original.Height, original.Width), original.Size)
            Dim zielGröße As Size = ShrinkToSize(bildGröße, maxSize)

            Dim bmp As New Bitmap(zielGröße.Width, zielGröße.Height, PixelFormat.Format32bppArgb)
            Try
                Using g As Graphics = Graphics.FromImage(bmp), attributes As New ImageAttributes()
                    g.Clear(bBackColor)
                    g.InterpolationMode = InterpolationMode.HighQualityBicubic
                    g.PixelOffsetMode = PixelOffsetMode.HighQuality
                    g.CompositingQuality = CompositingQuality.HighQuality
                    ' Keeps the edges from fading into the background.
                    attributes.SetWrapMode(WrapMode.TileFlipXY)
                    ' Drawn turned in one go: a flip by RotateFlip after drawing is lost under
                    ' libgdiplus.
                    g.DrawImage(original, OrientedCorners(orientierung, zielGröße), New Rectangle(0, 0, original.Width, original.Height), GraphicsUnit.Pixel, attributes)
                End Using
            Catch
                bmp.Dispose()
                Throw
            End Try

            If fFixedSize AndAlso maxSize.Width > 0 AndAlso maxSize.Height > 0 AndAlso bmp.Size <> maxSize Then
                Dim fest As New Bitmap(maxSize.Width, maxSize.Height, PixelFormat.Format32bppArgb)
                Using bmp
                    Using g As Graphics = Graphics.FromImage(fest)
                        g.Clear(bBackColor)
                        g.DrawImage(bmp, New Rectangle((maxSize.Width - bmp.Width) \ 2, (maxSize.Height - bmp.Height) \ 2, bmp.Width, bmp.Height))
                    End Using
                End Using
                Return fest
            End If
            Return bmp
        End Using
    End Function

    ''' <summary>
    ''' An image of the given size (200 x 150 where a side is 0 or less) on the back colour, with
    ''' a crossed frame, the picture name and, if ex is given, its message.
    ''' </summary>
    Public Function CreateErrorImage(ex As Exception, pictureName As String, width As Integer, height As Integer) As Bitmap
        If width <= 0 Then width = ErrorImageDefaultWidth
        If height <= 0 Then height = ErrorImageDefaultHeight

        Dim text As String = If(pictureName, String.Empty)
        If ex IsNot Nothing AndAlso Not String.IsNullOrEmpty(ex.Message) Then
            text &= Environment.NewLine & Environment.NewLine & ex.Message
        End If

        ' Text in black on light or transparent backgrounds, else in white.
        Dim textColor As Color = If(bBackColor.A < 128 OrElse bBackColor.GetBrightness() >= 0.5, Color.Black, Color.White)

        Dim bmp As New Bitmap(width, height, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(bBackColor)
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

            Dim rahmen As New Rectangle(2, 2, Math.Max(1, width - 5), Math.Max(1, height - 5))
            Using stift As New Pen(Color.FromArgb(128, Color.Red), 2)
                g.DrawRectangle(stift, rahmen)
                g.DrawLine(stift, rahmen.Left, rahmen.Top, rahmen.Right, rahmen.Bottom)
                g.DrawLine(stift, rahmen.Left, rahmen.Bottom, rahmen.Right, rahmen.Top)
            End Using

            Dim schriftGröße As Single = CSng(Math.Max(6, Math.Min(12, Math.Min(width, height) / 14)))
            Using schrift As New Font(FontFamily.GenericSansSerif, schriftGröße, FontStyle.Regular, GraphicsUnit.Pixel),
                  pinsel As New SolidBrush(textColor),
                  format As New StringFormat()
                format.Alignment = StringAlignment.Center
                format.LineAlignment = StringAlignment.Center
                format.Trimming = StringTrimming.EllipsisCharacter
                g.DrawString(text, schrift, pinsel, New RectangleF(6, 6, Math.Max(1, width - 12), Math.Max(1, height - 12)), format)
            End Using
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' Turns the picture file by rotateDegrees clockwise (a multiple of 90) after applying its
    ''' EXIF orientation, and writes it back: a JPEG with the given quality (0 to 100) and without
    ''' the orientation tag; PNG, BMP, GIF and TIFF in their own format. Other formats throw
    ''' NotSupportedException. The file is only written once the new picture is complete; 0
    ''' degrees on an upright picture leaves it untouched.
    ''' </summary>
    Public Shared Sub RotateBitmapExif(picturePath As String, rotateDegrees As Integer, quality As Integer)
        Dim grad As Integer = ((rotateDegrees Mod 360) + 360) Mod 360
        If grad Mod 90 <> 0 Then Throw New ArgumentOutOfRangeException(NameOf(rotateDegrees), rotateDegrees, "Only multiples of 90 degrees can be turned.")

        Dim orientierung As RotateFlipType
        Using img As Image = LoadImage(picturePath, orientierung)
            Dim format As ImageFormat = img.RawFormat
            Dim isJpeg As Boolean = format.Equals(ImageFormat.Jpeg)
            If Not (isJpeg OrElse format.Equals(ImageFormat.Png) OrElse format.Equals(ImageFormat.Bmp) OrElse format.Equals(ImageFormat.Gif) OrElse format.Equals(ImageFormat.Tiff)) Then
                Throw New NotSupportedException("This picture format can't be turned: " & picturePath)
            End If
            If grad = 0 AndAlso orientierung = RotateFlipType.RotateNoneFlipNone Then Return

            Dim bmp As Bitmap = CType(img, Bitmap)
            If orientierung <> RotateFlipType.RotateNoneFlipNone Then bmp.RotateFlip(orientierung)
            ClearOrientation(bmp)
            RemoveProperty(bmp, PropertyTagThumbnailData)
            Select Case grad
                Case 90 : bmp.RotateFlip(RotateFlipType.Rotate90FlipNone)
                Case 180 : bmp.RotateFlip(RotateFlipType.Rotate180FlipNone)
                Case 270 : bmp.RotateFlip(RotateFlipType.Rotate270FlipNone)
            End Select

            Using neu As New MemoryStream()
                If isJpeg Then
                    Using parameter As New EncoderParameters(1)
                        parameter.Param(0) = New EncoderParameter(Encoder.Quality, CLng(Math.Max(0, Math.Min(100, quality))))
                        bmp.Save(neu, GetEncoder(ImageFormat.Jpeg), parameter)
                    End Using
                Else
                    bmp.Save(neu, format)
                End If
                File.WriteAllBytes(picturePath, neu.ToArray())
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Turns the bitmap itself as its EXIF orientation tag (0x0112) says and removes the tag, so
    ''' a second call changes nothing. Returns the same bitmap. (Under Mono only a bitmap loaded
    ''' from a file path has its tags.)
    ''' </summary>
    Public Shared Function FixBitmapOrientation(bmp As Bitmap) As Bitmap
        If bmp Is Nothing Then Return Nothing

        Dim orientierung As RotateFlipType = GetOrientation(bmp)
        If orientierung <> RotateFlipType.RotateNoneFlipNone Then bmp.RotateFlip(orientierung)
        ClearOrientation(bmp)
        Return bmp
    End Function

    ''' <summary>
    ''' size scaled so that it fits into maxSize, keeping its aspect; it grows or shrinks until a
    ''' side touches maxSize. A side of maxSize that is 0 or less sets no limit; an empty size is
    ''' returned unchanged.
    ''' </summary>
    Public Shared Function FitSizeInSize(size As Size, maxSize As Size) As Size
        If size.Width <= 0 OrElse size.Height <= 0 Then Return size
        Dim fitted As SizeF = FitSizeInSize(size, New SizeF(maxSize.Width, maxSize.Height))
        Return New Size(Math.Max(1, CInt(Math.Round(fitted.Width))), Math.Max(1, CInt(Math.Round(fitted.Height))))
    End Function

    ''' <summary>
    ''' As FitSizeInSize(Size, Size), for a maximum in fractional units (e.g. printer units).
    ''' </summary>
    Public Shared Function FitSizeInSize(size As Size, maxSize As SizeF) As SizeF
        If size.Width <= 0 OrElse size.Height <= 0 Then Return New SizeF(size.Width, size.Height)

        Dim faktor As Double = Double.MaxValue
        If maxSize.Width > 0 Then faktor = Math.Min(faktor, maxSize.Width / size.Width)
        If maxSize.Height > 0 Then faktor = Math.Min(faktor, maxSize.Height / size.Height)
        If faktor = Double.MaxValue Then Return New SizeF(size.Width, size.Height)

        Return New SizeF(CSng(size.Width * faktor), CSng(size.Height * faktor))
    End Function

    ''' <summary>
    ''' A darker copy (60 % brightness), 32 bpp; transparency stays.
    ''' </summary>
    Public Shared Function DarkenImage(image As Image) As Image
        Return ApplyColorMatrix(image, ScaleMatrix(0.6F, 0))
    End Function

    ''' <summary>
    ''' A slightly darker copy (80 % brightness), 32 bpp; transparency stays.
    ''' </summary>
    Public Shared Function LightDarkenImage(image As Image) As Image
        Return ApplyColorMatrix(image, ScaleMatrix(0.8F, 0))
    End Function

    ''' <summary>
    ''' A lighter copy, half way to white (black becomes middle grey), 32 bpp; transparency stays.
    ''' </summary>
    Public Shared Function LightenImage(image As Image) As Image
        Return ApplyColorMatrix(image, ScaleMatrix(0.5F, 0.5F))
    End Function

    ''' <summary>
    ''' A grey copy (luminance), 32 bpp; transparency stays.
    ''' </summary>
    Public Shared Function GrayScale(image As Image) As Image
        Const r As Single = 0.299F, g As Single = 0.587F, b As Single = 0.114F
        Return ApplyColorMatrix(image, New ColorMatrix(New Single()() {
            New Single() {r, r, r, 0, 0},
            New Single() {g, g, g, 0, 0},
            New Single() {b, b, b, 0, 0},
            New Single() {0, 0, 0, 1, 0},
            New Single() {0, 0, 0, 0, 1}}))
    End Function

    ''' <summary>
    ''' Each colour channel becomes channel * faktor + summand (0 to 1), alpha stays.
    ''' </summary>
    Private Shared Function ScaleMatrix(faktor As Single, summand As Single) As ColorMatrix
        Return New ColorMatrix(New Single()() {
            New Single() {faktor, 0, 0, 0, 0},
            New Single() {0, faktor, 0, 0, 0},
            New Single() {0, 0, faktor, 0, 0},
            New Single() {0, 0, 0, 1, 0},
            New Single() {summand, summand, summand, 0, 1}})
    End Function

    Private Shared Function ApplyColorMatrix(image As Image, matrix As ColorMatrix) As Image
        If image Is Nothing Then Return Nothing

        Dim bmp As New Bitmap(image.Width, image.Height, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(bmp), attributes As New ImageAttributes()
            attributes.SetColorMatrix(matrix)
            g.DrawImage(image, New Rectangle(0, 0, image.Width, image.Height), 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, attributes)
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' Reads a picture from a copy of the file in memory, and the turn its EXIF orientation asks
    ''' for.
    ''' </summary>
    Private Shared Function LoadImage(picturePath As String, ByRef orientierung As RotateFlipType) As Image
        Dim daten As Byte() = File.ReadAllBytes(picturePath)
        ' The stream has to live as long as the image; it holds no file handle.
        Dim img As Image = Image.FromStream(New MemoryStream(daten), True, True)
        orientierung = OrientationToRotateFlip(ReadExifOrientation(daten))
        If orientierung = RotateFlipType.RotateNoneFlipNone Then orientierung = GetOrientation(img)
        Return img
    End Function

    ''' <summary>
    ''' The EXIF orientation (1 to 8) in the bytes of a JPEG or TIFF file, 1 if there is none.
    ''' </summary>
    Private Shared Function ReadExifOrientation(daten As Byte()) As Integer
        Try
            If daten.Length > 4 AndAlso daten(0) = &HFF AndAlso daten(1) = &HD8 Then
                ' JPEG: the segments before the picture data, looking for APP1 "Exif".
                Dim pos As Integer = 2
                While pos + 4 <= daten.Length AndAlso daten(pos) = &HFF
                    Dim marker As Byte = daten(pos + 1)
                    If marker = &HFF Then
                        pos += 1
                    ElseIf marker = &HDA OrElse marker = &HD9 Then
                        Exit While
                    ElseIf marker = &H1 OrElse (marker >= &HD0 AndAlso marker <= &HD8) Then
                        pos += 2
                    Else
                        Dim länge As Integer = daten(pos + 2) * 256 + daten(pos + 3)
                        If marker = &HE1 AndAlso länge >= 16 AndAlso Text.Encoding.ASCII.GetString(daten, pos + 4, 6) = "Exif" & ControlChars.NullChar & ControlChars.NullChar Then
                            Return ReadTiffOrientation(daten, pos + 10, Math.Min(daten.Length, pos + 2 + länge))
                        End If
                        pos += 2 + länge
                    End If
                End While
            ElseIf daten.Length > 8 AndAlso ((daten(0) = &H49 AndAlso daten(1) = &H49) OrElse (daten(0) = &H4D AndAlso daten(1) = &H4D)) Then
                Return ReadTiffOrientation(daten, 0, daten.Length)
            End If
        Catch ex As IndexOutOfRangeException
            ' A broken header counts as no orientation.
        End Try
        Return 1
    End Function

    ''' <summary>
    ''' The orientation tag of the first directory of the TIFF structure from start to ende ("II"
    ''' little-endian, "MM" big-endian), 1 if there is none.
    ''' </summary>
    Private Shared Function ReadTiffOrientation(d As Byte(), start As Integer, ende As Integer) As Integer
        Dim little As Boolean = d(start) = &H49
        Dim u16 = Function(p As Integer) As Integer
                      If p < 0 OrElse p + 2 > ende Then Throw New IndexOutOfRangeException()
                      Return If(little, d(p) Or (CInt(d(p + 1)) << 8), (CInt(d(p)) << 8) Or d(p + 1))
                  End Function

        Dim ifd As Long = If(little, u16(start + 4) Or (CLng(u16(start + 6)) << 16), (CLng(u16(start + 4)) << 16) Or u16(start + 6))
        If ifd < 8 OrElse start + ifd + 2 > ende Then Return 1

        Dim verzeichnis As Integer = start + CInt(ifd)
        Dim anzahl As Integer = u16(verzeichnis)
        For i As Integer = 0 To anzahl - 1
            Dim eintrag As Integer = verzeichnis + 2 + i * 12
            If eintrag + 12 > ende Then Exit For
            If u16(eintrag) = PropertyTagOrientation Then
                Dim wert As Integer = u16(eintrag + 8)
                Return If(wert >= 1 AndAlso wert <= 8, wert, 1)
            End If
        Next
        Return 1
    End Function

    ''' <summary>
    ''' The turn that makes a picture upright, from its orientation tag (GDI+ property item).
    ''' </summary>
    Private Shared Function GetOrientation(img As Image) As RotateFlipType
        If Array.IndexOf(img.PropertyIdList, PropertyTagOrientation) < 0 Then Return RotateFlipType.RotateNoneFlipNone

        Dim wert As Integer
        Try
            Dim item As PropertyItem = img.GetPropertyItem(PropertyTagOrientation)
            If item.Value Is Nothing OrElse item.Value.Length < 2 Then Return RotateFlipType.RotateNoneFlipNone
            wert = BitConverter.ToUInt16(item.Value, 0)
            ' GDI+ gives the value in the machine's byte order, libgdiplus as stored in the file,
            ' which may be big-endian.
            If wert > 8 Then wert = (wert >> 8) Or ((wert And &HFF) << 8)
        Catch ex As ArgumentException
            Return RotateFlipType.RotateNoneFlipNone
        End Try
        Return OrientationToRotateFlip(wert)
    End Function

    ''' <summary>
    ''' The turn that makes a picture upright, for an EXIF orientation of 1 to 8.
    ''' </summary>
    Private Shared Function OrientationToRotateFlip(wert As Integer) As RotateFlipType
        Select Case wert
            Case 2 : Return RotateFlipType.RotateNoneFlipX
            Case 3 : Return RotateFlipType.Rotate180FlipNone
            Case 4 : Return RotateFlipType.Rotate180FlipX
            Case 5 : Return RotateFlipType.Rotate90FlipX
            Case 6 : Return RotateFlipType.Rotate90FlipNone
            Case 7 : Return RotateFlipType.Rotate270FlipX
            Case 8 : Return RotateFlipType.Rotate270FlipNone
            Case Else : Return RotateFlipType.RotateNoneFlipNone
        End Select
    End Function

    ''' <summary>
    ''' Where the upper-left, upper-right and lower-left corners of a picture go when it is turned
    ''' by typ into a picture of the size ziel (DrawImage with a parallelogram).
    ''' </summary>
    Private Shared Function OrientedCorners(typ As RotateFlipType, ziel As Size) As Point()
        Dim w As Integer = ziel.Width, h As Integer = ziel.Height
        Select Case typ
            Case RotateFlipType.RotateNoneFlipX
                Return {New Point(w, 0), New Point(0, 0), New Point(w, h)}
            Case RotateFlipType.Rotate180FlipNone
                Return {New Point(w, h), New Point(0, h), New Point(w, 0)}
            Case RotateFlipType.Rotate180FlipX
                Return {New Point(0, h), New Point(w, h), New Point(0, 0)}
            Case RotateFlipType.Rotate90FlipNone
                Return {New Point(w, 0), New Point(w, h), New Point(0, 0)}
            Case RotateFlipType.Rotate270FlipNone
                Return {New Point(0, h), New Point(0, 0), New Point(w, h)}
            Case RotateFlipType.Rotate90FlipX
                Return {New Point(0, 0), New Point(0, h), New Point(w, 0)}
            Case RotateFlipType.Rotate270FlipX
                Return {New Point(w, h), New Point(w, 0), New Point(0, h)}
            Case Else
                Return {New Point(0, 0), New Point(w, 0), New Point(0, h)}
        End Select
    End Function

    Private Shared Function SwapsSides(typ As RotateFlipType) As Boolean
        Select Case typ
            Case RotateFlipType.Rotate90FlipNone, RotateFlipType.Rotate90FlipX, RotateFlipType.Rotate270FlipNone, RotateFlipType.Rotate270FlipX
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Removes the orientation tag, or sets it to "upright" where it can't be removed.
    ''' </summary>
    Private Shared Sub ClearOrientation(img As Image)
        If Array.IndexOf(img.PropertyIdList, PropertyTagOrientation) >= 0 AndAlso Not RemoveProperty(img, PropertyTagOrientation) Then
            Dim item As PropertyItem = img.GetPropertyItem(PropertyTagOrientation)
            item.Type = 3
            item.Len = 2
            item.Value = BitConverter.GetBytes(CUShort(1))
            img.SetPropertyItem(item)
        End If
    End Sub

    ''' <summary>
    ''' size shrunk into maxSize keeping its aspect; never enlarged. Sides of maxSize of 0 or less
    ''' set no limit. At least 1 x 1.
    ''' </summary>
    Private Shared Function ShrinkToSize(size As Size, maxSize As Size) As Size
        Dim faktor As Double = 1
        If maxSize.Width > 0 Then faktor = Math.Min(faktor, maxSize.Width / size.Width)
        If maxSize.Height > 0 Then faktor = Math.Min(faktor, maxSize.Height / size.Height)
        Return New Size(Math.Max(1, CInt(Math.Round(size.Width * faktor))), Math.Max(1, CInt(Math.Round(size.Height * faktor))))
    End Function

    Private Shared Function RemoveProperty(img As Image, id As Integer) As Boolean
        If Array.IndexOf(img.PropertyIdList, id) < 0 Then Return True
        Try
            img.RemovePropertyItem(id)
            Return True
        Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is NotImplementedException OrElse TypeOf ex Is Runtime.InteropServices.ExternalException
            Return False
        End Try
    End Function

    Private Shared Function GetEncoder(format As ImageFormat) As ImageCodecInfo
        For Each codec As ImageCodecInfo In ImageCodecInfo.GetImageEncoders()
            If codec.FormatID = format.Guid Then Return codec
        Next
        Throw New NotSupportedException("No encoder for " & format.ToString())
    End Function
End Class
