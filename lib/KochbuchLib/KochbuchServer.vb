''' <summary>
''' The client of the sync service.
''' </summary>
Public Class KochbuchServer
    Public Event RefreshComplete()
    Public Event NewConflict()
    Public Event EnabledChanged(enabled As Boolean)
    Public Event LoginResult(token As String, loggedIn As Boolean, [error] As Exception)
    Public Event ServerStateChanged(serverState As NetworkState)
    Public Event PushCompleted(pushed As Boolean)
    Public Event Registered(token As String, [error] As Exception)
    Public Event DownloadedDeletedRecipes(page As Integer, serverCookbook As KochbuchServerData)

    Public Property Enabled As Boolean
    Public ReadOnly Property ServerState As NetworkState
    Public ReadOnly Property DaysLeft As Integer?
    Public ReadOnly Property PushDisabled As Boolean
    Public ReadOnly Property LoggedIn As Boolean
    Public ReadOnly Property LastSuccessfulRefresh As Date

    Public Function RecipeConflictCount() As Integer
        Throw New NotImplementedException()
    End Function

    Public Function GetRecipeWithConflict() As Rezept
        Throw New NotImplementedException()
    End Function

    Public Sub SynchronizeNow()
        Throw New NotImplementedException()
    End Sub

    Public Sub Register(email As String, agbAccepted As Boolean)
        Throw New NotImplementedException()
    End Sub

    Public Sub StartPush()
        Throw New NotImplementedException()
    End Sub

    Public Sub OpenLoggedinPage(relativeUrl As String)
        Throw New NotImplementedException()
    End Sub

    Public Sub ResolveRecipeConflict(recipeKey As Integer, mergedRezept As Rezept)
        Throw New NotImplementedException()
    End Sub

    Public Sub StartDownloadDeletedRecipes(page As Integer)
        Throw New NotImplementedException()
    End Sub
End Class

Public Enum NetworkState
    Offline
    Online
    ServerUnreachable
End Enum

''' <summary>
''' A page of recipes from the server (the deleted recipes).
''' </summary>
Public Class KochbuchServerData
    Public ReadOnly Property Rezepte As New List(Of RezeptUid)
End Class

''' <summary>
''' A recipe as the server keeps it.
''' </summary>
Public Class RezeptUid
    Public Property Uid As Long
    Public Property Name As String
End Class

''' <summary>
''' A recipe changed on both sides: the last common version and the local and remote ones.
''' </summary>
Public Class RezeptConflictUser
    Public rezeptOrigin As Rezept
    Public rezeptLokal As Rezept
    Public rezeptRemote As Rezept
    Public Property Uid As Long
End Class

Public Class MergeRezept
    Public Shared Function MergeRezept(origin As Rezept, local As Rezept, remote As Rezept, markConflicts As Boolean) As Rezept
        Throw New NotImplementedException()
    End Function
End Class
