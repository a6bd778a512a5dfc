' Declares the form's controls as WithEvents fields, so that handlers anywhere in the partial
' formKochbuch class can attach to them through Handles clauses. The Option lines apply to this
' file only: Strict On rejects implicit narrowing conversions and late binding, and Infer Off
' makes every local state its type.
Option Strict On
Option Explicit On
Option Infer Off

Imports ValdaVio.KochbuchLib

Partial Public Class formKochbuch
    Inherits System.Windows.Forms.Form
    Implements IView

#Region "Designervariablen"

    ''' <summary>
    ''' Each WithEvents field holds Nothing until it is assigned, and assigning a new control moves
    ''' every Handles-bound handler from the old control to the new one.
    ''' </summary>
    Private WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Private WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader

    Private WithEvents SpendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private WithEvents lblKategorienBearbeiten As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch the controls
    ''' declared here without marshalling calls across threads.
    ''' </summary>
    Private WithEvents tmrRezeptAuswahl As System.Windows.Forms.Timer

    Private WithEvents mnuDateiSchreibgeschütztGeöffnet As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuDrucken As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuDruckenAusgewählte As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuDruckenRezeptablage As System.Windows.Forms.ToolStripMenuItem

    Private WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator

    Private WithEvents mnuExtrasImportieren As ToolStripMenuItem
    Private WithEvents mnuExtrasExportieren As ToolStripMenuItem
    Private WithEvents mnuDateiRezeptablageExportieren As ToolStripMenuItem
    Private WithEvents ToolStripSeparator6 As ToolStripSeparator
    Private WithEvents lblRezeptablageHinzugefügt As Label
    Private WithEvents mnuExportREZE As ToolStripMenuItem
    Private WithEvents mnuExportRTF As ToolStripMenuItem
    Private WithEvents mnuExportHTML As ToolStripMenuItem
    Private WithEvents mnuRezeptablageExportieren As ToolStripMenuItem
    Private WithEvents mnuExportAblageREZE As ToolStripMenuItem
    Private WithEvents mnuExportAblageRTF As ToolStripMenuItem
    Private WithEvents mnuExportAblageHTM As ToolStripMenuItem
    Private WithEvents mnuDateiExportAblageREZE As ToolStripMenuItem
    Private WithEvents mnuDateiExportAblageRTF As ToolStripMenuItem
    Private WithEvents mnuDateiExportAblageHTM As ToolStripMenuItem

    Private WithEvents cmdKonfliktLösen As System.Windows.Forms.Button
    Private WithEvents mnuDateiSynchronisieren As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tlbKonfliktLösen As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label12 As System.Windows.Forms.Label

    Private WithEvents tlpRecipe As System.Windows.Forms.TableLayoutPanel

#End Region
    ''' <summary>
    ''' These fields sit after the region, but they behave exactly like those inside it, because
    ''' #Region only groups lines in the editor.
    ''' </summary>
    Private WithEvents tlpNavigation As TableLayoutPanel
    Private WithEvents tlpNeuLöschen As TableLayoutPanel
    Private WithEvents mnuExportLaTeX As ToolStripMenuItem
    Private WithEvents mnuDateiExportAblageLatex As ToolStripMenuItem
    Private WithEvents mnuExportAblageLatex As ToolStripMenuItem

    Private WithEvents cmsRezept As ContextMenuStrip
    Private WithEvents mnRezeptDuplizieren As ToolStripMenuItem
    Private WithEvents mnuBearbeitenRückgängig As ToolStripMenuItem
    Private WithEvents mnuBearbeitenWiederholen As ToolStripMenuItem
End Class
