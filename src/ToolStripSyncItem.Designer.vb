<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ToolStripSyncItem
    Inherits System.Windows.Forms.ToolStripMenuItem

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnuSync = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEinstellungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKonflikt = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDeletedRecipes = New System.Windows.Forms.ToolStripMenuItem()
        '
        'mnuSync
        '
        Me.mnuSync.Name = "mnuSync"
        Me.mnuSync.Size = New System.Drawing.Size(281, 22)
        Me.mnuSync.Text = "Jetzt Synchronisieren"
        Me.mnuSync.Tag = "JetztSynchronisieren"
        '
        'mnuEinstellungen
        '
        Me.mnuEinstellungen.Name = "mnuEinstellungen"
        Me.mnuEinstellungen.Size = New System.Drawing.Size(281, 22)
        Me.mnuEinstellungen.Text = "Syncro Einstellungen"
        Me.mnuEinstellungen.Tag = "SyncroEinstellungen"
        '
        'mnuKonflikt
        '
        Me.mnuKonflikt.Name = "mnuKonflikt"
        Me.mnuKonflikt.Size = New System.Drawing.Size(281, 22)
        Me.mnuKonflikt.Text = "Zum nächsten Rezept Konflikt springen"
        Me.mnuKonflikt.Visible = False
        Me.mnuKonflikt.Tag = "NächsterRezeptKonflikt"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(278, 6)
        '
        'mnuDeletedRecipes
        '
        Me.mnuDeletedRecipes.Enabled = False
        Me.mnuDeletedRecipes.Name = "mnuDeletedRecipes"
        Me.mnuDeletedRecipes.Size = New System.Drawing.Size(281, 22)
        Me.mnuDeletedRecipes.Text = "Kürzlich gelöschte Rezepte"
        Me.mnuDeletedRecipes.Tag = "KürzlichGelöscht"
        '
        'ToolStripSyncItem
        '
        Me.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuKonflikt, Me.mnuSync, Me.ToolStripSeparator1, Me.mnuEinstellungen, Me.mnuDeletedRecipes})

    End Sub
    Private WithEvents mnuSync As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuEinstellungen As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuKonflikt As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuDeletedRecipes As System.Windows.Forms.ToolStripMenuItem
End Class
