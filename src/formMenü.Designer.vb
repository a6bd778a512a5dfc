<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formMenü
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formMenü))
        Me.lstMenüs = New System.Windows.Forms.ListBox()
        Me.cmsMenüs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DuplizierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BearbeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.optLink = New System.Windows.Forms.RadioButton()
        Me.optAnderes = New System.Windows.Forms.RadioButton()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.pnlRezept = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbMenüPunkt = New System.Windows.Forms.ComboBox()
        Me.cmbRezept = New System.Windows.Forms.ComboBox()
        Me.cmbKategorie = New System.Windows.Forms.ComboBox()
        Me.trvRezepte = New System.Windows.Forms.TreeView()
        Me.imlRezept = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdAbbrechen = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdMenüEntfernen = New System.Windows.Forms.Button()
        Me.cmdMenüHinzufügen = New System.Windows.Forms.Button()
        Me.fraMenü = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtBeschreibung = New System.Windows.Forms.TextBox()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdRezeptHinzufügen = New System.Windows.Forms.Button()
        Me.cmdRezeptEntfernen = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmsMenüs.SuspendLayout()
        Me.pnlRezept.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.fraMenü.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstMenüs
        '
        Me.lstMenüs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstMenüs.ContextMenuStrip = Me.cmsMenüs
        Me.lstMenüs.FormattingEnabled = True
        Me.lstMenüs.IntegralHeight = False
        Me.lstMenüs.Location = New System.Drawing.Point(12, 25)
        Me.lstMenüs.Name = "lstMenüs"
        Me.lstMenüs.Size = New System.Drawing.Size(202, 542)
        Me.lstMenüs.TabIndex = 0
        '
        'cmsMenüs
        '
        Me.cmsMenüs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DuplizierenToolStripMenuItem, Me.BearbeitenToolStripMenuItem})
        Me.cmsMenüs.Name = "cmsMenüs"
        Me.cmsMenüs.Size = New System.Drawing.Size(202, 48)
        '
        'DuplizierenToolStripMenuItem
        '
        Me.DuplizierenToolStripMenuItem.Name = "DuplizierenToolStripMenuItem"
        Me.DuplizierenToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.DuplizierenToolStripMenuItem.Tag = "MenüDuplizieren"
        Me.DuplizierenToolStripMenuItem.Text = "Menü duplizieren"
        '
        'BearbeitenToolStripMenuItem
        '
        Me.BearbeitenToolStripMenuItem.Name = "BearbeitenToolStripMenuItem"
        Me.BearbeitenToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.BearbeitenToolStripMenuItem.Tag = "MenüBearbeiten"
        Me.BearbeitenToolStripMenuItem.Text = "Menünamen bearbeiten"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Tag = "Menüs"
        Me.Label1.Text = "Menüs:"
        '
        'optLink
        '
        Me.optLink.AutoSize = True
        Me.optLink.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optLink.Location = New System.Drawing.Point(9, 30)
        Me.optLink.Name = "optLink"
        Me.optLink.Size = New System.Drawing.Size(130, 18)
        Me.optLink.TabIndex = 1
        Me.optLink.TabStop = True
        Me.optLink.Tag = "RezeptImKochbuch"
        Me.optLink.Text = "Rezept im Kochbuch"
        Me.optLink.UseVisualStyleBackColor = True
        '
        'optAnderes
        '
        Me.optAnderes.AutoSize = True
        Me.optAnderes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optAnderes.Location = New System.Drawing.Point(9, 78)
        Me.optAnderes.Name = "optAnderes"
        Me.optAnderes.Size = New System.Drawing.Size(70, 18)
        Me.optAnderes.TabIndex = 4
        Me.optAnderes.TabStop = True
        Me.optAnderes.Tag = "Anderes"
        Me.optAnderes.Text = "Anderes"
        Me.optAnderes.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.Enabled = False
        Me.txtName.Location = New System.Drawing.Point(24, 102)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(278, 20)
        Me.txtName.TabIndex = 5
        '
        'pnlRezept
        '
        Me.pnlRezept.AllowDrop = True
        Me.pnlRezept.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlRezept.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlRezept.Controls.Add(Me.cmbRezept)
        Me.pnlRezept.Controls.Add(Me.cmbKategorie)
        Me.pnlRezept.Controls.Add(Me.optLink)
        Me.pnlRezept.Controls.Add(Me.txtName)
        Me.pnlRezept.Controls.Add(Me.optAnderes)
        Me.pnlRezept.Enabled = False
        Me.pnlRezept.Location = New System.Drawing.Point(12, 415)
        Me.pnlRezept.Name = "pnlRezept"
        Me.pnlRezept.Size = New System.Drawing.Size(397, 130)
        Me.pnlRezept.TabIndex = 6
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbMenüPunkt, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(9, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(382, 25)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Tag = "Menüpunkt"
        Me.Label2.Text = "Menüpunkt:"
        '
        'cmbMenüPunkt
        '
        Me.cmbMenüPunkt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbMenüPunkt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbMenüPunkt.FormattingEnabled = True
        Me.cmbMenüPunkt.Location = New System.Drawing.Point(73, 3)
        Me.cmbMenüPunkt.Name = "cmbMenüPunkt"
        Me.cmbMenüPunkt.Size = New System.Drawing.Size(306, 21)
        Me.cmbMenüPunkt.TabIndex = 0
        '
        'cmbRezept
        '
        Me.cmbRezept.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRezept.Enabled = False
        Me.cmbRezept.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbRezept.FormattingEnabled = True
        Me.cmbRezept.Location = New System.Drawing.Point(188, 52)
        Me.cmbRezept.Name = "cmbRezept"
        Me.cmbRezept.Size = New System.Drawing.Size(203, 21)
        Me.cmbRezept.TabIndex = 3
        '
        'cmbKategorie
        '
        Me.cmbKategorie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKategorie.Enabled = False
        Me.cmbKategorie.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbKategorie.FormattingEnabled = True
        Me.cmbKategorie.Location = New System.Drawing.Point(24, 52)
        Me.cmbKategorie.Name = "cmbKategorie"
        Me.cmbKategorie.Size = New System.Drawing.Size(158, 21)
        Me.cmbKategorie.TabIndex = 2
        '
        'trvRezepte
        '
        Me.trvRezepte.AllowDrop = True
        Me.trvRezepte.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trvRezepte.HideSelection = False
        Me.trvRezepte.ImageIndex = 0
        Me.trvRezepte.ImageList = Me.imlRezept
        Me.trvRezepte.LabelEdit = True
        Me.trvRezepte.Location = New System.Drawing.Point(12, 58)
        Me.trvRezepte.Name = "trvRezepte"
        Me.trvRezepte.SelectedImageIndex = 0
        Me.trvRezepte.Size = New System.Drawing.Size(486, 351)
        Me.trvRezepte.TabIndex = 1
        '
        'imlRezept
        '
        Me.imlRezept.ImageStream = CType(resources.GetObject("imlRezept.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlRezept.TransparentColor = System.Drawing.Color.Transparent
        Me.imlRezept.Images.SetKeyName(0, "Menü.ico")
        Me.imlRezept.Images.SetKeyName(1, "RezeptezuSVG.ico")
        Me.imlRezept.Images.SetKeyName(2, "RezepteOffenSVG.ico")
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAbbrechen.Location = New System.Drawing.Point(730, 573)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.cmdAbbrechen.TabIndex = 5
        Me.cmdAbbrechen.Tag = "Abbrechen"
        Me.cmdAbbrechen.Text = "Ab&brechen"
        Me.cmdAbbrechen.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOk.Location = New System.Drawing.Point(649, 573)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Tag = "Ok"
        Me.cmdOk.Text = "O&k"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdMenüEntfernen
        '
        Me.cmdMenüEntfernen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdMenüEntfernen.Enabled = False
        Me.cmdMenüEntfernen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdMenüEntfernen.Location = New System.Drawing.Point(139, 573)
        Me.cmdMenüEntfernen.Name = "cmdMenüEntfernen"
        Me.cmdMenüEntfernen.Size = New System.Drawing.Size(75, 23)
        Me.cmdMenüEntfernen.TabIndex = 2
        Me.cmdMenüEntfernen.Tag = "Entfernen"
        Me.cmdMenüEntfernen.Text = "Entfernen"
        Me.cmdMenüEntfernen.UseVisualStyleBackColor = True
        '
        'cmdMenüHinzufügen
        '
        Me.cmdMenüHinzufügen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdMenüHinzufügen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdMenüHinzufügen.Location = New System.Drawing.Point(12, 573)
        Me.cmdMenüHinzufügen.Name = "cmdMenüHinzufügen"
        Me.cmdMenüHinzufügen.Size = New System.Drawing.Size(75, 23)
        Me.cmdMenüHinzufügen.TabIndex = 1
        Me.cmdMenüHinzufügen.Tag = "Hinzufügen"
        Me.cmdMenüHinzufügen.Text = "Hinzufügen"
        Me.cmdMenüHinzufügen.UseVisualStyleBackColor = True
        '
        'fraMenü
        '
        Me.fraMenü.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraMenü.Controls.Add(Me.TableLayoutPanel2)
        Me.fraMenü.Controls.Add(Me.cmdUp)
        Me.fraMenü.Controls.Add(Me.cmdDown)
        Me.fraMenü.Controls.Add(Me.cmdRezeptHinzufügen)
        Me.fraMenü.Controls.Add(Me.cmdRezeptEntfernen)
        Me.fraMenü.Controls.Add(Me.trvRezepte)
        Me.fraMenü.Controls.Add(Me.pnlRezept)
        Me.fraMenü.Controls.Add(Me.Label5)
        Me.fraMenü.Controls.Add(Me.Label3)
        Me.fraMenü.Enabled = False
        Me.fraMenü.Location = New System.Drawing.Point(220, 9)
        Me.fraMenü.Name = "fraMenü"
        Me.fraMenü.Size = New System.Drawing.Size(585, 558)
        Me.fraMenü.TabIndex = 3
        Me.fraMenü.TabStop = False
        Me.fraMenü.Tag = "Menü"
        Me.fraMenü.Text = "Menü"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtBeschreibung, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(6, 15)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(492, 26)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Tag = ":,Beschreibung"
        Me.Label4.Text = "Beschreibung:"
        '
        'txtBeschreibung
        '
        Me.txtBeschreibung.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeschreibung.Location = New System.Drawing.Point(84, 3)
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.Size = New System.Drawing.Size(405, 20)
        Me.txtBeschreibung.TabIndex = 0
        '
        'cmdUp
        '
        Me.cmdUp.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdUp.Enabled = False
        Me.cmdUp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdUp.Location = New System.Drawing.Point(504, 201)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(32, 23)
        Me.cmdUp.TabIndex = 4
        Me.cmdUp.Text = "/\"
        Me.cmdUp.UseVisualStyleBackColor = True
        '
        'cmdDown
        '
        Me.cmdDown.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdDown.Enabled = False
        Me.cmdDown.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDown.Location = New System.Drawing.Point(504, 230)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(32, 23)
        Me.cmdDown.TabIndex = 5
        Me.cmdDown.Text = "\/"
        Me.cmdDown.UseVisualStyleBackColor = True
        '
        'cmdRezeptHinzufügen
        '
        Me.cmdRezeptHinzufügen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRezeptHinzufügen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdRezeptHinzufügen.Location = New System.Drawing.Point(504, 52)
        Me.cmdRezeptHinzufügen.Name = "cmdRezeptHinzufügen"
        Me.cmdRezeptHinzufügen.Size = New System.Drawing.Size(75, 23)
        Me.cmdRezeptHinzufügen.TabIndex = 2
        Me.cmdRezeptHinzufügen.Tag = "Hinzufügen"
        Me.cmdRezeptHinzufügen.Text = "Hinzufügen"
        Me.cmdRezeptHinzufügen.UseVisualStyleBackColor = True
        '
        'cmdRezeptEntfernen
        '
        Me.cmdRezeptEntfernen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRezeptEntfernen.Enabled = False
        Me.cmdRezeptEntfernen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdRezeptEntfernen.Location = New System.Drawing.Point(504, 79)
        Me.cmdRezeptEntfernen.Name = "cmdRezeptEntfernen"
        Me.cmdRezeptEntfernen.Size = New System.Drawing.Size(75, 23)
        Me.cmdRezeptEntfernen.TabIndex = 3
        Me.cmdRezeptEntfernen.Tag = "Entfernen"
        Me.cmdRezeptEntfernen.Text = "Entfernen"
        Me.cmdRezeptEntfernen.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label5.Location = New System.Drawing.Point(9, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Tag = "RezepteMenü"
        Me.Label5.Text = "Rezepte im Menü:"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Location = New System.Drawing.Point(413, 415)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(166, 110)
        Me.Label3.TabIndex = 7
        Me.Label3.Tag = "MenüpunktInfo"
        Me.Label3.Text = "Um einen neuen Menüpunkt zu erstellen, fügen Sie zuerst das Rezept hinzu und schr" & _
            "eiben dann den Namen des Menüpunkts in das Textfeld."
        '
        'formMenü
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(817, 602)
        Me.Controls.Add(Me.fraMenü)
        Me.Controls.Add(Me.cmdMenüHinzufügen)
        Me.Controls.Add(Me.cmdMenüEntfernen)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.lstMenüs)
        Me.Controls.Add(Me.Label1)
        Me.MinimumSize = New System.Drawing.Size(656, 473)
        Me.Name = "formMenü"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "Menü"
        Me.Text = "Menü"
        Me.cmsMenüs.ResumeLayout(False)
        Me.pnlRezept.ResumeLayout(False)
        Me.pnlRezept.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.fraMenü.ResumeLayout(False)
        Me.fraMenü.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lstMenüs As System.Windows.Forms.ListBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents optLink As System.Windows.Forms.RadioButton
    Private WithEvents optAnderes As System.Windows.Forms.RadioButton
    Private WithEvents txtName As System.Windows.Forms.TextBox
    Private WithEvents pnlRezept As System.Windows.Forms.Panel
    Private WithEvents cmbMenüPunkt As System.Windows.Forms.ComboBox
    Private WithEvents cmbRezept As System.Windows.Forms.ComboBox
    Private WithEvents cmbKategorie As System.Windows.Forms.ComboBox
    Private WithEvents trvRezepte As System.Windows.Forms.TreeView
    Private WithEvents cmdAbbrechen As System.Windows.Forms.Button
    Private WithEvents cmdOk As System.Windows.Forms.Button
    Private WithEvents cmdMenüEntfernen As System.Windows.Forms.Button
    Private WithEvents cmdMenüHinzufügen As System.Windows.Forms.Button
    Private WithEvents fraMenü As System.Windows.Forms.GroupBox
    Private WithEvents cmdUp As System.Windows.Forms.Button
    Private WithEvents cmdDown As System.Windows.Forms.Button
    Private WithEvents cmdRezeptHinzufügen As System.Windows.Forms.Button
    Private WithEvents cmdRezeptEntfernen As System.Windows.Forms.Button
    Private WithEvents txtBeschreibung As System.Windows.Forms.TextBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents imlRezept As System.Windows.Forms.ImageList
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents cmsMenüs As System.Windows.Forms.ContextMenuStrip
    Private WithEvents DuplizierenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents BearbeitenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
