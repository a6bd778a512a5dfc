<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKategorien
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdUnten = New System.Windows.Forms.Button()
        Me.cmdOben = New System.Windows.Forms.Button()
        Me.cmdBearbeiten = New System.Windows.Forms.Button()
        Me.cmdEntfernen = New System.Windows.Forms.Button()
        Me.cmdNeu = New System.Windows.Forms.Button()
        Me.cmdAbbrechen = New System.Windows.Forms.Button()
        Me.lsvKategorien = New System.Windows.Forms.ListView()
        Me.clhName = New System.Windows.Forms.ColumnHeader()
        Me.clhBeschreibung = New System.Windows.Forms.ColumnHeader()
        Me.clhAnzahl = New System.Windows.Forms.ColumnHeader()
        Me.cmdVereinen = New System.Windows.Forms.Button()
        Me.PopupDeleted = New ValdaVio.Kochbuch.Popup()
        Me.SuspendLayout()
        '
        'cmdUnten
        '
        Me.cmdUnten.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdUnten.Enabled = False
        Me.cmdUnten.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdUnten.Location = New System.Drawing.Point(327, 197)
        Me.cmdUnten.Name = "cmdUnten"
        Me.cmdUnten.Size = New System.Drawing.Size(32, 23)
        Me.cmdUnten.TabIndex = 5
        Me.cmdUnten.Text = "\/"
        Me.cmdUnten.UseVisualStyleBackColor = True
        '
        'cmdOben
        '
        Me.cmdOben.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdOben.Enabled = False
        Me.cmdOben.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOben.Location = New System.Drawing.Point(327, 168)
        Me.cmdOben.Name = "cmdOben"
        Me.cmdOben.Size = New System.Drawing.Size(32, 23)
        Me.cmdOben.TabIndex = 4
        Me.cmdOben.Text = "/\"
        Me.cmdOben.UseVisualStyleBackColor = True
        '
        'cmdBearbeiten
        '
        Me.cmdBearbeiten.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBearbeiten.Enabled = False
        Me.cmdBearbeiten.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBearbeiten.Location = New System.Drawing.Point(327, 80)
        Me.cmdBearbeiten.Name = "cmdBearbeiten"
        Me.cmdBearbeiten.Size = New System.Drawing.Size(75, 23)
        Me.cmdBearbeiten.TabIndex = 3
        Me.cmdBearbeiten.Tag = "mnuBearbeiten"
        Me.cmdBearbeiten.Text = "Bearbeiten"
        Me.cmdBearbeiten.UseVisualStyleBackColor = True
        '
        'cmdEntfernen
        '
        Me.cmdEntfernen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEntfernen.Enabled = False
        Me.cmdEntfernen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdEntfernen.Location = New System.Drawing.Point(327, 41)
        Me.cmdEntfernen.Name = "cmdEntfernen"
        Me.cmdEntfernen.Size = New System.Drawing.Size(75, 23)
        Me.cmdEntfernen.TabIndex = 2
        Me.cmdEntfernen.Tag = "Löschen"
        Me.cmdEntfernen.Text = "Löschen"
        Me.cmdEntfernen.UseVisualStyleBackColor = True
        '
        'cmdNeu
        '
        Me.cmdNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNeu.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdNeu.Location = New System.Drawing.Point(327, 12)
        Me.cmdNeu.Name = "cmdNeu"
        Me.cmdNeu.Size = New System.Drawing.Size(75, 23)
        Me.cmdNeu.TabIndex = 1
        Me.cmdNeu.Tag = "Neu"
        Me.cmdNeu.Text = "Neu"
        Me.cmdNeu.UseVisualStyleBackColor = True
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAbbrechen.Location = New System.Drawing.Point(327, 360)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.cmdAbbrechen.TabIndex = 7
        Me.cmdAbbrechen.Tag = "Schließen"
        Me.cmdAbbrechen.Text = "Schlie&ßen"
        Me.cmdAbbrechen.UseVisualStyleBackColor = True
        '
        'lsvKategorien
        '
        Me.lsvKategorien.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvKategorien.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clhName, Me.clhBeschreibung, Me.clhAnzahl})
        Me.lsvKategorien.FullRowSelect = True
        Me.lsvKategorien.HideSelection = False
        Me.lsvKategorien.Location = New System.Drawing.Point(12, 12)
        Me.lsvKategorien.Name = "lsvKategorien"
        Me.lsvKategorien.Size = New System.Drawing.Size(309, 371)
        Me.lsvKategorien.TabIndex = 0
        Me.lsvKategorien.UseCompatibleStateImageBehavior = False
        Me.lsvKategorien.View = System.Windows.Forms.View.Details
        '
        'clhName
        '
        Me.clhName.Tag = "KName"
        Me.clhName.Text = "Name"
        Me.clhName.Width = 106
        '
        'clhBeschreibung
        '
        Me.clhBeschreibung.Tag = ",Beschreibung"
        Me.clhBeschreibung.Text = "Beschreibung"
        Me.clhBeschreibung.Width = 121
        '
        'clhAnzahl
        '
        Me.clhAnzahl.Tag = "RezeptAnzahl"
        Me.clhAnzahl.Text = "Rezeptanzahl"
        Me.clhAnzahl.Width = 78
        '
        'cmdVereinen
        '
        Me.cmdVereinen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdVereinen.Enabled = False
        Me.cmdVereinen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdVereinen.Location = New System.Drawing.Point(327, 109)
        Me.cmdVereinen.Name = "cmdVereinen"
        Me.cmdVereinen.Size = New System.Drawing.Size(75, 23)
        Me.cmdVereinen.TabIndex = 8
        Me.cmdVereinen.Tag = "Vereinen"
        Me.cmdVereinen.Text = "Vereinen"
        Me.cmdVereinen.UseVisualStyleBackColor = True
        '
        'PopupDeleted
        '
        Me.PopupDeleted.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PopupDeleted.AutoSize = True
        Me.PopupDeleted.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PopupDeleted.BackColor = System.Drawing.Color.Khaki
        Me.PopupDeleted.ButtonText = "Undo"
        Me.PopupDeleted.LabelText = "Category deleted"
        Me.PopupDeleted.Location = New System.Drawing.Point(77, 3)
        Me.PopupDeleted.Name = "PopupDeleted"
        Me.PopupDeleted.Size = New System.Drawing.Size(145, 32)
        Me.PopupDeleted.TabIndex = 9
        Me.PopupDeleted.Visible = False
        '
        'frmKategorien
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdAbbrechen
        Me.ClientSize = New System.Drawing.Size(414, 395)
        Me.Controls.Add(Me.PopupDeleted)
        Me.Controls.Add(Me.cmdVereinen)
        Me.Controls.Add(Me.lsvKategorien)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdNeu)
        Me.Controls.Add(Me.cmdEntfernen)
        Me.Controls.Add(Me.cmdBearbeiten)
        Me.Controls.Add(Me.cmdOben)
        Me.Controls.Add(Me.cmdUnten)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(273, 301)
        Me.Name = "frmKategorien"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "KategorienBearbeiten"
        Me.Text = "Kategorien bearbeiten"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cmdUnten As System.Windows.Forms.Button
    Private WithEvents cmdOben As System.Windows.Forms.Button
    Private WithEvents cmdBearbeiten As System.Windows.Forms.Button
    Private WithEvents cmdEntfernen As System.Windows.Forms.Button
    Private WithEvents cmdNeu As System.Windows.Forms.Button
    Private WithEvents cmdAbbrechen As System.Windows.Forms.Button
    Private WithEvents lsvKategorien As System.Windows.Forms.ListView
    Private WithEvents clhName As System.Windows.Forms.ColumnHeader
    Private WithEvents clhBeschreibung As System.Windows.Forms.ColumnHeader
    Private WithEvents clhAnzahl As System.Windows.Forms.ColumnHeader
    Private WithEvents cmdVereinen As System.Windows.Forms.Button
    Private WithEvents PopupDeleted As ValdaVio.Kochbuch.Popup
End Class
