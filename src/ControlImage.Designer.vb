<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlImage
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.cmdBildLaden = New System.Windows.Forms.Button()
        Me.lblVorschau = New System.Windows.Forms.Label()
        Me.tlpControlImage = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpLadenEntfernen = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdBildÜbersicht = New System.Windows.Forms.Button()
        Me.contextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BildLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.picVorschau = New ValdaVio.Kochbuch.RecipePictureBox()
        Me.navigation = New ValdaVio.Kochbuch.PictureNavigation()
        Me.tlpControlImage.SuspendLayout()
        Me.tlpLadenEntfernen.SuspendLayout()
        Me.contextMenu.SuspendLayout()
        CType(Me.picVorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdBildLaden
        '
        Me.cmdBildLaden.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdBildLaden.AutoSize = True
        Me.cmdBildLaden.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBildLaden.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBildLaden.Location = New System.Drawing.Point(2, 2)
        Me.cmdBildLaden.Margin = New System.Windows.Forms.Padding(2, 2, 2, 0)
        Me.cmdBildLaden.Name = "cmdBildLaden"
        Me.cmdBildLaden.Size = New System.Drawing.Size(67, 22)
        Me.cmdBildLaden.TabIndex = 0
        Me.cmdBildLaden.Tag = "BildHinzufügen"
        Me.cmdBildLaden.Text = "Bild hinzufügen"
        Me.cmdBildLaden.UseVisualStyleBackColor = True
        '
        'lblVorschau
        '
        Me.lblVorschau.AutoSize = True
        Me.lblVorschau.Location = New System.Drawing.Point(3, 0)
        Me.lblVorschau.Name = "lblVorschau"
        Me.lblVorschau.Size = New System.Drawing.Size(10, 13)
        Me.lblVorschau.TabIndex = 0
        Me.lblVorschau.Tag = ""
        Me.lblVorschau.Text = " "
        '
        'tlpControlImage
        '
        Me.tlpControlImage.ColumnCount = 1
        Me.tlpControlImage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpControlImage.Controls.Add(Me.lblVorschau, 0, 0)
        Me.tlpControlImage.Controls.Add(Me.picVorschau, 0, 1)
        Me.tlpControlImage.Controls.Add(Me.tlpLadenEntfernen, 0, 2)
        Me.tlpControlImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpControlImage.Location = New System.Drawing.Point(0, 0)
        Me.tlpControlImage.Name = "tlpControlImage"
        Me.tlpControlImage.RowCount = 3
        Me.tlpControlImage.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpControlImage.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpControlImage.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpControlImage.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpControlImage.Size = New System.Drawing.Size(201, 245)
        Me.tlpControlImage.TabIndex = 0
        '
        'tlpLadenEntfernen
        '
        Me.tlpLadenEntfernen.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.tlpLadenEntfernen.AutoSize = True
        Me.tlpLadenEntfernen.ColumnCount = 2
        Me.tlpLadenEntfernen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpLadenEntfernen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpLadenEntfernen.Controls.Add(Me.cmdBildÜbersicht, 0, 0)
        Me.tlpLadenEntfernen.Controls.Add(Me.cmdBildLaden, 0, 0)
        Me.tlpLadenEntfernen.Location = New System.Drawing.Point(30, 221)
        Me.tlpLadenEntfernen.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpLadenEntfernen.Name = "tlpLadenEntfernen"
        Me.tlpLadenEntfernen.RowCount = 1
        Me.tlpLadenEntfernen.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLadenEntfernen.Size = New System.Drawing.Size(141, 24)
        Me.tlpLadenEntfernen.TabIndex = 3
        '
        'cmdBildÜbersicht
        '
        Me.cmdBildÜbersicht.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdBildÜbersicht.AutoSize = True
        Me.cmdBildÜbersicht.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBildÜbersicht.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBildÜbersicht.Location = New System.Drawing.Point(73, 2)
        Me.cmdBildÜbersicht.Margin = New System.Windows.Forms.Padding(2, 2, 2, 0)
        Me.cmdBildÜbersicht.Name = "cmdBildÜbersicht"
        Me.cmdBildÜbersicht.Size = New System.Drawing.Size(66, 22)
        Me.cmdBildÜbersicht.TabIndex = 5
        Me.cmdBildÜbersicht.Tag = "Übersicht"
        Me.cmdBildÜbersicht.Text = "Übersicht"
        Me.cmdBildÜbersicht.UseVisualStyleBackColor = True
        '
        'contextMenu
        '
        Me.contextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BildLöschenToolStripMenuItem})
        Me.contextMenu.Name = "contextMenu"
        Me.contextMenu.Size = New System.Drawing.Size(153, 48)
        Me.contextMenu.Tag = ""
        '
        'BildLöschenToolStripMenuItem
        '
        Me.BildLöschenToolStripMenuItem.Name = "BildLöschenToolStripMenuItem"
        Me.BildLöschenToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.BildLöschenToolStripMenuItem.Tag = "BildEntfernen"
        Me.BildLöschenToolStripMenuItem.Text = "Bild löschen"
        '
        'picVorschau
        '
        Me.picVorschau.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.picVorschau.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picVorschau.Location = New System.Drawing.Point(3, 16)
        Me.picVorschau.MaxSize = New System.Drawing.Size(0, 0)
        Me.picVorschau.Name = "picVorschau"
        Me.picVorschau.Size = New System.Drawing.Size(195, 202)
        Me.picVorschau.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picVorschau.TabIndex = 3
        Me.picVorschau.TabStop = False
        '
        'navigation
        '
        Me.navigation.BackColor = System.Drawing.Color.Transparent
        Me.navigation.ContextMenuStrip = Me.contextMenu
        Me.navigation.Location = New System.Drawing.Point(0, 0)
        Me.navigation.Name = "navigation"
        Me.navigation.Size = New System.Drawing.Size(195, 14)
        Me.navigation.TabIndex = 4
        '
        'ControlImage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpControlImage)
        Me.Controls.Add(Me.navigation)
        Me.Name = "ControlImage"
        Me.Size = New System.Drawing.Size(201, 245)
        Me.tlpControlImage.ResumeLayout(False)
        Me.tlpControlImage.PerformLayout()
        Me.tlpLadenEntfernen.ResumeLayout(False)
        Me.tlpLadenEntfernen.PerformLayout()
        Me.contextMenu.ResumeLayout(False)
        CType(Me.picVorschau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents cmdBildLaden As System.Windows.Forms.Button
    Private WithEvents picVorschau As RecipePictureBox
    Private WithEvents lblVorschau As System.Windows.Forms.Label
    Private WithEvents tlpControlImage As System.Windows.Forms.TableLayoutPanel
    Private WithEvents tlpLadenEntfernen As System.Windows.Forms.TableLayoutPanel
    Private WithEvents cmdBildÜbersicht As System.Windows.Forms.Button
    Private WithEvents navigation As ValdaVio.Kochbuch.PictureNavigation
    Private WithEvents contextMenu As System.Windows.Forms.ContextMenuStrip
    Private WithEvents BildLöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
