<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PictureNavigation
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
        Me.picClose = New System.Windows.Forms.PictureBox()
        Me.picRightArrow = New System.Windows.Forms.PictureBox()
        Me.picLeftArrow = New System.Windows.Forms.PictureBox()
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRightArrow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLeftArrow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picClose
        '
        Me.picClose.BackColor = System.Drawing.Color.Transparent
        Me.picClose.Enabled = False
        Me.picClose.Location = New System.Drawing.Point(155, 9)
        Me.picClose.Name = "picClose"
        Me.picClose.Size = New System.Drawing.Size(58, 58)
        Me.picClose.TabIndex = 26
        Me.picClose.TabStop = False
        Me.picClose.Visible = False
        '
        'picRightArrow
        '
        Me.picRightArrow.BackColor = System.Drawing.Color.Transparent
        Me.picRightArrow.Enabled = False
        Me.picRightArrow.Location = New System.Drawing.Point(64, 79)
        Me.picRightArrow.Name = "picPfeilLinks"
        Me.picRightArrow.Size = New System.Drawing.Size(35, 75)
        Me.picRightArrow.TabIndex = 25
        Me.picRightArrow.TabStop = False
        Me.picRightArrow.Visible = False
        '
        'picLeftArrow
        '
        Me.picLeftArrow.BackColor = System.Drawing.Color.Transparent
        Me.picLeftArrow.Enabled = False
        Me.picLeftArrow.Location = New System.Drawing.Point(236, 80)
        Me.picLeftArrow.Name = "picPfeilRechts"
        Me.picLeftArrow.Size = New System.Drawing.Size(35, 70)
        Me.picLeftArrow.TabIndex = 24
        Me.picLeftArrow.TabStop = False
        Me.picLeftArrow.Visible = False
        '
        'PictureNavigation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.picClose)
        Me.Controls.Add(Me.picRightArrow)
        Me.Controls.Add(Me.picLeftArrow)
        Me.Name = "PictureNavigation"
        Me.Size = New System.Drawing.Size(564, 461)
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRightArrow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLeftArrow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents picClose As System.Windows.Forms.PictureBox
    Private WithEvents picRightArrow As System.Windows.Forms.PictureBox
    Private WithEvents picLeftArrow As System.Windows.Forms.PictureBox
End Class
