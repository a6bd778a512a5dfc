<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportLatex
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
        Me.pgbExport = New System.Windows.Forms.ProgressBar()
        Me.chkEmail = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.sfdExport = New System.Windows.Forms.SaveFileDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbDatei = New System.Windows.Forms.ComboBox()
        Me.cmdWählen = New System.Windows.Forms.Button()
        Me.cmdAbbrechen = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pgbExport
        '
        Me.pgbExport.Location = New System.Drawing.Point(16, 85)
        Me.pgbExport.Name = "pgbExport"
        Me.pgbExport.Size = New System.Drawing.Size(268, 23)
        Me.pgbExport.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.pgbExport.TabIndex = 27
        Me.pgbExport.Visible = False
        '
        'chkEmail
        '
        Me.chkEmail.AutoSize = True
        Me.chkEmail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkEmail.Location = New System.Drawing.Point(15, 61)
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.Size = New System.Drawing.Size(182, 18)
        Me.chkEmail.TabIndex = 24
        Me.chkEmail.Tag = "EmailExport"
        Me.chkEmail.Text = "Exportdatei als Email versenden"
        Me.chkEmail.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(268, 19)
        Me.Label2.TabIndex = 14
        Me.Label2.Tag = "ExportierenWählenRTF"
        Me.Label2.Text = "Wählen Sie einen Export Dateinamen. "
        '
        'sfdExport
        '
        Me.sfdExport.Filter = "Formatierte Textdatei |*.rtf"
        Me.sfdExport.RestoreDirectory = True
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Tag = "Datei"
        Me.Label1.Text = "Datei:"
        '
        'cmbDatei
        '
        Me.cmbDatei.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbDatei.Location = New System.Drawing.Point(44, 4)
        Me.cmbDatei.Name = "cmbDatei"
        Me.cmbDatei.Size = New System.Drawing.Size(201, 21)
        Me.cmbDatei.TabIndex = 16
        '
        'cmdWählen
        '
        Me.cmdWählen.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdWählen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdWählen.Location = New System.Drawing.Point(248, 3)
        Me.cmdWählen.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdWählen.Name = "cmdWählen"
        Me.cmdWählen.Size = New System.Drawing.Size(30, 23)
        Me.cmdWählen.TabIndex = 17
        Me.cmdWählen.Text = "..."
        Me.cmdWählen.UseVisualStyleBackColor = True
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAbbrechen.Location = New System.Drawing.Point(120, 84)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.cmdAbbrechen.TabIndex = 26
        Me.cmdAbbrechen.Tag = "Abbrechen"
        Me.cmdAbbrechen.Text = "Ab&brechen"
        Me.cmdAbbrechen.UseVisualStyleBackColor = True
        '
        'cmdExport
        '
        Me.cmdExport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdExport.Location = New System.Drawing.Point(16, 84)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(75, 23)
        Me.cmdExport.TabIndex = 25
        Me.cmdExport.Tag = "Exportieren"
        Me.cmdExport.Text = "Exportieren"
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.cmbDatei, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdWählen, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 26)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(278, 29)
        Me.TableLayoutPanel1.TabIndex = 28
        '
        'frmExportLatex
        '
        Me.AcceptButton = Me.cmdExport
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdAbbrechen
        Me.ClientSize = New System.Drawing.Size(302, 120)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.pgbExport)
        Me.Controls.Add(Me.chkEmail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdExport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExportLatex"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export als LaTeX datei (.tex)"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents pgbExport As System.Windows.Forms.ProgressBar
    Private WithEvents chkEmail As System.Windows.Forms.CheckBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents sfdExport As System.Windows.Forms.SaveFileDialog
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents cmbDatei As System.Windows.Forms.ComboBox
    Private WithEvents cmdWählen As System.Windows.Forms.Button
    Private WithEvents cmdAbbrechen As System.Windows.Forms.Button
    Private WithEvents cmdExport As System.Windows.Forms.Button
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
