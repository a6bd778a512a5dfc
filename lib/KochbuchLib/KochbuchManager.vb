Imports System.IO
Imports System.Threading
Imports ValdaVio.TranslationLib

''' <summary>
''' Holds one cookbook: loads and saves its files, runs the commands with undo, keeps the print list
''' and the pictures, and reloads when another instance changes the files on disk. Its events are
''' raised on the thread that created it (the UI thread).
''' </summary>
Partial Public Class KochbuchManager
    Implements IDisposable

    Public Shared Property Übersetzen As Translation

    Private ReadOnly dateiPfad, menüsPfad, backupPfad, bilderPfad, thumbPfad As String
    Private ReadOnly context As SynchronizationContext
    Private ReadOnly watchers As New List(Of FileSystemWatcher)
    Private letztesSpeichern As Date

    Public Event Reloaded()
    Public Event UnusedPicturesFound(unusedPictures As ISet(Of String), unusedPicturesSize As Long)
    Public Event FileToImport(files As List(Of String))
    Public Event ServerChanged(server As KochbuchServer)
    Public Event FilesReadOnlyChanged(isReadOnly As Boolean)
    Public Event Saved(success As Boolean)
    Public Event DoCommitChanges()
    Public Event NewPictureAvailable(bild As String, success As Boolean)

    Public Sub New(kochbuchDateiPfad As String, kochbuchMenüsPfad As String, kochbuchBackupPfad As String, kochbuchBilderPfad As String, kochbuchBilderThumbPfad As String)
        dateiPfad = kochbuchDateiPfad
        menüsPfad = kochbuchMenüsPfad
        backupPfad = kochbuchBackupPfad
        bilderPfad = kochbuchBilderPfad
        thumbPfad = kochbuchBilderThumbPfad
        context = If(SynchronizationContext.Current, New WindowsFormsSynchronizationContext)
        recipeBox = New RecipeBox(Me)
    End Sub

    Public Property MainView As IView
    ''' <summary>
    ''' True while the main window is active.
    ''' </summary>
    Public Property ViewActive As Boolean
    Public ReadOnly Property Data As KochbuchData
    Public ReadOnly Property recipeBox As RecipeBox
    Public ReadOnly Property invoker As New Invoker
    Public ReadOnly Property FilesReadOnly As Boolean

    Private Sub Post(action As Action)
        context.Post(Sub(state) action(), Nothing)
    End Sub

#Region "Dateien"
    ''' <summary>
    ''' Loads the cookbook and menus files; a missing cookbook file is created with the default
    ''' categories. The files are opened read-only when asked or when they can't be written.
    ''' Reloaded follows once the message loop runs.
    ''' </summary>
    Public Sub LoadFiles(openReadOnly As Boolean)
        Dim neu = Not File.Exists(dateiPfad)
        Dim geladen As New KochbuchData
        Try
            If neu Then
                AddDefaultCategories(geladen)
            Else
                Database.LoadKochbuch(dateiPfad, geladen)
            End If
            If File.Exists(menüsPfad) Then geladen.Menüs = Database.LoadMenüs(menüsPfad)
        Catch ex As Exception
            _Data = Nothing
            MainView?.ErrorMessage(Übersetzen.Translate("Fehler", ex.Message))
            Post(Sub() RaiseEvent Reloaded())
            Return
        End Try
        SetReadOnly(openReadOnly OrElse Not IsWritable(dateiPfad) OrElse Not IsWritable(menüsPfad))
        _Data = geladen
        invoker.Clear()
        If neu AndAlso Not FilesReadOnly Then
            ' The new file is written at once, without Saved: the window may not be built yet.
            Try
                WriteFiles()
            Catch
                geladen.Gespeichert = False
            End Try
        End If
        Watch()
        SyncNachLaden()
        Post(Sub() RaiseEvent Reloaded())
        Dim benutzt = geladen.Rezepte.Values.SelectMany(Function(r) r.Bilder).ToList
        Tasks.Task.Run(Sub() FindUnusedPictures(benutzt))
    End Sub

    ''' <summary>
    ''' Saves pending changes and loads the files again.
    ''' </summary>
    Public Sub Reload(openReadOnly As Boolean)
        EnsureConsistentData()
        If Not IsSaved() Then Save(False)
        LoadFiles(openReadOnly)
    End Sub

    Private Sub SetReadOnly(value As Boolean)
        If value <> _FilesReadOnly Then
            _FilesReadOnly = value
            RaiseEvent FilesReadOnlyChanged(value)
        End If
    End Sub

    Private Shared Function IsWritable(datei As String) As Boolean
        Try
            Dim neu = Not File.Exists(datei)
            Using New FileStream(datei, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
            End Using
            If neu Then File.Delete(datei)
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Sub AddDefaultCategories(data As KochbuchData)
        For Each name In Übersetzen.Translate("StandardKategorien").Split(","c)
            data.AddCategory(New Kategorie(name.Trim, String.Empty), data.Kategorien.Count)
        Next
    End Sub

    ''' <summary>
    ''' Writes the cookbook and menus files. Read-only files are left alone.
    ''' </summary>
    Public Sub Save(userInitiated As Boolean)
        If Data Is Nothing OrElse FilesReadOnly Then Return
        EnsureConsistentData()
        Try
            WriteFiles()
            RaiseEvent Saved(True)
        Catch ex As Exception
            RaiseEvent Saved(False)
            MainView?.ErrorMessage(Übersetzen.Translate("Fehler", ex.Message))
        End Try
    End Sub

    Private Sub WriteFiles()
        letztesSpeichern = Date.Now
        Database.SaveKochbuch(dateiPfad, Data, Data.Rezepte.Values)
        Database.SaveMenüs(menüsPfad, Data.Menüs)
        letztesSpeichern = Date.Now
        Data.Gespeichert = True
    End Sub

    Public Function IsSaved() As Boolean
        Return Data Is Nothing OrElse Data.Gespeichert
    End Function

    ''' <summary>
    ''' Watches both files; a change that this manager did not write reloads them, unless there are
    ''' unsaved changes, which win and are written at the next save.
    ''' </summary>
    Private Sub Watch()
        StopWatching()
        For Each datei In {dateiPfad, menüsPfad}
            Try
                Dim watcher As New FileSystemWatcher(Path.GetDirectoryName(datei), Path.GetFileName(datei))
                AddHandler watcher.Changed, Sub() Post(AddressOf ExternalChange)
                watcher.EnableRaisingEvents = True
                watchers.Add(watcher)
            Catch
            End Try
        Next
    End Sub

    Private Sub StopWatching()
        For Each watcher In watchers
            watcher.Dispose()
        Next
        watchers.Clear()
    End Sub

    Private Sub ExternalChange()
        If Data IsNot Nothing AndAlso Date.Now.Subtract(letztesSpeichern).TotalSeconds > 3 AndAlso IsSaved() Then
            letztesSpeichern = Date.Now
            LoadFiles(FilesReadOnly)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StopWatching()
        SyncBeenden()
    End Sub

    ''' <summary>
    ''' Copies the cookbook and menus files into the backup folder, named after name or, when it is
    ''' empty, after the date.
    ''' </summary>
    Public Shared Sub BackupErstellen(name As String, backupPfad As String, kochbuchDateiPfad As String, kochbuchMenüsPfad As String)
        If String.IsNullOrEmpty(name) Then name = "Backup " & Date.Now.ToString("yyyy-MM-dd")
        Directory.CreateDirectory(backupPfad)
        File.Copy(kochbuchDateiPfad, Path.Combine(backupPfad, name & Path.GetExtension(kochbuchDateiPfad)), True)
        If File.Exists(kochbuchMenüsPfad) Then File.Copy(kochbuchMenüsPfad, Path.Combine(backupPfad, name & Path.GetExtension(kochbuchMenüsPfad)), True)
    End Sub
#End Region

#Region "Rezepte"
    ''' <summary>
    ''' Asks the open views to commit their pending edits.
    ''' </summary>
    Public Sub EnsureConsistentData()
        RaiseEvent DoCommitChanges()
    End Sub

    Public Sub ExecuteCommand(command As KochbuchCommand)
        If Data Is Nothing OrElse FilesReadOnly Then Return
        EnsureConsistentData()
        invoker.Execute(command, Data)
    End Sub

    Public Sub Undo()
        If Data Is Nothing Then Return
        EnsureConsistentData()
        invoker.Undo(Data)
    End Sub

    Public Sub Redo()
        If Data Is Nothing Then Return
        EnsureConsistentData()
        invoker.Redo(Data)
    End Sub

    Public Function getSortedRecipes() As IEnumerable(Of Rezept)
        Return Data.Rezepte.Values.OrderBy(Function(r) r.Name, StringComparer.CurrentCultureIgnoreCase)
    End Function

    ''' <summary>
    ''' A copy of the recipe for the editor, or Nothing for an unknown key.
    ''' </summary>
    Public Function BeginEditingRecipe(recipeKey As Integer) As Rezept
        Return Data?.FindRezeptByKey(recipeKey)?.Clone
    End Function

    ''' <summary>
    ''' Takes the edited copy into the cookbook when its content differs.
    ''' </summary>
    Public Sub CommitEditedRecipe(recipe As Rezept)
        If recipe Is Nothing OrElse Data Is Nothing OrElse FilesReadOnly Then Return
        Dim original = Data.FindRezeptByKey(recipe.Key)
        If original Is Nothing OrElse original.IsContentEqual(recipe) Then Return
        Dim neu = recipe.Clone
        neu.Modified = True
        neu.Uid = original.Uid
        Data.Rezepte(neu.Key) = neu
        Data.OnDataChanged(Nothing, {neu.Key}, neu.Bilder.Except(original.Bilder).Union(original.Bilder.Except(neu.Bilder)).ToList)
    End Sub
#End Region


End Class
