''' <summary>
''' What an import brought in, and out of how many.
''' </summary>
Public Class ImportResult
    Public Property RezepteCount As Integer
    Public Property MenüsCount As Integer
    Public Property BilderCount As Integer
    Public Property RezepteCountGesamt As Integer
    Public Property MenüsCountGesamt As Integer
    Public Property BilderCountGesamt As Integer
    Public ReadOnly Property RezeptNamen As New Text.StringBuilder
    Public Property Fehler As String = String.Empty
    Public Property DateiName As String = String.Empty

    Public Function getDateiName() As String
        Return DateiName
    End Function
End Class
