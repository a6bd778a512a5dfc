<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecipeViewBase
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RecipeViewBase))
        Me.erpWarnung = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.erpNameDoppelt = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.tlpKochbuch = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrTestRecipeNameExists = New System.Windows.Forms.Timer(Me.components)
        Me.tlpRecipe = New System.Windows.Forms.TableLayoutPanel()
        Me.spcRezept = New ValdaVio.Kochbuch.HighlightSplitContainer()
        Me.tlpZutaten = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtZutaten = New System.Windows.Forms.TextBox()
        Me.tlpZubereitung = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtZubereitung = New System.Windows.Forms.TextBox()
        Me.spcInfosPicture = New ValdaVio.Kochbuch.HighlightSplitContainer()
        Me.ctrImage = New ValdaVio.Kochbuch.ControlImage()
        Me.pnlInfosCategories = New System.Windows.Forms.Panel()
        Me.fraRezeptinfos = New System.Windows.Forms.GroupBox()
        Me.tlpBewertung = New System.Windows.Forms.TableLayoutPanel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.usbBewertung = New ValdaVio.Kochbuch.uscBewerten()
        Me.tlpSchwierigkeitsgrad = New System.Windows.Forms.TableLayoutPanel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.usbSchwierigkeit = New ValdaVio.Kochbuch.uscBewerten()
        Me.tlpRezeptInfos2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmbQuelle = New System.Windows.Forms.ComboBox()
        Me.txtAnmerkung = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tlpRezeptInfos1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtKochzeit = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPersonenZahl = New System.Windows.Forms.TextBox()
        Me.txtZubereitungszeit = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lstKategorien = New System.Windows.Forms.CheckedListBox()
        CType(Me.erpWarnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.erpNameDoppelt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpRecipe.SuspendLayout()
        Me.spcRezept.Panel1.SuspendLayout()
        Me.spcRezept.Panel2.SuspendLayout()
        Me.spcRezept.SuspendLayout()
        Me.tlpZutaten.SuspendLayout()
        Me.tlpZubereitung.SuspendLayout()
        Me.spcInfosPicture.Panel1.SuspendLayout()
        Me.spcInfosPicture.Panel2.SuspendLayout()
        Me.spcInfosPicture.SuspendLayout()
        Me.pnlInfosCategories.SuspendLayout()
        Me.fraRezeptinfos.SuspendLayout()
        Me.tlpBewertung.SuspendLayout()
        Me.tlpSchwierigkeitsgrad.SuspendLayout()
        Me.tlpRezeptInfos2.SuspendLayout()
        Me.tlpRezeptInfos1.SuspendLayout()
        Me.SuspendLayout()
        '
        'erpWarnung
        '
        Me.erpWarnung.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.erpWarnung.ContainerControl = Me
        Me.erpWarnung.Icon = CType(resources.GetObject("erpWarnung.Icon"), System.Drawing.Icon)
        '
        'erpNameDoppelt
        '
        Me.erpNameDoppelt.ContainerControl = Me
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.Location = New System.Drawing.Point(0, 16)
        Me.txtName.Margin = New System.Windows.Forms.Padding(0, 3, 1, 3)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(404, 20)
        Me.txtName.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(3, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(38, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Tag = "Name"
        Me.lblName.Text = "Name:"
        '
        'tlpKochbuch
        '
        Me.tlpKochbuch.AutoPopDelay = 32767
        Me.tlpKochbuch.InitialDelay = 300
        Me.tlpKochbuch.ReshowDelay = 60
        '
        'tmrTestRecipeNameExists
        '
        Me.tmrTestRecipeNameExists.Interval = 50
        '
        'tlpRecipe
        '
        Me.tlpRecipe.ColumnCount = 3
        Me.tlpRecipe.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpRecipe.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 14.0!))
        Me.tlpRecipe.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 221.0!))
        Me.tlpRecipe.Controls.Add(Me.lblName, 0, 0)
        Me.tlpRecipe.Controls.Add(Me.txtName, 0, 1)
        Me.tlpRecipe.Controls.Add(Me.spcRezept, 0, 2)
        Me.tlpRecipe.Controls.Add(Me.spcInfosPicture, 2, 0)
        Me.tlpRecipe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpRecipe.Location = New System.Drawing.Point(0, 0)
        Me.tlpRecipe.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpRecipe.Name = "tlpRecipe"
        Me.tlpRecipe.RowCount = 3
        Me.tlpRecipe.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRecipe.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRecipe.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpRecipe.Size = New System.Drawing.Size(640, 488)
        Me.tlpRecipe.TabIndex = 0
        '
        'spcRezept
        '
        Me.spcRezept.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpRecipe.SetColumnSpan(Me.spcRezept, 2)
        Me.spcRezept.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcRezept.Location = New System.Drawing.Point(0, 39)
        Me.spcRezept.Margin = New System.Windows.Forms.Padding(0)
        Me.spcRezept.Name = "spcRezept"
        Me.spcRezept.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcRezept.Panel1
        '
        Me.spcRezept.Panel1.Controls.Add(Me.tlpZutaten)
        Me.spcRezept.Panel1MinSize = 40
        '
        'spcRezept.Panel2
        '
        Me.spcRezept.Panel2.Controls.Add(Me.tlpZubereitung)
        Me.spcRezept.Panel2MinSize = 40
        Me.spcRezept.Size = New System.Drawing.Size(419, 449)
        Me.spcRezept.SplitterDistance = 148
        Me.spcRezept.SplitterWidth = 6
        Me.spcRezept.TabIndex = 2
        '
        'tlpZutaten
        '
        Me.tlpZutaten.ColumnCount = 1
        Me.tlpZutaten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpZutaten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpZutaten.Controls.Add(Me.Label2, 0, 0)
        Me.tlpZutaten.Controls.Add(Me.txtZutaten, 0, 1)
        Me.tlpZutaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpZutaten.Location = New System.Drawing.Point(0, 0)
        Me.tlpZutaten.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpZutaten.Name = "tlpZutaten"
        Me.tlpZutaten.RowCount = 2
        Me.tlpZutaten.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpZutaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpZutaten.Size = New System.Drawing.Size(419, 148)
        Me.tlpZutaten.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Tag = "Zutaten"
        Me.Label2.Text = "Zutaten:"
        '
        'txtZutaten
        '
        Me.txtZutaten.AcceptsTab = True
        Me.txtZutaten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZutaten.Location = New System.Drawing.Point(0, 16)
        Me.txtZutaten.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.txtZutaten.Multiline = True
        Me.txtZutaten.Name = "txtZutaten"
        Me.txtZutaten.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtZutaten.Size = New System.Drawing.Size(416, 129)
        Me.txtZutaten.TabIndex = 1
        '
        'tlpZubereitung
        '
        Me.tlpZubereitung.ColumnCount = 1
        Me.tlpZubereitung.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpZubereitung.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpZubereitung.Controls.Add(Me.Label3, 0, 0)
        Me.tlpZubereitung.Controls.Add(Me.txtZubereitung, 0, 1)
        Me.tlpZubereitung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpZubereitung.Location = New System.Drawing.Point(0, 0)
        Me.tlpZubereitung.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpZubereitung.Name = "tlpZubereitung"
        Me.tlpZubereitung.RowCount = 2
        Me.tlpZubereitung.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpZubereitung.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpZubereitung.Size = New System.Drawing.Size(419, 295)
        Me.tlpZubereitung.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Tag = "Zubereitung"
        Me.Label3.Text = "Zubereitung:"
        '
        'txtZubereitung
        '
        Me.txtZubereitung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZubereitung.Location = New System.Drawing.Point(0, 16)
        Me.txtZubereitung.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.txtZubereitung.Multiline = True
        Me.txtZubereitung.Name = "txtZubereitung"
        Me.txtZubereitung.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtZubereitung.Size = New System.Drawing.Size(416, 279)
        Me.txtZubereitung.TabIndex = 1
        '
        'spcInfosPicture
        '
        Me.spcInfosPicture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcInfosPicture.Location = New System.Drawing.Point(422, 0)
        Me.spcInfosPicture.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.spcInfosPicture.Name = "spcInfosPicture"
        Me.spcInfosPicture.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcInfosPicture.Panel1
        '
        Me.spcInfosPicture.Panel1.Controls.Add(Me.ctrImage)
        '
        'spcInfosPicture.Panel2
        '
        Me.spcInfosPicture.Panel2.Controls.Add(Me.pnlInfosCategories)
        Me.tlpRecipe.SetRowSpan(Me.spcInfosPicture, 3)
        Me.spcInfosPicture.Size = New System.Drawing.Size(218, 488)
        Me.spcInfosPicture.SplitterDistance = 210
        Me.spcInfosPicture.SplitterWidth = 6
        Me.spcInfosPicture.TabIndex = 3
        '
        'ctrImage
        '
        Me.ctrImage.AllowDrop = True
        Me.ctrImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctrImage.Kochbuch = Nothing
        Me.ctrImage.Location = New System.Drawing.Point(0, 0)
        Me.ctrImage.Name = "ctrImage"
        Me.ctrImage.Size = New System.Drawing.Size(218, 210)
        Me.ctrImage.TabIndex = 0
        '
        'pnlInfosCategories
        '
        Me.pnlInfosCategories.Controls.Add(Me.fraRezeptinfos)
        Me.pnlInfosCategories.Controls.Add(Me.lstKategorien)
        Me.pnlInfosCategories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInfosCategories.Location = New System.Drawing.Point(0, 0)
        Me.pnlInfosCategories.Name = "pnlInfosCategories"
        Me.pnlInfosCategories.Size = New System.Drawing.Size(218, 272)
        Me.pnlInfosCategories.TabIndex = 0
        '
        'fraRezeptinfos
        '
        Me.fraRezeptinfos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraRezeptinfos.Controls.Add(Me.tlpBewertung)
        Me.fraRezeptinfos.Controls.Add(Me.tlpSchwierigkeitsgrad)
        Me.fraRezeptinfos.Controls.Add(Me.tlpRezeptInfos2)
        Me.fraRezeptinfos.Controls.Add(Me.tlpRezeptInfos1)
        Me.fraRezeptinfos.Location = New System.Drawing.Point(3, 3)
        Me.fraRezeptinfos.Name = "fraRezeptinfos"
        Me.fraRezeptinfos.Size = New System.Drawing.Size(212, 177)
        Me.fraRezeptinfos.TabIndex = 0
        Me.fraRezeptinfos.TabStop = False
        Me.fraRezeptinfos.Tag = "RezeptInfos"
        Me.fraRezeptinfos.Text = "Rezeptinfos"
        '
        'tlpBewertung
        '
        Me.tlpBewertung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpBewertung.ColumnCount = 2
        Me.tlpBewertung.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpBewertung.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBewertung.Controls.Add(Me.Label11, 0, 0)
        Me.tlpBewertung.Controls.Add(Me.usbBewertung, 1, 0)
        Me.tlpBewertung.Location = New System.Drawing.Point(3, 103)
        Me.tlpBewertung.Name = "tlpBewertung"
        Me.tlpBewertung.RowCount = 1
        Me.tlpBewertung.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpBewertung.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tlpBewertung.Size = New System.Drawing.Size(208, 25)
        Me.tlpBewertung.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(0, 7)
        Me.Label11.Margin = New System.Windows.Forms.Padding(0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Tag = "Bewertung"
        Me.Label11.Text = "Bewertung:"
        '
        'usbBewertung
        '
        Me.usbBewertung.Location = New System.Drawing.Point(65, 4)
        Me.usbBewertung.Margin = New System.Windows.Forms.Padding(4)
        Me.usbBewertung.Name = "usbBewertung"
        Me.usbBewertung.Size = New System.Drawing.Size(10, 20)
        Me.usbBewertung.TabIndex = 1
        Me.usbBewertung.ToolTips = New String(5) {}
        '
        'tlpSchwierigkeitsgrad
        '
        Me.tlpSchwierigkeitsgrad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpSchwierigkeitsgrad.ColumnCount = 2
        Me.tlpSchwierigkeitsgrad.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpSchwierigkeitsgrad.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSchwierigkeitsgrad.Controls.Add(Me.Label10, 0, 0)
        Me.tlpSchwierigkeitsgrad.Controls.Add(Me.usbSchwierigkeit, 1, 0)
        Me.tlpSchwierigkeitsgrad.Location = New System.Drawing.Point(3, 16)
        Me.tlpSchwierigkeitsgrad.Name = "tlpSchwierigkeitsgrad"
        Me.tlpSchwierigkeitsgrad.RowCount = 1
        Me.tlpSchwierigkeitsgrad.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSchwierigkeitsgrad.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.tlpSchwierigkeitsgrad.Size = New System.Drawing.Size(208, 21)
        Me.tlpSchwierigkeitsgrad.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(0, 4)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Tag = "Schwierigkeitsgrad"
        Me.Label10.Text = "Schwierigkeitsgrad:"
        '
        'usbSchwierigkeit
        '
        Me.usbSchwierigkeit.Location = New System.Drawing.Point(100, 0)
        Me.usbSchwierigkeit.Margin = New System.Windows.Forms.Padding(0)
        Me.usbSchwierigkeit.Name = "usbSchwierigkeit"
        Me.usbSchwierigkeit.Size = New System.Drawing.Size(10, 20)
        Me.usbSchwierigkeit.TabIndex = 1
        Me.usbSchwierigkeit.ToolTips = New String(5) {}
        '
        'tlpRezeptInfos2
        '
        Me.tlpRezeptInfos2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpRezeptInfos2.ColumnCount = 2
        Me.tlpRezeptInfos2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpRezeptInfos2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpRezeptInfos2.Controls.Add(Me.cmbQuelle, 1, 0)
        Me.tlpRezeptInfos2.Controls.Add(Me.txtAnmerkung, 1, 1)
        Me.tlpRezeptInfos2.Controls.Add(Me.Label8, 0, 0)
        Me.tlpRezeptInfos2.Controls.Add(Me.Label6, 0, 1)
        Me.tlpRezeptInfos2.Location = New System.Drawing.Point(3, 129)
        Me.tlpRezeptInfos2.Name = "tlpRezeptInfos2"
        Me.tlpRezeptInfos2.RowCount = 2
        Me.tlpRezeptInfos2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRezeptInfos2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRezeptInfos2.Size = New System.Drawing.Size(208, 45)
        Me.tlpRezeptInfos2.TabIndex = 3
        '
        'cmbQuelle
        '
        Me.cmbQuelle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbQuelle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbQuelle.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbQuelle.FormattingEnabled = True
        Me.cmbQuelle.Location = New System.Drawing.Point(65, 1)
        Me.cmbQuelle.Margin = New System.Windows.Forms.Padding(1)
        Me.cmbQuelle.Name = "cmbQuelle"
        Me.cmbQuelle.Size = New System.Drawing.Size(142, 21)
        Me.cmbQuelle.TabIndex = 1
        '
        'txtAnmerkung
        '
        Me.txtAnmerkung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnmerkung.Location = New System.Drawing.Point(65, 24)
        Me.txtAnmerkung.Margin = New System.Windows.Forms.Padding(1)
        Me.txtAnmerkung.Name = "txtAnmerkung"
        Me.txtAnmerkung.Size = New System.Drawing.Size(142, 20)
        Me.txtAnmerkung.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(0, 5)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Tag = ":,Quelle"
        Me.Label8.Text = "Quelle:"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(0, 27)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Tag = "Anmerkung"
        Me.Label6.Text = "Anmerkung:"
        '
        'tlpRezeptInfos1
        '
        Me.tlpRezeptInfos1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpRezeptInfos1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpRezeptInfos1.ColumnCount = 3
        Me.tlpRezeptInfos1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpRezeptInfos1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpRezeptInfos1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 14.0!))
        Me.tlpRezeptInfos1.Controls.Add(Me.txtKochzeit, 1, 2)
        Me.tlpRezeptInfos1.Controls.Add(Me.Label9, 0, 0)
        Me.tlpRezeptInfos1.Controls.Add(Me.Label4, 0, 2)
        Me.tlpRezeptInfos1.Controls.Add(Me.txtPersonenZahl, 1, 0)
        Me.tlpRezeptInfos1.Controls.Add(Me.txtZubereitungszeit, 1, 1)
        Me.tlpRezeptInfos1.Controls.Add(Me.Label7, 0, 1)
        Me.tlpRezeptInfos1.Location = New System.Drawing.Point(3, 38)
        Me.tlpRezeptInfos1.Name = "tlpRezeptInfos1"
        Me.tlpRezeptInfos1.RowCount = 3
        Me.tlpRezeptInfos1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRezeptInfos1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRezeptInfos1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpRezeptInfos1.Size = New System.Drawing.Size(208, 66)
        Me.tlpRezeptInfos1.TabIndex = 1
        '
        'txtKochzeit
        '
        Me.txtKochzeit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtKochzeit.Location = New System.Drawing.Point(89, 45)
        Me.txtKochzeit.Margin = New System.Windows.Forms.Padding(1)
        Me.txtKochzeit.Name = "txtKochzeit"
        Me.txtKochzeit.Size = New System.Drawing.Size(104, 20)
        Me.txtKochzeit.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(0, 4)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Tag = "Personenanzahl"
        Me.Label9.Text = "Personenanzahl:"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(0, 48)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Tag = "Kochzeit"
        Me.Label4.Text = "Kochzeit:"
        '
        'txtPersonenZahl
        '
        Me.txtPersonenZahl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPersonenZahl.Location = New System.Drawing.Point(89, 1)
        Me.txtPersonenZahl.Margin = New System.Windows.Forms.Padding(1)
        Me.txtPersonenZahl.Name = "txtPersonenZahl"
        Me.txtPersonenZahl.Size = New System.Drawing.Size(104, 20)
        Me.txtPersonenZahl.TabIndex = 1
        '
        'txtZubereitungszeit
        '
        Me.txtZubereitungszeit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZubereitungszeit.Location = New System.Drawing.Point(89, 23)
        Me.txtZubereitungszeit.Margin = New System.Windows.Forms.Padding(1)
        Me.txtZubereitungszeit.Name = "txtZubereitungszeit"
        Me.txtZubereitungszeit.Size = New System.Drawing.Size(104, 20)
        Me.txtZubereitungszeit.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(0, 26)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Tag = "Vorbereitungszeit"
        Me.Label7.Text = "Zubereitungszeit:"
        '
        'lstKategorien
        '
        Me.lstKategorien.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstKategorien.CheckOnClick = True
        Me.lstKategorien.IntegralHeight = False
        Me.lstKategorien.Location = New System.Drawing.Point(3, 186)
        Me.lstKategorien.Name = "lstKategorien"
        Me.lstKategorien.Size = New System.Drawing.Size(212, 61)
        Me.lstKategorien.TabIndex = 1
        '
        'RecipeViewBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpRecipe)
        Me.Name = "RecipeViewBase"
        Me.Size = New System.Drawing.Size(640, 488)
        CType(Me.erpWarnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.erpNameDoppelt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpRecipe.ResumeLayout(False)
        Me.tlpRecipe.PerformLayout()
        Me.spcRezept.Panel1.ResumeLayout(False)
        Me.spcRezept.Panel2.ResumeLayout(False)
        Me.spcRezept.ResumeLayout(False)
        Me.tlpZutaten.ResumeLayout(False)
        Me.tlpZutaten.PerformLayout()
        Me.tlpZubereitung.ResumeLayout(False)
        Me.tlpZubereitung.PerformLayout()
        Me.spcInfosPicture.Panel1.ResumeLayout(False)
        Me.spcInfosPicture.Panel2.ResumeLayout(False)
        Me.spcInfosPicture.ResumeLayout(False)
        Me.pnlInfosCategories.ResumeLayout(False)
        Me.fraRezeptinfos.ResumeLayout(False)
        Me.tlpBewertung.ResumeLayout(False)
        Me.tlpBewertung.PerformLayout()
        Me.tlpSchwierigkeitsgrad.ResumeLayout(False)
        Me.tlpSchwierigkeitsgrad.PerformLayout()
        Me.tlpRezeptInfos2.ResumeLayout(False)
        Me.tlpRezeptInfos2.PerformLayout()
        Me.tlpRezeptInfos1.ResumeLayout(False)
        Me.tlpRezeptInfos1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents fraRezeptinfos As System.Windows.Forms.GroupBox
    Private WithEvents tlpRezeptInfos2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents txtAnmerkung As System.Windows.Forms.TextBox
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents tlpRezeptInfos1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents txtKochzeit As System.Windows.Forms.TextBox
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents txtPersonenZahl As System.Windows.Forms.TextBox
    Private WithEvents txtZubereitungszeit As System.Windows.Forms.TextBox
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents usbSchwierigkeit As ValdaVio.Kochbuch.uscBewerten
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents usbBewertung As ValdaVio.Kochbuch.uscBewerten
    Private WithEvents Label11 As System.Windows.Forms.Label
    Private WithEvents spcRezept As ValdaVio.Kochbuch.HighlightSplitContainer
    Private WithEvents txtZutaten As System.Windows.Forms.TextBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents txtZubereitung As System.Windows.Forms.TextBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents txtName As System.Windows.Forms.TextBox
    Private WithEvents lblName As System.Windows.Forms.Label
    Private WithEvents lstKategorien As System.Windows.Forms.CheckedListBox
    Private WithEvents tlpKochbuch As System.Windows.Forms.ToolTip
    Private WithEvents erpWarnung As System.Windows.Forms.ErrorProvider
    Private WithEvents erpNameDoppelt As System.Windows.Forms.ErrorProvider
    Private WithEvents tmrTestRecipeNameExists As System.Windows.Forms.Timer
    Private WithEvents tlpRecipe As System.Windows.Forms.TableLayoutPanel
    Private WithEvents pnlInfosCategories As System.Windows.Forms.Panel
    Private WithEvents spcInfosPicture As ValdaVio.Kochbuch.HighlightSplitContainer
    Private WithEvents tlpZutaten As System.Windows.Forms.TableLayoutPanel
    Private WithEvents tlpZubereitung As System.Windows.Forms.TableLayoutPanel
    Private WithEvents tlpSchwierigkeitsgrad As System.Windows.Forms.TableLayoutPanel
    Private WithEvents tlpBewertung As System.Windows.Forms.TableLayoutPanel
    Private WithEvents ctrImage As ControlImage
    Protected WithEvents cmbQuelle As System.Windows.Forms.ComboBox
End Class
