''' <summary>
''' Form for choosing image compression settings: a quality value on a trackbar and an optional
''' target resolution from a combo box, each switched on by its own checkbox, which also enables its
''' group box. The constructor loads existing settings and the Qualität and Auflösung properties
''' read them back, with -1 and an empty size meaning the setting is off. The trackbar and text box
''' are kept in step in both directions.
''' </summary>
Public Class frmBildKompression

    Private Sub chkBilderVerkleinern_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBilderVerkleinern.CheckedChanged
        GroupBox2.Enabled = chkBilderVerkleinern.Checked
    End Sub

    Private Sub chkBildauflösung_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBildauflösung.CheckedChanged
        GroupBox1.Enabled = chkBildauflösung.Checked
    End Sub

    Public Sub New(ByVal Qualität As Integer, ByVal Auflösung As Drawing.Size)
        MyBase.New()
        Me.InitializeComponent()
        Übersetzen.TranslateControl(Me)
        cmbBildGröße.Items(0) = Übersetzen.Translate("VorschaugrößeKochbuch")

        'Werte einsetzen
        If Qualität > -1 Then
            chkBilderVerkleinern.Checked = True
            ' The value must lie within the trackbar's range, or assigning it throws.
            trbQualität.Value = Qualität
        End If

        txtQualität.Text = trbQualität.Value

        ' An empty size means no resolution limit; index 0 is the translated cookbook preview
        ' size.
        If Auflösung.IsEmpty = True Then
            cmbBildGröße.SelectedIndex = 0
        Else
            chkBildauflösung.Checked = True
            ' Only the width is matched, so 1024x600 selects index 3, and any unlisted width falls
            ' back to index 0 with the checkbox still checked.
            Select Case Auflösung.Width
                Case 640
                    cmbBildGröße.SelectedIndex = 1
                Case 800
                    cmbBildGröße.SelectedIndex = 2
                Case 1024
                    cmbBildGröße.SelectedIndex = 3
                Case 1280
                    cmbBildGröße.SelectedIndex = 4
                Case Else
                    cmbBildGröße.SelectedIndex = 0
            End Select
        End If
    End Sub

    Private Sub trbQualität_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbQualität.Scroll
        txtQualität.Text = trbQualität.Value
    End Sub

    Friend ReadOnly Property Auflösung() As Drawing.Size
        Get
            If chkBildauflösung.Checked = True Then
                Select Case cmbBildGröße.SelectedIndex
                    Case 1
                        Return New Drawing.Size(640, 480)
                    Case 2
                        Return New Drawing.Size(800, 600)
                    Case 3
                        Return New Drawing.Size(1024, 768)
                    Case 4
                        Return New Drawing.Size(1280, 1024)
                    Case Else
                        ' Index 0 or no selection gives 201x201, so a 201-wide size passed to the
                        ' constructor survives the round trip.
                        Return New Drawing.Size(201, 201)
                End Select
            Else
                Return Drawing.Size.Empty
            End If
        End Get
    End Property

    Friend ReadOnly Property Qualität() As Integer
        Get
            If chkBilderVerkleinern.Checked = True Then
                Return trbQualität.Value
            Else
                ' -1 matches the constructor's check, where any value below 0 leaves compression
                ' off.
                Return -1
            End If
        End Get
    End Property

    Private Sub txtQualität_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQualität.Validated
        Try
            ' The text is converted to an integer here. Non-numeric or out-of-range text throws,
            ' and the text is then reset to the trackbar's value, so "abc" reverts.
            trbQualität.Value = txtQualität.Text
        Catch
            txtQualität.Text = trbQualität.Value
        End Try
    End Sub
End Class
