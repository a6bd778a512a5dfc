<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSyncroExpired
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSyncroExpired))
        Me.lblWebsiteInfo = New System.Windows.Forms.LinkLabel()
        Me.lblÜberschrift = New System.Windows.Forms.Label()
        Me.cmdBestellen = New System.Windows.Forms.Button()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.cmdDeaktivieren = New System.Windows.Forms.Button()
        Me.cmdErinnern = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblWebsiteInfo
        '
        Me.lblWebsiteInfo.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblWebsiteInfo, 3)
        Me.lblWebsiteInfo.Location = New System.Drawing.Point(3, 145)
        Me.lblWebsiteInfo.Name = "lblWebsiteInfo"
        Me.lblWebsiteInfo.Size = New System.Drawing.Size(265, 13)
        Me.lblWebsiteInfo.TabIndex = 5
        Me.lblWebsiteInfo.TabStop = True
        Me.lblWebsiteInfo.Text = "https://www.anbieter.example/de/kochbuch/syncro"
        '
        'lblÜberschrift
        '
        Me.lblÜberschrift.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblÜberschrift.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblÜberschrift, 3)
        Me.lblÜberschrift.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblÜberschrift.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.lblÜberschrift.Location = New System.Drawing.Point(58, 0)
        Me.lblÜberschrift.Margin = New System.Windows.Forms.Padding(3, 0, 3, 4)
        Me.lblÜberschrift.Name = "lblÜberschrift"
        Me.lblÜberschrift.Size = New System.Drawing.Size(364, 25)
        Me.lblÜberschrift.TabIndex = 3
        Me.lblÜberschrift.Tag = "TestphaseAbgelaufen"
        Me.lblÜberschrift.Text = "Kochbuch syncro Testphase abgelaufen"
        '
        'cmdBestellen
        '
        Me.cmdBestellen.AutoSize = True
        Me.cmdBestellen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBestellen.Location = New System.Drawing.Point(3, 161)
        Me.cmdBestellen.Name = "cmdBestellen"
        Me.cmdBestellen.Size = New System.Drawing.Size(155, 23)
        Me.cmdBestellen.TabIndex = 0
        Me.cmdBestellen.Tag = "BestellenDreiJahre"
        Me.cmdBestellen.Text = "Jetzt kostenpflichtig bestellen"
        Me.cmdBestellen.UseVisualStyleBackColor = True
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblInfo, 3)
        Me.lblInfo.Location = New System.Drawing.Point(3, 29)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(464, 91)
        Me.lblInfo.TabIndex = 4
        Me.lblInfo.Tag = "AbgelaufenHinweisText"
        Me.lblInfo.Text = resources.GetString("lblInfo.Text")
        '
        'cmdDeaktivieren
        '
        Me.cmdDeaktivieren.AutoSize = True
        Me.cmdDeaktivieren.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdDeaktivieren.Location = New System.Drawing.Point(259, 161)
        Me.cmdDeaktivieren.Name = "cmdDeaktivieren"
        Me.cmdDeaktivieren.Size = New System.Drawing.Size(159, 23)
        Me.cmdDeaktivieren.TabIndex = 2
        Me.cmdDeaktivieren.Tag = "SynchronisierungDeaktivieren"
        Me.cmdDeaktivieren.Text = "Synchronisierung deaktivieren"
        Me.cmdDeaktivieren.UseVisualStyleBackColor = True
        '
        'cmdErinnern
        '
        Me.cmdErinnern.AutoSize = True
        Me.cmdErinnern.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdErinnern.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdErinnern.Location = New System.Drawing.Point(164, 161)
        Me.cmdErinnern.Name = "cmdErinnern"
        Me.cmdErinnern.Size = New System.Drawing.Size(89, 23)
        Me.cmdErinnern.TabIndex = 1
        Me.cmdErinnern.Tag = "SpäterErinnern"
        Me.cmdErinnern.Text = "Später erinnern"
        Me.cmdErinnern.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblÜberschrift, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdDeaktivieren, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdErinnern, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblInfo, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblWebsiteInfo, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdBestellen, 0, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(481, 187)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'frmSyncroExpired
        '
        Me.AcceptButton = Me.cmdBestellen
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdErinnern
        Me.ClientSize = New System.Drawing.Size(505, 211)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSyncroExpired"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "TestphaseAbgelaufen"
        Me.Text = "Kochbuch syncro Testphase abgelaufen"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblWebsiteInfo As System.Windows.Forms.LinkLabel
    Private WithEvents lblÜberschrift As System.Windows.Forms.Label
    Private WithEvents cmdBestellen As System.Windows.Forms.Button
    Private WithEvents lblInfo As System.Windows.Forms.Label
    Private WithEvents cmdDeaktivieren As System.Windows.Forms.Button
    Private WithEvents cmdErinnern As System.Windows.Forms.Button
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
