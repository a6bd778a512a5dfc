''' <summary>
''' Info dialog whose texts come from the assembly attributes and pass through Übersetzen. Its link
''' labels open the mail and web pages through OpenWithShell, and a button opens the donation dialog
''' modally.
''' </summary>
Public NotInheritable Class frmInfo

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Übersetzen.TranslateControl(Me)

        Dim Title As String
        If String.IsNullOrEmpty(My.Application.Info.Title) Then
            ' When no Title attribute is set, the assembly name without its extension is used, so
            ' the caption is never built from an empty title.
            Title = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        Else
            Title = My.Application.Info.Title
        End If
        ' The title goes in as an argument to the "Info" text, so the translation decides where
        ' the title appears.
        Me.Text = Übersetzen.Translate("Info", Title)
        ' Initialisieren Sie alle Textfelder auf der Seite "Info" mit den Werten der Assemblyattribute
        Me.LabelProductName.Text = My.Application.Info.ProductName
        ' Version.ToString gives all four parts, unlike the shortened version shown on the intro
        ' window.
        Me.LabelVersion.Text = Übersetzen.Translate("Version", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.TextBoxDescription.Text = Übersetzen.Translate("ÜbersetzerInfo")
    End Sub

    Private Sub lblMail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblMail.LinkClicked
        OpenWithShell("mailto:kochbuch@rezepte-seite.example")
    End Sub

    Private Sub lblHomepage_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblHomepage.LinkClicked
        OpenWithShell("https://www.rezepte-seite.example/xx/kochbuch/")
    End Sub

    Private Sub cmdSpenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSpenden.Click
        ' Using disposes the donation form once ShowDialog returns, because a form shown modally
        ' is not disposed when it closes.
        Using frmDonate As New frmSpenden
            frmDonate.ShowDialog(Me)
        End Using
    End Sub

    Private Sub lnkÜbersetzen_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkÜbersetzen.LinkClicked
        OpenWithShell("https://www.rezepte-seite.example/xx/translation/")
    End Sub
End Class
