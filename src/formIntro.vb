''' <summary>
''' Intro window that closes on a click, a key press or a tick of tmrAus, and on closing hands
''' control back to its owner through NachIntro. Show sizes the window relative to its owner before
''' showing it, then fills in the version and name labels.
''' </summary>
Public Class formIntro
	Inherits System.Windows.Forms.Form

	Friend Sub AusschaltenAsync()
        ' With a 1 ms interval, the close runs on the next timer tick from the message loop
        ' instead of inside the caller.
        Me.tmrAus.Interval = 1
	End Sub

	Friend Sub FormSchließen()
        ' Stopping the timer first keeps another tick from running the close again.
        Me.tmrAus.Stop()
		Me.Close()
	End Sub

	Private Sub formIntro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click, lblKochbuch.Click, lblWir.Click, pnlIntro.Click
		Me.FormSchließen()
	End Sub

	Private Sub frmIntro_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Hidden before NachIntro runs, so the intro does not stay visible while the owner
		' continues.
		Me.Visible = False
        Dim Kochbuch As formKochbuch = TryCast(Me.Owner, formKochbuch)
		If Not Kochbuch Is Nothing Then
            Kochbuch.NachIntro()
		End If
	End Sub

	Private Sub frmIntro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Me.FormSchließen()
	End Sub

	Private Sub tmrAus_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrAus.Tick
		Me.FormSchließen()
	End Sub

	Overloads Sub Show(ByVal owner As System.Windows.Forms.Form)
		Me.Bounds = ViewHelper.OptimiereFensterGröße(Me.Bounds, Screen.GetWorkingArea(owner), owner.Bounds)
		MyBase.Show(owner)

        Dim version As String = My.Application.Info.Version.ToString(If(My.Application.Info.Version.Build = 0, 2, 3))
        Me.lblKochbuch.Text = "Kochbuch " & version

        Dim rand As New System.Random
        ' Next(2) returns 0 or 1, so each name order appears about half the time.
        If rand.Next(2) = 0 Then
            Me.lblWir.Text = "Anna und Ben Beispiel"
        Else
            Me.lblWir.Text = "Ben und Anna Beispiel"
        End If
    End Sub

End Class
