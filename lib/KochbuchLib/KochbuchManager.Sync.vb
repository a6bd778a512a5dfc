Partial Public Class KochbuchManager

#Region "Synchronisieren"
    Public Property SyncEnabled As Boolean
    Public ReadOnly Property Server As KochbuchServer

    Public Function GetRecipeConflict(recipeUid As Long) As RezeptConflictUser
        Return Nothing
    End Function

    Public Sub LoginNewToken(token As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub LogoutSyncro()
        Throw New NotImplementedException()
    End Sub

    Public Sub RemoveDefaultCategories()
        Throw New NotImplementedException()
    End Sub
#End Region
End Class
