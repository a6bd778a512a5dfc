''' <summary>
''' A dialog that reports its choice only through DialogResult: OK after opening the order page
''' through the given server, Retry to be reminded later, Abort after the user confirms a translated
''' notice.
''' </summary>
Public Class frmSyncroExpired
    Private server As KochbuchLib.KochbuchServer

    Public Sub New(ByVal server As KochbuchLib.KochbuchServer)
        Me.InitializeComponent()

        'Form, sowie alle Controls auf dem Form übersetzen
        mdlKochbuch.Übersetzen.TranslateControl(Me)
        Me.Icon = My.Resources.RezepteSVG

        ' Kept for cmdBestellen_Click, which calls OpenLoggedinPage on it without a null check.
        Me.server = server
    End Sub

    Private Sub lblWebsiteInfo_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblWebsiteInfo.LinkClicked
        ' No DialogResult is set here, so the dialog stays open after the link opens.
        OpenWithShell("https://www.anbieter.example/xx/kochbuch/syncro")
    End Sub

    Private Sub cmdBestellen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBestellen.Click
        Me.server.OpenLoggedinPage("/orders/addOrder")
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdErinnern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdErinnern.Click
        Me.DialogResult = Windows.Forms.DialogResult.Retry
    End Sub

    Private Sub cmdDeaktivieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeaktivieren.Click
        ' Cancel leaves DialogResult unset and the dialog open; only OK reaches Abort.
        If MessageBox.Show(mdlKochbuch.Übersetzen.Translate("AbgelaufenDeaktivierenHinweis"), Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Sub
End Class
