Partial Public Class KochbuchManager

#Region "Synchronisieren"
    ''' <summary>
    ''' Whether the sync of a set-up cookbook runs; read when the files are loaded.
    ''' </summary>
    Public Property SyncEnabled As Boolean
    Public ReadOnly Property Server As KochbuchServer

    ''' <summary>
    ''' Makes the sync client for the loaded cookbook (once) and enables it for a set-up, writable
    ''' cookbook when sync is on.
    ''' </summary>
    Private Sub SyncNachLaden()
        If Server Is Nothing Then
            _Server = New KochbuchServer(Me, context)
            Post(Sub() RaiseEvent ServerChanged(Server))
        End If
        Server.Enabled = SyncEnabled AndAlso Data.Sync.IsSet AndAlso Not FilesReadOnly
    End Sub

    Private Sub SyncBeenden()
        Server?.Beenden()
    End Sub

    Public Function GetRecipeConflict(recipeUid As Long) As RezeptConflictUser
        If Data Is Nothing OrElse Not Data.SyncKonflikt(recipeUid) Then Return Nothing
        Return Data.SyncKonfliktLesen(recipeUid)
    End Function

    ''' <summary>
    ''' Connects the cookbook to the account of the code: all its recipes count as new, the server
    ''' is enabled and logs in (LoginResult, then RefreshComplete and PushCompleted follow).
    ''' </summary>
    Public Sub LoginNewToken(token As String)
        Data.Sync.Reset()
        Data.SyncZurücksetzen()
        Data.Sync.Token = token
        Server.Abmelden()
        If Server.Enabled Then Server.SynchronizeNow() Else Server.Enabled = True
    End Sub

    Public Sub LogoutSyncro()
        Server.Enabled = False
        Server.Abmelden()
        Data.Sync.Reset()
        Data.SyncZurücksetzen()
    End Sub

    ''' <summary>
    ''' Removes the default categories that no recipe uses, before the categories of the account
    ''' arrive.
    ''' </summary>
    Public Sub RemoveDefaultCategories()
        Dim namen = Übersetzen.Translate("StandardKategorien").Split(","c).Select(Function(n) n.Trim).ToList
        Dim weg = Data.Kategorien.Where(Function(k) namen.Contains(k.Name) AndAlso Not Data.Rezepte.Values.Any(Function(r) r.Kategorien.Contains(k.Key))).ToList
        For Each k In weg
            Data.Kategorien.Liste.Remove(k)
        Next
        If weg.Count > 0 Then Data.OnDataChanged(weg.Select(Function(k) k.Key).ToList, Nothing)
    End Sub
#End Region
End Class
