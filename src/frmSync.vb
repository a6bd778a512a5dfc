' Runs a dialog that sets up account synchronization by showing one panel at a time: start, new
' account, token entry, progress and finished. Setup is a chain of server events. Register raises
' Registered, whose handler calls login. A successful LoginResult then attaches RefreshComplete,
' whose handler starts a push and waits for PushCompleted before showing the finished panel. Each
' chain handler detaches itself once it fires and attaches the next one, and FormClosed detaches
' them all in case the dialog closes partway through. Switching panels animates the client height
' with a timer.
Imports System.ComponentModel
Imports ValdaVio.KochbuchLib

Public Class frmSync
    Private ReadOnly kochbuch As KochbuchManager

    Public Sub New(kochbuch As KochbuchManager)
        InitializeComponent()
        Me.kochbuch = kochbuch

        Übersetzen.TranslateControl(Me)
    End Sub

    Private Sub frmSync_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Seeds the height target. With no active panel yet, the first EnablePanel call below
        ' sizes the window directly instead of animating.
        PreferredHeight = ClientSize.Height
        ' This handler stays attached for the dialog's whole life, so the finished panel's token,
        ' email and day count follow any login, including the one made by the setup chain.
        AddHandler kochbuch.Server.LoginResult, AddressOf server_LoginResult

        If kochbuch.Data.Sync.IsSet Then
            EnablePanel(pnlFertig)
            txtEmail.Text = kochbuch.Data.Sync.Email
            txtToken.Text = kochbuch.Data.Sync.Token
            RefreshActive()
        Else
            EnablePanel(pnlStart)
        End If
    End Sub

    Private Sub RefreshActive()
        ' DaysLeft is nullable, and no value hides both the label and the order button. For
        ' example, 5 reports five days remaining, while -3 is negated and reports "3" expired
        ' days.
        If Not kochbuch.Server.DaysLeft.HasValue Then
            lblAktiv.Visible = False
            cmdBestellen.Visible = False

        Else
            lblAktiv.Visible = True
            cmdBestellen.Visible = True
            If kochbuch.Server.DaysLeft >= 0 Then
                lblAktiv.Text = Übersetzen.Translate("SynchronisierungNochTageAktiv", kochbuch.Server.DaysLeft.ToString)
            Else
                lblAktiv.Text = Übersetzen.Translate("SynchronisierungTageAbgelaufen", (-kochbuch.Server.DaysLeft).ToString)
            End If
        End If
    End Sub

    Private Sub frmSync_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Removing a handler that is not attached has no effect, so all five are removed whichever
        ' step the chain reached.
        RemoveHandler kochbuch.Server.LoginResult, AddressOf server_LoginResult
        RemoveHandler kochbuch.Server.LoginResult, AddressOf server_LoginResultAfterRegistering
        RemoveHandler kochbuch.Server.RefreshComplete, AddressOf server_RefreshComplete
        RemoveHandler kochbuch.Server.PushCompleted, AddressOf server_PushComplete
        RemoveHandler kochbuch.Server.Registered, AddressOf server_Registered
    End Sub

#Region "Transitions"
    Private Sub cmdAktivieren_Click(sender As Object, e As EventArgs) Handles cmdAktivieren.Click
        EnablePanel(pnlNeu)
    End Sub

    Private Sub cmdStartNeu_Click(sender As Object, e As EventArgs) Handles cmdStartNeu.Click
        EnablePanel(pnlPush)
        ' Attached before Register is called, so the handler is already listening when
        ' registration runs.
        AddHandler kochbuch.Server.Registered, AddressOf server_Registered
        lblProgress.Text = Übersetzen.Translate("Registrieren")
        ' The server is enabled for the registration attempt, and server_Registered disables it
        ' again if the attempt fails.
        kochbuch.Server.Enabled = True
        kochbuch.Server.Register(txtNewEmail.Text, chkAGB.Checked)
    End Sub

    Private Sub Zurück_Click(sender As Object, e As EventArgs) Handles cmdZurück.Click, cmdZurückNeu.Click
        EnablePanel(pnlStart)
    End Sub

    Private Sub cmdTokenVorhanden_Click(sender As Object, e As EventArgs) Handles cmdTokenVorhanden.Click
        EnablePanel(pnlTokenEingabe)
    End Sub

    Private Sub cmdAktivierenTokenVorhanden_Click(sender As Object, e As EventArgs) Handles cmdAktivierenTokenVorhanden.Click
        EnablePanel(pnlPush)
        login(txtTokenVorhanden.Text)
    End Sub

    Private Sub login(ByVal token As String)
        ' Shared by the existing-token path and the post-registration path. Sync is switched on
        ' and saved as soon as the login starts, not when it succeeds.
        AddHandler kochbuch.Server.LoginResult, AddressOf server_LoginResultAfterRegistering
        lblProgress.Text = Übersetzen.Translate("Anmelden")
        kochbuch.LoginNewToken(token)

        Einstellungen.SyncEnabled = True
        Einstellungen.Speichern()
    End Sub

    Private Sub server_Registered(token As String, [error] As Exception)
        ' A Nothing token means registration failed. An exception's message is shown next to the
        ' email box, and otherwise a generic message box appears.
        If token Is Nothing Then
            ' Register again attaches the handler anew.
            RemoveHandler kochbuch.Server.Registered, AddressOf server_Registered
            kochbuch.Server.Enabled = False
            EnablePanel(pnlNeu)
            If [error] IsNot Nothing Then
                erpSync.SetError(txtNewEmail, [error].Message)
            Else
                MessageBox.Show(Übersetzen.Translate("RegistrierungFehlgeschlagen"))
            End If
        Else
            RemoveHandler kochbuch.Server.Registered, AddressOf server_Registered

            login(token)
        End If
    End Sub

    Private Sub server_LoginResultAfterRegistering(token As String, loggedIn As Boolean, [error] As Exception)
        ' A failed login clears the stored sync data and returns to token entry. Without an
        ' exception, a negative DaysLeft reports expiry (for example, -4 shows "4"). A DaysLeft of
        ' Nothing makes the comparison false and reports an invalid token.
        If Not loggedIn Then
            ' A new attempt attaches the handler anew.
            RemoveHandler kochbuch.Server.LoginResult, AddressOf server_LoginResultAfterRegistering
            kochbuch.Server.Enabled = False
            kochbuch.Data.Sync.Reset()
            EnablePanel(pnlTokenEingabe)
            If [error] Is Nothing Then
                If kochbuch.Server.DaysLeft < 0 Then
                    erpSync.SetError(txtTokenVorhanden, Übersetzen.Translate("SynchronisierungTageAbgelaufen", CStr(-kochbuch.Server.DaysLeft)))
                Else
                    erpSync.SetError(txtTokenVorhanden, Übersetzen.Translate("UngültigesToken"))
                End If
            Else
                erpSync.SetError(txtTokenVorhanden, Übersetzen.Translate("FehlerAnmelden", [error].Message))
            End If
            Return
        End If
        RemoveHandler kochbuch.Server.LoginResult, AddressOf server_LoginResultAfterRegistering
        AddHandler kochbuch.Server.RefreshComplete, AddressOf server_RefreshComplete

        ' The default categories are removed only when the login used the token typed on the
        ' token-entry panel, which is the existing-account path.
        If txtTokenVorhanden.Text = token Then
            kochbuch.RemoveDefaultCategories()
        End If

        lblProgress.Text = Übersetzen.Translate("SyncDatenLaden")
    End Sub

    Private Sub server_LoginResult(token As String, loggedIn As Boolean, [error] As Exception)
        If loggedIn Then
            txtToken.Text = token
            txtEmail.Text = kochbuch.Data.Sync.Email
        End If
        ' Runs on failure too, so the day display always reflects the server's latest answer.
        RefreshActive()
    End Sub

    Private Sub server_RefreshComplete()
        ' Once the refresh is done, local data is uploaded, and the push's completion event
        ' finishes the chain.
        RemoveHandler kochbuch.Server.RefreshComplete, AddressOf server_RefreshComplete
        AddHandler kochbuch.Server.PushCompleted, AddressOf server_PushComplete

        lblProgress.Text = Übersetzen.Translate("SyncDatenHochladen")
        kochbuch.Server.StartPush()
    End Sub

    ''' <summary>
    ''' The pushed flag is not read, so the finished panel appears either way.
    ''' </summary>
    Private Sub server_PushComplete(pushed As Boolean)
        RemoveHandler kochbuch.Server.PushCompleted, AddressOf server_PushComplete

        lblProgress.Text = Übersetzen.Translate("Fertig")

        EnablePanel(pnlFertig)
    End Sub
#End Region

#Region "Helper"
    ''' <summary>
    ''' Nothing until the first EnablePanel call, which is how that call knows to size the window
    ''' instead of animating.
    ''' </summary>
    Dim activePanel As Panel
    Private Sub EnablePanel(panel As Panel)
        Dim lastPanel = activePanel
        activePanel = panel

        If lastPanel IsNot Nothing Then
            ' The old panel is hidden and disabled so its controls stop taking focus and input.
            GrowHeightTo(panel.Height)
            lastPanel.Visible = False
            lastPanel.Enabled = False
        Else
            PreferredHeight = panel.Height
            ClientSize = New Size(ClientSize.Width, panel.Height)
        End If
        panel.Visible = True
        panel.Enabled = True

        ' Escape and Enter are remapped for each panel. The back buttons get DialogResult None so
        ' that pressing Escape runs Zurück_Click instead of closing the modal dialog.
        If panel Is pnlStart Then
            CancelButton = cmdSpäter
        ElseIf panel Is pnlFertig Then
            CancelButton = cmdSchließen
            ' The button text mirrors the current setting, and cmdEnableSync_Click calls this
            ' again after toggling it.
            If Einstellungen.SyncEnabled Then
                cmdEnableSync.Text = Übersetzen.Translate("SynchronisierungDeaktivieren")
            Else
                cmdEnableSync.Text = Übersetzen.Translate("SynchronisierungAktivieren")
            End If
        ElseIf panel Is pnlTokenEingabe Then
            AcceptButton = cmdAktivierenTokenVorhanden
            CancelButton = cmdZurück
            cmdZurück.DialogResult = DialogResult.None
            txtTokenVorhanden.Focus()
        ElseIf panel Is pnlNeu Then
            AcceptButton = cmdStartNeu
            CancelButton = cmdZurückNeu
            cmdZurückNeu.DialogResult = DialogResult.None
            txtNewEmail.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The client height that the timer animation moves toward.
    ''' </summary>
    Dim PreferredHeight As Integer
    Private Sub GrowHeightTo(height As Integer)
        PreferredHeight = height
        tmrHeight.Start()
        ' Runs one step at once, so the resize starts without waiting a full timer interval.
        tmrHeight_Tick(Nothing, Nothing)
    End Sub

    Private Sub tmrHeight_Tick(sender As Object, e As EventArgs) Handles tmrHeight.Tick
        ' Steps by 10 while more than 20 away, by 5 while more than 10 away, and otherwise by 2.
        ' For example, growing from 100 to 125 goes 110, 115, 117, 119, 121, 123, 125.
        Dim heightLeft = PreferredHeight - ClientSize.Height
        Dim newHeight As Integer
        If Math.Abs(heightLeft) > 20 Then
            newHeight = ClientSize.Height + 10 * Math.Sign(heightLeft)
        ElseIf Math.Abs(heightLeft) > 10 Then
            newHeight = ClientSize.Height + 5 * Math.Sign(heightLeft)
        Else
            newHeight = ClientSize.Height + 2 * Math.Sign(heightLeft)
        End If
        ' Snaps to the target and stops when the step would overshoot or lands exactly. A zero
        ' distance also stops here, because the new height equals the target.
        If Math.Sign(PreferredHeight - newHeight) <> Math.Sign(heightLeft) OrElse PreferredHeight = newHeight Then
            ClientSize = New Size(ClientSize.Width, PreferredHeight)
            tmrHeight.Stop()
        Else
            ClientSize = New Size(ClientSize.Width, newHeight)
        End If
    End Sub
#End Region

    Private Sub txtTokenVorhanden_TextChanged(sender As Object, e As EventArgs) Handles txtTokenVorhanden.TextChanged
        ' Builds matching a-z and A-Z tables, so lowercase letters typed into the token box are
        ' replaced by uppercase ones.
        Dim givenCharacters(25) As String
        Dim replacedCharacters(25) As String
        For i = 0 To 25
            givenCharacters(i) = ChrW(i + AscW("a"))
            replacedCharacters(i) = ChrW(i + AscW("A"))
        Next
        ViewHelper.ReplaceTextboxZeichen(txtTokenVorhanden, givenCharacters, replacedCharacters)
        ' Activation is possible only once some token text is present.
        cmdAktivierenTokenVorhanden.Enabled = txtTokenVorhanden.Text.Length > 0
    End Sub


    Private Sub cmdEnableSync_Click(sender As Object, e As EventArgs) Handles cmdEnableSync.Click
        Einstellungen.SyncEnabled = Not Einstellungen.SyncEnabled
        Einstellungen.Speichern()

        ' Calling EnablePanel again refreshes the toggle button's caption.
        EnablePanel(pnlFertig)
    End Sub

    Private Sub chkAGB_CheckedChanged(sender As Object, e As EventArgs) Handles chkAGB.CheckedChanged
        ' Registration can start only when the terms box is checked and the email is not blank.
        ' txtNewEmail_TextChanged applies the same rule.
        cmdStartNeu.Enabled = chkAGB.Checked And txtNewEmail.Text.Trim.Length > 0
    End Sub

    Private Sub lnkAGB_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkAGB.LinkClicked
        OpenWithShell("https://www.rezeptsync.example/de/agb")
    End Sub

    Private Sub cmdBestellen_Click(sender As Object, e As EventArgs) Handles cmdBestellen.Click
        kochbuch.Server.OpenLoggedinPage("/orders/addOrder")
    End Sub

    Private Sub lblWebsiteInfo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblWebsiteInfo.LinkClicked
        OpenWithShell("https://www.rezeptsync.example/xx/kochbuch/syncro")
    End Sub

    Private Sub txtNewEmail_TextChanged(sender As Object, e As EventArgs) Handles txtNewEmail.TextChanged
        cmdStartNeu.Enabled = chkAGB.Checked And txtNewEmail.Text.Trim.Length > 0
    End Sub

    Private Sub cmdLogout_Click(sender As Object, e As EventArgs) Handles cmdLogout.Click
        ' The second button is the default, so pressing Enter answers No.
        If MessageBox.Show(Übersetzen.Translate("SyncroAbmeldenFrage", txtToken.Text), Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            kochbuch.LogoutSyncro()
            Einstellungen.SyncEnabled = False
            Einstellungen.Speichern()
            Close()
            kochbuch.Save(False)
        End If
    End Sub

    Public Overloads Function ShowDialog(owner As Form) As DialogResult
        ' Fits the bounds to the owner's screen working area and the owner's bounds before the
        ' dialog is shown. Because the method is declared Overloads, this runs only when it is
        ' called through a frmSync reference.
        Bounds = ViewHelper.OptimiereFensterGröße(Bounds, Screen.GetWorkingArea(owner), owner.Bounds)
        Return MyBase.ShowDialog(owner)
    End Function
End Class
