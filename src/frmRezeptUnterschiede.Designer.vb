<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRezeptUnterschiede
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.chk = New System.Windows.Forms.CheckBox()
        Me.lblZutaten = New System.Windows.Forms.Label()
        Me.lblInfos = New System.Windows.Forms.Label()
        Me.lblZubereitung = New System.Windows.Forms.Label()
        Me.rtfZutaten = New ValdaVio.Kochbuch.DiffTextBox()
        Me.rtfInfos = New ValdaVio.Kochbuch.DiffTextBox()
        Me.rtfZubereitung = New ValdaVio.Kochbuch.DiffTextBox()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(12, 390)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Tag = "Überschreiben"
        Me.Button1.Text = "Überschreiben"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Location = New System.Drawing.Point(123, 390)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(105, 23)
        Me.Button2.TabIndex = 7
        Me.Button2.Tag = "AlsNeuHinzufügen"
        Me.Button2.Text = "Als neu hinzufügen"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button3.Location = New System.Drawing.Point(245, 390)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 8
        Me.Button3.Tag = "Überspringen"
        Me.Button3.Text = "Überspringen"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'chk
        '
        Me.chk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chk.AutoSize = True
        Me.chk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chk.Location = New System.Drawing.Point(12, 419)
        Me.chk.Name = "chk"
        Me.chk.Size = New System.Drawing.Size(172, 18)
        Me.chk.TabIndex = 9
        Me.chk.Tag = "DieseAktionImmer"
        Me.chk.Text = "Diese Aktion immer ausführen"
        Me.chk.UseVisualStyleBackColor = True
        '
        'lblZutaten
        '
        Me.lblZutaten.AutoSize = True
        Me.lblZutaten.Location = New System.Drawing.Point(12, 9)
        Me.lblZutaten.Name = "lblZutaten"
        Me.lblZutaten.Size = New System.Drawing.Size(0, 13)
        Me.lblZutaten.TabIndex = 0
        Me.lblZutaten.Tag = "Zutaten"
        '
        'lblInfos
        '
        Me.lblInfos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfos.AutoSize = True
        Me.lblInfos.Location = New System.Drawing.Point(390, 9)
        Me.lblInfos.Name = "lblInfos"
        Me.lblInfos.Size = New System.Drawing.Size(0, 13)
        Me.lblInfos.TabIndex = 4
        Me.lblInfos.Tag = "RezeptInfos"
        '
        'lblZubereitung
        '
        Me.lblZubereitung.AutoSize = True
        Me.lblZubereitung.Location = New System.Drawing.Point(12, 202)
        Me.lblZubereitung.Name = "lblZubereitung"
        Me.lblZubereitung.Size = New System.Drawing.Size(0, 13)
        Me.lblZubereitung.TabIndex = 2
        Me.lblZubereitung.Tag = "Zubereitung"
        '
        'rtfZubereitung
        '
        Me.rtfZubereitung.Location = New System.Drawing.Point(12, 218)
        Me.rtfZubereitung.Name = "rtfZubereitung"
        Me.rtfZubereitung.Size = New System.Drawing.Size(568, 161)
        Me.rtfZubereitung.TabIndex = 3
        '
        'rtfZutaten
        '
        Me.rtfZutaten.Location = New System.Drawing.Point(12, 25)
        Me.rtfZutaten.Name = "rtfZutaten"
        Me.rtfZutaten.Size = New System.Drawing.Size(372, 166)
        Me.rtfZutaten.TabIndex = 1
        '
        'rtfInfos
        '
        Me.rtfInfos.Location = New System.Drawing.Point(393, 25)
        Me.rtfInfos.Name = "rtfInfos"
        Me.rtfInfos.Size = New System.Drawing.Size(190, 166)
        Me.rtfInfos.TabIndex = 5
        '
        'frmRezeptUnterschiede
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(608, 449)
        Me.Controls.Add(Me.rtfZubereitung)
        Me.Controls.Add(Me.rtfInfos)
        Me.Controls.Add(Me.rtfZutaten)
        Me.Controls.Add(Me.lblZubereitung)
        Me.Controls.Add(Me.lblInfos)
        Me.Controls.Add(Me.lblZutaten)
        Me.Controls.Add(Me.chk)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.MinimizeBox = False
        Me.Name = "frmRezeptUnterschiede"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents Button2 As System.Windows.Forms.Button
    Private WithEvents Button3 As System.Windows.Forms.Button
    Private WithEvents chk As System.Windows.Forms.CheckBox
    Private WithEvents lblZutaten As System.Windows.Forms.Label
    Private WithEvents lblInfos As System.Windows.Forms.Label
    Private WithEvents lblZubereitung As System.Windows.Forms.Label
    Private WithEvents rtfZutaten As DiffTextBox
    Private WithEvents rtfInfos As DiffTextBox
    Private WithEvents rtfZubereitung As DiffTextBox
End Class
