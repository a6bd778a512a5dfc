<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDruckliste
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdAbbrechen = New System.Windows.Forms.Button()
        Me.cmdEntfernen = New System.Windows.Forms.Button()
        Me.cmdOben = New System.Windows.Forms.Button()
        Me.cmdUnten = New System.Windows.Forms.Button()
        Me.lstDruckliste = New System.Windows.Forms.ListBox()
        Me.cmdAlleEntfernen = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOk.Location = New System.Drawing.Point(12, 345)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Tag = "Ok"
        Me.cmdOk.Text = "O&k"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAbbrechen.Location = New System.Drawing.Point(172, 345)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(75, 23)
        Me.cmdAbbrechen.TabIndex = 6
        Me.cmdAbbrechen.Tag = "Abbrechen"
        Me.cmdAbbrechen.Text = "Ab&brechen"
        Me.cmdAbbrechen.UseVisualStyleBackColor = True
        '
        'cmdEntfernen
        '
        Me.cmdEntfernen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEntfernen.Enabled = False
        Me.cmdEntfernen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdEntfernen.Location = New System.Drawing.Point(253, 12)
        Me.cmdEntfernen.Name = "cmdEntfernen"
        Me.cmdEntfernen.Size = New System.Drawing.Size(82, 23)
        Me.cmdEntfernen.TabIndex = 1
        Me.cmdEntfernen.Tag = "Entfernen"
        Me.cmdEntfernen.Text = "Entfernen"
        Me.cmdEntfernen.UseVisualStyleBackColor = True
        '
        'cmdOben
        '
        Me.cmdOben.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdOben.Enabled = False
        Me.cmdOben.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOben.Location = New System.Drawing.Point(253, 162)
        Me.cmdOben.Name = "cmdOben"
        Me.cmdOben.Size = New System.Drawing.Size(32, 23)
        Me.cmdOben.TabIndex = 3
        Me.cmdOben.Text = "/\"
        Me.cmdOben.UseVisualStyleBackColor = True
        '
        'cmdUnten
        '
        Me.cmdUnten.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdUnten.Enabled = False
        Me.cmdUnten.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdUnten.Location = New System.Drawing.Point(253, 191)
        Me.cmdUnten.Name = "cmdUnten"
        Me.cmdUnten.Size = New System.Drawing.Size(32, 23)
        Me.cmdUnten.TabIndex = 4
        Me.cmdUnten.Text = "\/"
        Me.cmdUnten.UseVisualStyleBackColor = True
        '
        'lstDruckliste
        '
        Me.lstDruckliste.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstDruckliste.FormattingEnabled = True
        Me.lstDruckliste.Location = New System.Drawing.Point(12, 12)
        Me.lstDruckliste.Name = "lstDruckliste"
        Me.lstDruckliste.Size = New System.Drawing.Size(235, 329)
        Me.lstDruckliste.TabIndex = 0
        '
        'cmdAlleEntfernen
        '
        Me.cmdAlleEntfernen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAlleEntfernen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAlleEntfernen.Location = New System.Drawing.Point(253, 41)
        Me.cmdAlleEntfernen.Name = "cmdAlleEntfernen"
        Me.cmdAlleEntfernen.Size = New System.Drawing.Size(82, 23)
        Me.cmdAlleEntfernen.TabIndex = 2
        Me.cmdAlleEntfernen.Tag = "AlleEntfernen"
        Me.cmdAlleEntfernen.Text = "Alle entfernen"
        Me.cmdAlleEntfernen.UseVisualStyleBackColor = True
        '
        'frmDruckliste
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdAbbrechen
        Me.ClientSize = New System.Drawing.Size(347, 377)
        Me.Controls.Add(Me.cmdAlleEntfernen)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmdEntfernen)
        Me.Controls.Add(Me.cmdOben)
        Me.Controls.Add(Me.cmdUnten)
        Me.Controls.Add(Me.lstDruckliste)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDruckliste"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "DrucklisteBearbeiten"
        Me.Text = "Druckliste bearbeiten"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents cmdOk As System.Windows.Forms.Button
    Private WithEvents cmdAbbrechen As System.Windows.Forms.Button
    Private WithEvents cmdEntfernen As System.Windows.Forms.Button
    Private WithEvents cmdOben As System.Windows.Forms.Button
    Private WithEvents cmdUnten As System.Windows.Forms.Button
    Private WithEvents lstDruckliste As System.Windows.Forms.ListBox
    Private WithEvents cmdAlleEntfernen As System.Windows.Forms.Button
End Class
