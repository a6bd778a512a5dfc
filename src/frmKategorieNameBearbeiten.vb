''' <summary>
''' Dialog for entering or editing a category name and description. OK is accepted only with a
''' non-blank name, and the caller then reads the trimmed name and the description.
''' </summary>
Public Class frmKategorieNameBearbeiten
    Private Sub cmdOk_Click(sender As System.Object, e As System.EventArgs) Handles cmdOk.Click
        ' A blank name shows an error beside the field and leaves the dialog open.
        If txtName.Text.Trim.Length = 0 Then
            erpName.SetError(txtName, Übersetzen.Translate("NameEingeben"))
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
        Übersetzen.TranslateControl(Me)

        Me.Text = Übersetzen.Translate("NeuK")
        txtName.Text = Übersetzen.Translate("NeuK")
    End Sub

    Public Sub New(Name As String, Beschreibung As String)
        InitializeComponent()
        Übersetzen.TranslateControl(Me)

        txtName.Text = Name
        txtBeschreibung.Text = Beschreibung
    End Sub

    Friend ReadOnly Property KategorieName() As String
        Get
            Return txtName.Text.Trim
        End Get
    End Property

    Friend ReadOnly Property KategorieBeschreibung As String
        Get
            Return txtBeschreibung.Text
        End Get
    End Property
End Class
