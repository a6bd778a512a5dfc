''' <summary>
''' Translates the form, puts a randomly chosen name into the bank-details text, and opens a
''' donation page when the link is clicked.
''' </summary>
Public Class frmSpenden

    Sub New()
        InitializeComponent()
        Übersetzen.TranslateControl(Me)

        Dim sName As String
        ' Next(1, 3) returns 1 or 2, so each name is picked about half the time.
        If New Random().Next(1, 3) = 1 Then
            sName = "Max"
        Else
            sName = "Erika"
        End If
        ' This runs after translation, so the translated text needs its {0} placeholder.
        txtBankVerbindung.Text = String.Format(txtBankVerbindung.Text, sName)
    End Sub

    Private Sub lnkPayPal_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPayPal.LinkClicked
        OpenWithShell("https://www.spendenseite.example/spenden/kochbuch")
    End Sub
End Class
