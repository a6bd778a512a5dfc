Partial Public Class KochbuchData

    Public Function ConvertServerRezeptToLocal(rezept As RezeptUid) As Rezept
        Throw New NotImplementedException()
    End Function
End Class
