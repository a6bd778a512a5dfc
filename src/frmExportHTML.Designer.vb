<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportHTML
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
        Me.cmdKompression = New System.Windows.Forms.Button()
        Me.pgbExport = New System.Windows.Forms.ProgressBar()
        Me.chkZip = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbDatei = New System.Windows.Forms.ComboBox()
        Me.cmdWählen = New System.Windows.Forms.Button()
        Me.chkBilder = New System.Windows.Forms.CheckBox()
        Me.cmdAbbrechen = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.chkGroßBilder = New System.Windows.Forms.CheckBox()
        Me.fbdWebseite = New System.Windows.Forms.FolderBrowserDialog()
        Me.chkInhaltsverzeichnis = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtÜberschrift = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdKompression
        '
        Me.cmdKompression.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdKompression.Location = New System.Drawing.Point(215, 0)
        Me.cmdKompression.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.cmdKompression.Name = "cmdKompression"
        Me.cmdKompression.Size = New System.Drawing.Size(75, 23)
        Me.cmdKompression.TabIndex = 1
        Me.cmdKompression.Tag = "Kompression"
        Me.cmdKompression.Text = "Kompression"
        Me.cmdKompression.UseVisualStyleBackColor = True
        '
        'pgbExport
        '
        Me.pgbExport.Location = New System.Drawing.Point(15, 199)
        Me.pgbExport.Name = "pgbExport"
        Me.pgbExport.Size = New System.Drawing.Size(294, 23)
        Me.pgbExport.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.pgbExport.TabIndex = 9
        Me.pgbExport.Visible = False
        '
        'chkZip
        '
        Me.chkZip.AutoSize = True
        Me.chkZip.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkZip.Location = New System.Drawing.Point(15, 175)
        Me.chkZip.Name = "chkZip"
        Me.chkZip.Size = New System.Drawing.Size(192, 18)
        Me.chkZip.TabIndex = 8
        Me.chkZip.Tag = "ZIPExport"
        Me.chkZip.Text = "In Zip Datei komprimiert speichern"
        Me.chkZip.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(297, 40)
        Me.Label2.TabIndex = 0
        Me.Label2.Tag = "ExportierenWählenHTM"
        Me.Label2.Text = "Wählen Sie den Ordner, in dem die Website erstellt werden soll. In diesem Ordner " & _
    "wird die Datei index.htm erstellt. Bilder landen im Unterornder ""Bilder"""
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Location = New System.Drawing.Point(22, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Tag = "Ordner"
        Me.Label1.Text = "Ordner:"
        '
        'cmbDatei
        '
        Me.cmbDatei.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbDatei.Location = New System.Drawing.Point(70, 3)
        Me.cmbDatei.Name = "cmbDatei"
        Me.cmbDatei.Size = New System.Drawing.Size(196, 21)
        Me.cmbDatei.TabIndex = 2
        '
        'cmdWählen
        '
        Me.cmdWählen.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdWählen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdWählen.Location = New System.Drawing.Point(269, 2)
        Me.cmdWählen.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdWählen.Name = "cmdWählen"
        Me.cmdWählen.Size = New System.Drawing.Size(30, 23)
        Me.cmdWählen.TabIndex = 3
        Me.cmdWählen.Text = "..."
        Me.cmdWählen.UseVisualStyleBackColor = True
        '
        'chkBilder
        '
        Me.chkBilder.AutoSize = True
        Me.chkBilder.Checked = True
        Me.chkBilder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBilder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkBilder.Location = New System.Drawing.Point(15, 128)
        Me.chkBilder.Name = "chkBilder"
        Me.chkBilder.Size = New System.Drawing.Size(144, 18)
        Me.chkBilder.TabIndex = 6
        Me.chkBilder.Tag = "HtmlVorschaubilder"
        Me.chkBilder.Text = "Vorschaubilder erstellen"
        Me.chkBilder.UseVisualStyleBackColor = True
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAbbrechen.Location = New System.Drawing.Point(119, 199)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.cmdAbbrechen.TabIndex = 10
        Me.cmdAbbrechen.Tag = "Abbrechen"
        Me.cmdAbbrechen.Text = "Ab&brechen"
        Me.cmdAbbrechen.UseVisualStyleBackColor = True
        '
        'cmdExport
        '
        Me.cmdExport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdExport.Location = New System.Drawing.Point(15, 199)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(75, 23)
        Me.cmdExport.TabIndex = 9
        Me.cmdExport.Tag = "Exportieren"
        Me.cmdExport.Text = "Exportieren"
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'chkGroßBilder
        '
        Me.chkGroßBilder.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkGroßBilder.AutoSize = True
        Me.chkGroßBilder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkGroßBilder.Location = New System.Drawing.Point(3, 3)
        Me.chkGroßBilder.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.chkGroßBilder.Name = "chkGroßBilder"
        Me.chkGroßBilder.Size = New System.Drawing.Size(212, 18)
        Me.chkGroßBilder.TabIndex = 0
        Me.chkGroßBilder.Tag = "HtmlGroßeBilder"
        Me.chkGroßBilder.Text = "Bilder mit größerer Auflösung verlinken"
        Me.chkGroßBilder.UseVisualStyleBackColor = True
        '
        'chkInhaltsverzeichnis
        '
        Me.chkInhaltsverzeichnis.AutoSize = True
        Me.chkInhaltsverzeichnis.Checked = True
        Me.chkInhaltsverzeichnis.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInhaltsverzeichnis.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkInhaltsverzeichnis.Location = New System.Drawing.Point(15, 105)
        Me.chkInhaltsverzeichnis.Name = "chkInhaltsverzeichnis"
        Me.chkInhaltsverzeichnis.Size = New System.Drawing.Size(219, 18)
        Me.chkInhaltsverzeichnis.TabIndex = 5
        Me.chkInhaltsverzeichnis.Tag = "HtmlInhaltsverzeichnis"
        Me.chkInhaltsverzeichnis.Text = "Inhaltsverzeichnis der Rezepte erstellen"
        Me.chkInhaltsverzeichnis.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.chkGroßBilder, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdKompression, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(22, 149)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(293, 24)
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdWählen, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmbDatei, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtÜberschrift, 1, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(12, 52)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(299, 52)
        Me.TableLayoutPanel2.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Location = New System.Drawing.Point(3, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Tag = "Überschrift"
        Me.Label3.Text = "Überschrift:"
        '
        'txtÜberschrift
        '
        Me.txtÜberschrift.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.SetColumnSpan(Me.txtÜberschrift, 2)
        Me.txtÜberschrift.Location = New System.Drawing.Point(70, 30)
        Me.txtÜberschrift.Name = "txtÜberschrift"
        Me.txtÜberschrift.Size = New System.Drawing.Size(226, 20)
        Me.txtÜberschrift.TabIndex = 1
        Me.txtÜberschrift.Tag = "ExportHTMTitel"
        '
        'frmExportHTML
        '
        Me.AcceptButton = Me.cmdExport
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.cmdAbbrechen
        Me.ClientSize = New System.Drawing.Size(323, 235)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.chkInhaltsverzeichnis)
        Me.Controls.Add(Me.pgbExport)
        Me.Controls.Add(Me.chkZip)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkBilder)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdExport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExportHTML"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export als Website (.htm)"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cmdKompression As System.Windows.Forms.Button
    Private WithEvents pgbExport As System.Windows.Forms.ProgressBar
    Private WithEvents chkZip As System.Windows.Forms.CheckBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents cmbDatei As System.Windows.Forms.ComboBox
    Private WithEvents cmdWählen As System.Windows.Forms.Button
    Private WithEvents chkBilder As System.Windows.Forms.CheckBox
    Private WithEvents cmdAbbrechen As System.Windows.Forms.Button
    Private WithEvents cmdExport As System.Windows.Forms.Button
    Private WithEvents chkGroßBilder As System.Windows.Forms.CheckBox
    Private WithEvents fbdWebseite As System.Windows.Forms.FolderBrowserDialog
    Private WithEvents chkInhaltsverzeichnis As System.Windows.Forms.CheckBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents txtÜberschrift As System.Windows.Forms.TextBox
End Class
