<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBildKompression
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.trbQualität = New System.Windows.Forms.TrackBar
        Me.chkBildauflösung = New System.Windows.Forms.CheckBox
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdAbbrechen = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.txtQualität = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbBildGröße = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkBilderVerkleinern = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        CType(Me.trbQualität, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'trbQualität
        '
        Me.trbQualität.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trbQualität.AutoSize = False
        Me.trbQualität.Location = New System.Drawing.Point(55, 3)
        Me.trbQualität.Maximum = 100
        Me.trbQualität.Name = "trbQualität"
        Me.trbQualität.Size = New System.Drawing.Size(253, 29)
        Me.trbQualität.TabIndex = 1
        Me.trbQualität.TickFrequency = 10
        Me.trbQualität.Value = 70
        '
        'chkBildauflösung
        '
        Me.chkBildauflösung.AutoSize = True
        Me.chkBildauflösung.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkBildauflösung.Location = New System.Drawing.Point(12, 60)
        Me.chkBildauflösung.Name = "chkBildauflösung"
        Me.chkBildauflösung.Size = New System.Drawing.Size(150, 18)
        Me.chkBildauflösung.TabIndex = 1
        Me.chkBildauflösung.Tag = "BildauflösungVerkleinern"
        Me.chkBildauflösung.Text = "Bildauflösung verkleinern"
        Me.chkBildauflösung.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOk.Location = New System.Drawing.Point(12, 183)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 3
        Me.cmdOk.Tag = "Ok"
        Me.cmdOk.Text = "O&k"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAbbrechen.Location = New System.Drawing.Point(308, 183)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.cmdAbbrechen.TabIndex = 4
        Me.cmdAbbrechen.Tag = "Abbrechen"
        Me.cmdAbbrechen.Text = "Abbrechen"
        Me.cmdAbbrechen.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Location = New System.Drawing.Point(3, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Tag = "Qualität"
        Me.Label1.Text = "Qualität:"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.trbQualität, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtQualität, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 19)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(371, 35)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'txtQualität
        '
        Me.txtQualität.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQualität.Location = New System.Drawing.Point(314, 7)
        Me.txtQualität.Name = "txtQualität"
        Me.txtQualität.Size = New System.Drawing.Size(54, 20)
        Me.txtQualität.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(4, 60)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(371, 52)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmbBildGröße, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(8, 19)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(357, 28)
        Me.TableLayoutPanel2.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Location = New System.Drawing.Point(3, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Tag = "AuflösungFür"
        Me.Label2.Text = "Auflösung anpassen an:"
        '
        'cmbBildGröße
        '
        Me.cmbBildGröße.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbBildGröße.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBildGröße.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbBildGröße.FormattingEnabled = True
        Me.cmbBildGröße.Items.AddRange(New Object() {"Vorschaugröße im Kochbuch", "640x480", "800x600", "1024x768", "1280x1024"})
        Me.cmbBildGröße.Location = New System.Drawing.Point(130, 3)
        Me.cmbBildGröße.Name = "cmbBildGröße"
        Me.cmbBildGröße.Size = New System.Drawing.Size(176, 21)
        Me.cmbBildGröße.TabIndex = 7
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox2.Controls.Add(Me.chkBildauflösung)
        Me.GroupBox2.Controls.Add(Me.GroupBox1)
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(12, 60)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(379, 117)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'chkBilderVerkleinern
        '
        Me.chkBilderVerkleinern.AutoSize = True
        Me.chkBilderVerkleinern.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkBilderVerkleinern.Location = New System.Drawing.Point(21, 58)
        Me.chkBilderVerkleinern.Name = "chkBilderVerkleinern"
        Me.chkBilderVerkleinern.Size = New System.Drawing.Size(166, 18)
        Me.chkBilderVerkleinern.TabIndex = 6
        Me.chkBilderVerkleinern.Tag = "ExportBilderVerkleinern"
        Me.chkBilderVerkleinern.Text = "Exportierte Bilder verkleinern"
        Me.chkBilderVerkleinern.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(376, 43)
        Me.Label3.TabIndex = 7
        Me.Label3.Tag = "KompressionBeschreibung"
        Me.Label3.Text = "Damit die Bilder nicht zu groß für den Exportw werden, können Sie hier die Bilder" & _
            " mit JPG komprimieren. Die gewünschte Bildqualität konnen Sie mit dem Schiebereg" & _
            "ler einstellen"
        '
        'frmBildKompression
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdAbbrechen
        Me.ClientSize = New System.Drawing.Size(395, 212)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkBilderVerkleinern)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBildKompression"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Bildkompression"
        Me.Text = "Bildkompression"
        CType(Me.trbQualität, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents trbQualität As System.Windows.Forms.TrackBar
    Private WithEvents chkBildauflösung As System.Windows.Forms.CheckBox
    Private WithEvents cmdOk As System.Windows.Forms.Button
    Private WithEvents cmdAbbrechen As System.Windows.Forms.Button
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents txtQualität As System.Windows.Forms.TextBox
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents chkBilderVerkleinern As System.Windows.Forms.CheckBox
    Private WithEvents cmbBildGröße As System.Windows.Forms.ComboBox
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
End Class
