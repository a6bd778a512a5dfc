<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBilderÜbersicht
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBilderÜbersicht))
        Me.flpBilder = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblHelpText = New System.Windows.Forms.Label()
        Me.cmsBild = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BildLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdZurücksetzen = New System.Windows.Forms.Button()
        Me.trbZoom = New System.Windows.Forms.TrackBar()
        Me.tmrZoom = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBilder = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblZoom = New System.Windows.Forms.Label()
        Me.cmsBild.SuspendLayout()
        CType(Me.trbZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBilder.SuspendLayout()
        Me.SuspendLayout()
        '
        'flpBilder
        '
        Me.flpBilder.AllowDrop = True
        Me.flpBilder.AutoSize = True
        Me.flpBilder.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpBilder.Dock = System.Windows.Forms.DockStyle.Top
        Me.flpBilder.Location = New System.Drawing.Point(0, 0)
        Me.flpBilder.Name = "flpBilder"
        Me.flpBilder.Size = New System.Drawing.Size(0, 0)
        Me.flpBilder.TabIndex = 3
        '
        'lblHelpText
        '
        Me.lblHelpText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHelpText.AutoSize = True
        Me.lblHelpText.Location = New System.Drawing.Point(0, 3)
        Me.lblHelpText.Name = "lblHelpText"
        Me.lblHelpText.Size = New System.Drawing.Size(234, 26)
        Me.lblHelpText.TabIndex = 4
        Me.lblHelpText.Tag = "lblBilderHilfe"
        Me.lblHelpText.Text = "Sie können die Bilder mit der Maus verschieben." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Mit Rechtsklick können Sie Bilder l" & _
            "öschen."
        '
        'cmsBild
        '
        Me.cmsBild.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BildLöschenToolStripMenuItem})
        Me.cmsBild.Name = "cmsBild"
        Me.cmsBild.Size = New System.Drawing.Size(139, 26)
        '
        'BildLöschenToolStripMenuItem
        '
        Me.BildLöschenToolStripMenuItem.Name = "BildLöschenToolStripMenuItem"
        Me.BildLöschenToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.BildLöschenToolStripMenuItem.Tag = "BildEntfernen"
        Me.BildLöschenToolStripMenuItem.Text = "Bild löschen"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(69, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Tag = "Schließen"
        Me.cmdOK.Text = "Schließen"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdZurücksetzen
        '
        Me.cmdZurücksetzen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdZurücksetzen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdZurücksetzen.Location = New System.Drawing.Point(-19, 4)
        Me.cmdZurücksetzen.Name = "cmdZurücksetzen"
        Me.cmdZurücksetzen.Size = New System.Drawing.Size(82, 23)
        Me.cmdZurücksetzen.TabIndex = 7
        Me.cmdZurücksetzen.Tag = "Zurücksetzen"
        Me.cmdZurücksetzen.Text = "Zurücksetzen"
        Me.cmdZurücksetzen.UseVisualStyleBackColor = True
        '
        'trbZoom
        '
        Me.trbZoom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trbZoom.AutoSize = False
        Me.trbZoom.LargeChange = 10
        Me.trbZoom.Location = New System.Drawing.Point(-226, 6)
        Me.trbZoom.Maximum = 128
        Me.trbZoom.Minimum = 20
        Me.trbZoom.Name = "trbZoom"
        Me.trbZoom.Size = New System.Drawing.Size(201, 23)
        Me.trbZoom.TabIndex = 8
        Me.trbZoom.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trbZoom.Value = 100
        '
        'tmrZoom
        '
        Me.tmrZoom.Interval = 40
        '
        'pnlBilder
        '
        Me.pnlBilder.AllowDrop = True
        Me.pnlBilder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBilder.AutoScroll = True
        Me.pnlBilder.Controls.Add(Me.flpBilder)
        Me.pnlBilder.Location = New System.Drawing.Point(1, 33)
        Me.pnlBilder.Name = "pnlBilder"
        Me.pnlBilder.Size = New System.Drawing.Size(155, 38)
        Me.pnlBilder.TabIndex = 9
        '
        'lblZoom
        '
        Me.lblZoom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblZoom.AutoSize = True
        Me.lblZoom.Location = New System.Drawing.Point(-268, 9)
        Me.lblZoom.Name = "lblZoom"
        Me.lblZoom.Size = New System.Drawing.Size(37, 13)
        Me.lblZoom.TabIndex = 10
        Me.lblZoom.Tag = "Zoom"
        Me.lblZoom.Text = "Zoom:"
        '
        'frmBilderÜbersicht
        '
        Me.AcceptButton = Me.cmdOK
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(156, 71)
        Me.Controls.Add(Me.pnlBilder)
        Me.Controls.Add(Me.lblZoom)
        Me.Controls.Add(Me.cmdZurücksetzen)
        Me.Controls.Add(Me.trbZoom)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblHelpText)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBilderÜbersicht"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "frmBilderÜbersicht"
        Me.Text = "Bilderübersicht"
        Me.cmsBild.ResumeLayout(False)
        CType(Me.trbZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBilder.ResumeLayout(False)
        Me.pnlBilder.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents flpBilder As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents lblHelpText As System.Windows.Forms.Label
    Private WithEvents cmsBild As System.Windows.Forms.ContextMenuStrip
    Private WithEvents BildLöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdZurücksetzen As System.Windows.Forms.Button
    Private WithEvents trbZoom As System.Windows.Forms.TrackBar
    Private WithEvents tmrZoom As System.Windows.Forms.Timer
    Private WithEvents pnlBilder As System.Windows.Forms.Panel
    Private WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents lblZoom As System.Windows.Forms.Label
End Class
