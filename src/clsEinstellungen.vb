' Holds all settings of the cookbook program in one SettingsFile store addressed by
' slash-separated keys. Each property reads its key with a built-in default and writes back only
' into the store. The second constructor chooses a source in order: NeuSettings.txt, then the
' older line-based Settings.txt (which it imports and marks as unused), then Standard.ini next to
' the program. It then resolves the four cookbook paths, either into the startup folder when
' Portable is set or by expanding %AppData%, seeds missing dates and saves. Speichern turns the
' paths back into their stored form and writes the store to NeuDatei; setters never touch the disk
' themselves.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports ValdaVio.SettingsLib

Public Class clsEinstellungen

#Region "Öffentliche Daten"
    ''' <summary>
    ''' Full path of NeuSettings.txt; only the second constructor sets it, and Speichern hands it to
    ''' Save.
    ''' </summary>
    Private ReadOnly NeuDatei As String
    ''' <summary>
    ''' The store behind every property; getters and setters go straight to it, so a value set here
    ''' is visible at once to every reader of this instance.
    ''' </summary>
    Private ReadOnly Einstellungen As SettingsFile
    ''' <summary>
    ''' The user's roaming application data folder; it replaces the %AppData% placeholder on load,
    ''' and Speichern turns it back into the placeholder on save.
    ''' </summary>
    Private ReadOnly Anwendungsdaten As String
    ''' <summary>
    ''' Resolved storage locations, filled by the second constructor. ÖffneAlteDatei may assign them
    ''' earlier, and the constructor then uses those values as fallbacks. After construction, both
    ''' folder paths end with a directory separator.
    ''' </summary>
    Friend KochbuchDateiPfad, KochbuchMenüsPfad, KochbuchBilderPfad, KochbuchBackupPfad As String

    ''' <summary>
    ''' Handler without arguments; subscribers read ProgrammSprache again to get the new value.
    ''' </summary>
    Friend Delegate Sub ProgrammspracheChangedEventHandler()

    Friend Event ProgrammspracheChanged As ProgrammspracheChangedEventHandler

    Friend ReadOnly Property KochbuchBilderThumbPfad() As String
        Get
            ' Builds a path below the picture folder and always ends it with a separator, e.g.
            ' C:\Data\RezepteBilder\ gives C:\Data\RezepteBilder\thumb\.
            Return Path.Combine(KochbuchBilderPfad, "thumb") & Path.DirectorySeparatorChar
        End Get
    End Property

#End Region

#Region "Allgemeines: Einstellungen Laden Speichern Erstellen, Datei öffnen, ..."
    ''' <summary>
    ''' Creates an empty store only; NeuDatei and the four paths stay Nothing, and nothing is
    ''' loaded, resolved or saved.
    ''' </summary>
    Friend Sub New()
        'Einstellungen laden
        Anwendungsdaten = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Einstellungen = New SettingsFile()
    End Sub

    ''' <summary>
    ''' SpeicherungsPfad is the folder that holds the settings files; StartupPath is where
    ''' Standard.ini is looked for and where portable data is placed.
    ''' </summary>
    Friend Sub New(SpeicherungsPfad As String, StartupPath As String)
        Anwendungsdaten = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        'Pfad der neuen Datei
        NeuDatei = Path.Combine(SpeicherungsPfad, "NeuSettings.txt")
        ' An existing NeuSettings.txt wins outright; the older files are then not read at all.
        If File.Exists(NeuDatei) Then
            'Datei laden
            Einstellungen = New SettingsFile(NeuDatei)
        Else
            ' The empty store has to exist before the import, because ÖffneAlteDatei and
            ' ÖffneStandardDatei write through the property setters, and those need it.
            Einstellungen = New SettingsFile()
            'Alte Datei Settings.txt checken
            Dim Datei As String = Path.Combine(SpeicherungsPfad, "Settings.txt")
            If File.Exists(Datei) Then
                ÖffneAlteDatei(Datei)
                ' Opens in append mode with UTF-8, so the imported content stays intact and only
                ' the notice is added at the end.
                Using SW As New StreamWriter(Datei, True, Text.Encoding.UTF8)
                    SW.WriteLine(Environment.NewLine & "ACHTUNG! Diese Datei wird nicht mehr verwendet, nehmen Sie Änderungen nur noch in der NeuSettings.txt Datei vor!!")
                End Using
            Else
                ' Standard.ini is read only when neither NeuSettings.txt nor Settings.txt exists.
                Datei = StartupPath & Path.DirectorySeparatorChar & "Standard.ini"
                If File.Exists(Datei) Then
                    ÖffneStandardDatei(Datei)
                End If
            End If
        End If

        ' The defaults use a %AppData% placeholder and forward slashes. GetFullPath below turns
        ' them into a normal Windows path. Paths imported from Settings.txt take their place.
        KochbuchDateiPfad = Einstellungen.GetString("/Pfade/KochbuchDatei", If(KochbuchDateiPfad, "%AppData%/Muster Software/Kochbuch/Rezepte.rez"))
        ' A key already in the store takes precedence over both an imported path and the default,
        ' because If() only applies when GetString falls back.
        KochbuchMenüsPfad = Einstellungen.GetString("/Pfade/MenüsDatei", If(KochbuchMenüsPfad, "%AppData%/Muster Software/Kochbuch/Menüs.mnu"))
        KochbuchBilderPfad = Einstellungen.GetString("/Pfade/BilderOrdner", If(KochbuchBilderPfad, "%AppData%/Muster Software/Kochbuch/RezepteBilder/"))
        KochbuchBackupPfad = Einstellungen.GetString("/Pfade/BackupOrdner", If(KochbuchBackupPfad, "%AppData%/Muster Software/Kochbuch/Backup/"))
        'Stellt falls notwendig die Einstellungen auf portables Nutzen um
        If Portable Then
            ' Keeps only the file name and places it beside the program, e.g. "%AppData%/Muster
            ' Software/Kochbuch/Rezepte.rez" becomes StartupPath\Rezepte.rez.
            KochbuchDateiPfad = Path.Combine(StartupPath, Path.GetFileName(KochbuchDateiPfad))
            KochbuchMenüsPfad = Path.Combine(StartupPath, Path.GetFileName(KochbuchMenüsPfad))
            ' Adding a separator before GetDirectoryName makes the result the same with or without
            ' a trailing slash: ".../RezepteBilder/" and ".../RezepteBilder" both yield the folder
            ' name RezepteBilder, which is then placed in StartupPath with a separator at the end.
            KochbuchBilderPfad = Path.Combine(StartupPath, Path.GetFileName(Path.GetDirectoryName(KochbuchBilderPfad & Path.DirectorySeparatorChar))) & Path.DirectorySeparatorChar
            KochbuchBackupPfad = Path.Combine(StartupPath, Path.GetFileName(Path.GetDirectoryName(KochbuchBackupPfad & Path.DirectorySeparatorChar))) & Path.DirectorySeparatorChar
        Else
            'Pfade der Dateien und Datenbank festlegen
            KochbuchDateiPfad = Path.GetFullPath(KochbuchDateiPfad.Replace("%AppData%", Anwendungsdaten))
            ' GetFullPath turns forward slashes into backslashes and resolves a relative stored
            ' path against the current working directory.
            KochbuchMenüsPfad = Path.GetFullPath(KochbuchMenüsPfad.Replace("%AppData%", Anwendungsdaten))
            KochbuchBilderPfad = Path.GetFullPath(KochbuchBilderPfad.Replace("%AppData%", Anwendungsdaten))
            ' A stored folder without a trailing slash comes out of GetFullPath without one, so
            ' the separator is added here, keeping the invariant that folder paths end with it.
            If Not KochbuchBilderPfad.EndsWith(Path.DirectorySeparatorChar, StringComparison.Ordinal) Then KochbuchBilderPfad &= Path.DirectorySeparatorChar
            KochbuchBackupPfad = Path.GetFullPath(KochbuchBackupPfad.Replace("%AppData%", Anwendungsdaten))
            If Not KochbuchBackupPfad.EndsWith(Path.DirectorySeparatorChar, StringComparison.Ordinal) Then KochbuchBackupPfad &= Path.DirectorySeparatorChar
        End If

        ' An unset date comes back as Date.MinValue passed through ToLocalTime. In time zones
        ' ahead of UTC that local value has nonzero ticks but converts back to 0 UTC ticks; in
        ' zones behind UTC it is clamped to 0 ticks. Checking both catches the unset case
        ' everywhere.
        If InstallationsDatum.ToUniversalTime.Ticks = 0 OrElse InstallationsDatum.Ticks = 0 Then InstallationsDatum = DateTime.Now
        If LetztesBackup.ToUniversalTime.Ticks = 0 OrElse LetztesBackup.Ticks = 0 Then LetztesBackup = DateTime.Now
        ' Saving here writes NeuSettings.txt right away, so imported or default values are stored
        ' in the new file on the first run.
        Speichern()
    End Sub

    ''' <summary>
    ''' Reads the old format line by line in a fixed order. The first line is a format version, and
    ''' each higher version appends more lines. Any exception, such as a bad number or a missing
    ''' line at the end, stops the import silently; values already assigned keep their imported
    ''' state and the rest keep their defaults.
    ''' </summary>
    Private Sub ÖffneAlteDatei(Datei As String)
        ' The old file was read with German formats: day-first dates and a decimal comma.
        Dim Ci As CultureInfo = CultureInfo.CreateSpecificCulture("de-DE")
        Try
            Using SR As New StreamReader(Datei, True)
                ' The version gates how far reading goes, e.g. a version 3 file supplies auto
                ' update, language, last update and last backup, and then stops.
                Dim Version As Integer = CInt(SR.ReadLine)
                AutoUpdate = CBool(SR.ReadLine)
                ProgrammSprache = SR.ReadLine.Trim
                If Version >= 2 Then
                    ' The date is parsed with de-DE rules and then converted with ToLocalTime; the
                    ' setter stores it as UTC again.
                    LetztesUpdate = Date.Parse(SR.ReadLine, Ci).ToLocalTime
                    If Version >= 3 Then
                        LetztesBackup = Date.Parse(SR.ReadLine, Ci).ToLocalTime
                        If Version >= 4 Then
                            KochbuchDateiPfad = SR.ReadLine
                            KochbuchMenüsPfad = SR.ReadLine
                            KochbuchBilderPfad = SR.ReadLine
                            KochbuchBackupPfad = SR.ReadLine
                            DruckenRezeptInfos = CBool(SR.ReadLine)
                            DruckenTrennstrich = CBool(SR.ReadLine)
                            DruckenKategorie = CBool(SR.ReadLine)
                            DruckenBild = CBool(SR.ReadLine)
                            DruckenBildPosition = CType(CInt(SR.ReadLine), EDruckPosition)
                            DruckenBildManuellGröße = CBool(SR.ReadLine)
                            ' Turning a dot into a comma lets both "6.5" and "6,5" parse as 6.5
                            ' under the German culture.
                            DruckenBildHöhe = Convert.ToDouble(SR.ReadLine.Replace(".", ","), Ci)
                            DruckenBildBreite = Convert.ToDouble(SR.ReadLine.Replace(".", ","), Ci)
                            KochbuchSchriftGröße = Convert.ToDouble(SR.ReadLine.Replace(".", ","), Ci)
                            ' Clamps an imported font size into the range 5 to 25, e.g. 30 becomes
                            ' 25 and 3 becomes 5; the property setter itself does not clamp.
                            If KochbuchSchriftGröße > 25 Then KochbuchSchriftGröße = 25
                            If KochbuchSchriftGröße < 5 Then KochbuchSchriftGröße = 5
                            If Version >= 5 Then
                                ' The parsed ticks are marked as UTC without any conversion, so
                                ' the stored text is taken as UTC time.
                                InstallationsDatum = New Date(Date.Parse(SR.ReadLine, Ci).Ticks, DateTimeKind.Utc)
                                PositionSpeichern = CBool(SR.ReadLine)
                                LetztesRezeptAuswählen = CInt(SR.ReadLine)
                                DruckenEinRezeptProSeite = CBool(SR.ReadLine)
                                If Version >= 6 Then
                                    SR.ReadLine() 'Leer
                                    Intro = CBool(SR.ReadLine)
                                    Sonderzeichen = CBool(SR.ReadLine)
                                    SR.ReadLine() 'Leer
                                    DruckenZutaten = CBool(SR.ReadLine)
                                    DruckenZubereitung = CBool(SR.ReadLine)
                                    DruckenSeitenzahl = CBool(SR.ReadLine)
                                    RKMMKategorienImportieren = CBool(SR.ReadLine)
                                End If
                            End If
                        End If
                    End If
                End If
            End Using
        Catch
            'Einstellungen laden abgebrochen
        End Try
    End Sub

    Private Sub ÖffneStandardDatei(Datei As String)
        Try
            Using SR As New StreamReader(Datei)
                SR.ReadLine() 'Beginn des Inis
                ProgrammSprache = SR.ReadLine.Split("="c)(1)
                SR.ReadLine()
                AutoUpdate = CBool(SR.ReadLine.Split("="c)(1))
            End Using
        Catch
            'Einstellungen laden abgebrochen
        End Try
    End Sub

    ''' <summary>
    ''' Writes the four paths back into the store, then writes the whole store to NeuDatei; the
    ''' other settings are already in the store through their setters.
    ''' </summary>
    Friend Sub Speichern()
        If Portable Then
            ' Portable mode stores only names, so moving the program folder keeps the settings
            ' valid; the constructor puts them back together with StartupPath.
            Einstellungen.PutString("/Pfade/KochbuchDatei", Path.GetFileName(KochbuchDateiPfad))
            Einstellungen.PutString("/Pfade/MenüsDatei", Path.GetFileName(KochbuchMenüsPfad))
            ' The folder paths end with a separator, so GetDirectoryName strips only that
            ' separator and GetFileName returns the folder's own name.
            Einstellungen.PutString("/Pfade/BilderOrdner", Path.GetFileName(Path.GetDirectoryName(KochbuchBilderPfad)))
            Einstellungen.PutString("/Pfade/BackupOrdner", Path.GetFileName(Path.GetDirectoryName(KochbuchBackupPfad)))
        Else
            ' String.Replace is ordinal and case-sensitive, so a path whose app data part differs
            ' in case is stored in full rather than with the placeholder.
            Einstellungen.PutString("/Pfade/KochbuchDatei", KochbuchDateiPfad.Replace(Anwendungsdaten, "%AppData%"))
            Einstellungen.PutString("/Pfade/MenüsDatei", KochbuchMenüsPfad.Replace(Anwendungsdaten, "%AppData%"))
            Einstellungen.PutString("/Pfade/BilderOrdner", KochbuchBilderPfad.Replace(Anwendungsdaten, "%AppData%"))
            Einstellungen.PutString("/Pfade/BackupOrdner", KochbuchBackupPfad.Replace(Anwendungsdaten, "%AppData%"))
        End If
        Einstellungen.Save(NeuDatei)
    End Sub

#End Region

#Region "Einstellungen allgemein"
    ''' <summary>
    ''' Defaults to an empty string. The setter raises ProgrammspracheChanged on every assignment,
    ''' even when the value is unchanged; assignments during construction happen before anyone can
    ''' subscribe.
    ''' </summary>
    Friend Property ProgrammSprache As String
        Get
            Return Einstellungen.GetString("/Allgemein/ProgrammSprache", "")
        End Get
        Set(value As String)
            Einstellungen.PutString("/Allgemein/ProgrammSprache", value)
            RaiseEvent ProgrammspracheChanged()
        End Set
    End Property

    ''' <summary>
    ''' Stored as UTC and returned as local time; the private setter means only the constructor
    ''' assigns it, apart from the import.
    ''' </summary>
    Friend Property InstallationsDatum As DateTime
        Get
            Return Einstellungen.GetDateTime("/Allgemein/Installationsdatum", Date.MinValue).ToLocalTime()
        End Get
        Private Set(value As DateTime)
            Einstellungen.PutDateTime("/Allgemein/Installationsdatum", value.ToUniversalTime)
        End Set
    End Property

    Friend Property AutoUpdate As Boolean
        Get
            Return Einstellungen.GetBoolean("/Update/AutoUpdate", True)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/Update/AutoUpdate", value)
        End Set
    End Property

    ''' <summary>
    ''' Same UTC-in, local-out conversion as InstallationsDatum; an unset value comes back as
    ''' MinValue passed through ToLocalTime.
    ''' </summary>
    Friend Property LetztesUpdate As DateTime
        Get
            Return Einstellungen.GetDateTime("/Update/LetztesUpdate", Date.MinValue).ToLocalTime()
        End Get
        Set(value As DateTime)
            Einstellungen.PutDateTime("/Update/LetztesUpdate", value.ToUniversalTime())
        End Set
    End Property

    Friend Property LetztesBackup As DateTime
        Get
            Return Einstellungen.GetDateTime("/Allgemein/LetztesBackup", Date.MinValue).ToLocalTime()
        End Get
        Set(value As DateTime)
            Einstellungen.PutDateTime("/Allgemein/LetztesBackup", value.ToUniversalTime())
        End Set
    End Property
#End Region

#Region "Einstellungen Drucken"
    ''' <summary>
    ''' The enum is stored as its integer value; the default is StringAlignment.Near.
    ''' </summary>
    Friend Property DruckenRezeptNamePosition As StringAlignment
        Get
            Return CType(Einstellungen.GetInteger("/Drucken/RezeptName/Position", CInt(StringAlignment.Near)), StringAlignment)
        End Get
        Set(value As StringAlignment)
            Einstellungen.PutInteger("/Drucken/RezeptName/Position", CInt(value))
        End Set
    End Property
    Friend Property DruckenRezeptInfos As Boolean
        Get
            Return Einstellungen.GetBoolean("/Drucken/RezeptInfos", False)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/Drucken/RezeptInfos", value)
        End Set
    End Property
    Friend Property DruckenTrennstrich As Boolean
        Get
            Return Einstellungen.GetBoolean("/Drucken/Trennstrich", False)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/Drucken/Trennstrich", value)
        End Set
    End Property
    Friend Property DruckenKategorie As Boolean
        Get
            Return Einstellungen.GetBoolean("/Drucken/Kategorie", False)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/Drucken/Kategorie", value)
        End Set
    End Property
    Friend Property DruckenBild As Boolean
        Get
            Return Einstellungen.GetBoolean("/Drucken/Bild", True)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/Drucken/Bild", value)
        End Set
    End Property
    Friend Property DruckenBildManuellGröße As Boolean
        Get
            Return Einstellungen.GetBoolean("/Drucken/Bild/ManuellGröße", False)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/Drucken/Bild/ManuellGröße", value)
        End Set
    End Property
    Friend Property DruckenBildPosition As EDruckPosition
        Get
            ' CType does not check the stored integer, so an unknown number comes back as an
            ' undefined EDruckPosition value.
            Return CType(Einstellungen.GetInteger("/Drucken/Bild/Position", CInt(EDruckPosition.RechtsOben)), EDruckPosition)
        End Get
        Set(value As EDruckPosition)
            Einstellungen.PutInteger("/Drucken/Bild/Position", CInt(value))
        End Set
    End Property
    Friend Property DruckenBildHöhe As Double
        Get
            ' Height and width both default to 6.0 when not stored.
            Return Einstellungen.GetDouble("/Drucken/Bild/Höhe", 6.0)
        End Get
        Set(value As Double)
            Einstellungen.PutDouble("/Drucken/Bild/Höhe", value)
        End Set
    End Property
    Friend Property DruckenBildBreite As Double
        Get
            Return Einstellungen.GetDouble("/Drucken/Bild/Breite", 6.0)
        End Get
        Set(value As Double)
            Einstellungen.PutDouble("/Drucken/Bild/Breite", value)
        End Set
    End Property
    Friend Property DruckenEinRezeptProSeite As Boolean
        Get
            Return Einstellungen.GetBoolean("/Drucken/EinRezeptProSeite", True)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/Drucken/EinRezeptProSeite", value)
        End Set
    End Property
    Friend Property DruckenZutaten As Boolean
        Get
            Return Einstellungen.GetBoolean("/Drucken/Zutaten", True)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/Drucken/Zutaten", value)
        End Set
    End Property
    Friend Property DruckenZubereitung As Boolean
        Get
            Return Einstellungen.GetBoolean("/Drucken/Zubereitung", True)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/Drucken/Zubereitung", value)
        End Set
    End Property
    Friend Property DruckenDatum As Boolean
        Get
            Return Einstellungen.GetBoolean("/Drucken/Datum", False)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/Drucken/Datum", value)
        End Set
    End Property
    Friend Property DruckenSeitenzahl As Boolean
        Get
            Return Einstellungen.GetBoolean("/Drucken/Seitenzahl", False)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/Drucken/Seitenzahl", value)
        End Set
    End Property
    Friend Property DruckenRandLinks As Integer
        Get
            ' The margins, paper size and paper source default to -1 when no value has been
            ' stored.
            Return Einstellungen.GetInteger("Drucken/RandLinks", -1)
        End Get
        Set(value As Integer)
            Einstellungen.PutInteger("Drucken/RandLinks", value)
        End Set
    End Property
    Friend Property DruckenRandRechts As Integer
        Get
            Return Einstellungen.GetInteger("Drucken/RandRechts", -1)
        End Get
        Set(value As Integer)
            Einstellungen.PutInteger("Drucken/RandRechts", value)
        End Set
    End Property
    Friend Property DruckenRandOben As Integer
        Get
            Return Einstellungen.GetInteger("Drucken/RandOben", -1)
        End Get
        Set(value As Integer)
            Einstellungen.PutInteger("Drucken/RandOben", value)
        End Set
    End Property
    Friend Property DruckenRandUnten As Integer
        Get
            Return Einstellungen.GetInteger("Drucken/RandUnten", -1)
        End Get
        Set(value As Integer)
            Einstellungen.PutInteger("Drucken/RandUnten", value)
        End Set
    End Property
    Friend Property DruckenQuer As Boolean
        Get
            Return Einstellungen.GetBoolean("Drucken/Quer", False)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("Drucken/Quer", value)
        End Set
    End Property
    Friend Property DruckenPaperSize As Integer
        Get
            Return Einstellungen.GetInteger("Drucken/PaperSize", -1)
        End Get
        Set(value As Integer)
            Einstellungen.PutInteger("Drucken/PaperSize", value)
        End Set
    End Property
    Friend Property DruckenPaperSource As Integer
        Get
            Return Einstellungen.GetInteger("Drucken/PaperSource", -1)
        End Get
        Set(value As Integer)
            Einstellungen.PutInteger("Drucken/PaperSource", value)
        End Set
    End Property

    ''' <summary>
    ''' The font is stored as text produced by the Font TypeConverter with the invariant culture. An
    ''' empty or unreadable value gives Arial 11 regular, and each read creates a new Font object.
    ''' </summary>
    Friend Property DruckenFont As Font
        Get
            Dim val As String = Einstellungen.GetString("Drucken/Font", "")
            If val.Length = 0 Then Return New Font("Arial", 11, FontStyle.Regular)

            Dim tc As TypeConverter = TypeDescriptor.GetConverter(GetType(Font))
            Try
                Return DirectCast(tc.ConvertFromString(Nothing, CultureInfo.InvariantCulture, val), Font)
            Catch
                'Any error and we just use the default value
                Return New Font("Arial", 11, FontStyle.Regular)
            End Try
        End Get
        Set(value As Font)
            Dim tc As TypeConverter = TypeDescriptor.GetConverter(GetType(Font))
            Einstellungen.PutString("Drucken/Font", tc.ConvertToString(Nothing, CultureInfo.InvariantCulture, value))
        End Set
    End Property

#End Region

#Region "Einstellungen Kochbuch allgemein"
    ''' <summary>
    ''' Defaults to 8.25; only imported values are clamped to 5 to 25.
    ''' </summary>
    Friend Property KochbuchSchriftGröße As Double
        Get
            Return Einstellungen.GetDouble("/UI/SchriftGröße", 8.25)
        End Get
        Set(value As Double)
            Einstellungen.PutDouble("/UI/SchriftGröße", value)
        End Set
    End Property

    Friend Property PositionSpeichern As Boolean
        Get
            Return Einstellungen.GetBoolean("/UI/PositionSpeichern", False)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/UI/PositionSpeichern", value)
        End Set
    End Property

    Friend Property LetztesRezeptAuswählen As Integer
        Get                            '-1 ganz normal; 0-x Rezept mit dem Index auswählen
            Return Einstellungen.GetInteger("/UI/LetztesRezeptAuswählen", -1)
        End Get
        Set(value As Integer)
            Einstellungen.PutInteger("/UI/LetztesRezeptAuswählen", value)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to -1 when no value has been stored.
    ''' </summary>
    Public Property LetzteKategorieAuswählen As Integer
        Get
            Return Einstellungen.GetInteger("/UI/LetzteKategorieAuswählen", -1)
        End Get
        Set(value As Integer)
            Einstellungen.PutInteger("/UI/LetzteKategorieAuswählen", value)
        End Set
    End Property

    Friend Property ErsteKategorieAuswählen As Boolean
        Get
            Return Einstellungen.GetBoolean("/UI/ErsteKategorieAuswählen", True)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/UI/ErsteKategorieAuswählen", value)
        End Set
    End Property

    ''' <summary>
    ''' Intro and Sonderzeichen both default to True and are imported from version 6 of the old
    ''' file.
    ''' </summary>
    Friend Property Intro As Boolean
        Get
            Return Einstellungen.GetBoolean("/UI/Intro", True)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/UI/Intro", value)
        End Set
    End Property

    Friend Property Sonderzeichen As Boolean
        Get
            Return Einstellungen.GetBoolean("/UI/SonderzeichenUmwandeln", True)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/UI/SonderzeichenUmwandeln", value)
        End Set
    End Property

    Friend Property BilderÜbersichtZoom As Integer
        Get
            ' Defaults to 200 when no value has been stored.
            Return Einstellungen.GetInteger("/UI/BilderÜbersicht/Zoom", 200)
        End Get
        Set(value As Integer)
            Einstellungen.PutInteger("/UI/BilderÜbersicht/Zoom", value)
        End Set
    End Property
#End Region

#Region "Importeinstellungen"
    Friend Property RKMMKategorienImportieren As Boolean
        Get
            Return Einstellungen.GetBoolean("/Allgemein/RKMMKategorienImportieren", True)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/Allgemein/RKMMKategorienImportieren", value)
        End Set
    End Property
#End Region

#Region "Exporteinstellungen"
    Friend Property ExportLetztePfadeREZE() As ICollection(Of String)
        Get
            ' Returns the values of every key below the prefix, as numbered by SaveLetztePfade;
            ' the order is whatever order GetAll returns.
            Return Einstellungen.GetAll(Of String)("/Export/REZE/Pfade/").Values
        End Get
        Set(value As ICollection(Of String))
            SaveLetztePfade("REZE", value)
        End Set
    End Property
    Friend Property ExportLetztePfadeRTF() As ICollection(Of String)
        Get
            Return Einstellungen.GetAll(Of String)("/Export/RTF/Pfade/").Values
        End Get
        Set(value As ICollection(Of String))
            SaveLetztePfade("RTF", value)
        End Set
    End Property
    Friend Property ExportLetztePfadeHTML() As ICollection(Of String)
        Get
            Return Einstellungen.GetAll(Of String)("/Export/HTML/Pfade/").Values
        End Get
        Set(value As ICollection(Of String))
            SaveLetztePfade("HTML", value)
        End Set
    End Property
    Friend Property ExportLetztePfadeLatex() As ICollection(Of String)
        Get
            Return Einstellungen.GetAll(Of String)("/Export/Latex/Pfade/").Values
        End Get
        Set(value As ICollection(Of String))
            SaveLetztePfade("Latex", value)
        End Set
    End Property

    ''' <summary>
    ''' Replaces the stored path list of one export type with at most five entries under the keys 0
    ''' to 4, e.g. seven paths keep only the first five in enumeration order.
    ''' </summary>
    Private Sub SaveLetztePfade(type As String, paths As ICollection(Of String))
        Dim i = 0
        ' Removing the old entries first stops a shorter new list from leaving older,
        ' higher-numbered paths behind.
        Einstellungen.RemoveKey("/Export/" & type & "/Pfade/", True)
        For Each pfad In paths
            Einstellungen.PutString("/Export/" & type & "/Pfade/" & i, pfad)
            i += 1
            If i = 5 Then Exit For
        Next
    End Sub
#End Region

#Region "Synchronisationseinstellungen"
    Friend Delegate Sub SyncEnabledChangedEventHandler(enabled As Boolean)

    Friend Event SyncEnabledChanged As SyncEnabledChangedEventHandler

    ''' <summary>
    ''' Defaults to False. The setter raises SyncEnabledChanged with the new value on every
    ''' assignment.
    ''' </summary>
    Friend Property SyncEnabled As Boolean
        Get
            Return Einstellungen.GetBoolean("/Sync/Enabled", False)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/Sync/Enabled", value)
            RaiseEvent SyncEnabledChanged(value)
        End Set
    End Property

    Friend Property SyncInfoAnzahl As Integer
        Get
            Return Einstellungen.GetInteger("/Sync/InfoAnzahl", 0)
        End Get
        Set(value As Integer)
            Einstellungen.PutInteger("/Sync/InfoAnzahl", value)
        End Set
    End Property

    Friend Property HideSyncroHinweis As Boolean
        Get
            Return Einstellungen.GetBoolean("/Sync/Hide", False)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/Sync/Hide", value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other dates, this one is stored and returned without UTC conversion; the default
    ''' is New Date(0).
    ''' </summary>
    Friend Property SyncLetzterAbgelaufenHinweis As Date
        Get
            Return Einstellungen.GetDateTime("/Sync/LetzterAbgelaufenHinweis", New Date(0))
        End Get
        Set(value As Date)
            Einstellungen.PutDateTime("/Sync/LetzterAbgelaufenHinweis", value)
        End Set
    End Property
#End Region

#Region "Adventseinstellungen"
    Friend Property Advent As Integer
        Get
            ' "/Advent" holds its own integer while also being the parent of "/Advent/Hide".
            Return Einstellungen.GetInteger("/Advent", 0)
        End Get
        Set(value As Integer)
            Einstellungen.PutInteger("/Advent", value)
        End Set
    End Property

    Friend Property HideAdvent As Boolean
        Get
            Return Einstellungen.GetBoolean("/Advent/Hide", False)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/Advent/Hide", value)
        End Set
    End Property
#End Region

#Region "Einstellungen zur Weboberfläche"
    Friend Property WiederSchreibgeschütztÖffnen As Boolean
        Get
            Return Einstellungen.GetBoolean("/WiederSchreibgeschütztÖffnen", False)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/WiederSchreibgeschütztÖffnen", value)
        End Set
    End Property
    Friend Property SchreibgeschütztGeschlossen As Boolean
        Get
            Return Einstellungen.GetBoolean("/SchreibgeschütztGeschlossen", False)
        End Get
        Set(value As Boolean)
            Einstellungen.PutBoolean("/SchreibgeschütztGeschlossen", value)
        End Set
    End Property
#End Region

#Region "Einstellungen Kochbuch-Rezeption"
    ''' <summary>
    ''' Gibt den Pfad des letzen Ordners zurück in welchem ein Rezeptbild ausgesucht wurde
    ''' </summary>
    Friend Property LetzterBilderOrdner As String
        Get
            ' When the key is missing, the default is the full path of the user's Pictures folder.
            Return Einstellungen.GetString("/LetzterBilderOrdner", IO.Path.GetFullPath(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)))
        End Get
        Set(value As String)
            Einstellungen.PutString("/LetzterBilderOrdner", value)
        End Set
    End Property
#End Region

#Region "Einstellungen Update"
    Public Property CurrentReleaseChannel As String
        Get
            ' When no channel is stored, the default is the first entry of
            ' ProgrammUpdate.ReleaseChannels.
            Return Einstellungen.GetString("/Update/CurrentReleaseChannel", ProgrammUpdate.ReleaseChannels(0))
        End Get
        Set(value As String)
            Einstellungen.PutString("/Update/CurrentReleaseChannel", value)
        End Set
    End Property

#End Region

End Class
