<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Popup
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The timer is made in New, outside components.
            If disposing Then timer.Dispose()
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label = New System.Windows.Forms.Label()
        Me.Button = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Label, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(93, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label
        '
        Me.Label.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label.AutoSize = True
        Me.Label.Location = New System.Drawing.Point(3, 8)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(33, 13)
        Me.Label.TabIndex = 0
        Me.Label.Text = "Label"
        '
        'Button
        '
        Me.Button.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button.AutoSize = True
        Me.Button.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button.Location = New System.Drawing.Point(42, 3)
        Me.Button.Name = "Button"
        Me.Button.Size = New System.Drawing.Size(48, 23)
        Me.Button.TabIndex = 1
        Me.Button.Tag = "Rückgängig"
        Me.Button.Text = "Button"
        Me.Button.UseVisualStyleBackColor = True
        '
        'Popup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Khaki
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "Popup"
        Me.Size = New System.Drawing.Size(96, 32)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label As System.Windows.Forms.Label
    Private WithEvents Button As System.Windows.Forms.Button
    Private WithEvents timer As System.Windows.Forms.Timer
End Class
