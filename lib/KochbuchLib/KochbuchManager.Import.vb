Partial Public Class KochbuchManager

#Region "Import"
    Public Function checkClipboard(text As String, programmSprache As String, rkmmKategorienImportieren As Boolean, sonderzeichen As Boolean) As ImportResult
        Return Nothing
    End Function

    Public Function Import(files As List(Of String), rkmmKategorienImportieren As Boolean, programmSprache As String, sonderzeichen As Boolean) As ImportResult
        Throw New NotImplementedException()
    End Function

    Public Sub CheckCommandLine()
    End Sub

    Public Shared Function CheckCommandlineRemote(kochbuchDateiPfad As String) As Boolean
        Return False
    End Function
#End Region
End Class
