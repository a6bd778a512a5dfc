Imports System.IO
Imports System.Threading

Partial Public Class KochbuchManager

#Region "Bilder"
    ''' <summary>Pictures whose thumbnail is being made (only touched on the UI thread).</summary>
    Private ReadOnly thumbsInArbeit As New HashSet(Of String)

    ''' <summary>
    ''' Copies the file into the picture folder under a name no other picture has (no picture, no
    ''' thumbnail, no entry of the list) and puts that name into the list at index (-1 appends). A
    ''' file of the picture folder that the list holds already is not added again: its index is
    ''' returned. Returns -1 when the file is no picture file or can't be copied.
    ''' </summary>
    Public Function AddPicture(datei As String, bilder As List(Of String), index As Integer) As Integer
        Select Case Path.GetExtension(datei).ToLowerInvariant()
            Case ".jpg", ".jpeg", ".gif", ".png", ".bmp", ".wmf", ".ico"
            Case Else
                Return -1
        End Select
        Try
            Directory.CreateDirectory(bilderPfad)
            Dim name = Path.GetFileName(datei)
            Dim ziel = Path.Combine(bilderPfad, name)
            If String.Equals(Path.GetFullPath(datei), Path.GetFullPath(ziel), StringComparison.OrdinalIgnoreCase) Then
                If bilder.Contains(name) Then Return bilder.IndexOf(name)
            Else
                Dim nummer = 1
                ' A thumbnail left by a deleted picture would be shown for the new one.
                While File.Exists(ziel) OrElse File.Exists(Path.Combine(thumbPfad, name)) OrElse bilder.Contains(name)
                    nummer += 1
                    name = Path.GetFileNameWithoutExtension(datei) & " (" & nummer & ")" & Path.GetExtension(datei)
                    ziel = Path.Combine(bilderPfad, name)
                End While
                File.Copy(datei, ziel)
            End If
            If index < 0 OrElse index > bilder.Count Then index = bilder.Count
            bilder.Insert(index, name)
            Return index
        Catch
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' The path of the picture, or of its thumbnail. A missing thumbnail is made in the background
    ''' (NewPictureAvailable follows); meanwhile the picture itself is given.
    ''' </summary>
    Public Function GetPicturePath(bildName As String, bigPicture As Boolean) As String
        Dim bild = Path.Combine(bilderPfad, bildName)
        If Not File.Exists(bild) Then Return Nothing
        If bigPicture Then Return bild
        Dim thumb = Path.Combine(thumbPfad, bildName)
        ' A thumbnail being made is neither read half written nor made twice.
        If thumbsInArbeit.Contains(bildName) Then Return bild
        If File.Exists(thumb) Then Return thumb
        thumbsInArbeit.Add(bildName)
        Tasks.Task.Run(Sub()
                           Dim success = False
                           Try
                               Directory.CreateDirectory(thumbPfad)
                               Using bmp = New ThumbnailImageCreator(False, Drawing.Color.White).CreateThumbnail(bild, New Drawing.Size(400, 400))
                                   bmp.Save(thumb, Drawing.Imaging.ImageFormat.Jpeg)
                               End Using
                               success = True
                           Catch
                           End Try
                           Post(Sub()
                                    thumbsInArbeit.Remove(bildName)
                                    RaiseEvent NewPictureAvailable(bildName, success)
                                End Sub)
                       End Sub)
        Return bild
    End Function

    Public Function GetRecipesWithPicture(bildName As String) As ICollection(Of Rezept)
        Return Data.Rezepte.Values.Where(Function(r) r.Bilder.Contains(bildName)).ToList
    End Function

    Private Sub FindUnusedPictures(benutzt As ICollection(Of String))
        Try
            If Not Directory.Exists(bilderPfad) Then Return
            Dim unbenutzt As New HashSet(Of String)
            Dim größe As Long
            For Each datei In New DirectoryInfo(bilderPfad).GetFiles()
                If Not benutzt.Contains(datei.Name) Then
                    unbenutzt.Add(datei.Name)
                    größe += datei.Length
                End If
            Next
            If unbenutzt.Count > 0 Then Post(Sub() RaiseEvent UnusedPicturesFound(unbenutzt, größe))
        Catch
        End Try
    End Sub
#End Region
End Class
