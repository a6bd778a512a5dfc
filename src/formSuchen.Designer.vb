<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formSuchen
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
        Me.components = New System.ComponentModel.Container()
        Dim CheckBoxProperties1 As PresentationControls.CheckBoxProperties = New PresentationControls.CheckBoxProperties()
        Me.lblGefunden = New System.Windows.Forms.Label()
        Me.cmdAbbrechen = New System.Windows.Forms.Button()
        Me.txtSuchen = New System.Windows.Forms.TextBox()
        Me.fraSuchOptionen = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtMaxDauerKochen = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmbKategorieMulti = New PresentationControls.CheckBoxComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbQuelle = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtMaxDauerVorbereitung = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtPersonenZahl = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.usbSchwierigkeit = New ValdaVio.Kochbuch.uscBewerten()
        Me.usbBewertung = New ValdaVio.Kochbuch.uscBewerten()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbKategorieSingle = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdZuDruckliste = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lsvSuchergebnisse = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdSuchenLeeren = New System.Windows.Forms.Button()
        Me.tmrauswählen = New System.Windows.Forms.Timer(Me.components)
        Me.tmrOpacity = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.fraSuchOptionen.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblGefunden
        '
        Me.lblGefunden.Location = New System.Drawing.Point(273, 9)
        Me.lblGefunden.Name = "lblGefunden"
        Me.lblGefunden.Size = New System.Drawing.Size(222, 13)
        Me.lblGefunden.TabIndex = 3
        Me.lblGefunden.Tag = "0,GefundeneRezepte"
        Me.lblGefunden.Text = "Gefundene Rezepte: 0"
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAbbrechen.Location = New System.Drawing.Point(12, 310)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.cmdAbbrechen.TabIndex = 4
        Me.cmdAbbrechen.Tag = "Schließen"
        Me.cmdAbbrechen.Text = "Schlie&ßen"
        Me.cmdAbbrechen.UseVisualStyleBackColor = True
        '
        'txtSuchen
        '
        Me.txtSuchen.Location = New System.Drawing.Point(12, 25)
        Me.txtSuchen.Name = "txtSuchen"
        Me.txtSuchen.Size = New System.Drawing.Size(240, 20)
        Me.txtSuchen.TabIndex = 1
        '
        'fraSuchOptionen
        '
        Me.fraSuchOptionen.Controls.Add(Me.Label14)
        Me.fraSuchOptionen.Controls.Add(Me.TableLayoutPanel7)
        Me.fraSuchOptionen.Controls.Add(Me.TableLayoutPanel4)
        Me.fraSuchOptionen.Controls.Add(Me.TableLayoutPanel3)
        Me.fraSuchOptionen.Controls.Add(Me.TableLayoutPanel1)
        Me.fraSuchOptionen.Controls.Add(Me.usbSchwierigkeit)
        Me.fraSuchOptionen.Controls.Add(Me.usbBewertung)
        Me.fraSuchOptionen.Controls.Add(Me.Label1)
        Me.fraSuchOptionen.Controls.Add(Me.Label3)
        Me.fraSuchOptionen.Location = New System.Drawing.Point(12, 51)
        Me.fraSuchOptionen.Name = "fraSuchOptionen"
        Me.fraSuchOptionen.Size = New System.Drawing.Size(258, 253)
        Me.fraSuchOptionen.TabIndex = 3
        Me.fraSuchOptionen.TabStop = False
        Me.fraSuchOptionen.Tag = "Suchoptionen"
        Me.fraSuchOptionen.Text = "Suchoptionen"
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label14.AutoSize = True
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label14.Location = New System.Drawing.Point(6, 98)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(119, 13)
        Me.Label14.TabIndex = 4
        Me.Label14.Tag = "SuchenDauer1"
        Me.Label14.Text = "Rezepte, die höchstens"
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 2
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.txtMaxDauerKochen, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Label12, 1, 0)
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(24, 138)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 1
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(229, 25)
        Me.TableLayoutPanel7.TabIndex = 6
        '
        'txtMaxDauerKochen
        '
        Me.txtMaxDauerKochen.Location = New System.Drawing.Point(3, 3)
        Me.txtMaxDauerKochen.Name = "txtMaxDauerKochen"
        Me.txtMaxDauerKochen.Size = New System.Drawing.Size(31, 20)
        Me.txtMaxDauerKochen.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label12.AutoSize = True
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label12.Location = New System.Drawing.Point(40, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(123, 13)
        Me.Label12.TabIndex = 1
        Me.Label12.Tag = "SuchenDauerKochen2"
        Me.Label12.Text = "Minuten kochen müssen"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.cmbKategorieMulti, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label9, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cmbQuelle, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label10, 0, 1)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(4, 196)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(243, 53)
        Me.TableLayoutPanel4.TabIndex = 8
        '
        'cmbKategorieMulti
        '
        Me.cmbKategorieMulti.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        CheckBoxProperties1.AutoEllipsis = True
        CheckBoxProperties1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbKategorieMulti.CheckBoxProperties = CheckBoxProperties1
        Me.cmbKategorieMulti.DisplayMemberSingleItem = ""
        Me.cmbKategorieMulti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKategorieMulti.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbKategorieMulti.FormattingEnabled = True
        Me.cmbKategorieMulti.Location = New System.Drawing.Point(64, 3)
        Me.cmbKategorieMulti.Name = "cmbKategorieMulti"
        Me.cmbKategorieMulti.Size = New System.Drawing.Size(176, 21)
        Me.cmbKategorieMulti.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Tag = "Kategorie"
        Me.Label9.Text = "Kategorie:"
        '
        'cmbQuelle
        '
        Me.cmbQuelle.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbQuelle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbQuelle.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbQuelle.FormattingEnabled = True
        Me.cmbQuelle.Location = New System.Drawing.Point(64, 30)
        Me.cmbQuelle.Name = "cmbQuelle"
        Me.cmbQuelle.Size = New System.Drawing.Size(176, 21)
        Me.cmbQuelle.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 34)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Tag = ":,Quelle"
        Me.Label10.Text = "Quelle:"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.txtMaxDauerVorbereitung, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label8, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(24, 113)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(229, 25)
        Me.TableLayoutPanel3.TabIndex = 5
        '
        'txtMaxDauerVorbereitung
        '
        Me.txtMaxDauerVorbereitung.Location = New System.Drawing.Point(3, 3)
        Me.txtMaxDauerVorbereitung.Name = "txtMaxDauerVorbereitung"
        Me.txtMaxDauerVorbereitung.Size = New System.Drawing.Size(31, 20)
        Me.txtMaxDauerVorbereitung.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label8.Location = New System.Drawing.Point(40, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Tag = "SuchenDauer2"
        Me.Label8.Text = "Minuten zum Vorbereiten dauern"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.txtPersonenZahl, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 167)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(166, 26)
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'txtPersonenZahl
        '
        Me.txtPersonenZahl.Location = New System.Drawing.Point(71, 3)
        Me.txtPersonenZahl.Name = "txtPersonenZahl"
        Me.txtPersonenZahl.Size = New System.Drawing.Size(31, 20)
        Me.txtPersonenZahl.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Location = New System.Drawing.Point(3, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Tag = "SuchenPersonen1"
        Me.Label4.Text = "Rezepte für"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(108, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Tag = "SuchenPersonen2"
        Me.Label5.Text = "Personen."
        '
        'usbSchwierigkeit
        '
        Me.usbSchwierigkeit.BewertenBild = My.Resources.Resources.Kochmütze
        Me.usbSchwierigkeit.Location = New System.Drawing.Point(9, 32)
        Me.usbSchwierigkeit.Name = "usbSchwierigkeit"
        Me.usbSchwierigkeit.Size = New System.Drawing.Size(92, 16)
        Me.usbSchwierigkeit.TabIndex = 1
        Me.usbSchwierigkeit.ToolTips = New String(5) {}
        Me.usbSchwierigkeit.XBild = My.Resources.Resources.x
        '
        'usbBewertung
        '
        Me.usbBewertung.BewertenBild = My.Resources.Resources.Stern
        Me.usbBewertung.Location = New System.Drawing.Point(9, 69)
        Me.usbBewertung.Name = "usbBewertung"
        Me.usbBewertung.Size = New System.Drawing.Size(122, 20)
        Me.usbBewertung.TabIndex = 3
        Me.usbBewertung.ToolTips = New String(5) {}
        Me.usbBewertung.XBild = My.Resources.Resources.x
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Tag = "SuchenSchwierigkeit"
        Me.Label1.Text = "Keine Rezepte, die schwerer sind als:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(234, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Tag = "SuchenBewertung"
        Me.Label3.Text = "Keine Rezepte, die schlechter bewertet sind als:"
        '
        'cmbKategorieSingle
        '
        Me.cmbKategorieSingle.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbKategorieSingle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKategorieSingle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbKategorieSingle.FormattingEnabled = True
        Me.cmbKategorieSingle.Location = New System.Drawing.Point(64, 3)
        Me.cmbKategorieSingle.Name = "cmbKategorieSingle"
        Me.cmbKategorieSingle.Size = New System.Drawing.Size(176, 21)
        Me.cmbKategorieSingle.TabIndex = 1
        Me.cmbKategorieSingle.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Tag = "SuchenNach"
        Me.Label2.Text = "Suchen nach:"
        '
        'cmdZuDruckliste
        '
        Me.cmdZuDruckliste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdZuDruckliste.Enabled = False
        Me.cmdZuDruckliste.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdZuDruckliste.Location = New System.Drawing.Point(435, 310)
        Me.cmdZuDruckliste.Name = "cmdZuDruckliste"
        Me.cmdZuDruckliste.Size = New System.Drawing.Size(183, 23)
        Me.cmdZuDruckliste.TabIndex = 6
        Me.cmdZuDruckliste.Tag = "mnuDrucklisteHinzufügen"
        Me.cmdZuDruckliste.Text = "Rezepte zur Druckliste hinzufügen"
        Me.cmdZuDruckliste.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.TextBox2, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(200, 100)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(3, 3)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(31, 20)
        Me.TextBox2.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Rezepte für"
        '
        'lsvSuchergebnisse
        '
        Me.lsvSuchergebnisse.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvSuchergebnisse.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lsvSuchergebnisse.FullRowSelect = True
        Me.lsvSuchergebnisse.HideSelection = False
        Me.lsvSuchergebnisse.Location = New System.Drawing.Point(276, 25)
        Me.lsvSuchergebnisse.MultiSelect = False
        Me.lsvSuchergebnisse.Name = "lsvSuchergebnisse"
        Me.lsvSuchergebnisse.Size = New System.Drawing.Size(342, 279)
        Me.lsvSuchergebnisse.TabIndex = 5
        Me.lsvSuchergebnisse.UseCompatibleStateImageBehavior = False
        Me.lsvSuchergebnisse.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Tag = "Rezept"
        Me.ColumnHeader1.Text = "Rezept"
        Me.ColumnHeader1.Width = 259
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Tag = "Relevanz"
        Me.ColumnHeader2.Text = "Relevanz"
        Me.ColumnHeader2.Width = 71
        '
        'cmdSuchenLeeren
        '
        Me.cmdSuchenLeeren.Image = My.Resources.Resources.x
        Me.cmdSuchenLeeren.Location = New System.Drawing.Point(253, 25)
        Me.cmdSuchenLeeren.Name = "cmdSuchenLeeren"
        Me.cmdSuchenLeeren.Size = New System.Drawing.Size(21, 21)
        Me.cmdSuchenLeeren.TabIndex = 2
        Me.cmdSuchenLeeren.TabStop = False
        Me.cmdSuchenLeeren.UseVisualStyleBackColor = True
        '
        'tmrauswählen
        '
        Me.tmrauswählen.Interval = 20
        '
        'tmrOpacity
        '
        Me.tmrOpacity.Interval = 25
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox1, 1, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(200, 100)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(3, 3)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(31, 20)
        Me.TextBox1.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label11.AutoSize = True
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label11.Location = New System.Drawing.Point(3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(119, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Tag = "SuchenDauer1"
        Me.Label11.Text = "Rezepte, die höchstens"
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 3
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.Controls.Add(Me.TextBox3, 1, 0)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(200, 100)
        Me.TableLayoutPanel6.TabIndex = 0
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(3, 3)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(31, 20)
        Me.TextBox3.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label7.Location = New System.Drawing.Point(3, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(119, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Tag = "SuchenDauer1"
        Me.Label7.Text = "Rezepte, die höchstens"
        '
        'formSuchen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdAbbrechen
        Me.ClientSize = New System.Drawing.Size(630, 345)
        Me.Controls.Add(Me.cmdSuchenLeeren)
        Me.Controls.Add(Me.lsvSuchergebnisse)
        Me.Controls.Add(Me.cmdZuDruckliste)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.fraSuchOptionen)
        Me.Controls.Add(Me.txtSuchen)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.lblGefunden)
        Me.Controls.Add(Me.cmbKategorieSingle)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(427, 345)
        Me.Name = "formSuchen"
        Me.Opacity = 0.99R
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Suchen"
        Me.Text = "Suchen"
        Me.fraSuchOptionen.ResumeLayout(False)
        Me.fraSuchOptionen.PerformLayout()
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lblGefunden As System.Windows.Forms.Label
    Private WithEvents cmdAbbrechen As System.Windows.Forms.Button
    Private WithEvents txtSuchen As System.Windows.Forms.TextBox
    Private WithEvents fraSuchOptionen As System.Windows.Forms.GroupBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents cmdZuDruckliste As System.Windows.Forms.Button
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents usbSchwierigkeit As ValdaVio.Kochbuch.uscBewerten
    Private WithEvents usbBewertung As ValdaVio.Kochbuch.uscBewerten
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents txtPersonenZahl As System.Windows.Forms.TextBox
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents txtMaxDauerVorbereitung As System.Windows.Forms.TextBox
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents TextBox2 As System.Windows.Forms.TextBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents lsvSuchergebnisse As System.Windows.Forms.ListView
    Private WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Private WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Private WithEvents cmdSuchenLeeren As System.Windows.Forms.Button
    Private WithEvents tmrauswählen As System.Windows.Forms.Timer
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents cmbQuelle As System.Windows.Forms.ComboBox
    Private WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents tmrOpacity As System.Windows.Forms.Timer
    Private WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents txtMaxDauerKochen As System.Windows.Forms.TextBox
    Private WithEvents Label12 As System.Windows.Forms.Label
    Private WithEvents Label14 As System.Windows.Forms.Label
    Private WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents TextBox1 As System.Windows.Forms.TextBox
    Private WithEvents Label11 As System.Windows.Forms.Label
    Private WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents TextBox3 As System.Windows.Forms.TextBox
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents cmbKategorieSingle As System.Windows.Forms.ComboBox
    Private WithEvents cmbKategorieMulti As PresentationControls.CheckBoxComboBox
End Class
