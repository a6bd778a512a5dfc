Imports System.IO
Imports ValdaVio.Kochbuch
Imports ValdaVio.KochbuchLib
Imports ValdaVio.UpdateLib
Imports Xunit

''' <summary>
''' Start, settings, update, intro, options and exit of the main window.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub J01_J13_StartLegtKochbuchAnUndEndeBehältDieSitzung()
        Dim ordner = Starten()
        ' Both settings are set before the first window is built and closed, so that window's
        ' close can write Position.pos and the second window can restore from it.
        mdlKochbuch.Einstellungen.PositionSpeichern = True
        mdlKochbuch.Einstellungen.LetztesRezeptAuswählen = 0
        Dim key As Integer
        Using fenster = Hauptfenster()
            Assert.True(File.Exists(Path.Combine(ordner, "Rezepte.rez")))
            Dim kategorien = Feld(Of ComboBox)(fenster, "cmbKategorien")
            Assert.Equal("Alle Rezepte", kategorien.Items(0))
            Assert.Equal("Vorspeisen", kategorien.Items(1).ToString)
            Assert.True(Feld(Of MenuStrip)(fenster, "mnsKochbuch").Enabled)
            ' Index 2 is the entry after "Vorspeisen", so a correct restore can't be confused with
            ' the defaults 0 or 1.
            kategorien.SelectedIndex = 2
            Klicken(fenster, "cmdNeu_Click")
            ' The key of the recipe shown after New is kept, because the second window must show
            ' exactly this recipe again.
            key = Feld(Of RecipeView)(fenster, "recipeView").RecipeKey
            ' The window is closed, not just disposed, and Position.pos is checked only after the
            ' Using block ends.
            fenster.Close()
        End Using
        ' Position.pos sits in the same folder as Rezepte.rez.
        Assert.True(File.Exists(Path.Combine(ordner, "Position.pos")))
        ' The next start selects the recipe and category shown last.
        Using fenster = Hauptfenster()
            Assert.Equal(key, Feld(Of RecipeView)(fenster, "recipeView").RecipeKey)
            Assert.Equal(2, Feld(Of ComboBox)(fenster, "cmbKategorien").SelectedIndex)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J02_PortableLegtAllesNebenDasProgramm()
        Dim ordner = Starten()
        ' With the same folder given for both arguments, the expected paths lie directly in it;
        ' the picture path ends with a directory separator, e.g. ordner/RezepteBilder/.
        Dim einstellungen As New clsEinstellungen(ordner, ordner)
        Assert.Equal(Path.Combine(ordner, "Rezepte.rez"), einstellungen.KochbuchDateiPfad)
        Assert.Equal(Path.Combine(ordner, "RezepteBilder") & Path.DirectorySeparatorChar, einstellungen.KochbuchBilderPfad)
        ' UpdateEnabled is cleared before the window is built; Available False means the menu item
        ' is not shown at all, not merely disabled.
        mdlKochbuch.UpdateEnabled = False
        Using fenster = Hauptfenster()
            Assert.False(Feld(Of ToolStripMenuItem)(fenster, "UpdateSuchenToolStripMenuItem").Available)
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J01_AlteEinstellungenBringenIhrePfadeMit()
        ' Starten is called only for its setup; the old settings file goes into a separate fresh
        ' folder.
        Starten()
        Dim ordner = NeuerOrdner()
        ' The sixth to ninth lines are absolute paths under /daten; the asserts show that only
        ' their last part is kept and re-rooted in the folder given to clsEinstellungen.
        File.WriteAllLines(Path.Combine(ordner, "Settings.txt"), {"4", "False", "German", "01.12.2026 10:00:00", "01.12.2026 10:00:00",
            "/daten/Meine.rez", "/daten/Meine.mnu", "/daten/MeineBilder/", "/daten/MeineSicherung/", "True", "True", "True", "True", "0", "False", "6,5", "6,5", "10"})
        Dim einstellungen As New clsEinstellungen(ordner, ordner)
        ' "/daten/Meine.rez" becomes ordner/Meine.rez, and "/daten/MeineSicherung/" becomes
        ' ordner/MeineSicherung/ with a trailing separator.
        Assert.Equal(Path.Combine(ordner, "Meine.rez"), einstellungen.KochbuchDateiPfad)
        Assert.Equal(Path.Combine(ordner, "MeineSicherung") & Path.DirectorySeparatorChar, einstellungen.KochbuchBackupPfad)
    End Sub

    <Fact>
    Public Sub J06_MitgelieferteBeispielkochbücherLassenSichLaden()
        For Each sprache In {"German", "English"}
            ' The shipped cookbooks are read from Rezepte/<language> below the test binaries'
            ' folder, one folder per language.
            Dim ordner = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rezepte", sprache)
            Dim manager As New KochbuchManager(Path.Combine(ordner, "Rezepte.rez"), Path.Combine(ordner, "Menüs.mnu"), "", "", "")
            manager.LoadFiles(True)
            Assert.Equal(3, manager.Data.Rezepte.Count)
            Assert.Equal(1, manager.Data.Menüs.Count)
            ' SelectMany flattens every recipe's category keys and Distinct drops repeats, so
            ' three different categories must be in use.
            Assert.Equal(3, manager.Data.Rezepte.Values.SelectMany(Function(r) r.Kategorien).Distinct.Count)
        Next
    End Sub

    <Fact>
    Public Sub J07_IntroSchließtSichNachDreiSekunden()
        Starten()
        ' Intro is set before the window is built, so the intro form exists and is visible as soon
        ' as the window does.
        mdlKochbuch.Einstellungen.Intro = True
        Using fenster = Hauptfenster()
            Dim intro = Feld(Of formIntro)(fenster, "frmIntro")
            Assert.True(intro.Visible)
            ' WartenBis must return True, meaning the intro hid within its wait.
            Assert.True(WartenBis(Function() Not intro.Visible))
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J39_J102_J104_J105_OptionenSpracheSchriftgrößeVoreinstellungen()
        Starten()
        Using fenster = Hauptfenster()
            ' The options form gets the same settings object the main window uses, so a change can
            ' reach the window while the dialog is still open.
            Using optionen As New frmOptionen(mdlKochbuch.Einstellungen)
                optionen.Show(fenster)
                Dim sprachen = Feld(Of ComboBox)(optionen, "cmbProgrammSprache")
                ' FindString returns the first item starting with "English"; if none matched it
                ' would return -1 and clear the selection.
                sprachen.SelectedIndex = sprachen.FindString("English")
                Feld(Of TextBox)(optionen, "txtSchriftGröße").Text = "12"
                ' Setting Text raises no validation without a focus change, so the Validated
                ' handler is called directly; the recipe view's font is checked before OK, so the
                ' size must apply at once.
                Klicken(optionen, "txtSchriftGröße_Validated")
                Assert.Equal(12.0F, Feld(Of TextBox)(Feld(Of RecipeView)(fenster, "recipeView"), "txtZutaten").Font.Size)
                ' The language and the stored font size are checked only after OK has been
                ' clicked.
                Klicken(optionen, "cmdOk_Click")
            End Using
            Assert.Equal("English", mdlKochbuch.Einstellungen.ProgrammSprache)
            ' Replace drops the mnemonic ampersand from the menu caption.
            Assert.Equal("File", Feld(Of ToolStripMenuItem)(fenster, "mnuDatei").Text.Replace("&", ""))
            Assert.Equal(12.0, mdlKochbuch.Einstellungen.KochbuchSchriftGröße)
            Using optionen As New frmOptionen(mdlKochbuch.Einstellungen)
                ' This second options form is never shown; the defaults button must reset the box
                ' to a freshly constructed clsEinstellungen's font size, compared as text.
                Klicken(optionen, "cmdVoreinstellungen_Click")
                Assert.Equal(New clsEinstellungen().KochbuchSchriftGröße.ToString, Feld(Of TextBox)(optionen, "txtSchriftGröße").Text)
            End Using
            fenster.Close()
        End Using
    End Sub

    <Fact>
    Public Sub J43_J44_J45_J46_J47_J106_SeitenMailUndOrdnerGehenAnDenBrowser()
        Dim ordner = Starten()
        ' Öffnet runs an action and returns, read from log, what that action handed to the
        ' browser.
        Dim log = BrowserStandIn(ordner)
        ' All four forms live in one Using statement and are disposed together when it ends.
        Using fenster = Hauptfenster(), info As New frmInfo, spenden As New frmSpenden, optionen As New frmOptionen(mdlKochbuch.Einstellungen)
            Assert.Equal("Version 4.0.0.0", Feld(Of Label)(info, "LabelVersion").Text)
            Assert.Equal("Copyright © Anna und Ben Beispiel", Feld(Of Label)(info, "LabelCopyright").Text)
            Assert.Equal("https://www.rezeptseite.example/xx/kochbuch/releasenotes", Öffnet(log, Sub() Klicken(fenster, "ReleasenotesToolStripMenuItem_Click")))
            ' The link handlers get the form itself as sender and Nothing as event arguments, so
            ' they pass only if they never read e.
            Assert.Equal("https://www.spendenseite.example/spenden/kochbuch", Öffnet(log, Sub() Aufrufen(spenden, "lnkPayPal_LinkClicked", spenden, Nothing)))
            Assert.Equal("mailto:kochbuch@rezepte-seite.example", Öffnet(log, Sub() Aufrufen(info, "lblMail_LinkClicked", info, Nothing)))
            Assert.Equal("https://www.rezepte-seite.example/xx/kochbuch/", Öffnet(log, Sub() Aufrufen(info, "lblHomepage_LinkClicked", info, Nothing)))
            Assert.Equal("https://www.rezepte-seite.example/xx/translation/", Öffnet(log, Sub() Aufrufen(info, "lnkÜbersetzen_LinkClicked", info, Nothing)))
            Assert.Equal("https://www.translate-help.example/xx/translation/", Öffnet(log, Sub() Aufrufen(optionen, "lnkÜbersetzen_LinkClicked", optionen, Nothing)))
            ' The save-location button opens the folder that Starten returned.
            Assert.Equal(ordner, Öffnet(log, Sub() Klicken(optionen, "cmdSpeicherung_Click")))
            fenster.Close()
        End Using
    End Sub
End Class
