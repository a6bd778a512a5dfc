<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeletedRecipes
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then RemoveHandler cookbook.Server.DownloadedDeletedRecipes, AddressOf Server_DownloadedDeletedRecipes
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
        Me.cmdShowMore = New System.Windows.Forms.Button
        Me.cmdRestore = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.HighlightSplitContainer1 = New ValdaVio.Kochbuch.HighlightSplitContainer
        Me.lsvRecipes = New System.Windows.Forms.ListView
        Me.RecipeName = New System.Windows.Forms.ColumnHeader
        Me.recipeView = New ValdaVio.Kochbuch.RecipeViewBase
        Me.TableLayoutPanel1.SuspendLayout()
        Me.HighlightSplitContainer1.Panel1.SuspendLayout()
        Me.HighlightSplitContainer1.Panel2.SuspendLayout()
        Me.HighlightSplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdShowMore
        '
        Me.cmdShowMore.AutoSize = True
        Me.cmdShowMore.Location = New System.Drawing.Point(3, 376)
        Me.cmdShowMore.Name = "cmdShowMore"
        Me.cmdShowMore.Size = New System.Drawing.Size(87, 23)
        Me.cmdShowMore.TabIndex = 2
        Me.cmdShowMore.Tag = "MehrAnzeigen"
        Me.cmdShowMore.Text = "Mehr anzeigen"
        Me.cmdShowMore.UseVisualStyleBackColor = True
        '
        'cmdRestore
        '
        Me.cmdRestore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRestore.AutoSize = True
        Me.cmdRestore.Enabled = False
        Me.cmdRestore.Location = New System.Drawing.Point(592, 376)
        Me.cmdRestore.Name = "cmdRestore"
        Me.cmdRestore.Size = New System.Drawing.Size(136, 23)
        Me.cmdRestore.TabIndex = 1
        Me.cmdRestore.Tag = ",RezepteWiederherstellen"
        Me.cmdRestore.Text = "Rezepte wiederherstellen"
        Me.cmdRestore.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.AutoSize = True
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(511, 376)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Tag = "Abbrechen"
        Me.cmdCancel.Text = "Ab&brechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 3)
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(698, 26)
        Me.Label1.TabIndex = 1
        Me.Label1.Tag = "GelöschteWiederherstellenErklärung"
        Me.Label1.Text = "Markieren Sie die Rezepte die Sie wiederherstellen wollen und klicken Sie auf ""G" & _
            "ewählte wiederherstellen"". Rezepte erscheinen auch in der Liste, nachdem sie wie" & _
            "derhergestellt worden sind."
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdRestore, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.HighlightSplitContainer1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdCancel, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdShowMore, 0, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(731, 402)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'HighlightSplitContainer1
        '
        Me.HighlightSplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.HighlightSplitContainer1, 3)
        Me.HighlightSplitContainer1.Location = New System.Drawing.Point(3, 29)
        Me.HighlightSplitContainer1.Name = "HighlightSplitContainer1"
        '
        'HighlightSplitContainer1.Panel1
        '
        Me.HighlightSplitContainer1.Panel1.Controls.Add(Me.lsvRecipes)
        '
        'HighlightSplitContainer1.Panel2
        '
        Me.HighlightSplitContainer1.Panel2.Controls.Add(Me.recipeView)
        Me.HighlightSplitContainer1.Size = New System.Drawing.Size(725, 341)
        Me.HighlightSplitContainer1.SplitterDistance = 230
        Me.HighlightSplitContainer1.TabIndex = 3
        '
        'lsvRecipes
        '
        Me.lsvRecipes.CheckBoxes = True
        Me.lsvRecipes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.RecipeName})
        Me.lsvRecipes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsvRecipes.FullRowSelect = True
        Me.lsvRecipes.Location = New System.Drawing.Point(0, 0)
        Me.lsvRecipes.Name = "lsvRecipes"
        Me.lsvRecipes.Size = New System.Drawing.Size(230, 341)
        Me.lsvRecipes.TabIndex = 0
        Me.lsvRecipes.UseCompatibleStateImageBehavior = False
        Me.lsvRecipes.View = System.Windows.Forms.View.Details
        '
        'RecipeName
        '
        Me.RecipeName.Tag = "KName"
        Me.RecipeName.Text = "Name"
        Me.RecipeName.Width = 222
        '
        'recipeView
        '
        Me.recipeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.recipeView.Location = New System.Drawing.Point(0, 0)
        Me.recipeView.Name = "recipeView"
        Me.recipeView.ReadOnly = True
        Me.recipeView.Size = New System.Drawing.Size(491, 341)
        Me.recipeView.TabIndex = 1
        '
        'frmDeletedRecipes
        '
        Me.AcceptButton = Me.cmdRestore
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(755, 426)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MinimizeBox = False
        Me.Name = "frmDeletedRecipes"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "KürzlichGelöscht"
        Me.Text = "Zuletzt gelöschte Rezepte"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.HighlightSplitContainer1.Panel1.ResumeLayout(False)
        Me.HighlightSplitContainer1.Panel2.ResumeLayout(False)
        Me.HighlightSplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents RecipeName As System.Windows.Forms.ColumnHeader
    Private WithEvents lsvRecipes As System.Windows.Forms.ListView
    Private WithEvents recipeView As RecipeViewBase
    Private WithEvents cmdShowMore As System.Windows.Forms.Button
    Private WithEvents HighlightSplitContainer1 As ValdaVio.Kochbuch.HighlightSplitContainer
    Private WithEvents cmdRestore As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
