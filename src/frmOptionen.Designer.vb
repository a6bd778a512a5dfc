<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptionen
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
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdAbbrechen = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbProgrammSprache = New System.Windows.Forms.ComboBox()
        Me.lnkÜbersetzen = New System.Windows.Forms.LinkLabel()
        Me.chkAutoUpdates = New System.Windows.Forms.CheckBox()
        Me.chkPositionSpeichern = New System.Windows.Forms.CheckBox()
        Me.chkSonderzeichen = New System.Windows.Forms.CheckBox()
        Me.chkIntro = New System.Windows.Forms.CheckBox()
        Me.cmdSpeicherung = New System.Windows.Forms.Button()
        Me.trbSchriftgröße = New System.Windows.Forms.TrackBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSchriftGröße = New System.Windows.Forms.TextBox()
        Me.cmdVoreinstellungen = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkKategorienImportieren = New System.Windows.Forms.CheckBox()
        Me.chkStartReadonly = New System.Windows.Forms.CheckBox()
        Me.optLetztesRezept = New System.Windows.Forms.RadioButton()
        Me.optErsteKategorie = New System.Windows.Forms.RadioButton()
        Me.optAlleRezepte = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.trbSchriftgröße, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOk.Location = New System.Drawing.Point(12, 356)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 12
        Me.cmdOk.Text = "O&k"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAbbrechen.Location = New System.Drawing.Point(318, 356)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.cmdAbbrechen.TabIndex = 14
        Me.cmdAbbrechen.Tag = "Abbrechen"
        Me.cmdAbbrechen.Text = "Ab&brechen"
        Me.cmdAbbrechen.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 105.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label19, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmbProgrammSprache, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lnkÜbersetzen, 2, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(12, 321)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(363, 29)
        Me.TableLayoutPanel2.TabIndex = 9
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(3, 8)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(95, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Tag = "Programmsprache"
        Me.Label19.Text = "Programmsprache:"
        '
        'cmbProgrammSprache
        '
        Me.cmbProgrammSprache.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbProgrammSprache.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProgrammSprache.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbProgrammSprache.FormattingEnabled = True
        Me.cmbProgrammSprache.Location = New System.Drawing.Point(104, 5)
        Me.cmbProgrammSprache.Name = "cmbProgrammSprache"
        Me.cmbProgrammSprache.Size = New System.Drawing.Size(151, 21)
        Me.cmbProgrammSprache.TabIndex = 1
        '
        'lnkÜbersetzen
        '
        Me.lnkÜbersetzen.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lnkÜbersetzen.AutoSize = True
        Me.lnkÜbersetzen.Location = New System.Drawing.Point(261, 1)
        Me.lnkÜbersetzen.Name = "lnkÜbersetzen"
        Me.lnkÜbersetzen.Size = New System.Drawing.Size(84, 26)
        Me.lnkÜbersetzen.TabIndex = 2
        Me.lnkÜbersetzen.TabStop = True
        Me.lnkÜbersetzen.Tag = "ÜbersetzenHelfen"
        Me.lnkÜbersetzen.Text = "Helfen Sie beim Übersetzen"
        '
        'chkAutoUpdates
        '
        Me.chkAutoUpdates.AutoSize = True
        Me.chkAutoUpdates.Checked = True
        Me.chkAutoUpdates.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoUpdates.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAutoUpdates.Location = New System.Drawing.Point(12, 34)
        Me.chkAutoUpdates.Name = "chkAutoUpdates"
        Me.chkAutoUpdates.Size = New System.Drawing.Size(198, 18)
        Me.chkAutoUpdates.TabIndex = 1
        Me.chkAutoUpdates.Tag = "AutoUpdate"
        Me.chkAutoUpdates.Text = "Automatisch nach Updates suchen"
        Me.chkAutoUpdates.UseVisualStyleBackColor = True
        '
        'chkPositionSpeichern
        '
        Me.chkPositionSpeichern.AutoSize = True
        Me.chkPositionSpeichern.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkPositionSpeichern.Location = New System.Drawing.Point(12, 57)
        Me.chkPositionSpeichern.Name = "chkPositionSpeichern"
        Me.chkPositionSpeichern.Size = New System.Drawing.Size(152, 18)
        Me.chkPositionSpeichern.TabIndex = 2
        Me.chkPositionSpeichern.Tag = "FensterPosition"
        Me.chkPositionSpeichern.Text = "Fensterposition speichern"
        Me.chkPositionSpeichern.UseVisualStyleBackColor = True
        '
        'chkSonderzeichen
        '
        Me.chkSonderzeichen.AutoSize = True
        Me.chkSonderzeichen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSonderzeichen.Location = New System.Drawing.Point(12, 212)
        Me.chkSonderzeichen.Name = "chkSonderzeichen"
        Me.chkSonderzeichen.Size = New System.Drawing.Size(289, 18)
        Me.chkSonderzeichen.TabIndex = 4
        Me.chkSonderzeichen.Tag = "SonderzeichenUmwandeln"
        Me.chkSonderzeichen.Text = "Sonderzeichen automatisch umwandeln (z.B. 1/2 in ½)"
        Me.chkSonderzeichen.UseVisualStyleBackColor = True
        '
        'chkIntro
        '
        Me.chkIntro.AutoSize = True
        Me.chkIntro.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkIntro.Location = New System.Drawing.Point(12, 11)
        Me.chkIntro.Name = "chkIntro"
        Me.chkIntro.Size = New System.Drawing.Size(99, 18)
        Me.chkIntro.TabIndex = 0
        Me.chkIntro.Tag = "IntroZeigen"
        Me.chkIntro.Text = "Intro anzeigen"
        Me.chkIntro.UseVisualStyleBackColor = True
        '
        'cmdSpeicherung
        '
        Me.cmdSpeicherung.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSpeicherung.Location = New System.Drawing.Point(12, 292)
        Me.cmdSpeicherung.Name = "cmdSpeicherung"
        Me.cmdSpeicherung.Size = New System.Drawing.Size(166, 23)
        Me.cmdSpeicherung.TabIndex = 8
        Me.cmdSpeicherung.Tag = "SpeicherOrdnerÖffnen"
        Me.cmdSpeicherung.Text = "Speicherungsordern öffnen"
        Me.cmdSpeicherung.UseVisualStyleBackColor = True
        '
        'trbSchriftgröße
        '
        Me.trbSchriftgröße.AutoSize = False
        Me.trbSchriftgröße.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trbSchriftgröße.LargeChange = 300
        Me.trbSchriftgröße.Location = New System.Drawing.Point(76, 3)
        Me.trbSchriftgröße.Maximum = 2500
        Me.trbSchriftgröße.Minimum = 500
        Me.trbSchriftgröße.Name = "trbSchriftgröße"
        Me.trbSchriftgröße.Size = New System.Drawing.Size(254, 30)
        Me.trbSchriftgröße.SmallChange = 100
        Me.trbSchriftgröße.TabIndex = 6
        Me.trbSchriftgröße.TickFrequency = 100
        Me.trbSchriftgröße.Value = 500
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Tag = "Schriftgröße"
        Me.Label2.Text = "Schriftgröße:"
        '
        'txtSchriftGröße
        '
        Me.txtSchriftGröße.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtSchriftGröße.Location = New System.Drawing.Point(336, 8)
        Me.txtSchriftGröße.Name = "txtSchriftGröße"
        Me.txtSchriftGröße.Size = New System.Drawing.Size(44, 20)
        Me.txtSchriftGröße.TabIndex = 7
        '
        'cmdVoreinstellungen
        '
        Me.cmdVoreinstellungen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdVoreinstellungen.Location = New System.Drawing.Point(142, 356)
        Me.cmdVoreinstellungen.Name = "cmdVoreinstellungen"
        Me.cmdVoreinstellungen.Size = New System.Drawing.Size(108, 23)
        Me.cmdVoreinstellungen.TabIndex = 13
        Me.cmdVoreinstellungen.Tag = "Voreinstellungen"
        Me.cmdVoreinstellungen.Text = "Voreinstellungen"
        Me.cmdVoreinstellungen.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.trbSchriftgröße, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtSchriftGröße, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(10, 255)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(383, 36)
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'chkKategorienImportieren
        '
        Me.chkKategorienImportieren.AutoSize = True
        Me.chkKategorienImportieren.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkKategorienImportieren.Location = New System.Drawing.Point(12, 236)
        Me.chkKategorienImportieren.Name = "chkKategorienImportieren"
        Me.chkKategorienImportieren.Size = New System.Drawing.Size(198, 18)
        Me.chkKategorienImportieren.TabIndex = 6
        Me.chkKategorienImportieren.Tag = "KategorienAusRKMM"
        Me.chkKategorienImportieren.Text = "Kategorien aus RK/MM importieren"
        Me.chkKategorienImportieren.UseVisualStyleBackColor = True
        '
        'chkStartReadonly
        '
        Me.chkStartReadonly.AutoSize = True
        Me.chkStartReadonly.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkStartReadonly.Location = New System.Drawing.Point(12, 81)
        Me.chkStartReadonly.Name = "chkStartReadonly"
        Me.chkStartReadonly.Size = New System.Drawing.Size(212, 18)
        Me.chkStartReadonly.TabIndex = 16
        Me.chkStartReadonly.Tag = "SchreibgeschütztMerken"
        Me.chkStartReadonly.Text = "Schreibgeschützt bei Neustart merken"
        Me.chkStartReadonly.UseVisualStyleBackColor = True
        '
        'optLetztesRezept
        '
        Me.optLetztesRezept.AutoSize = True
        Me.optLetztesRezept.Location = New System.Drawing.Point(42, 155)
        Me.optLetztesRezept.Name = "optLetztesRezept"
        Me.optLetztesRezept.Size = New System.Drawing.Size(208, 17)
        Me.optLetztesRezept.TabIndex = 17
        Me.optLetztesRezept.TabStop = True
        Me.optLetztesRezept.Tag = "BeimStartLetztesRezept"
        Me.optLetztesRezept.Text = "Zuletzt ausgewähltes Rezept anzeigen"
        Me.optLetztesRezept.UseVisualStyleBackColor = True
        '
        'optErsteKategorie
        '
        Me.optErsteKategorie.AutoSize = True
        Me.optErsteKategorie.Location = New System.Drawing.Point(42, 132)
        Me.optErsteKategorie.Name = "optErsteKategorie"
        Me.optErsteKategorie.Size = New System.Drawing.Size(143, 17)
        Me.optErsteKategorie.TabIndex = 18
        Me.optErsteKategorie.TabStop = True
        Me.optErsteKategorie.Tag = "ErsteKategorieAnzeigen"
        Me.optErsteKategorie.Text = "Erste Kategorie anzeigen"
        Me.optErsteKategorie.UseVisualStyleBackColor = True
        '
        'optAlleRezepte
        '
        Me.optAlleRezepte.AutoSize = True
        Me.optAlleRezepte.Location = New System.Drawing.Point(42, 178)
        Me.optAlleRezepte.Name = "optAlleRezepte"
        Me.optAlleRezepte.Size = New System.Drawing.Size(131, 17)
        Me.optAlleRezepte.TabIndex = 19
        Me.optAlleRezepte.TabStop = True
        Me.optAlleRezepte.Tag = "AlleRezepteAnzeigen"
        Me.optAlleRezepte.Text = "Alle Rezepte anzeigen"
        Me.optAlleRezepte.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 17)
        Me.Label1.TabIndex = 20
        Me.Label1.Tag = "BeimStart"
        Me.Label1.Text = "Beim Start"
        '
        'frmOptionen
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdAbbrechen
        Me.ClientSize = New System.Drawing.Size(405, 391)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.optAlleRezepte)
        Me.Controls.Add(Me.optErsteKategorie)
        Me.Controls.Add(Me.optLetztesRezept)
        Me.Controls.Add(Me.chkStartReadonly)
        Me.Controls.Add(Me.chkKategorienImportieren)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.cmdVoreinstellungen)
        Me.Controls.Add(Me.cmdSpeicherung)
        Me.Controls.Add(Me.chkAutoUpdates)
        Me.Controls.Add(Me.chkPositionSpeichern)
        Me.Controls.Add(Me.chkSonderzeichen)
        Me.Controls.Add(Me.chkIntro)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptionen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Optionen"
        Me.Text = "Optionen"
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.trbSchriftgröße, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cmdOk As System.Windows.Forms.Button
    Private WithEvents cmdAbbrechen As System.Windows.Forms.Button
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label19 As System.Windows.Forms.Label
    Private WithEvents cmbProgrammSprache As System.Windows.Forms.ComboBox
    Private WithEvents chkAutoUpdates As System.Windows.Forms.CheckBox
    Private WithEvents chkPositionSpeichern As System.Windows.Forms.CheckBox
    Private WithEvents chkSonderzeichen As System.Windows.Forms.CheckBox
    Private WithEvents chkIntro As System.Windows.Forms.CheckBox
    Private WithEvents cmdSpeicherung As System.Windows.Forms.Button
    Private WithEvents trbSchriftgröße As System.Windows.Forms.TrackBar
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents txtSchriftGröße As System.Windows.Forms.TextBox
    Private WithEvents cmdVoreinstellungen As System.Windows.Forms.Button
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents chkKategorienImportieren As System.Windows.Forms.CheckBox
    Private WithEvents lnkÜbersetzen As System.Windows.Forms.LinkLabel
    Private WithEvents chkStartReadonly As System.Windows.Forms.CheckBox
    Private WithEvents optLetztesRezept As System.Windows.Forms.RadioButton
    Private WithEvents optErsteKategorie As System.Windows.Forms.RadioButton
    Private WithEvents optAlleRezepte As System.Windows.Forms.RadioButton
    Private WithEvents Label1 As System.Windows.Forms.Label

End Class
