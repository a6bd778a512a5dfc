<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Rezept mit gleichem Namen vorhanden", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Neue Rezepte", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Bereits identisch vorhanden", System.Windows.Forms.HorizontalAlignment.Left)
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.tlpImport = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpError = New System.Windows.Forms.TableLayoutPanel()
        Me.lblError = New System.Windows.Forms.Label()
        Me.cmdError = New System.Windows.Forms.Button()
        Me.tbcRezepte = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.spcImport = New ValdaVio.Kochbuch.HighlightSplitContainer()
        Me.tlpAllNone = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdSelectNone = New System.Windows.Forms.Button()
        Me.cmdSelectAll = New System.Windows.Forms.Button()
        Me.lsvRezepte = New System.Windows.Forms.ListView()
        Me.Rezeptname = New System.Windows.Forms.ColumnHeader()
        Me.BereitsVorhanden = New System.Windows.Forms.ColumnHeader()
        Me.recipeView = New ValdaVio.Kochbuch.RecipeViewBase()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lstKategorien = New System.Windows.Forms.ListBox()
        Me.chkImportCategories = New System.Windows.Forms.CheckBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lstMenüs = New System.Windows.Forms.ListBox()
        Me.chkImportMenus = New System.Windows.Forms.CheckBox()
        Me.tmrRezeptAuswahl = New System.Windows.Forms.Timer(Me.components)
        Me.tlpImport.SuspendLayout()
        Me.tlpError.SuspendLayout()
        Me.tbcRezepte.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.spcImport.Panel1.SuspendLayout()
        Me.spcImport.Panel2.SuspendLayout()
        Me.spcImport.SuspendLayout()
        Me.tlpAllNone.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdImport
        '
        Me.cmdImport.AutoSize = True
        Me.cmdImport.Location = New System.Drawing.Point(3, 365)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(133, 23)
        Me.cmdImport.TabIndex = 1
        Me.cmdImport.Tag = "AusgewählteImportieren"
        Me.cmdImport.Text = "Ausgewählte Importieren"
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.AutoSize = True
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(613, 365)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Tag = "Abbrechen"
        Me.cmdCancel.Text = "Ab&brechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'tlpImport
        '
        Me.tlpImport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpImport.ColumnCount = 2
        Me.tlpImport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpImport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpImport.Controls.Add(Me.tlpError, 0, 0)
        Me.tlpImport.Controls.Add(Me.tbcRezepte, 0, 1)
        Me.tlpImport.Controls.Add(Me.cmdCancel, 1, 2)
        Me.tlpImport.Controls.Add(Me.cmdImport, 0, 2)
        Me.tlpImport.Location = New System.Drawing.Point(12, 12)
        Me.tlpImport.Name = "tlpImport"
        Me.tlpImport.RowCount = 3
        Me.tlpImport.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpImport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpImport.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpImport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpImport.Size = New System.Drawing.Size(691, 391)
        Me.tlpImport.TabIndex = 0
        '
        'tlpError
        '
        Me.tlpError.AutoSize = True
        Me.tlpError.ColumnCount = 2
        Me.tlpImport.SetColumnSpan(Me.tlpError, 2)
        Me.tlpError.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpError.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpError.Controls.Add(Me.lblError, 0, 0)
        Me.tlpError.Controls.Add(Me.cmdError, 1, 0)
        Me.tlpError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpError.Location = New System.Drawing.Point(3, 3)
        Me.tlpError.Name = "tlpError"
        Me.tlpError.RowCount = 1
        Me.tlpError.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpError.Size = New System.Drawing.Size(685, 29)
        Me.tlpError.TabIndex = 3
        Me.tlpError.Visible = False
        '
        'lblError
        '
        Me.lblError.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblError.AutoSize = True
        Me.lblError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(261, 8)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(340, 13)
        Me.lblError.TabIndex = 0
        Me.lblError.Tag = "ImportFehlerMeldung"
        Me.lblError.Text = "Eine oder mehrere Dateien konnten nicht geöffnet werden!"
        '
        'cmdError
        '
        Me.cmdError.Location = New System.Drawing.Point(607, 3)
        Me.cmdError.Name = "cmdError"
        Me.cmdError.Size = New System.Drawing.Size(75, 23)
        Me.cmdError.TabIndex = 1
        Me.cmdError.Tag = "Details"
        Me.cmdError.Text = "Details"
        Me.cmdError.UseVisualStyleBackColor = True
        '
        'tbcRezepte
        '
        Me.tlpImport.SetColumnSpan(Me.tbcRezepte, 2)
        Me.tbcRezepte.Controls.Add(Me.TabPage1)
        Me.tbcRezepte.Controls.Add(Me.TabPage2)
        Me.tbcRezepte.Controls.Add(Me.TabPage3)
        Me.tbcRezepte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcRezepte.Location = New System.Drawing.Point(3, 38)
        Me.tbcRezepte.Name = "tbcRezepte"
        Me.tbcRezepte.SelectedIndex = 0
        Me.tbcRezepte.Size = New System.Drawing.Size(685, 321)
        Me.tbcRezepte.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.spcImport)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(677, 295)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "ExportHTMTitel"
        Me.TabPage1.Text = "Rezepte"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'spcImport
        '
        Me.spcImport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcImport.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcImport.Location = New System.Drawing.Point(3, 3)
        Me.spcImport.Name = "spcImport"
        Me.spcImport.Panel1.Controls.Add(Me.tlpAllNone)
        Me.spcImport.Panel2.Controls.Add(Me.recipeView)
        Me.spcImport.Panel2MinSize = 17
        Me.spcImport.Size = New System.Drawing.Size(671, 289)
        Me.spcImport.SplitterDistance = 275
        Me.spcImport.TabIndex = 0
        '
        'tlpAllNone
        '
        Me.tlpAllNone.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpAllNone.ColumnCount = 2
        Me.tlpAllNone.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpAllNone.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpAllNone.Controls.Add(Me.cmdSelectNone, 1, 1)
        Me.tlpAllNone.Controls.Add(Me.cmdSelectAll, 0, 1)
        Me.tlpAllNone.Controls.Add(Me.lsvRezepte, 0, 0)
        Me.tlpAllNone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpAllNone.Location = New System.Drawing.Point(0, 0)
        Me.tlpAllNone.Name = "tlpAllNone"
        Me.tlpAllNone.RowCount = 2
        Me.tlpAllNone.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpAllNone.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpAllNone.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpAllNone.Size = New System.Drawing.Size(275, 289)
        Me.tlpAllNone.TabIndex = 0
        '
        'cmdSelectNone
        '
        Me.cmdSelectNone.Location = New System.Drawing.Point(84, 263)
        Me.cmdSelectNone.Name = "cmdSelectNone"
        Me.cmdSelectNone.Size = New System.Drawing.Size(75, 23)
        Me.cmdSelectNone.TabIndex = 2
        Me.cmdSelectNone.Tag = "Keine"
        Me.cmdSelectNone.Text = "Keine"
        Me.cmdSelectNone.UseVisualStyleBackColor = True
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.Location = New System.Drawing.Point(3, 263)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(75, 23)
        Me.cmdSelectAll.TabIndex = 1
        Me.cmdSelectAll.Tag = "Alle"
        Me.cmdSelectAll.Text = "Alle"
        Me.cmdSelectAll.UseVisualStyleBackColor = True
        '
        'lsvRezepte
        '
        Me.lsvRezepte.CheckBoxes = True
        Me.lsvRezepte.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Rezeptname, Me.BereitsVorhanden})
        Me.tlpAllNone.SetColumnSpan(Me.lsvRezepte, 2)
        Me.lsvRezepte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsvRezepte.FullRowSelect = True
        ListViewGroup1.Header = "Rezept mit gleichem Namen vorhanden"
        ListViewGroup1.Name = "name"
        ListViewGroup1.Tag = "RezeptGleichemNamenVorhanden"
        ListViewGroup2.Header = "Neue Rezepte"
        ListViewGroup2.Name = "new"
        ListViewGroup2.Tag = "NeueRezepte"
        ListViewGroup3.Header = "Bereits identisch vorhanden"
        ListViewGroup3.Name = "identical"
        ListViewGroup3.Tag = "BereitsIdentischVorhanden"
        Me.lsvRezepte.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3})
        Me.lsvRezepte.HideSelection = False
        Me.lsvRezepte.Location = New System.Drawing.Point(3, 3)
        Me.lsvRezepte.Name = "lsvRezepte"
        Me.lsvRezepte.Size = New System.Drawing.Size(269, 254)
        Me.lsvRezepte.TabIndex = 0
        Me.lsvRezepte.UseCompatibleStateImageBehavior = False
        Me.lsvRezepte.View = System.Windows.Forms.View.Details
        '
        'Rezeptname
        '
        Me.Rezeptname.Tag = "KName"
        Me.Rezeptname.Text = "Rezeptname"
        Me.Rezeptname.Width = 154
        '
        'BereitsVorhanden
        '
        Me.BereitsVorhanden.Tag = "BereitsVorhanden"
        Me.BereitsVorhanden.Text = "Bereits vorhanden"
        Me.BereitsVorhanden.Width = 104
        '
        'recipeView
        '
        Me.recipeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.recipeView.Location = New System.Drawing.Point(0, 0)
        Me.recipeView.Name = "recipeView"
        Me.recipeView.ReadOnly = True
        Me.recipeView.Size = New System.Drawing.Size(392, 289)
        Me.recipeView.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TableLayoutPanel1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(677, 295)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Tag = "KategorienTitel"
        Me.TabPage2.Text = "Kategorien"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lstKategorien, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkImportCategories, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(671, 289)
        Me.TableLayoutPanel1.TabIndex = 13
        '
        'lstKategorien
        '
        Me.lstKategorien.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstKategorien.FormattingEnabled = True
        Me.lstKategorien.Location = New System.Drawing.Point(3, 26)
        Me.lstKategorien.Name = "lstKategorien"
        Me.lstKategorien.Size = New System.Drawing.Size(665, 260)
        Me.lstKategorien.TabIndex = 6
        '
        'chkImportCategories
        '
        Me.chkImportCategories.AutoSize = True
        Me.chkImportCategories.Checked = True
        Me.chkImportCategories.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImportCategories.Location = New System.Drawing.Point(3, 3)
        Me.chkImportCategories.Name = "chkImportCategories"
        Me.chkImportCategories.Size = New System.Drawing.Size(131, 17)
        Me.chkImportCategories.TabIndex = 12
        Me.chkImportCategories.Tag = "KategorienImportieren"
        Me.chkImportCategories.Text = "Kategorien importieren"
        Me.chkImportCategories.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TableLayoutPanel2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(677, 295)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Tag = "MenüsTitel"
        Me.TabPage3.Text = "Menüs"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lstMenüs, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.chkImportMenus, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(671, 289)
        Me.TableLayoutPanel2.TabIndex = 14
        '
        'lstMenüs
        '
        Me.lstMenüs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMenüs.FormattingEnabled = True
        Me.lstMenüs.Location = New System.Drawing.Point(3, 26)
        Me.lstMenüs.Name = "lstMenüs"
        Me.lstMenüs.Size = New System.Drawing.Size(665, 260)
        Me.lstMenüs.TabIndex = 8
        '
        'chkImportMenus
        '
        Me.chkImportMenus.AutoSize = True
        Me.chkImportMenus.Checked = True
        Me.chkImportMenus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImportMenus.Location = New System.Drawing.Point(3, 3)
        Me.chkImportMenus.Name = "chkImportMenus"
        Me.chkImportMenus.Size = New System.Drawing.Size(112, 17)
        Me.chkImportMenus.TabIndex = 13
        Me.chkImportMenus.Tag = "MenüsImportieren"
        Me.chkImportMenus.Text = "Menüs importieren"
        Me.chkImportMenus.UseVisualStyleBackColor = True
        '
        'tmrRezeptAuswahl
        '
        Me.tmrRezeptAuswahl.Interval = 10
        '
        'frmImport
        '
        Me.AcceptButton = Me.cmdImport
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(715, 415)
        Me.Controls.Add(Me.tlpImport)
        Me.Name = "frmImport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Import"
        Me.Text = "Import"
        Me.tlpImport.ResumeLayout(False)
        Me.tlpImport.PerformLayout()
        Me.tlpError.ResumeLayout(False)
        Me.tlpError.PerformLayout()
        Me.tbcRezepte.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.spcImport.Panel1.ResumeLayout(False)
        Me.spcImport.Panel2.ResumeLayout(False)
        Me.spcImport.ResumeLayout(False)
        Me.tlpAllNone.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents Rezeptname As System.Windows.Forms.ColumnHeader
    Private WithEvents lsvRezepte As System.Windows.Forms.ListView
    Private WithEvents cmdImport As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents BereitsVorhanden As System.Windows.Forms.ColumnHeader
    Private WithEvents cmdSelectNone As System.Windows.Forms.Button
    Private WithEvents cmdSelectAll As System.Windows.Forms.Button
    Private WithEvents recipeView As ValdaVio.Kochbuch.RecipeViewBase
    Private WithEvents lstKategorien As System.Windows.Forms.ListBox
    Private WithEvents lstMenüs As System.Windows.Forms.ListBox
    Private WithEvents spcImport As ValdaVio.Kochbuch.HighlightSplitContainer
    Private WithEvents tlpAllNone As System.Windows.Forms.TableLayoutPanel
    Private WithEvents tlpImport As System.Windows.Forms.TableLayoutPanel
    Private WithEvents chkImportCategories As System.Windows.Forms.CheckBox
    Private WithEvents chkImportMenus As System.Windows.Forms.CheckBox
    Private WithEvents tbcRezepte As System.Windows.Forms.TabControl
    Private WithEvents TabPage1 As System.Windows.Forms.TabPage
    Private WithEvents TabPage2 As System.Windows.Forms.TabPage
    Private WithEvents TabPage3 As System.Windows.Forms.TabPage
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents lblError As System.Windows.Forms.Label
    Private WithEvents tmrRezeptAuswahl As System.Windows.Forms.Timer
    Private WithEvents tlpError As System.Windows.Forms.TableLayoutPanel
    Private WithEvents cmdError As System.Windows.Forms.Button
End Class
