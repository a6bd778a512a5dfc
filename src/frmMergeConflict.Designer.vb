<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMergeConflict
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                RemoveHandler kochbuch.Data.DataChanged, AddressOf Server_DataChanged
                If components IsNot Nothing Then
                    components.Dispose()
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMergeConflict))
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Name"}, -1, System.Drawing.Color.Empty, System.Drawing.SystemColors.Window, Nothing)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Zutaten"}, -1, System.Drawing.SystemColors.WindowText, System.Drawing.Color.Empty, Nothing)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Zubereitung"}, -1, System.Drawing.Color.Empty, System.Drawing.SystemColors.Window, Nothing)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Personenanzahl")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Zubereitungszeit")
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Kochzeit")
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Quelle")
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Anmerkung")
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdResolveLater = New System.Windows.Forms.Button()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lsvRezeptTeile = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdResolve = New System.Windows.Forms.Button()
        Me.HighlightSplitContainer1 = New ValdaVio.Kochbuch.HighlightSplitContainer()
        Me.HighlightSplitContainer2 = New ValdaVio.Kochbuch.HighlightSplitContainer()
        Me.dtbÄnderungenLokal = New ValdaVio.Kochbuch.DiffTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtbÄnderungenRemote = New ValdaVio.Kochbuch.DiffTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tlpResolveVersion = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdLokal = New System.Windows.Forms.Button()
        Me.cmdMerged = New System.Windows.Forms.Button()
        Me.cmdRemote = New System.Windows.Forms.Button()
        Me.txt = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.HighlightSplitContainer1.Panel1.SuspendLayout()
        Me.HighlightSplitContainer1.Panel2.SuspendLayout()
        Me.HighlightSplitContainer1.SuspendLayout()
        Me.HighlightSplitContainer2.Panel1.SuspendLayout()
        Me.HighlightSplitContainer2.Panel2.SuspendLayout()
        Me.HighlightSplitContainer2.SuspendLayout()
        Me.tlpResolveVersion.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdResolveLater, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdResolve, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.HighlightSplitContainer1, 1, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(731, 400)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label4, 2)
        Me.Label4.Location = New System.Drawing.Point(3, 0)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(718, 52)
        Me.Label4.TabIndex = 5
        Me.Label4.Tag = "KonfliktErklärung"
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'cmdResolveLater
        '
        Me.cmdResolveLater.AutoSize = True
        Me.cmdResolveLater.Location = New System.Drawing.Point(3, 374)
        Me.cmdResolveLater.Name = "cmdResolveLater"
        Me.cmdResolveLater.Size = New System.Drawing.Size(129, 23)
        Me.cmdResolveLater.TabIndex = 2
        Me.cmdResolveLater.Tag = "KonfliktSpäterBeheben"
        Me.cmdResolveLater.Text = "Konflikt später beheben"
        Me.cmdResolveLater.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lsvRezeptTeile, 0, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 60)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(194, 308)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(186, 39)
        Me.Label5.TabIndex = 0
        Me.Label5.Tag = "KonfliktTeileErklärung"
        Me.Label5.Text = "Bei den folgenden rot markierten Teile des Rezepts sind Änderungskonflikte aufget" & _
            "reten:"
        '
        'lsvRezeptTeile
        '
        Me.lsvRezeptTeile.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lsvRezeptTeile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsvRezeptTeile.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsvRezeptTeile.FullRowSelect = True
        Me.lsvRezeptTeile.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        ListViewItem1.Tag = "Name"
        ListViewItem2.Tag = "Zutaten"
        ListViewItem3.Tag = "Zubereitung"
        ListViewItem4.Tag = "Personenanzahl"
        ListViewItem5.Tag = "Vorbereitungszeit"
        ListViewItem6.Tag = "Kochzeit"
        ListViewItem7.Tag = "Quelle"
        ListViewItem8.Tag = "Anmerkung"
        Me.lsvRezeptTeile.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8})
        Me.lsvRezeptTeile.Location = New System.Drawing.Point(3, 42)
        Me.lsvRezeptTeile.MultiSelect = False
        Me.lsvRezeptTeile.Name = "lsvRezeptTeile"
        Me.lsvRezeptTeile.Scrollable = False
        Me.lsvRezeptTeile.Size = New System.Drawing.Size(188, 263)
        Me.lsvRezeptTeile.TabIndex = 1
        Me.lsvRezeptTeile.UseCompatibleStateImageBehavior = False
        Me.lsvRezeptTeile.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 300
        '
        'cmdResolve
        '
        Me.cmdResolve.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdResolve.AutoSize = True
        Me.cmdResolve.Location = New System.Drawing.Point(604, 374)
        Me.cmdResolve.Name = "cmdResolve"
        Me.cmdResolve.Size = New System.Drawing.Size(124, 23)
        Me.cmdResolve.TabIndex = 3
        Me.cmdResolve.Tag = "VersionÜbernehmen"
        Me.cmdResolve.Text = "Version übernehmen"
        Me.cmdResolve.UseVisualStyleBackColor = True
        '
        'HighlightSplitContainer1
        '
        Me.HighlightSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HighlightSplitContainer1.Location = New System.Drawing.Point(203, 60)
        Me.HighlightSplitContainer1.Name = "HighlightSplitContainer1"
        Me.HighlightSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'HighlightSplitContainer1.Panel1
        '
        Me.HighlightSplitContainer1.Panel1.Controls.Add(Me.HighlightSplitContainer2)
        '
        'HighlightSplitContainer1.Panel2
        '
        Me.HighlightSplitContainer1.Panel2.Controls.Add(Me.tlpResolveVersion)
        Me.HighlightSplitContainer1.Size = New System.Drawing.Size(525, 308)
        Me.HighlightSplitContainer1.SplitterDistance = 124
        Me.HighlightSplitContainer1.TabIndex = 1
        '
        'HighlightSplitContainer2
        '
        Me.HighlightSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HighlightSplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.HighlightSplitContainer2.Name = "HighlightSplitContainer2"
        '
        'HighlightSplitContainer2.Panel1
        '
        Me.HighlightSplitContainer2.Panel1.Controls.Add(Me.dtbÄnderungenLokal)
        Me.HighlightSplitContainer2.Panel1.Controls.Add(Me.Label1)
        '
        'HighlightSplitContainer2.Panel2
        '
        Me.HighlightSplitContainer2.Panel2.Controls.Add(Me.dtbÄnderungenRemote)
        Me.HighlightSplitContainer2.Panel2.Controls.Add(Me.Label2)
        Me.HighlightSplitContainer2.Size = New System.Drawing.Size(525, 124)
        Me.HighlightSplitContainer2.SplitterDistance = 258
        Me.HighlightSplitContainer2.TabIndex = 0
        '
        'dtbÄnderungenLokal
        '
        Me.dtbÄnderungenLokal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtbÄnderungenLokal.Location = New System.Drawing.Point(3, 13)
        Me.dtbÄnderungenLokal.Name = "dtbÄnderungenLokal"
        Me.dtbÄnderungenLokal.Size = New System.Drawing.Size(252, 108)
        Me.dtbÄnderungenLokal.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Tag = "MeineÄnderungen"
        Me.Label1.Text = "Meine Änderungen:"
        '
        'dtbÄnderungenRemote
        '
        Me.dtbÄnderungenRemote.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtbÄnderungenRemote.Location = New System.Drawing.Point(3, 13)
        Me.dtbÄnderungenRemote.Name = "dtbÄnderungenRemote"
        Me.dtbÄnderungenRemote.Size = New System.Drawing.Size(257, 108)
        Me.dtbÄnderungenRemote.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(143, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Tag = "ServerÄnderungen"
        Me.Label2.Text = "Änderungen auf dem Server:"
        '
        'tlpResolveVersion
        '
        Me.tlpResolveVersion.ColumnCount = 3
        Me.tlpResolveVersion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.tlpResolveVersion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.tlpResolveVersion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.tlpResolveVersion.Controls.Add(Me.Label3, 0, 0)
        Me.tlpResolveVersion.Controls.Add(Me.cmdLokal, 0, 1)
        Me.tlpResolveVersion.Controls.Add(Me.cmdMerged, 1, 1)
        Me.tlpResolveVersion.Controls.Add(Me.cmdRemote, 2, 1)
        Me.tlpResolveVersion.Controls.Add(Me.txt, 0, 2)
        Me.tlpResolveVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpResolveVersion.Location = New System.Drawing.Point(0, 0)
        Me.tlpResolveVersion.Name = "tlpResolveVersion"
        Me.tlpResolveVersion.RowCount = 3
        Me.tlpResolveVersion.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpResolveVersion.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpResolveVersion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpResolveVersion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpResolveVersion.Size = New System.Drawing.Size(525, 180)
        Me.tlpResolveVersion.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.tlpResolveVersion.SetColumnSpan(Me.Label3, 3)
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(135, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Tag = "ZuÜbernehmendeVersion"
        Me.Label3.Text = "Zu übernehmende Version:"
        '
        'cmdLokal
        '
        Me.cmdLokal.AutoSize = True
        Me.cmdLokal.Location = New System.Drawing.Point(3, 16)
        Me.cmdLokal.Name = "cmdLokal"
        Me.cmdLokal.Size = New System.Drawing.Size(84, 23)
        Me.cmdLokal.TabIndex = 0
        Me.cmdLokal.Tag = "MeineVersion"
        Me.cmdLokal.Text = "Meine Version"
        Me.cmdLokal.UseVisualStyleBackColor = True
        '
        'cmdMerged
        '
        Me.cmdMerged.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdMerged.AutoSize = True
        Me.cmdMerged.Location = New System.Drawing.Point(190, 16)
        Me.cmdMerged.Name = "cmdMerged"
        Me.cmdMerged.Size = New System.Drawing.Size(143, 23)
        Me.cmdMerged.TabIndex = 1
        Me.cmdMerged.Tag = "ZusammengefügteVersion"
        Me.cmdMerged.Text = "Zusammengefügte Version"
        Me.cmdMerged.UseVisualStyleBackColor = True
        '
        'cmdRemote
        '
        Me.cmdRemote.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemote.AutoSize = True
        Me.cmdRemote.Location = New System.Drawing.Point(413, 16)
        Me.cmdRemote.Name = "cmdRemote"
        Me.cmdRemote.Size = New System.Drawing.Size(109, 23)
        Me.cmdRemote.TabIndex = 2
        Me.cmdRemote.Tag = "ServerVersion"
        Me.cmdRemote.Text = "Version vom Server"
        Me.cmdRemote.UseVisualStyleBackColor = True
        '
        'txt
        '
        Me.tlpResolveVersion.SetColumnSpan(Me.txt, 3)
        Me.txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt.Location = New System.Drawing.Point(3, 45)
        Me.txt.Multiline = True
        Me.txt.Name = "txt"
        Me.txt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt.Size = New System.Drawing.Size(519, 132)
        Me.txt.TabIndex = 2
        '
        'frmMergeConflict
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(755, 424)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmMergeConflict"
        Me.Tag = "ÄnderungskonfliktRezept"
        Me.Text = "Es gibt Änderungskonflikte bei dem Rezept ""{0}"""
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.HighlightSplitContainer1.Panel1.ResumeLayout(False)
        Me.HighlightSplitContainer1.Panel2.ResumeLayout(False)
        Me.HighlightSplitContainer1.ResumeLayout(False)
        Me.HighlightSplitContainer2.Panel1.ResumeLayout(False)
        Me.HighlightSplitContainer2.Panel1.PerformLayout()
        Me.HighlightSplitContainer2.Panel2.ResumeLayout(False)
        Me.HighlightSplitContainer2.Panel2.PerformLayout()
        Me.HighlightSplitContainer2.ResumeLayout(False)
        Me.tlpResolveVersion.ResumeLayout(False)
        Me.tlpResolveVersion.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents txt As System.Windows.Forms.TextBox
    Private WithEvents cmdLokal As System.Windows.Forms.Button
    Private WithEvents cmdRemote As System.Windows.Forms.Button
    Private WithEvents cmdMerged As System.Windows.Forms.Button
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents dtbÄnderungenLokal As DiffTextBox
    Private WithEvents dtbÄnderungenRemote As DiffTextBox
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents tlpResolveVersion As System.Windows.Forms.TableLayoutPanel
    Private WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents lsvRezeptTeile As System.Windows.Forms.ListView
    Private WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Private WithEvents cmdResolveLater As System.Windows.Forms.Button
    Private WithEvents cmdResolve As System.Windows.Forms.Button
    Private WithEvents HighlightSplitContainer1 As HighlightSplitContainer
    Private WithEvents HighlightSplitContainer2 As HighlightSplitContainer
End Class
