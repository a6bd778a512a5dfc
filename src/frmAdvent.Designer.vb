<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdvent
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
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.cmdSchließen = New System.Windows.Forms.Button()
        Me.cmdSyncro = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tlpInfo = New System.Windows.Forms.TableLayoutPanel()
        Me.chkDoNotShowAgain = New System.Windows.Forms.CheckBox()
        Me.tlpInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AllowWebBrowserDrop = False
        Me.WebBrowser1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpInfo.SetColumnSpan(Me.WebBrowser1, 4)
        Me.WebBrowser1.Location = New System.Drawing.Point(3, 3)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(672, 399)
        Me.WebBrowser1.TabIndex = 0
        '
        'cmdSchließen
        '
        Me.cmdSchließen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdSchließen.Location = New System.Drawing.Point(600, 408)
        Me.cmdSchließen.Name = "cmdSchließen"
        Me.cmdSchließen.Size = New System.Drawing.Size(75, 23)
        Me.cmdSchließen.TabIndex = 1
        Me.cmdSchließen.Tag = "Schließen"
        Me.cmdSchließen.Text = "Schließen"
        Me.cmdSchließen.UseVisualStyleBackColor = True
        '
        'cmdSyncro
        '
        Me.cmdSyncro.AutoSize = True
        Me.cmdSyncro.Location = New System.Drawing.Point(3, 408)
        Me.cmdSyncro.Name = "cmdSyncro"
        Me.cmdSyncro.Size = New System.Drawing.Size(171, 23)
        Me.cmdSyncro.TabIndex = 2
        Me.cmdSyncro.Tag = "SyncroJetztEinrichten"
        Me.cmdSyncro.Text = "Kochbuch syncro jetzt einrichten"
        Me.cmdSyncro.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(180, 413)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(272, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Tag = "SyncroSpäterHinweis"
        Me.Label1.Text = "Oder später im Menü Datei -> Synchronisieren einrichten"
        '
        'tlpInfo
        '
        Me.tlpInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpInfo.ColumnCount = 4
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpInfo.Controls.Add(Me.chkDoNotShowAgain, 2, 1)
        Me.tlpInfo.Controls.Add(Me.WebBrowser1, 0, 0)
        Me.tlpInfo.Controls.Add(Me.cmdSyncro, 0, 1)
        Me.tlpInfo.Controls.Add(Me.Label1, 1, 1)
        Me.tlpInfo.Controls.Add(Me.cmdSchließen, 3, 1)
        Me.tlpInfo.Location = New System.Drawing.Point(12, 12)
        Me.tlpInfo.Name = "tlpInfo"
        Me.tlpInfo.RowCount = 2
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpInfo.Size = New System.Drawing.Size(678, 434)
        Me.tlpInfo.TabIndex = 4
        '
        'chkDoNotShowAgain
        '
        Me.chkDoNotShowAgain.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkDoNotShowAgain.AutoSize = True
        Me.chkDoNotShowAgain.Location = New System.Drawing.Point(471, 411)
        Me.chkDoNotShowAgain.Name = "chkDoNotShowAgain"
        Me.chkDoNotShowAgain.Size = New System.Drawing.Size(123, 17)
        Me.chkDoNotShowAgain.TabIndex = 5
        Me.chkDoNotShowAgain.Tag = "NichtMehrAnzeigen"
        Me.chkDoNotShowAgain.Text = "Nicht mehr anzeigen"
        Me.chkDoNotShowAgain.UseVisualStyleBackColor = True
        '
        'frmAdvent
        '
        Me.AcceptButton = Me.cmdSyncro
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdSchließen
        Me.ClientSize = New System.Drawing.Size(702, 458)
        Me.Controls.Add(Me.tlpInfo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdvent"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "KochbuchInfo"
        Me.Text = "Kochbuch Info"
        Me.tlpInfo.ResumeLayout(False)
        Me.tlpInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents cmdSchließen As System.Windows.Forms.Button
    Private WithEvents cmdSyncro As System.Windows.Forms.Button
    Private WithEvents tlpInfo As System.Windows.Forms.TableLayoutPanel
    Private WithEvents chkDoNotShowAgain As System.Windows.Forms.CheckBox
End Class
