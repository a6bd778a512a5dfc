' Starts the stand-in of the online sync service (see SyncServer.vb) on 127.0.0.1.
' Usage: mono SyncServer.exe [port] [folder]   (defaults: 8099, the folder SyncServerDaten)
Module Programm
    Sub Main(args As String())
        Dim port = If(args.Length > 0, CInt(args(0)), 8099)
        Dim ordner = If(args.Length > 1, args(1), "SyncServerDaten")
        IO.Directory.CreateDirectory(ordner)
        Using server As New SyncServer(ordner, port)
            Console.WriteLine("Sync stand-in at " & server.Adresse & " (state in " & IO.Path.GetFullPath(ordner) & ")")
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Using
    End Sub
End Module
