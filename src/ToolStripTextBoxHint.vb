' Text box that shows a gray hint while empty and unfocused, and hides that hint from callers.
' hHinted marks when the box's real text is the hint, so Text then reads as empty; RefreshHinted
' switches between hint and typed text on focus changes, on emptied text and on a new hint.
Imports System.ComponentModel

Public Class ToolStripTextBoxHint
    Inherits ToolStripTextBox

    <DefaultValue("")> Private hHint As String
    Private hHinted As Boolean

    Public Sub New()
    End Sub

    Public Overrides Property Text() As String
        Get
            Return If(hHinted, String.Empty, MyBase.Text)
        End Get
        Set(ByVal value As String)
            ' Cleared first so RefreshHinted treats the new value as real text and not as an old
            ' hint.
            hHinted = False
            MyBase.Text = value
            RefreshHinted()
        End Set
    End Property

    Public Property Hint() As String
        Get
            Return hHint
        End Get
        Set(ByVal value As String)
            hHint = value
            RefreshHinted()
        End Set
    End Property

    Private Sub ToolStripTextBoxHint_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.GotFocus, Me.LostFocus
        RefreshHinted()
    End Sub

    Private Sub ToolStripTextBoxHint_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        If MyBase.Text.Length = 0 AndAlso Not hHinted Then RefreshHinted()
    End Sub

    Public ReadOnly Property Hinted() As Boolean
        Get
            Return hHinted
        End Get
    End Property

    Private Sub RefreshHinted()
        If Not Focused Then
            If MyBase.Text.Length = 0 OrElse hHinted Then
                ' Set before writing the hint, so the resulting TextChanged sees hHinted and does
                ' not call back into this method.
                hHinted = True
                MyBase.Text = hHint
                ForeColor = Color.Gray
                Exit Sub
            End If
        End If

        If hHinted Then
            ' Cleared while still hinted, so no TextChanged handler takes the hint for typed text.
            MyBase.Text = String.Empty
            hHinted = False
        End If
        ForeColor = Color.FromKnownColor(KnownColor.ControlText)
    End Sub
End Class
