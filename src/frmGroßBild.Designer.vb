<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroßBild
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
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
        Me.components = New System.ComponentModel.Container()
        Me.TurnImageStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TurnLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.TurnRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.picVorschau = New ValdaVio.Kochbuch.RecipePictureBox()
        Me.navigation = New ValdaVio.Kochbuch.PictureNavigation()
        Me.TurnImageStrip.SuspendLayout()
        CType(Me.picVorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TurnImageStrip
        '
        Me.TurnImageStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TurnLeft, Me.TurnRight})
        Me.TurnImageStrip.Name = "TurnImageStrip"
        Me.TurnImageStrip.Size = New System.Drawing.Size(128, 48)
        '
        'TurnLeft
        '
        Me.TurnLeft.Name = "TurnLeft"
        Me.TurnLeft.Size = New System.Drawing.Size(127, 22)
        Me.TurnLeft.Text = "TurnLeft"
        '
        'TurnRight
        '
        Me.TurnRight.Name = "TurnRight"
        Me.TurnRight.Size = New System.Drawing.Size(127, 22)
        Me.TurnRight.Text = "TurnRight"
        '
        'picVorschau
        '
        Me.picVorschau.Location = New System.Drawing.Point(0, 0)
        Me.picVorschau.MaxSize = New System.Drawing.Size(0, 0)
        Me.picVorschau.Name = "picVorschau"
        Me.picVorschau.Size = New System.Drawing.Size(100, 50)
        Me.picVorschau.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picVorschau.TabIndex = 0
        Me.picVorschau.TabStop = False
        Me.picVorschau.UseBigPicture = True
        '
        'navigation
        '
        Me.navigation.BackColor = System.Drawing.Color.Transparent
        Me.navigation.CloseVisible = True
        Me.navigation.ContextMenuStrip = Me.TurnImageStrip
        Me.navigation.Location = New System.Drawing.Point(0, 0)
        Me.navigation.Name = "navigation"
        Me.navigation.Size = New System.Drawing.Size(94, 33)
        Me.navigation.TabIndex = 1
        '
        'frmGroßBild
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1, 1)
        Me.Controls.Add(Me.navigation)
        Me.Controls.Add(Me.picVorschau)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmGroßBild"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GroßBild"
        Me.TurnImageStrip.ResumeLayout(False)
        CType(Me.picVorschau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents picVorschau As ValdaVio.Kochbuch.RecipePictureBox
    Private WithEvents TurnImageStrip As System.Windows.Forms.ContextMenuStrip
    Private WithEvents TurnLeft As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents TurnRight As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents navigation As PictureNavigation
End Class
