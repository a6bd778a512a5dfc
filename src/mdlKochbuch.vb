' Startup for the recipe book. Main picks the data folder: the program folder when a "Portable"
' file sits beside the executable, otherwise a per-user application data folder. It then loads
' settings, makes a weekly backup, runs the updater, loads translations and copies sample recipes
' on first run before starting the main view. The order matters, because settings need Speicherung
' and the sample-recipe path needs the language already loaded. The Friend fields hold state
' shared across the program.
Imports ValdaVio.KochbuchLib
Imports ValdaVio.KochbuchLib.Database
Imports ValdaVio.SettingsLib
Imports ValdaVio.TranslationLib
Imports ValdaVio.UpdateLib
Imports Microsoft.Win32
Imports System.IO
Imports System.Net


Module mdlKochbuch
    'Variablen
    Friend Speicherung As String
    Friend ProgrammUpdate As Update
    Friend Einstellungen As clsEinstellungen
    Friend Übersetzen As Translation
    'Variablen für Portable Mode
    Friend Portable As Boolean
    ''' <summary>
    ''' False when an "UpdateDisabled" file sits beside the executable; in that case InstallUpdate
    ''' is never called.
    ''' </summary>
    Friend UpdateEnabled As Boolean
    'Variablen für Programmstart
    Friend DragHeight As Integer
    Friend DragWidth As Integer

    Friend Delegate Sub dEndExport(Fehler As String)

    Sub Main()
        SetupTLS()
        Dim ApplicationPath = AppDomain.CurrentDomain.BaseDirectory
        ' Only the existence of these marker files counts; their contents are never read.
        Portable = File.Exists(ApplicationPath & Path.DirectorySeparatorChar & "Portable")
        UpdateEnabled = Not File.Exists(ApplicationPath & Path.DirectorySeparatorChar & "UpdateDisabled")
        If Portable Then
            Speicherung = ApplicationPath & Path.DirectorySeparatorChar
        Else
            Speicherung = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & Path.DirectorySeparatorChar & "Example Software" & Path.DirectorySeparatorChar & "Kochbuch" & Path.DirectorySeparatorChar
            ' Errors are swallowed so that startup goes on even if the folder cannot be created.
            Try
                Directory.CreateDirectory(Speicherung)
            Catch
            End Try
        End If
        Einstellungen = New clsEinstellungen(Speicherung, ApplicationPath)
        Try
            ' Creates the parent folder of each configured path; this does nothing if the folder
            ' already exists, and each failure is ignored separately.
            Directory.CreateDirectory(Path.GetDirectoryName(Einstellungen.KochbuchBilderPfad))
        Catch
        End Try
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(Einstellungen.KochbuchDateiPfad))
        Catch
        End Try
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(Einstellungen.KochbuchMenüsPfad))
        Catch
        End Try
        ' When this returns True, Main ends before the backup, the update and the view.
        If KochbuchManager.CheckCommandlineRemote(Einstellungen.KochbuchDateiPfad) Then
            Exit Sub
        End If
        'Backup
        If Einstellungen.LetztesBackup.AddDays(7) < Date.Now Then
            Try
                KochbuchManager.BackupErstellen("", Einstellungen.KochbuchBackupPfad, Einstellungen.KochbuchDateiPfad, Einstellungen.KochbuchMenüsPfad)
                Einstellungen.LetztesBackup = Now
                Einstellungen.Speichern()
            Catch
            End Try
        End If

        'Update
        Dim uninstallPath As String
        If Portable Then
            uninstallPath = ApplicationPath
        Else
            uninstallPath = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Example Software"), "Kochbuch")
        End If
        ' The last argument is the UTC install date in whole seconds (ticks integer-divided by
        ' 10,000,000) with "0" put in front as text, e.g. 150,000,000 ticks give "015".
        ProgrammUpdate = New Update("Kochbuch", Path.GetFileName(Application.ExecutablePath), My.Application.Info.Version, ApplicationPath, uninstallPath, Path.Combine(ApplicationPath, "UpdateServer.txt"), {"https://update.example/kochbuchneu/"}, "0" & Einstellungen.InstallationsDatum.ToUniversalTime.Ticks \ 10000000)
        ProgrammUpdate.CurrentReleaseChannel = Einstellungen.CurrentReleaseChannel
        ProgrammUpdate.StatisticsServer = "https://update.example/update.php"
        ProgrammUpdate.ProductFlavor = If(Portable, "Portable", "Normal")
        ' AndAlso skips InstallUpdate when updates are disabled; a True result ends Main without
        ' showing any window.
        If UpdateEnabled AndAlso ProgrammUpdate.InstallUpdate() Then
            Exit Sub
        End If
        'Übersetzen

        Übersetzen = New Translation(Path.Combine(ApplicationPath, "Sprachen"), My.Resources.English)
        KochbuchManager.Übersetzen = Übersetzen
        ' German and English from the resources are added only if the "Sprachen" folder did not
        ' already supply them.
        If Not Übersetzen.ContainsLanguage("German") Then
            Übersetzen.AddLanguage("German", "Deutsch", My.Resources.German)
        End If
        If Not Übersetzen.ContainsLanguage("English") Then
            Übersetzen.AddLanguage("English", "English", My.Resources.English)
        End If

        ' The checked name is written back, so the stored setting holds a name that Translation
        ' accepts.
        Einstellungen.ProgrammSprache = Übersetzen.CheckLanguageName(Einstellungen.ProgrammSprache)
        Übersetzen.Load(Einstellungen.ProgrammSprache)
        ProgrammUpdate.Translate(Einstellungen.ProgrammSprache, Übersetzen.Translate("Kochbuch"))
        ' Keeps the updater's texts in the same language when the language is changed later.
        AddHandler Übersetzen.TranslationChanged, Sub(ByVal sender As Object, ByVal e As TranslationChangedEventArgs)
                                                      ProgrammUpdate.Translate(e.LanguageName, Übersetzen.Translate("Kochbuch"))
                                                  End Sub
        If Not Portable Then
            ProgrammUpdate.SetUninstallInfoInRegistry("Kochbuch_is1")
        End If
        'Rezepte kopieren, falls noch nicht vorhanden
        If Not File.Exists(Einstellungen.KochbuchDateiPfad) Then
            ' Sample data is taken from a subfolder named after the current language, so
            ' Übersetzen must already be loaded here.
            Dim RezeptePfad = ApplicationPath & Path.DirectorySeparatorChar & "Rezepte" & Path.DirectorySeparatorChar & Übersetzen.CurrentLanguage & Path.DirectorySeparatorChar
            If File.Exists(RezeptePfad & "Rezepte.rez") Then
                'Rezepte kopieren
                Try
                    File.Copy(RezeptePfad & "Rezepte.rez", Einstellungen.KochbuchDateiPfad)
                Catch
                End Try

                'Menüs kopieren
                If File.Exists(RezeptePfad & "Menüs.mnu") Then
                    Try
                        File.Copy(RezeptePfad & "Menüs.mnu", Einstellungen.KochbuchMenüsPfad)
                    Catch
                    End Try
                End If

                'Bilder kopieren
                If Directory.Exists(RezeptePfad & "RezepteBilder") Then
                    Try
                        My.Computer.FileSystem.CopyDirectory(RezeptePfad & "RezepteBilder", Einstellungen.KochbuchBilderPfad)
                    Catch
                    End Try
                End If

            End If
        End If

        'Start
        Dim Kochbuch As IView = New formKochbuch(Einstellungen)

        Try
            ' Runs before Start; a failure shows the message through the view and ends Main.
            CheckDatabaseDLLs()
        Catch ex As Exception
            Kochbuch.ErrorMessage("SQlite database could not be initialized. Reinstall the program to fix this problem." & Environment.NewLine & Environment.NewLine & ex.Message, Nothing)
            Exit Sub
        End Try

        Try
            ' If the key is missing, OpenSubKey returns Nothing, the GetValue call throws, and the
            ' catch sets both values to 4.
            Dim DragRegistry As RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop\")
            DragHeight = CInt(DragRegistry.GetValue("DragHeight"))
            DragWidth = CInt(DragRegistry.GetValue("DragWidth"))
        Catch
            DragHeight = 4
            DragWidth = 4
        End Try
        Kochbuch.Start()

    End Sub

    ''' <summary>
    ''' Tries protocol sets from newest to oldest, dropping the newest each time the runtime throws
    ''' NotSupportedException; e.g. a runtime without TLS 1.3 ends up with 1.2, 1.1 and 1.0, and the
    ''' last fallback is TLS 1.0 alone.
    ''' </summary>
    Private Sub SetupTLS()
        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls13 Or SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls
        Catch ex As NotSupportedException
            Try
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls
            Catch ex1 As NotSupportedException
                Try
                    ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls
                Catch ex2 As NotSupportedException
                    ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls
                End Try
            End Try
        End Try
    End Sub


    ''' <summary>
    ''' Replaces each character not allowed in a file name with "_", so the length stays the same,
    ''' e.g. "a/b" becomes "a_b".
    ''' </summary>
    Friend Function RemoveInvalidFileChars(ByVal Text As String) As String
        Dim Normalized = Text
        For Each InvalidChar As Char In Path.GetInvalidFileNameChars
            Normalized = Normalized.Replace(InvalidChar, "_")
        Next
        Return Normalized
    End Function

    ''' <summary>
    ''' Opens a web or mail address or a folder with the system's handler. Mono starts no handler for
    ''' these itself, so there they go to the desktop's opener, which takes a "www." address for a file.
    ''' </summary>
    Friend Sub OpenWithShell(ByVal Target As String)
        If UpdateLib.Update.IsRunningOnMono() Then
            If Target.StartsWith("www.", StringComparison.OrdinalIgnoreCase) Then Target = "http://" & Target
            ' The quotes keep a target that contains spaces as a single argument to xdg-open.
            Process.Start("xdg-open", """" & Target & """")
        Else
            Process.Start(Target)
        End If
    End Sub
End Module
