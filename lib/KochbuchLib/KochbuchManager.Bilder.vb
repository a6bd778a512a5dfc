Imports System.IO
Imports System.Threading

Partial Public Class KochbuchManager

#Region "Bilder"
    ''' <summary>
    ''' Copies the file into the picture folder under a name no other picture has and puts that name
    ''' into the list at index (-1 appends). Returns the index, or -1 when the file can't be copied.
    ''' </summary>
    Public Function AddPicture(datei As String, bilder As List(Of String), index As Integer) As Integer
        Try
            Directory.CreateDirectory(bilderPfad)
            Dim name = Path.GetFileName(datei)
            Dim ziel = Path.Combine(bilderPfad, name)
            If Not String.Equals(Path.GetFullPath(datei), Path.GetFullPath(ziel), StringComparison.OrdinalIgnoreCase) Then
                Dim nummer = 1
                While File.Exists(ziel)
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
        If File.Exists(thumb) Then Return thumb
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
                           Post(Sub() RaiseEvent NewPictureAvailable(bildName, success))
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
