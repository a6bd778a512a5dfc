<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formIntro
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container
        Me.tmrAus = New System.Windows.Forms.Timer(Me.components)
        Me.lblKochbuch = New System.Windows.Forms.Label
		Me.lblWir = New System.Windows.Forms.Label
		Me.pnlIntro = New System.Windows.Forms.Panel
        Me.pnlIntro.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrAus
        '
        Me.tmrAus.Enabled = True
        Me.tmrAus.Interval = 3000
        '
        'lblKochbuch
        '
        Me.lblKochbuch.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKochbuch.Location = New System.Drawing.Point(3, 16)
        Me.lblKochbuch.Name = "lblKochbuch"
        Me.lblKochbuch.Size = New System.Drawing.Size(325, 24)
        Me.lblKochbuch.TabIndex = 1
        Me.lblKochbuch.Text = "Kochbuch 2.0"
        Me.lblKochbuch.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblWir
        '
        Me.lblWir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblWir.AutoSize = True
        Me.lblWir.BackColor = System.Drawing.Color.Transparent
        Me.lblWir.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWir.ForeColor = System.Drawing.Color.White
        Me.lblWir.Location = New System.Drawing.Point(46, 313)
        Me.lblWir.Name = "lblWir"
        Me.lblWir.Size = New System.Drawing.Size(239, 18)
        Me.lblWir.TabIndex = 2
        Me.lblWir.Text = "Anna und Ben Beispiel"
        '
        'pnlIntro
        '
        Me.pnlIntro.BackgroundImage = My.Resources.Resources.Intro
        Me.pnlIntro.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlIntro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlIntro.Controls.Add(Me.lblWir)
        Me.pnlIntro.Controls.Add(Me.lblKochbuch)
        Me.pnlIntro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlIntro.Location = New System.Drawing.Point(0, 0)
        Me.pnlIntro.Name = "pnlIntro"
        Me.pnlIntro.Size = New System.Drawing.Size(333, 333)
        Me.pnlIntro.TabIndex = 3
        '
        'formIntro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(333, 333)
        Me.Controls.Add(Me.pnlIntro)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "formIntro"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Intro"
        Me.pnlIntro.ResumeLayout(False)
        Me.pnlIntro.PerformLayout()
        Me.ResumeLayout(False)

	End Sub
    Private WithEvents tmrAus As System.Windows.Forms.Timer
    Private WithEvents lblKochbuch As System.Windows.Forms.Label
    Private WithEvents lblWir As System.Windows.Forms.Label
	Private WithEvents pnlIntro As System.Windows.Forms.Panel
End Class
