' STAND-IN for the overlay of the maker's updater library (ValdaVio.UpdateLib.OverlayUi): a small
' panel that shows the newer version the stand-in Update found. Clicking it hides it.

''' <summary>
''' Hidden until its UpdateHandler finds a newer version; then it shows the message and stays
''' anchored at its right edge while it grows.
''' </summary>
Public Class OverlayUi
    Inherits UserControl

    Private WithEvents lblMeldung As New Label
    Private WithEvents Handler As Update

    Public Sub New()
        Padding = New Padding(3)
        lblMeldung.AutoSize = True
        lblMeldung.Location = New Point(3, 3)
        lblMeldung.Cursor = Cursors.Hand
        Controls.Add(lblMeldung)
    End Sub

    Public Property UpdateHandler As Update
        Get
            Return Handler
        End Get
        Set(value As Update)
            Handler = value
        End Set
    End Property

    Private Sub Handler_UpdateFound(version As Version) Handles Handler.UpdateFound
        If IsDisposed Then Return
        If InvokeRequired Then
            BeginInvoke(New Action(Of Version)(AddressOf Handler_UpdateFound), version)
            Return
        End If
        Dim Rechts = Right
        lblMeldung.Text = Handler.NeueVersionText(version)
        Visible = True
        PerformLayout()
        If (Anchor And AnchorStyles.Right) <> 0 Then Left = Rechts - Width
        BringToFront()
    End Sub

    Private Sub Ausblenden(sender As Object, e As EventArgs) Handles lblMeldung.Click, Me.Click
        Visible = False
    End Sub

End Class
