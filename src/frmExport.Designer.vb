<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExport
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
        Me.sfdExport = New System.Windows.Forms.SaveFileDialog()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.cmdAbbrechen = New System.Windows.Forms.Button()
        Me.chkBilder = New System.Windows.Forms.CheckBox()
        Me.cmdWählen = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkMenüs = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkEmail = New System.Windows.Forms.CheckBox()
        Me.chkZip = New System.Windows.Forms.CheckBox()
        Me.pgbExport = New System.Windows.Forms.ProgressBar()
        Me.cmdKompression = New System.Windows.Forms.Button()
        Me.cmbDatei = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'sfdExport
        '
        Me.sfdExport.Filter = "Kochbuch-Export-Datei|*.reze"
        Me.sfdExport.RestoreDirectory = True
        '
        'cmdExport
        '
        Me.cmdExport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdExport.Location = New System.Drawing.Point(13, 175)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(75, 23)
        Me.cmdExport.TabIndex = 10
        Me.cmdExport.Tag = "Exportieren"
        Me.cmdExport.Text = "Exportieren"
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAbbrechen.Location = New System.Drawing.Point(117, 175)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.cmdAbbrechen.TabIndex = 11
        Me.cmdAbbrechen.Tag = "Abbrechen"
        Me.cmdAbbrechen.Text = "Ab&brechen"
        Me.cmdAbbrechen.UseVisualStyleBackColor = True
        '
        'chkBilder
        '
        Me.chkBilder.AutoSize = True
        Me.chkBilder.Checked = True
        Me.chkBilder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBilder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkBilder.Location = New System.Drawing.Point(3, 3)
        Me.chkBilder.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.chkBilder.Name = "chkBilder"
        Me.chkBilder.Size = New System.Drawing.Size(113, 18)
        Me.chkBilder.TabIndex = 4
        Me.chkBilder.Tag = "BilderExportieren"
        Me.chkBilder.Text = "Bilder exportieren"
        Me.chkBilder.UseVisualStyleBackColor = True
        '
        'cmdWählen
        '
        Me.cmdWählen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdWählen.Location = New System.Drawing.Point(249, 3)
        Me.cmdWählen.Name = "cmdWählen"
        Me.cmdWählen.Size = New System.Drawing.Size(30, 23)
        Me.cmdWählen.TabIndex = 3
        Me.cmdWählen.Text = "..."
        Me.cmdWählen.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Tag = "Datei"
        Me.Label1.Text = "Datei:"
        '
        'chkMenüs
        '
        Me.chkMenüs.AutoSize = True
        Me.chkMenüs.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkMenüs.Location = New System.Drawing.Point(15, 103)
        Me.chkMenüs.Name = "chkMenüs"
        Me.chkMenüs.Size = New System.Drawing.Size(119, 18)
        Me.chkMenüs.TabIndex = 6
        Me.chkMenüs.Tag = "MenüsExportieren"
        Me.chkMenüs.Text = "Menüs exportieren"
        Me.chkMenüs.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(268, 42)
        Me.Label2.TabIndex = 0
        Me.Label2.Tag = "ExportierenWählen"
        Me.Label2.Text = "Wählen Sie einen Export Dateinamen.  Die Bilder werden in den Unterordner ""[Name" & _
    " der Exportdatei] RezepteBilder"" exportiert."
        '
        'chkEmail
        '
        Me.chkEmail.AutoSize = True
        Me.chkEmail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkEmail.Location = New System.Drawing.Point(15, 151)
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.Size = New System.Drawing.Size(182, 18)
        Me.chkEmail.TabIndex = 8
        Me.chkEmail.Tag = "EmailExport"
        Me.chkEmail.Text = "Exportdatei als Email versenden"
        Me.chkEmail.UseVisualStyleBackColor = True
        '
        'chkZip
        '
        Me.chkZip.AutoSize = True
        Me.chkZip.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkZip.Location = New System.Drawing.Point(15, 127)
        Me.chkZip.Name = "chkZip"
        Me.chkZip.Size = New System.Drawing.Size(192, 18)
        Me.chkZip.TabIndex = 7
        Me.chkZip.Tag = "ZIPExport"
        Me.chkZip.Text = "In Zip Datei komprimiert speichern"
        Me.chkZip.UseVisualStyleBackColor = True
        '
        'pgbExport
        '
        Me.pgbExport.Location = New System.Drawing.Point(13, 176)
        Me.pgbExport.Name = "pgbExport"
        Me.pgbExport.Size = New System.Drawing.Size(268, 23)
        Me.pgbExport.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.pgbExport.TabIndex = 9
        Me.pgbExport.Visible = False
        '
        'cmdKompression
        '
        Me.cmdKompression.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdKompression.Location = New System.Drawing.Point(116, 0)
        Me.cmdKompression.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdKompression.Name = "cmdKompression"
        Me.cmdKompression.Size = New System.Drawing.Size(75, 23)
        Me.cmdKompression.TabIndex = 5
        Me.cmdKompression.Tag = "Kompression"
        Me.cmdKompression.Text = "Kompression"
        Me.cmdKompression.UseVisualStyleBackColor = True
        '
        'cmbDatei
        '
        Me.cmbDatei.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbDatei.FormattingEnabled = True
        Me.cmbDatei.Location = New System.Drawing.Point(44, 4)
        Me.cmbDatei.Name = "cmbDatei"
        Me.cmbDatei.Size = New System.Drawing.Size(199, 21)
        Me.cmbDatei.TabIndex = 2
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.cmdWählen, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbDatei, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(9, 49)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(282, 29)
        Me.TableLayoutPanel1.TabIndex = 12
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.chkBilder, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdKompression, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(12, 78)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(279, 24)
        Me.TableLayoutPanel2.TabIndex = 13
        '
        'frmExport
        '
        Me.AcceptButton = Me.cmdExport
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdAbbrechen
        Me.ClientSize = New System.Drawing.Size(299, 211)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.pgbExport)
        Me.Controls.Add(Me.chkZip)
        Me.Controls.Add(Me.chkEmail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkMenüs)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdExport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = ""
        Me.Text = "Exportieren als Kochbuchexportdatei (.reze, .zip)"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents sfdExport As System.Windows.Forms.SaveFileDialog
    Private WithEvents cmdExport As System.Windows.Forms.Button
    Private WithEvents cmdAbbrechen As System.Windows.Forms.Button
    Private WithEvents chkBilder As System.Windows.Forms.CheckBox
    Private WithEvents cmdWählen As System.Windows.Forms.Button
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents chkMenüs As System.Windows.Forms.CheckBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents chkEmail As System.Windows.Forms.CheckBox
    Private WithEvents chkZip As System.Windows.Forms.CheckBox
    Private WithEvents pgbExport As System.Windows.Forms.ProgressBar
    Private WithEvents cmdKompression As System.Windows.Forms.Button
    Private WithEvents cmbDatei As System.Windows.Forms.ComboBox
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
End Class
