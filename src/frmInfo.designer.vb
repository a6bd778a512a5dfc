<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class frmInfo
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
        Me.LabelVersion = New System.Windows.Forms.Label
        Me.LabelCopyright = New System.Windows.Forms.Label
        Me.TextBoxDescription = New System.Windows.Forms.TextBox
        Me.LabelProductName = New System.Windows.Forms.Label
        Me.OKButton = New System.Windows.Forms.Button
        Me.picKochtopf = New System.Windows.Forms.PictureBox
        Me.lblHomepage = New System.Windows.Forms.LinkLabel
        Me.lblMail = New System.Windows.Forms.LinkLabel
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdSpenden = New System.Windows.Forms.Button
        Me.lnkÜbersetzen = New System.Windows.Forms.LinkLabel
        CType(Me.picKochtopf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.Location = New System.Drawing.Point(15, 28)
        Me.LabelVersion.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelVersion.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(42, 13)
        Me.LabelVersion.TabIndex = 4
        Me.LabelVersion.Text = "Version"
        Me.LabelVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelVersion.UseMnemonic = False
        '
        'LabelCopyright
        '
        Me.LabelCopyright.AutoSize = True
        Me.LabelCopyright.Location = New System.Drawing.Point(15, 50)
        Me.LabelCopyright.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelCopyright.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelCopyright.Name = "LabelCopyright"
        Me.LabelCopyright.Size = New System.Drawing.Size(51, 13)
        Me.LabelCopyright.TabIndex = 5
        Me.LabelCopyright.Text = "Copyright"
        Me.LabelCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelCopyright.UseMnemonic = False
        '
        'TextBoxDescription
        '
        Me.TextBoxDescription.Location = New System.Drawing.Point(15, 208)
        Me.TextBoxDescription.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.TextBoxDescription.Multiline = True
        Me.TextBoxDescription.Name = "TextBoxDescription"
        Me.TextBoxDescription.ReadOnly = True
        Me.TextBoxDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxDescription.Size = New System.Drawing.Size(326, 88)
        Me.TextBoxDescription.TabIndex = 1
        Me.TextBoxDescription.TabStop = False
        '
        'LabelProductName
        '
        Me.LabelProductName.AutoSize = True
        Me.LabelProductName.Location = New System.Drawing.Point(15, 9)
        Me.LabelProductName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelProductName.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelProductName.Name = "LabelProductName"
        Me.LabelProductName.Size = New System.Drawing.Size(70, 13)
        Me.LabelProductName.TabIndex = 2
        Me.LabelProductName.Text = "Produktname"
        Me.LabelProductName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelProductName.UseMnemonic = False
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OKButton.Location = New System.Drawing.Point(266, 303)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 3
        Me.OKButton.Tag = "Ok"
        Me.OKButton.Text = "&OK"
        '
        'picKochtopf
        '
        Me.picKochtopf.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picKochtopf.Image = My.Resources.Resources.KochtopfZu
        Me.picKochtopf.Location = New System.Drawing.Point(200, 9)
        Me.picKochtopf.Name = "picKochtopf"
        Me.picKochtopf.Size = New System.Drawing.Size(141, 151)
        Me.picKochtopf.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picKochtopf.TabIndex = 7
        Me.picKochtopf.TabStop = False
        '
        'lblHomepage
        '
        Me.lblHomepage.AutoSize = True
        Me.lblHomepage.Location = New System.Drawing.Point(15, 188)
        Me.lblHomepage.Name = "lblHomepage"
        Me.lblHomepage.Size = New System.Drawing.Size(232, 13)
        Me.lblHomepage.TabIndex = 8
        Me.lblHomepage.TabStop = True
        Me.lblHomepage.Text = "https://www.rezepte-seite.example/xx/kochbuch/"
        '
        'lblMail
        '
        Me.lblMail.AutoSize = True
        Me.lblMail.Location = New System.Drawing.Point(15, 163)
        Me.lblMail.Name = "lblMail"
        Me.lblMail.Size = New System.Drawing.Size(197, 13)
        Me.lblMail.TabIndex = 9
        Me.lblMail.TabStop = True
        Me.lblMail.Tag = "kochbuch@rezepte-seite.example,Mail"
        Me.lblMail.Text = "Mail an kochbuch@rezepte-seite.example"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(159, 43)
        Me.Label3.TabIndex = 10
        Me.Label3.Tag = "BitteUnterstützen"
        Me.Label3.Text = "Bitte unterstützen sie unser Programm durch eine kleine Spende."
        '
        'cmdSpenden
        '
        Me.cmdSpenden.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSpenden.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSpenden.Location = New System.Drawing.Point(18, 123)
        Me.cmdSpenden.Name = "cmdSpenden"
        Me.cmdSpenden.Size = New System.Drawing.Size(84, 23)
        Me.cmdSpenden.TabIndex = 11
        Me.cmdSpenden.Tag = "Spenden"
        Me.cmdSpenden.Text = "Spenden"
        Me.cmdSpenden.UseVisualStyleBackColor = True
        '
        'lnkÜbersetzen
        '
        Me.lnkÜbersetzen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkÜbersetzen.AutoSize = True
        Me.lnkÜbersetzen.Location = New System.Drawing.Point(15, 308)
        Me.lnkÜbersetzen.Name = "lnkÜbersetzen"
        Me.lnkÜbersetzen.Size = New System.Drawing.Size(138, 13)
        Me.lnkÜbersetzen.TabIndex = 12
        Me.lnkÜbersetzen.TabStop = True
        Me.lnkÜbersetzen.Tag = "ÜbersetzenHelfen"
        Me.lnkÜbersetzen.Text = "Helfen Sie beim Übersetzen"
        '
        'frmInfo
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.OKButton
        Me.ClientSize = New System.Drawing.Size(353, 338)
        Me.Controls.Add(Me.lnkÜbersetzen)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdSpenden)
        Me.Controls.Add(Me.lblMail)
        Me.Controls.Add(Me.lblHomepage)
        Me.Controls.Add(Me.LabelVersion)
        Me.Controls.Add(Me.LabelCopyright)
        Me.Controls.Add(Me.TextBoxDescription)
        Me.Controls.Add(Me.LabelProductName)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.picKochtopf)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInfo"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Info"
        CType(Me.picKochtopf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents LabelVersion As System.Windows.Forms.Label
    Private WithEvents LabelCopyright As System.Windows.Forms.Label
    Private WithEvents TextBoxDescription As System.Windows.Forms.TextBox
    Private WithEvents LabelProductName As System.Windows.Forms.Label
    Private WithEvents OKButton As System.Windows.Forms.Button
    Private WithEvents picKochtopf As System.Windows.Forms.PictureBox
    Private WithEvents lblHomepage As System.Windows.Forms.LinkLabel
    Private WithEvents lblMail As System.Windows.Forms.LinkLabel
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents cmdSpenden As System.Windows.Forms.Button
    Private WithEvents lnkÜbersetzen As System.Windows.Forms.LinkLabel
End Class
