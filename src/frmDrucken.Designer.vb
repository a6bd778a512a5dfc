<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDrucken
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
        Me.cmdDruckeinstellungen = New System.Windows.Forms.Button()
        Me.chkRezeptInfos = New System.Windows.Forms.CheckBox()
        Me.chkKategorie = New System.Windows.Forms.CheckBox()
        Me.chkTrennstrich = New System.Windows.Forms.CheckBox()
        Me.chkBild = New System.Windows.Forms.CheckBox()
        Me.txtBildBreite = New System.Windows.Forms.TextBox()
        Me.txtBildHöhe = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdDrucken = New System.Windows.Forms.Button()
        Me.cmdDruckvorschau = New System.Windows.Forms.Button()
        Me.fraBildGröße = New System.Windows.Forms.GroupBox()
        Me.fraBild = New System.Windows.Forms.GroupBox()
        Me.chkBildGröße = New System.Windows.Forms.CheckBox()
        Me.cmbBildPosition = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdAbbrechen = New System.Windows.Forms.Button()
        Me.chkEinRezept = New System.Windows.Forms.CheckBox()
        Me.cmdSeiteeinrichten = New System.Windows.Forms.Button()
        Me.cmdSchriftart = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkZutaten = New System.Windows.Forms.CheckBox()
        Me.chkZubereitung = New System.Windows.Forms.CheckBox()
        Me.chkSeitennummer = New System.Windows.Forms.CheckBox()
        Me.chkRezeptNamenZentrieren = New System.Windows.Forms.CheckBox()
        Me.chkDatum = New System.Windows.Forms.CheckBox()
        Me.tlpBildGröße = New System.Windows.Forms.TableLayoutPanel()
        Me.fraBildGröße.SuspendLayout()
        Me.fraBild.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tlpBildGröße.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdDruckeinstellungen
        '
        Me.cmdDruckeinstellungen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDruckeinstellungen.Location = New System.Drawing.Point(248, 187)
        Me.cmdDruckeinstellungen.Name = "cmdDruckeinstellungen"
        Me.cmdDruckeinstellungen.Size = New System.Drawing.Size(104, 24)
        Me.cmdDruckeinstellungen.TabIndex = 7
        Me.cmdDruckeinstellungen.Tag = "DruckerEinrichten"
        Me.cmdDruckeinstellungen.Text = "Drucker einrichten"
        Me.cmdDruckeinstellungen.UseVisualStyleBackColor = True
        '
        'chkRezeptInfos
        '
        Me.chkRezeptInfos.AutoSize = True
        Me.chkRezeptInfos.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRezeptInfos.Location = New System.Drawing.Point(12, 90)
        Me.chkRezeptInfos.Name = "chkRezeptInfos"
        Me.chkRezeptInfos.Size = New System.Drawing.Size(143, 18)
        Me.chkRezeptInfos.TabIndex = 3
        Me.chkRezeptInfos.Tag = "RezeptinfosDrucken"
        Me.chkRezeptInfos.Text = "Rezeptinfos mitdrucken"
        Me.chkRezeptInfos.UseVisualStyleBackColor = True
        '
        'chkKategorie
        '
        Me.chkKategorie.AutoSize = True
        Me.chkKategorie.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkKategorie.Location = New System.Drawing.Point(12, 66)
        Me.chkKategorie.Name = "chkKategorie"
        Me.chkKategorie.Size = New System.Drawing.Size(156, 18)
        Me.chkKategorie.TabIndex = 2
        Me.chkKategorie.Tag = "KategorieDrucken"
        Me.chkKategorie.Text = "Kategorie Namen drucken"
        Me.chkKategorie.UseVisualStyleBackColor = True
        '
        'chkTrennstrich
        '
        Me.chkTrennstrich.AutoSize = True
        Me.chkTrennstrich.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkTrennstrich.Location = New System.Drawing.Point(12, 121)
        Me.chkTrennstrich.Name = "chkTrennstrich"
        Me.chkTrennstrich.Size = New System.Drawing.Size(299, 18)
        Me.chkTrennstrich.TabIndex = 5
        Me.chkTrennstrich.Tag = "Trennstrichdrucken"
        Me.chkTrennstrich.Text = "Trennstrich zwischen Zutaten und Zubereitung anzeigen"
        Me.chkTrennstrich.UseVisualStyleBackColor = True
        '
        'chkBild
        '
        Me.chkBild.AutoSize = True
        Me.chkBild.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkBild.Location = New System.Drawing.Point(12, 112)
        Me.chkBild.Name = "chkBild"
        Me.chkBild.Size = New System.Drawing.Size(104, 18)
        Me.chkBild.TabIndex = 4
        Me.chkBild.Tag = "BildDrucken"
        Me.chkBild.Text = "Bild mitdrucken"
        Me.chkBild.UseVisualStyleBackColor = True
        '
        'txtBildBreite
        '
        Me.txtBildBreite.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBildBreite.Location = New System.Drawing.Point(41, 3)
        Me.txtBildBreite.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.txtBildBreite.Name = "txtBildBreite"
        Me.txtBildBreite.Size = New System.Drawing.Size(55, 20)
        Me.txtBildBreite.TabIndex = 1
        Me.txtBildBreite.Text = "5 cm"
        '
        'txtBildHöhe
        '
        Me.txtBildHöhe.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBildHöhe.Location = New System.Drawing.Point(139, 3)
        Me.txtBildHöhe.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.txtBildHöhe.Name = "txtBildHöhe"
        Me.txtBildHöhe.Size = New System.Drawing.Size(57, 20)
        Me.txtBildHöhe.TabIndex = 3
        Me.txtBildHöhe.Text = "10 cm"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(99, 7)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Tag = "Höhe"
        Me.Label1.Text = "Höhe:"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(0, 7)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Tag = "Breite"
        Me.Label2.Text = "Breite:"
        '
        'cmdDrucken
        '
        Me.cmdDrucken.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDrucken.Location = New System.Drawing.Point(248, 369)
        Me.cmdDrucken.Name = "cmdDrucken"
        Me.cmdDrucken.Size = New System.Drawing.Size(104, 23)
        Me.cmdDrucken.TabIndex = 10
        Me.cmdDrucken.Tag = "mnuDrucken"
        Me.cmdDrucken.Text = "Drucken"
        Me.cmdDrucken.UseVisualStyleBackColor = True
        '
        'cmdDruckvorschau
        '
        Me.cmdDruckvorschau.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDruckvorschau.Location = New System.Drawing.Point(137, 369)
        Me.cmdDruckvorschau.Name = "cmdDruckvorschau"
        Me.cmdDruckvorschau.Size = New System.Drawing.Size(105, 23)
        Me.cmdDruckvorschau.TabIndex = 11
        Me.cmdDruckvorschau.Tag = "mnuDruckvorschau"
        Me.cmdDruckvorschau.Text = "Druckvorschau"
        Me.cmdDruckvorschau.UseVisualStyleBackColor = True
        '
        'fraBildGröße
        '
        Me.fraBildGröße.Controls.Add(Me.tlpBildGröße)
        Me.fraBildGröße.Enabled = False
        Me.fraBildGröße.Location = New System.Drawing.Point(6, 44)
        Me.fraBildGröße.Name = "fraBildGröße"
        Me.fraBildGröße.Size = New System.Drawing.Size(202, 50)
        Me.fraBildGröße.TabIndex = 3
        Me.fraBildGröße.TabStop = False
        '
        'fraBild
        '
        Me.fraBild.Controls.Add(Me.chkBildGröße)
        Me.fraBild.Controls.Add(Me.fraBildGröße)
        Me.fraBild.Controls.Add(Me.cmbBildPosition)
        Me.fraBild.Controls.Add(Me.Label3)
        Me.fraBild.Enabled = False
        Me.fraBild.Location = New System.Drawing.Point(6, 113)
        Me.fraBild.Name = "fraBild"
        Me.fraBild.Size = New System.Drawing.Size(218, 100)
        Me.fraBild.TabIndex = 5
        Me.fraBild.TabStop = False
        '
        'chkBildGröße
        '
        Me.chkBildGröße.AutoSize = True
        Me.chkBildGröße.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkBildGröße.Location = New System.Drawing.Point(16, 43)
        Me.chkBildGröße.Name = "chkBildGröße"
        Me.chkBildGröße.Size = New System.Drawing.Size(134, 18)
        Me.chkBildGröße.TabIndex = 2
        Me.chkBildGröße.Tag = "GrößeManuell"
        Me.chkBildGröße.Text = "Größe manuell setzen"
        Me.chkBildGröße.UseVisualStyleBackColor = True
        '
        'cmbBildPosition
        '
        Me.cmbBildPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBildPosition.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbBildPosition.FormattingEnabled = True
        Me.cmbBildPosition.Location = New System.Drawing.Point(59, 19)
        Me.cmbBildPosition.Name = "cmbBildPosition"
        Me.cmbBildPosition.Size = New System.Drawing.Size(121, 21)
        Me.cmbBildPosition.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Tag = "Position"
        Me.Label3.Text = "Position:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(300, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Tag = "lblDrucken"
        Me.Label4.Text = "Wählen Sie hier aus, wie die Rezepte gedruckt werden sollen:"
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAbbrechen.Location = New System.Drawing.Point(12, 369)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.cmdAbbrechen.TabIndex = 12
        Me.cmdAbbrechen.Tag = "Schließen"
        Me.cmdAbbrechen.Text = "Schließen"
        Me.cmdAbbrechen.UseVisualStyleBackColor = True
        '
        'chkEinRezept
        '
        Me.chkEinRezept.AutoSize = True
        Me.chkEinRezept.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkEinRezept.Location = New System.Drawing.Point(12, 25)
        Me.chkEinRezept.Name = "chkEinRezept"
        Me.chkEinRezept.Size = New System.Drawing.Size(171, 18)
        Me.chkEinRezept.TabIndex = 1
        Me.chkEinRezept.Tag = "EinRezeptProSeite"
        Me.chkEinRezept.Text = "Ein Rezept pro Seite drucken"
        Me.chkEinRezept.UseVisualStyleBackColor = True
        '
        'cmdSeiteeinrichten
        '
        Me.cmdSeiteeinrichten.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSeiteeinrichten.Location = New System.Drawing.Point(248, 214)
        Me.cmdSeiteeinrichten.Name = "cmdSeiteeinrichten"
        Me.cmdSeiteeinrichten.Size = New System.Drawing.Size(104, 23)
        Me.cmdSeiteeinrichten.TabIndex = 8
        Me.cmdSeiteeinrichten.Tag = "SeiteEinrichten"
        Me.cmdSeiteeinrichten.Text = "Seite einrichten"
        Me.cmdSeiteeinrichten.UseVisualStyleBackColor = True
        '
        'cmdSchriftart
        '
        Me.cmdSchriftart.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSchriftart.Location = New System.Drawing.Point(248, 243)
        Me.cmdSchriftart.Name = "cmdSchriftart"
        Me.cmdSchriftart.Size = New System.Drawing.Size(104, 23)
        Me.cmdSchriftart.TabIndex = 9
        Me.cmdSchriftart.Tag = "SchriftartÄndern"
        Me.cmdSchriftart.Text = "Schriftart ändern"
        Me.cmdSchriftart.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkBild)
        Me.GroupBox1.Controls.Add(Me.chkZutaten)
        Me.GroupBox1.Controls.Add(Me.chkZubereitung)
        Me.GroupBox1.Controls.Add(Me.chkKategorie)
        Me.GroupBox1.Controls.Add(Me.chkRezeptInfos)
        Me.GroupBox1.Controls.Add(Me.fraBild)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 145)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(230, 218)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "RezeptDrucken"
        Me.GroupBox1.Text = "Rezept drucken"
        '
        'chkZutaten
        '
        Me.chkZutaten.AutoSize = True
        Me.chkZutaten.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkZutaten.Location = New System.Drawing.Point(12, 19)
        Me.chkZutaten.Name = "chkZutaten"
        Me.chkZutaten.Size = New System.Drawing.Size(111, 18)
        Me.chkZutaten.TabIndex = 0
        Me.chkZutaten.Tag = "ZutatenDrucken"
        Me.chkZutaten.Text = "Zutaten drucken"
        Me.chkZutaten.UseVisualStyleBackColor = True
        '
        'chkZubereitung
        '
        Me.chkZubereitung.AutoSize = True
        Me.chkZubereitung.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkZubereitung.Location = New System.Drawing.Point(12, 42)
        Me.chkZubereitung.Name = "chkZubereitung"
        Me.chkZubereitung.Size = New System.Drawing.Size(131, 18)
        Me.chkZubereitung.TabIndex = 1
        Me.chkZubereitung.Tag = "ZubereitungDrucken"
        Me.chkZubereitung.Text = "Zubereitung drucken"
        Me.chkZubereitung.UseVisualStyleBackColor = True
        '
        'chkSeitennummer
        '
        Me.chkSeitennummer.AutoSize = True
        Me.chkSeitennummer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSeitennummer.Location = New System.Drawing.Point(12, 49)
        Me.chkSeitennummer.Name = "chkSeitennummer"
        Me.chkSeitennummer.Size = New System.Drawing.Size(141, 18)
        Me.chkSeitennummer.TabIndex = 2
        Me.chkSeitennummer.Tag = "SeitennummerDrucken"
        Me.chkSeitennummer.Text = "Seitennummer drucken"
        Me.chkSeitennummer.UseVisualStyleBackColor = True
        '
        'chkRezeptNamenZentrieren
        '
        Me.chkRezeptNamenZentrieren.AutoSize = True
        Me.chkRezeptNamenZentrieren.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRezeptNamenZentrieren.Location = New System.Drawing.Point(12, 97)
        Me.chkRezeptNamenZentrieren.Name = "chkRezeptNamenZentrieren"
        Me.chkRezeptNamenZentrieren.Size = New System.Drawing.Size(147, 18)
        Me.chkRezeptNamenZentrieren.TabIndex = 4
        Me.chkRezeptNamenZentrieren.Tag = "RezeptNamenZentrieren"
        Me.chkRezeptNamenZentrieren.Text = "Rezeptnamen zentrieren"
        Me.chkRezeptNamenZentrieren.UseVisualStyleBackColor = True
        '
        'chkDatum
        '
        Me.chkDatum.AutoSize = True
        Me.chkDatum.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDatum.Location = New System.Drawing.Point(12, 73)
        Me.chkDatum.Name = "chkDatum"
        Me.chkDatum.Size = New System.Drawing.Size(151, 18)
        Me.chkDatum.TabIndex = 3
        Me.chkDatum.Tag = "DatumDrucken"
        Me.chkDatum.Text = "Aktuelles Datum drucken"
        Me.chkDatum.UseVisualStyleBackColor = True
        '
        'tlpBildGröße
        '
        Me.tlpBildGröße.ColumnCount = 4
        Me.tlpBildGröße.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpBildGröße.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBildGröße.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpBildGröße.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBildGröße.Controls.Add(Me.txtBildHöhe, 3, 0)
        Me.tlpBildGröße.Controls.Add(Me.Label1, 2, 0)
        Me.tlpBildGröße.Controls.Add(Me.Label2, 0, 0)
        Me.tlpBildGröße.Controls.Add(Me.txtBildBreite, 1, 0)
        Me.tlpBildGröße.Location = New System.Drawing.Point(3, 19)
        Me.tlpBildGröße.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.tlpBildGröße.Name = "tlpBildGröße"
        Me.tlpBildGröße.RowCount = 1
        Me.tlpBildGröße.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBildGröße.Size = New System.Drawing.Size(196, 27)
        Me.tlpBildGröße.TabIndex = 13
        '
        'frmDrucken
        '
        Me.AcceptButton = Me.cmdDrucken
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdAbbrechen
        Me.ClientSize = New System.Drawing.Size(356, 401)
        Me.Controls.Add(Me.chkDatum)
        Me.Controls.Add(Me.chkRezeptNamenZentrieren)
        Me.Controls.Add(Me.chkSeitennummer)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdSchriftart)
        Me.Controls.Add(Me.cmdSeiteeinrichten)
        Me.Controls.Add(Me.chkEinRezept)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmdDruckvorschau)
        Me.Controls.Add(Me.cmdDrucken)
        Me.Controls.Add(Me.chkTrennstrich)
        Me.Controls.Add(Me.cmdDruckeinstellungen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDrucken"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "5 Rezepte aus Druckliste drucken"
        Me.fraBildGröße.ResumeLayout(False)
        Me.fraBild.ResumeLayout(False)
        Me.fraBild.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tlpBildGröße.ResumeLayout(False)
        Me.tlpBildGröße.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cmdDruckeinstellungen As System.Windows.Forms.Button
    Private WithEvents chkRezeptInfos As System.Windows.Forms.CheckBox
    Private WithEvents chkKategorie As System.Windows.Forms.CheckBox
    Private WithEvents chkTrennstrich As System.Windows.Forms.CheckBox
    Private WithEvents chkBild As System.Windows.Forms.CheckBox
    Private WithEvents txtBildBreite As System.Windows.Forms.TextBox
    Private WithEvents txtBildHöhe As System.Windows.Forms.TextBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents cmdDrucken As System.Windows.Forms.Button
    Private WithEvents cmdDruckvorschau As System.Windows.Forms.Button
    Private WithEvents fraBildGröße As System.Windows.Forms.GroupBox
    Private WithEvents fraBild As System.Windows.Forms.GroupBox
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents cmdAbbrechen As System.Windows.Forms.Button
    Private WithEvents chkBildGröße As System.Windows.Forms.CheckBox
    Private WithEvents cmbBildPosition As System.Windows.Forms.ComboBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents chkEinRezept As System.Windows.Forms.CheckBox
    Private WithEvents cmdSeiteeinrichten As System.Windows.Forms.Button
    Private WithEvents cmdSchriftart As System.Windows.Forms.Button
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents chkZutaten As System.Windows.Forms.CheckBox
    Private WithEvents chkZubereitung As System.Windows.Forms.CheckBox
    Private WithEvents chkSeitennummer As System.Windows.Forms.CheckBox
    Private WithEvents chkRezeptNamenZentrieren As System.Windows.Forms.CheckBox
    Private WithEvents chkDatum As System.Windows.Forms.CheckBox
    Private WithEvents tlpBildGröße As System.Windows.Forms.TableLayoutPanel
End Class
