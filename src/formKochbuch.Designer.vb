Partial Class formKochbuch
    Inherits System.Windows.Forms.Form

    'WICHTIG: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.mnsKochbuch = New System.Windows.Forms.MenuStrip()
        Me.mnuDatei = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDateiSpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDateiSchreibgeschütztGeöffnet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExtrasImportieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExtrasExportieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportREZE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportRTF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportHTML = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportLaTeX = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDateiRezeptablageExportieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDateiExportAblageREZE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDateiExportAblageRTF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDateiExportAblageHTM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDateiExportAblageLatex = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDateiSynchronisieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDateiEnde = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBearbeitenRückgängig = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBearbeitenWiederholen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBearbeitenKategorienBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBearbeitenNeu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBearbeitenLöschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBearbeitenVerschieben = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBearbeitenSuchen = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchnellsucheToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRezeptablage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRezeptablageHinzufügen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRezeptablageBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRezeptablageLeeren = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRezeptablageDrucken = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRezeptablageExportieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportAblageREZE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportAblageRTF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportAblageHTM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportAblageLatex = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDrucken = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDruckenAusgewählte = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDruckenRezeptablage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExtras = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExtrasMenüs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExtrasOptionen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHilfeHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.UpdateSuchenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateHistoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReleasenotesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.SpendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHilfeInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGespeichert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSuchenLos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSuchenText = New ValdaVio.Kochbuch.ToolStripTextBoxHint()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ofdÖffnen = New System.Windows.Forms.OpenFileDialog()
        Me.tlpKochbuch = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrGespeichert = New System.Windows.Forms.Timer(Me.components)
        Me.SuchenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrRezeptAuswahl = New System.Windows.Forms.Timer(Me.components)
        Me.lstQuicksearch = New System.Windows.Forms.ListBox()
        Me.tmrEndQuicksearch = New System.Windows.Forms.Timer(Me.components)
        Me.spcKochbuch = New ValdaVio.Kochbuch.HighlightSplitContainer()
        Me.fraNavigation = New System.Windows.Forms.GroupBox()
        Me.tlpNavigation = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpNeuLöschen = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdNeu = New System.Windows.Forms.Button()
        Me.cmdLöschen = New System.Windows.Forms.Button()
        Me.lsvRezepte = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsRezept = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnRezeptDuplizieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbKategorien = New System.Windows.Forms.ComboBox()
        Me.lblKategorienBearbeiten = New System.Windows.Forms.LinkLabel()
        Me.tlbKonfliktLösen = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdKonfliktLösen = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.fraRezept = New System.Windows.Forms.GroupBox()
        Me.tlpRecipe = New System.Windows.Forms.TableLayoutPanel()
        Me.recipeView = New ValdaVio.Kochbuch.RecipeView()
        Me.cmdZuRezeptablageHinzufügen = New System.Windows.Forms.Button()
        Me.cmdRezeptDrucken = New System.Windows.Forms.Button()
        Me.lblRezeptablageHinzugefügt = New System.Windows.Forms.Label()
        Me.ovlUpdate = New ValdaVio.UpdateLib.OverlayUi()
        Me.PopupDeleted = New ValdaVio.Kochbuch.Popup()
        Me.mnsKochbuch.SuspendLayout()
        CType(Me.spcKochbuch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcKochbuch.Panel1.SuspendLayout()
        Me.spcKochbuch.Panel2.SuspendLayout()
        Me.spcKochbuch.SuspendLayout()
        Me.fraNavigation.SuspendLayout()
        Me.tlpNavigation.SuspendLayout()
        Me.tlpNeuLöschen.SuspendLayout()
        Me.cmsRezept.SuspendLayout()
        Me.tlbKonfliktLösen.SuspendLayout()
        Me.fraRezept.SuspendLayout()
        Me.tlpRecipe.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnsKochbuch
        '
        Me.mnsKochbuch.Enabled = False
        Me.mnsKochbuch.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDatei, Me.mnuBearbeiten, Me.mnuRezeptablage, Me.mnuDrucken, Me.mnuExtras, Me.mnuHilfe, Me.mnuGespeichert, Me.mnuSuchenLos, Me.mnuSuchenText})
        Me.mnsKochbuch.Location = New System.Drawing.Point(0, 0)
        Me.mnsKochbuch.Name = "mnsKochbuch"
        Me.mnsKochbuch.Padding = New System.Windows.Forms.Padding(6, 1, 0, 2)
        Me.mnsKochbuch.ShowItemToolTips = True
        Me.mnsKochbuch.Size = New System.Drawing.Size(918, 26)
        Me.mnsKochbuch.TabIndex = 1
        Me.mnsKochbuch.Text = "MenuStrip1"
        '
        'mnuDatei
        '
        Me.mnuDatei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDateiSpeichern, Me.mnuDateiSchreibgeschütztGeöffnet, Me.ToolStripSeparator5, Me.mnuExtrasImportieren, Me.mnuExtrasExportieren, Me.mnuDateiRezeptablageExportieren, Me.mnuDateiSynchronisieren, Me.ToolStripSeparator6, Me.mnuDateiEnde})
        Me.mnuDatei.Name = "mnuDatei"
        Me.mnuDatei.Size = New System.Drawing.Size(46, 23)
        Me.mnuDatei.Tag = "mnuDatei"
        Me.mnuDatei.Text = "&Datei"
        '
        'mnuDateiSpeichern
        '
        Me.mnuDateiSpeichern.Image = My.Resources.Resources.DISK04
        Me.mnuDateiSpeichern.Name = "mnuDateiSpeichern"
        Me.mnuDateiSpeichern.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuDateiSpeichern.Size = New System.Drawing.Size(252, 22)
        Me.mnuDateiSpeichern.Tag = "mnuSpeichern"
        Me.mnuDateiSpeichern.Text = "&Speichern"
        '
        'mnuDateiSchreibgeschütztGeöffnet
        '
        Me.mnuDateiSchreibgeschütztGeöffnet.Name = "mnuDateiSchreibgeschütztGeöffnet"
        Me.mnuDateiSchreibgeschütztGeöffnet.Size = New System.Drawing.Size(252, 22)
        Me.mnuDateiSchreibgeschütztGeöffnet.Tag = "mnuSchreibgeschützt"
        Me.mnuDateiSchreibgeschütztGeöffnet.Text = "Schreibgeschützt öffnen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(249, 6)
        '
        'mnuExtrasImportieren
        '
        Me.mnuExtrasImportieren.Name = "mnuExtrasImportieren"
        Me.mnuExtrasImportieren.Size = New System.Drawing.Size(252, 22)
        Me.mnuExtrasImportieren.Tag = "mnuImportieren"
        Me.mnuExtrasImportieren.Text = "&Importieren"
        '
        'mnuExtrasExportieren
        '
        Me.mnuExtrasExportieren.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportREZE, Me.mnuExportRTF, Me.mnuExportHTML, Me.mnuExportLaTeX})
        Me.mnuExtrasExportieren.Name = "mnuExtrasExportieren"
        Me.mnuExtrasExportieren.Size = New System.Drawing.Size(252, 22)
        Me.mnuExtrasExportieren.Tag = "mnuExportieren"
        Me.mnuExtrasExportieren.Text = "&Exportieren als"
        '
        'mnuExportREZE
        '
        Me.mnuExportREZE.Name = "mnuExportREZE"
        Me.mnuExportREZE.Size = New System.Drawing.Size(246, 22)
        Me.mnuExportREZE.Tag = "ExportKochbuchDatei"
        Me.mnuExportREZE.Text = "Kochbuchexportdatei (.reze, .zip)"
        Me.mnuExportREZE.ToolTipText = "Kann wieder importiert werden."
        '
        'mnuExportRTF
        '
        Me.mnuExportRTF.Name = "mnuExportRTF"
        Me.mnuExportRTF.Size = New System.Drawing.Size(246, 22)
        Me.mnuExportRTF.Tag = "ExportRTF"
        Me.mnuExportRTF.Text = "Formatierte Textdatei (.rtf) "
        Me.mnuExportRTF.ToolTipText = "Kann mit Word/OpenOffice bearbeitet werden."
        '
        'mnuExportHTML
        '
        Me.mnuExportHTML.Name = "mnuExportHTML"
        Me.mnuExportHTML.Size = New System.Drawing.Size(246, 22)
        Me.mnuExportHTML.Tag = "ExportWebseite"
        Me.mnuExportHTML.Text = "HTML Webseite (.htm)"
        Me.mnuExportHTML.ToolTipText = "Zum Veröffentlichen im Internet"
        '
        'mnuExportLaTeX
        '
        Me.mnuExportLaTeX.Name = "mnuExportLaTeX"
        Me.mnuExportLaTeX.Size = New System.Drawing.Size(246, 22)
        Me.mnuExportLaTeX.Tag = "ExportLatex"
        Me.mnuExportLaTeX.Text = "LaTeX Datei (.tex)"
        '
        'mnuDateiRezeptablageExportieren
        '
        Me.mnuDateiRezeptablageExportieren.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDateiExportAblageREZE, Me.mnuDateiExportAblageRTF, Me.mnuDateiExportAblageHTM, Me.mnuDateiExportAblageLatex})
        Me.mnuDateiRezeptablageExportieren.Name = "mnuDateiRezeptablageExportieren"
        Me.mnuDateiRezeptablageExportieren.Size = New System.Drawing.Size(252, 22)
        Me.mnuDateiRezeptablageExportieren.Tag = "mnuRezepteDrucklisteExportieren"
        Me.mnuDateiRezeptablageExportieren.Text = "Rezepte der Druckliste exportieren"
        '
        'mnuDateiExportAblageREZE
        '
        Me.mnuDateiExportAblageREZE.Name = "mnuDateiExportAblageREZE"
        Me.mnuDateiExportAblageREZE.Size = New System.Drawing.Size(246, 22)
        Me.mnuDateiExportAblageREZE.Tag = "ExportKochbuchDatei"
        Me.mnuDateiExportAblageREZE.Text = "Kochbuchexportdatei (.reze, .zip)"
        Me.mnuDateiExportAblageREZE.ToolTipText = "Kann wieder importiert werden."
        '
        'mnuDateiExportAblageRTF
        '
        Me.mnuDateiExportAblageRTF.Name = "mnuDateiExportAblageRTF"
        Me.mnuDateiExportAblageRTF.Size = New System.Drawing.Size(246, 22)
        Me.mnuDateiExportAblageRTF.Tag = "ExportRTF"
        Me.mnuDateiExportAblageRTF.Text = "Formatierte Textdatei (.rtf) "
        Me.mnuDateiExportAblageRTF.ToolTipText = "Kann mit Word/OpenOffice bearbeitet werden."
        '
        'mnuDateiExportAblageHTM
        '
        Me.mnuDateiExportAblageHTM.Name = "mnuDateiExportAblageHTM"
        Me.mnuDateiExportAblageHTM.Size = New System.Drawing.Size(246, 22)
        Me.mnuDateiExportAblageHTM.Tag = "ExportWebseite"
        Me.mnuDateiExportAblageHTM.Text = "HTML Webseite (.htm)"
        Me.mnuDateiExportAblageHTM.ToolTipText = "Zum Veröffentlichen im Internet"
        '
        'mnuDateiExportAblageLatex
        '
        Me.mnuDateiExportAblageLatex.Name = "mnuDateiExportAblageLatex"
        Me.mnuDateiExportAblageLatex.Size = New System.Drawing.Size(246, 22)
        Me.mnuDateiExportAblageLatex.Tag = "ExportLatex"
        Me.mnuDateiExportAblageLatex.Text = "LaTeX Datei (.tex)"
        '
        'mnuDateiSynchronisieren
        '
        Me.mnuDateiSynchronisieren.Name = "mnuDateiSynchronisieren"
        Me.mnuDateiSynchronisieren.Size = New System.Drawing.Size(252, 22)
        Me.mnuDateiSynchronisieren.Tag = "Synchronisieren"
        Me.mnuDateiSynchronisieren.Text = "Synchronisieren..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(249, 6)
        '
        'mnuDateiEnde
        '
        Me.mnuDateiEnde.Name = "mnuDateiEnde"
        Me.mnuDateiEnde.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.mnuDateiEnde.Size = New System.Drawing.Size(252, 22)
        Me.mnuDateiEnde.Tag = "mnuEnde"
        Me.mnuDateiEnde.Text = "&Ende"
        '
        'mnuBearbeiten
        '
        Me.mnuBearbeiten.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBearbeitenRückgängig, Me.mnuBearbeitenWiederholen, Me.ToolStripSeparator7, Me.mnuBearbeitenKategorienBearbeiten, Me.ToolStripMenuItem2, Me.mnuBearbeitenNeu, Me.mnuBearbeitenLöschen, Me.mnuBearbeitenVerschieben, Me.ToolStripSeparator2, Me.mnuBearbeitenSuchen, Me.SchnellsucheToolStripMenuItem})
        Me.mnuBearbeiten.Name = "mnuBearbeiten"
        Me.mnuBearbeiten.Size = New System.Drawing.Size(75, 23)
        Me.mnuBearbeiten.Tag = "mnuBearbeiten"
        Me.mnuBearbeiten.Text = "B&earbeiten"
        '
        'mnuBearbeitenRückgängig
        '
        Me.mnuBearbeitenRückgängig.Enabled = False
        Me.mnuBearbeitenRückgängig.Name = "mnuBearbeitenRückgängig"
        Me.mnuBearbeitenRückgängig.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.mnuBearbeitenRückgängig.Size = New System.Drawing.Size(280, 22)
        Me.mnuBearbeitenRückgängig.Tag = "Rückgängig"
        Me.mnuBearbeitenRückgängig.Text = "Rückgängig"
        '
        'mnuBearbeitenWiederholen
        '
        Me.mnuBearbeitenWiederholen.Enabled = False
        Me.mnuBearbeitenWiederholen.Name = "mnuBearbeitenWiederholen"
        Me.mnuBearbeitenWiederholen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.mnuBearbeitenWiederholen.Size = New System.Drawing.Size(280, 22)
        Me.mnuBearbeitenWiederholen.Tag = "Wiederholen"
        Me.mnuBearbeitenWiederholen.Text = "Wiederholen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(277, 6)
        '
        'mnuBearbeitenKategorienBearbeiten
        '
        Me.mnuBearbeitenKategorienBearbeiten.Name = "mnuBearbeitenKategorienBearbeiten"
        Me.mnuBearbeitenKategorienBearbeiten.Size = New System.Drawing.Size(280, 22)
        Me.mnuBearbeitenKategorienBearbeiten.Tag = "mnuKategorienBearbeiten"
        Me.mnuBearbeitenKategorienBearbeiten.Text = "Kategorien &bearbeiten"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(277, 6)
        '
        'mnuBearbeitenNeu
        '
        Me.mnuBearbeitenNeu.Enabled = False
        Me.mnuBearbeitenNeu.Name = "mnuBearbeitenNeu"
        Me.mnuBearbeitenNeu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuBearbeitenNeu.Size = New System.Drawing.Size(280, 22)
        Me.mnuBearbeitenNeu.Tag = "mnuNeu"
        Me.mnuBearbeitenNeu.Text = "&Neues Rezept"
        '
        'mnuBearbeitenLöschen
        '
        Me.mnuBearbeitenLöschen.Enabled = False
        Me.mnuBearbeitenLöschen.Name = "mnuBearbeitenLöschen"
        Me.mnuBearbeitenLöschen.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.mnuBearbeitenLöschen.Size = New System.Drawing.Size(280, 22)
        Me.mnuBearbeitenLöschen.Tag = "mnuLöschen"
        Me.mnuBearbeitenLöschen.Text = "Rezept &löschen"
        '
        'mnuBearbeitenVerschieben
        '
        Me.mnuBearbeitenVerschieben.Enabled = False
        Me.mnuBearbeitenVerschieben.Name = "mnuBearbeitenVerschieben"
        Me.mnuBearbeitenVerschieben.Size = New System.Drawing.Size(280, 22)
        Me.mnuBearbeitenVerschieben.Tag = "mnuVerschieben"
        Me.mnuBearbeitenVerschieben.Text = "Rezept in andere Kategorie &verschieben"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(277, 6)
        '
        'mnuBearbeitenSuchen
        '
        Me.mnuBearbeitenSuchen.Name = "mnuBearbeitenSuchen"
        Me.mnuBearbeitenSuchen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuBearbeitenSuchen.Size = New System.Drawing.Size(280, 22)
        Me.mnuBearbeitenSuchen.Tag = "mnuSuchen"
        Me.mnuBearbeitenSuchen.Text = "&Suchen"
        '
        'SchnellsucheToolStripMenuItem
        '
        Me.SchnellsucheToolStripMenuItem.Name = "SchnellsucheToolStripMenuItem"
        Me.SchnellsucheToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.SchnellsucheToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.SchnellsucheToolStripMenuItem.Tag = "Schnellsuche"
        Me.SchnellsucheToolStripMenuItem.Text = "Schnellsuche"
        '
        'mnuRezeptablage
        '
        Me.mnuRezeptablage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRezeptablageHinzufügen, Me.mnuRezeptablageBearbeiten, Me.mnuRezeptablageLeeren, Me.ToolStripSeparator3, Me.mnuRezeptablageDrucken, Me.mnuRezeptablageExportieren})
        Me.mnuRezeptablage.Name = "mnuRezeptablage"
        Me.mnuRezeptablage.Size = New System.Drawing.Size(89, 23)
        Me.mnuRezeptablage.Tag = "mnuRezeptablage"
        Me.mnuRezeptablage.Text = "&Rezeptablage"
        '
        'mnuRezeptablageHinzufügen
        '
        Me.mnuRezeptablageHinzufügen.Enabled = False
        Me.mnuRezeptablageHinzufügen.Name = "mnuRezeptablageHinzufügen"
        Me.mnuRezeptablageHinzufügen.Size = New System.Drawing.Size(289, 22)
        Me.mnuRezeptablageHinzufügen.Tag = "mnuDrucklisteHinzufügen"
        Me.mnuRezeptablageHinzufügen.Text = "Zu Druckliste &hinzufügen"
        '
        'mnuRezeptablageBearbeiten
        '
        Me.mnuRezeptablageBearbeiten.Enabled = False
        Me.mnuRezeptablageBearbeiten.Name = "mnuRezeptablageBearbeiten"
        Me.mnuRezeptablageBearbeiten.Size = New System.Drawing.Size(289, 22)
        Me.mnuRezeptablageBearbeiten.Tag = "mnuDrucklisteBearbeiten"
        Me.mnuRezeptablageBearbeiten.Text = "Druckliste &bearbeiten"
        '
        'mnuRezeptablageLeeren
        '
        Me.mnuRezeptablageLeeren.Enabled = False
        Me.mnuRezeptablageLeeren.Name = "mnuRezeptablageLeeren"
        Me.mnuRezeptablageLeeren.Size = New System.Drawing.Size(289, 22)
        Me.mnuRezeptablageLeeren.Tag = "mnuDrucklisteLeeren"
        Me.mnuRezeptablageLeeren.Text = "Druckliste &leeren"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(286, 6)
        '
        'mnuRezeptablageDrucken
        '
        Me.mnuRezeptablageDrucken.Enabled = False
        Me.mnuRezeptablageDrucken.Name = "mnuRezeptablageDrucken"
        Me.mnuRezeptablageDrucken.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuRezeptablageDrucken.Size = New System.Drawing.Size(289, 22)
        Me.mnuRezeptablageDrucken.Tag = "mnuDrucklisteDrucken"
        Me.mnuRezeptablageDrucken.Text = "Rezpte der Rezeptablage drucken"
        '
        'mnuRezeptablageExportieren
        '
        Me.mnuRezeptablageExportieren.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportAblageREZE, Me.mnuExportAblageRTF, Me.mnuExportAblageHTM, Me.mnuExportAblageLatex})
        Me.mnuRezeptablageExportieren.Name = "mnuRezeptablageExportieren"
        Me.mnuRezeptablageExportieren.Size = New System.Drawing.Size(289, 22)
        Me.mnuRezeptablageExportieren.Tag = "mnuRezepteDrucklisteExportieren"
        Me.mnuRezeptablageExportieren.Text = "Rezpte der Rezeptablage exportieren als"
        '
        'mnuExportAblageREZE
        '
        Me.mnuExportAblageREZE.Name = "mnuExportAblageREZE"
        Me.mnuExportAblageREZE.Size = New System.Drawing.Size(246, 22)
        Me.mnuExportAblageREZE.Tag = "ExportKochbuchDatei"
        Me.mnuExportAblageREZE.Text = "Kochbuchexportdatei (.reze, .zip)"
        Me.mnuExportAblageREZE.ToolTipText = "Kann wieder importiert werden."
        '
        'mnuExportAblageRTF
        '
        Me.mnuExportAblageRTF.Name = "mnuExportAblageRTF"
        Me.mnuExportAblageRTF.Size = New System.Drawing.Size(246, 22)
        Me.mnuExportAblageRTF.Tag = "ExportRTF"
        Me.mnuExportAblageRTF.Text = "Formatierte Textdatei (.rtf) "
        Me.mnuExportAblageRTF.ToolTipText = "Kann mit Word/OpenOffice bearbeitet werden."
        '
        'mnuExportAblageHTM
        '
        Me.mnuExportAblageHTM.Name = "mnuExportAblageHTM"
        Me.mnuExportAblageHTM.Size = New System.Drawing.Size(246, 22)
        Me.mnuExportAblageHTM.Tag = "ExportWebseite"
        Me.mnuExportAblageHTM.Text = "HTML Webseite (.htm)"
        Me.mnuExportAblageHTM.ToolTipText = "Zum Veröffentlichen im Internet"
        '
        'mnuExportAblageLatex
        '
        Me.mnuExportAblageLatex.Name = "mnuExportAblageLatex"
        Me.mnuExportAblageLatex.Size = New System.Drawing.Size(246, 22)
        Me.mnuExportAblageLatex.Tag = "ExportLatex"
        Me.mnuExportAblageLatex.Text = "LaTeX Datei (.tex)"
        '
        'mnuDrucken
        '
        Me.mnuDrucken.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDruckenAusgewählte, Me.mnuDruckenRezeptablage})
        Me.mnuDrucken.Name = "mnuDrucken"
        Me.mnuDrucken.Size = New System.Drawing.Size(63, 23)
        Me.mnuDrucken.Tag = "mnuDrucken"
        Me.mnuDrucken.Text = "Drucken"
        '
        'mnuDruckenAusgewählte
        '
        Me.mnuDruckenAusgewählte.Enabled = False
        Me.mnuDruckenAusgewählte.Name = "mnuDruckenAusgewählte"
        Me.mnuDruckenAusgewählte.Size = New System.Drawing.Size(253, 22)
        Me.mnuDruckenAusgewählte.Tag = "mnuAusgewähltesRezeptDrucken"
        Me.mnuDruckenAusgewählte.Text = "Ausgewählte(s) Rezept(e) drucken"
        '
        'mnuDruckenRezeptablage
        '
        Me.mnuDruckenRezeptablage.Enabled = False
        Me.mnuDruckenRezeptablage.Name = "mnuDruckenRezeptablage"
        Me.mnuDruckenRezeptablage.Size = New System.Drawing.Size(253, 22)
        Me.mnuDruckenRezeptablage.Tag = "mnuDrucklisteDrucken"
        Me.mnuDruckenRezeptablage.Text = "Rezpte der Rezeptablage drucken"
        '
        'mnuExtras
        '
        Me.mnuExtras.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExtrasMenüs, Me.ToolStripSeparator1, Me.mnuExtrasOptionen})
        Me.mnuExtras.Name = "mnuExtras"
        Me.mnuExtras.Size = New System.Drawing.Size(49, 23)
        Me.mnuExtras.Tag = "mnuExtras"
        Me.mnuExtras.Text = "E&xtras"
        '
        'mnuExtrasMenüs
        '
        Me.mnuExtrasMenüs.Name = "mnuExtrasMenüs"
        Me.mnuExtrasMenüs.Size = New System.Drawing.Size(169, 22)
        Me.mnuExtrasMenüs.Tag = "mnuMenüsBearbeiten"
        Me.mnuExtrasMenüs.Text = "Menüs bearbeiten"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(166, 6)
        '
        'mnuExtrasOptionen
        '
        Me.mnuExtrasOptionen.Name = "mnuExtrasOptionen"
        Me.mnuExtrasOptionen.Size = New System.Drawing.Size(169, 22)
        Me.mnuExtrasOptionen.Tag = "mnuOptionen"
        Me.mnuExtrasOptionen.Text = "&Optionen"
        '
        'mnuHilfe
        '
        Me.mnuHilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHilfeHilfe, Me.ToolStripSeparator4, Me.UpdateSuchenToolStripMenuItem, Me.UpdateHistoryToolStripMenuItem, Me.ReleasenotesToolStripMenuItem, Me.ToolStripMenuItem5, Me.SpendenToolStripMenuItem, Me.mnuHilfeInfo})
        Me.mnuHilfe.Name = "mnuHilfe"
        Me.mnuHilfe.Size = New System.Drawing.Size(44, 23)
        Me.mnuHilfe.Tag = "mnuHilfe"
        Me.mnuHilfe.Text = "&Hilfe"
        '
        'mnuHilfeHilfe
        '
        Me.mnuHilfeHilfe.Name = "mnuHilfeHilfe"
        Me.mnuHilfeHilfe.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuHilfeHilfe.Size = New System.Drawing.Size(153, 22)
        Me.mnuHilfeHilfe.Tag = "mnuHilfe"
        Me.mnuHilfeHilfe.Text = "&Hilfe"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(150, 6)
        '
        'UpdateSuchenToolStripMenuItem
        '
        Me.UpdateSuchenToolStripMenuItem.Name = "UpdateSuchenToolStripMenuItem"
        Me.UpdateSuchenToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.UpdateSuchenToolStripMenuItem.Tag = "mnuUpdateSuchen"
        Me.UpdateSuchenToolStripMenuItem.Text = "Update suchen"
        '
        'UpdateHistoryToolStripMenuItem
        '
        Me.UpdateHistoryToolStripMenuItem.Name = "UpdateHistoryToolStripMenuItem"
        Me.UpdateHistoryToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.UpdateHistoryToolStripMenuItem.Tag = "mnuUpdateHistory"
        Me.UpdateHistoryToolStripMenuItem.Text = "Update history"
        '
        'ReleasenotesToolStripMenuItem
        '
        Me.ReleasenotesToolStripMenuItem.Name = "ReleasenotesToolStripMenuItem"
        Me.ReleasenotesToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.ReleasenotesToolStripMenuItem.Tag = "mnuReleasenotes"
        Me.ReleasenotesToolStripMenuItem.Text = "Releasenotes"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(150, 6)
        '
        'SpendenToolStripMenuItem
        '
        Me.SpendenToolStripMenuItem.Name = "SpendenToolStripMenuItem"
        Me.SpendenToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.SpendenToolStripMenuItem.Tag = "Spenden"
        Me.SpendenToolStripMenuItem.Text = "Spenden"
        '
        'mnuHilfeInfo
        '
        Me.mnuHilfeInfo.Name = "mnuHilfeInfo"
        Me.mnuHilfeInfo.Size = New System.Drawing.Size(153, 22)
        Me.mnuHilfeInfo.Tag = "mnuInfo"
        Me.mnuHilfeInfo.Text = "Inf&o"
        '
        'mnuGespeichert
        '
        Me.mnuGespeichert.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.mnuGespeichert.AutoSize = False
        Me.mnuGespeichert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mnuGespeichert.Enabled = False
        Me.mnuGespeichert.Name = "mnuGespeichert"
        Me.mnuGespeichert.Size = New System.Drawing.Size(28, 23)
        '
        'mnuSuchenLos
        '
        Me.mnuSuchenLos.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.mnuSuchenLos.Name = "mnuSuchenLos"
        Me.mnuSuchenLos.Size = New System.Drawing.Size(12, 23)
        '
        'mnuSuchenText
        '
        Me.mnuSuchenText.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.mnuSuchenText.ForeColor = System.Drawing.Color.Gray
        Me.mnuSuchenText.Hint = "Suchen..."
        Me.mnuSuchenText.Name = "mnuSuchenText"
        Me.mnuSuchenText.Size = New System.Drawing.Size(200, 23)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(191, 6)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(191, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(199, 6)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Tag = "Kategorien"
        Me.Label5.Text = "Kategorien:"
        '
        'ofdÖffnen
        '
        Me.ofdÖffnen.Filter = "Kochbuch-Export-Datei|*.reze"
        '
        'tlpKochbuch
        '
        Me.tlpKochbuch.AutoPopDelay = 32767
        Me.tlpKochbuch.InitialDelay = 300
        Me.tlpKochbuch.ReshowDelay = 60
        '
        'tmrGespeichert
        '
        Me.tmrGespeichert.Interval = 1000
        '
        'SuchenToolStripMenuItem
        '
        Me.SuchenToolStripMenuItem.Name = "SuchenToolStripMenuItem"
        Me.SuchenToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.SuchenToolStripMenuItem.Text = "&Suchen"
        '
        'tmrRezeptAuswahl
        '
        Me.tmrRezeptAuswahl.Interval = 10
        '
        'lstQuicksearch
        '
        Me.lstQuicksearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstQuicksearch.FormattingEnabled = True
        Me.lstQuicksearch.Location = New System.Drawing.Point(661, 24)
        Me.lstQuicksearch.Name = "lstQuicksearch"
        Me.lstQuicksearch.Size = New System.Drawing.Size(204, 95)
        Me.lstQuicksearch.TabIndex = 4
        Me.lstQuicksearch.Visible = False
        '
        'spcKochbuch
        '
        Me.spcKochbuch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spcKochbuch.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcKochbuch.Location = New System.Drawing.Point(6, 29)
        Me.spcKochbuch.Margin = New System.Windows.Forms.Padding(6)
        Me.spcKochbuch.Name = "spcKochbuch"
        '
        'spcKochbuch.Panel1
        '
        Me.spcKochbuch.Panel1.Controls.Add(Me.fraNavigation)
        Me.spcKochbuch.Panel1MinSize = 100
        '
        'spcKochbuch.Panel2
        '
        Me.spcKochbuch.Panel2.Controls.Add(Me.tlbKonfliktLösen)
        Me.spcKochbuch.Panel2.Controls.Add(Me.fraRezept)
        Me.spcKochbuch.Size = New System.Drawing.Size(894, 528)
        Me.spcKochbuch.SplitterDistance = 231
        Me.spcKochbuch.SplitterWidth = 6
        Me.spcKochbuch.TabIndex = 0
        '
        'fraNavigation
        '
        Me.fraNavigation.Controls.Add(Me.tlpNavigation)
        Me.fraNavigation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraNavigation.Enabled = False
        Me.fraNavigation.Location = New System.Drawing.Point(0, 0)
        Me.fraNavigation.Name = "fraNavigation"
        Me.fraNavigation.Size = New System.Drawing.Size(231, 528)
        Me.fraNavigation.TabIndex = 0
        Me.fraNavigation.TabStop = False
        Me.fraNavigation.Tag = "Navigation"
        Me.fraNavigation.Text = "Navigation"
        '
        'tlpNavigation
        '
        Me.tlpNavigation.ColumnCount = 2
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNavigation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpNavigation.Controls.Add(Me.tlpNeuLöschen, 0, 3)
        Me.tlpNavigation.Controls.Add(Me.lsvRezepte, 0, 2)
        Me.tlpNavigation.Controls.Add(Me.cmbKategorien, 0, 1)
        Me.tlpNavigation.Controls.Add(Me.lblKategorienBearbeiten, 1, 0)
        Me.tlpNavigation.Controls.Add(Me.Label5, 0, 0)
        Me.tlpNavigation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpNavigation.Location = New System.Drawing.Point(3, 16)
        Me.tlpNavigation.Name = "tlpNavigation"
        Me.tlpNavigation.RowCount = 4
        Me.tlpNavigation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpNavigation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpNavigation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpNavigation.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpNavigation.Size = New System.Drawing.Size(225, 509)
        Me.tlpNavigation.TabIndex = 0
        '
        'tlpNeuLöschen
        '
        Me.tlpNeuLöschen.AutoSize = True
        Me.tlpNeuLöschen.ColumnCount = 2
        Me.tlpNavigation.SetColumnSpan(Me.tlpNeuLöschen, 2)
        Me.tlpNeuLöschen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpNeuLöschen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpNeuLöschen.Controls.Add(Me.cmdNeu, 0, 0)
        Me.tlpNeuLöschen.Controls.Add(Me.cmdLöschen, 1, 0)
        Me.tlpNeuLöschen.Location = New System.Drawing.Point(0, 480)
        Me.tlpNeuLöschen.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpNeuLöschen.Name = "tlpNeuLöschen"
        Me.tlpNeuLöschen.RowCount = 1
        Me.tlpNeuLöschen.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpNeuLöschen.Size = New System.Drawing.Size(200, 29)
        Me.tlpNeuLöschen.TabIndex = 4
        '
        'cmdNeu
        '
        Me.cmdNeu.Enabled = False
        Me.cmdNeu.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdNeu.Location = New System.Drawing.Point(3, 3)
        Me.cmdNeu.Name = "cmdNeu"
        Me.cmdNeu.Size = New System.Drawing.Size(86, 23)
        Me.cmdNeu.TabIndex = 0
        Me.cmdNeu.Tag = "mnuNeu"
        Me.cmdNeu.Text = "Neues Rezept"
        Me.cmdNeu.UseVisualStyleBackColor = True
        '
        'cmdLöschen
        '
        Me.cmdLöschen.Enabled = False
        Me.cmdLöschen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdLöschen.Location = New System.Drawing.Point(95, 3)
        Me.cmdLöschen.Name = "cmdLöschen"
        Me.cmdLöschen.Size = New System.Drawing.Size(102, 23)
        Me.cmdLöschen.TabIndex = 1
        Me.cmdLöschen.Tag = "mnuLöschen"
        Me.cmdLöschen.Text = "Rezept löschen"
        Me.cmdLöschen.UseVisualStyleBackColor = True
        '
        'lsvRezepte
        '
        Me.lsvRezepte.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvRezepte.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.tlpNavigation.SetColumnSpan(Me.lsvRezepte, 2)
        Me.lsvRezepte.ContextMenuStrip = Me.cmsRezept
        Me.lsvRezepte.FullRowSelect = True
        Me.lsvRezepte.HideSelection = False
        Me.lsvRezepte.Location = New System.Drawing.Point(3, 43)
        Me.lsvRezepte.Name = "lsvRezepte"
        Me.lsvRezepte.Size = New System.Drawing.Size(219, 434)
        Me.lsvRezepte.TabIndex = 3
        Me.lsvRezepte.UseCompatibleStateImageBehavior = False
        Me.lsvRezepte.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Tag = "Rezept"
        Me.ColumnHeader1.Text = "Rezept"
        Me.ColumnHeader1.Width = 147
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Tag = ",Quelle"
        Me.ColumnHeader2.Text = "Quelle"
        Me.ColumnHeader2.Width = 53
        '
        'cmsRezept
        '
        Me.cmsRezept.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnRezeptDuplizieren})
        Me.cmsRezept.Name = "cmsRezept"
        Me.cmsRezept.Size = New System.Drawing.Size(171, 26)
        '
        'mnRezeptDuplizieren
        '
        Me.mnRezeptDuplizieren.Name = "mnRezeptDuplizieren"
        Me.mnRezeptDuplizieren.Size = New System.Drawing.Size(170, 22)
        Me.mnRezeptDuplizieren.Tag = "RezeptDuplizieren"
        Me.mnRezeptDuplizieren.Text = "Rezept duplizieren"
        '
        'cmbKategorien
        '
        Me.cmbKategorien.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpNavigation.SetColumnSpan(Me.cmbKategorien, 2)
        Me.cmbKategorien.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKategorien.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbKategorien.FormattingEnabled = True
        Me.cmbKategorien.IntegralHeight = False
        Me.cmbKategorien.Location = New System.Drawing.Point(3, 16)
        Me.cmbKategorien.MaxDropDownItems = 30
        Me.cmbKategorien.Name = "cmbKategorien"
        Me.cmbKategorien.Size = New System.Drawing.Size(219, 21)
        Me.cmbKategorien.TabIndex = 2
        '
        'lblKategorienBearbeiten
        '
        Me.lblKategorienBearbeiten.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKategorienBearbeiten.AutoSize = True
        Me.lblKategorienBearbeiten.Location = New System.Drawing.Point(165, 0)
        Me.lblKategorienBearbeiten.Name = "lblKategorienBearbeiten"
        Me.lblKategorienBearbeiten.Size = New System.Drawing.Size(57, 13)
        Me.lblKategorienBearbeiten.TabIndex = 1
        Me.lblKategorienBearbeiten.TabStop = True
        Me.lblKategorienBearbeiten.Tag = "Bearbeiten"
        Me.lblKategorienBearbeiten.Text = "bearbeiten"
        Me.lblKategorienBearbeiten.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tlbKonfliktLösen
        '
        Me.tlbKonfliktLösen.AutoSize = True
        Me.tlbKonfliktLösen.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tlbKonfliktLösen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlbKonfliktLösen.ColumnCount = 1
        Me.tlbKonfliktLösen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlbKonfliktLösen.Controls.Add(Me.cmdKonfliktLösen, 0, 1)
        Me.tlbKonfliktLösen.Controls.Add(Me.Label12, 0, 0)
        Me.tlbKonfliktLösen.Location = New System.Drawing.Point(153, 226)
        Me.tlbKonfliktLösen.MaximumSize = New System.Drawing.Size(370, 147483650)
        Me.tlbKonfliktLösen.Name = "tlbKonfliktLösen"
        Me.tlbKonfliktLösen.RowCount = 2
        Me.tlbKonfliktLösen.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlbKonfliktLösen.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlbKonfliktLösen.Size = New System.Drawing.Size(370, 83)
        Me.tlbKonfliktLösen.TabIndex = 1
        Me.tlbKonfliktLösen.Visible = False
        '
        'cmdKonfliktLösen
        '
        Me.cmdKonfliktLösen.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdKonfliktLösen.AutoSize = True
        Me.cmdKonfliktLösen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdKonfliktLösen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdKonfliktLösen.Location = New System.Drawing.Point(142, 49)
        Me.cmdKonfliktLösen.Name = "cmdKonfliktLösen"
        Me.cmdKonfliktLösen.Size = New System.Drawing.Size(84, 22)
        Me.cmdKonfliktLösen.TabIndex = 1
        Me.cmdKonfliktLösen.Tag = "KonfliktLösen"
        Me.cmdKonfliktLösen.Text = "Konflikt lösen"
        Me.cmdKonfliktLösen.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(358, 39)
        Me.Label12.TabIndex = 0
        Me.Label12.Tag = "KonfliktAufgetretenInfo"
        Me.Label12.Text = "Beim Aktualisieren dieses Rezepts ist ein Zusammenfügungskonflikt aufgetreten. Es" & _
    " wurde eine neue Version von dem Synchronisationsserver heruntergeladen und das " & _
    "Rezept wurde lokal bearbeitet."
        '
        'fraRezept
        '
        Me.fraRezept.Controls.Add(Me.tlpRecipe)
        Me.fraRezept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraRezept.Location = New System.Drawing.Point(0, 0)
        Me.fraRezept.Name = "fraRezept"
        Me.fraRezept.Size = New System.Drawing.Size(657, 528)
        Me.fraRezept.TabIndex = 0
        Me.fraRezept.TabStop = False
        Me.fraRezept.Tag = "Rezept"
        Me.fraRezept.Text = "Rezept"
        '
        'tlpRecipe
        '
        Me.tlpRecipe.ColumnCount = 3
        Me.tlpRecipe.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpRecipe.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpRecipe.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpRecipe.Controls.Add(Me.recipeView, 0, 0)
        Me.tlpRecipe.Controls.Add(Me.cmdZuRezeptablageHinzufügen, 1, 1)
        Me.tlpRecipe.Controls.Add(Me.cmdRezeptDrucken, 0, 1)
        Me.tlpRecipe.Controls.Add(Me.lblRezeptablageHinzugefügt, 2, 1)
        Me.tlpRecipe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpRecipe.Location = New System.Drawing.Point(3, 16)
        Me.tlpRecipe.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpRecipe.Name = "tlpRecipe"
        Me.tlpRecipe.RowCount = 2
        Me.tlpRecipe.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpRecipe.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRecipe.Size = New System.Drawing.Size(651, 509)
        Me.tlpRecipe.TabIndex = 0
        '
        'recipeView
        '
        Me.tlpRecipe.SetColumnSpan(Me.recipeView, 3)
        Me.recipeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.recipeView.Location = New System.Drawing.Point(3, 3)
        Me.recipeView.Name = "recipeView"
        Me.recipeView.Size = New System.Drawing.Size(645, 475)
        Me.recipeView.TabIndex = 0
        '
        'cmdZuRezeptablageHinzufügen
        '
        Me.cmdZuRezeptablageHinzufügen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdZuRezeptablageHinzufügen.AutoSize = True
        Me.cmdZuRezeptablageHinzufügen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdZuRezeptablageHinzufügen.Enabled = False
        Me.cmdZuRezeptablageHinzufügen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdZuRezeptablageHinzufügen.Location = New System.Drawing.Point(106, 484)
        Me.cmdZuRezeptablageHinzufügen.Name = "cmdZuRezeptablageHinzufügen"
        Me.cmdZuRezeptablageHinzufügen.Size = New System.Drawing.Size(139, 22)
        Me.cmdZuRezeptablageHinzufügen.TabIndex = 2
        Me.cmdZuRezeptablageHinzufügen.Tag = "mnuDrucklisteHinzufügen"
        Me.cmdZuRezeptablageHinzufügen.Text = "Zu Druckliste hinzufügen"
        Me.cmdZuRezeptablageHinzufügen.UseVisualStyleBackColor = True
        '
        'cmdRezeptDrucken
        '
        Me.cmdRezeptDrucken.AutoSize = True
        Me.cmdRezeptDrucken.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdRezeptDrucken.Enabled = False
        Me.cmdRezeptDrucken.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdRezeptDrucken.Location = New System.Drawing.Point(3, 484)
        Me.cmdRezeptDrucken.Name = "cmdRezeptDrucken"
        Me.cmdRezeptDrucken.Size = New System.Drawing.Size(97, 22)
        Me.cmdRezeptDrucken.TabIndex = 1
        Me.cmdRezeptDrucken.Tag = "RezeptDrucken"
        Me.cmdRezeptDrucken.Text = "Rezept drucken"
        Me.cmdRezeptDrucken.UseVisualStyleBackColor = True
        '
        'lblRezeptablageHinzugefügt
        '
        Me.lblRezeptablageHinzugefügt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblRezeptablageHinzugefügt.AutoSize = True
        Me.lblRezeptablageHinzugefügt.Location = New System.Drawing.Point(251, 488)
        Me.lblRezeptablageHinzugefügt.Name = "lblRezeptablageHinzugefügt"
        Me.lblRezeptablageHinzugefügt.Size = New System.Drawing.Size(0, 13)
        Me.lblRezeptablageHinzugefügt.TabIndex = 3
        Me.lblRezeptablageHinzugefügt.Tag = "RezeptDrucklisteHinzugefügt"
        Me.lblRezeptablageHinzugefügt.Visible = False
        '
        'ovlUpdate
        '
        Me.ovlUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ovlUpdate.AutoSize = True
        Me.ovlUpdate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ovlUpdate.BackColor = System.Drawing.Color.Khaki
        Me.ovlUpdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ovlUpdate.Location = New System.Drawing.Point(838, 29)
        Me.ovlUpdate.Name = "ovlUpdate"
        Me.ovlUpdate.Size = New System.Drawing.Size(68, 34)
        Me.ovlUpdate.TabIndex = 1
        Me.ovlUpdate.Visible = False
        '
        'PopupDeleted
        '
        Me.PopupDeleted.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PopupDeleted.AutoSize = True
        Me.PopupDeleted.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PopupDeleted.BackColor = System.Drawing.Color.Khaki
        Me.PopupDeleted.ButtonText = "Undo"
        Me.PopupDeleted.LabelText = "The selected recipe has been deleted"
        Me.PopupDeleted.Location = New System.Drawing.Point(352, 29)
        Me.PopupDeleted.Name = "PopupDeleted"
        Me.PopupDeleted.Size = New System.Drawing.Size(276, 32)
        Me.PopupDeleted.TabIndex = 5
        Me.PopupDeleted.Visible = False
        '
        'formKochbuch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(918, 566)
        Me.Controls.Add(Me.PopupDeleted)
        Me.Controls.Add(Me.ovlUpdate)
        Me.Controls.Add(Me.lstQuicksearch)
        Me.Controls.Add(Me.spcKochbuch)
        Me.Controls.Add(Me.mnsKochbuch)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnsKochbuch
        Me.MinimumSize = New System.Drawing.Size(525, 463)
        Me.Name = "formKochbuch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "Kochbuch"
        Me.Text = "Kochbuch"
        Me.mnsKochbuch.ResumeLayout(False)
        Me.mnsKochbuch.PerformLayout()
        Me.spcKochbuch.Panel1.ResumeLayout(False)
        Me.spcKochbuch.Panel2.ResumeLayout(False)
        Me.spcKochbuch.Panel2.PerformLayout()
        CType(Me.spcKochbuch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcKochbuch.ResumeLayout(False)
        Me.fraNavigation.ResumeLayout(False)
        Me.tlpNavigation.ResumeLayout(False)
        Me.tlpNavigation.PerformLayout()
        Me.tlpNeuLöschen.ResumeLayout(False)
        Me.cmsRezept.ResumeLayout(False)
        Me.tlbKonfliktLösen.ResumeLayout(False)
        Me.tlbKonfliktLösen.PerformLayout()
        Me.fraRezept.ResumeLayout(False)
        Me.tlpRecipe.ResumeLayout(False)
        Me.tlpRecipe.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
