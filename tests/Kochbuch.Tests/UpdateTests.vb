Imports System.IO
Imports ValdaVio.Kochbuch
Imports ValdaVio.UpdateLib
Imports Xunit

''' <summary>
''' The update check from the Hilfe menu, against the update server stand-in in stubs/UpdateServer.
''' </summary>
Public Class UpdateTests
    <Fact>
    Public Sub J05_J41_J42_UpdateAusDemOrdnerDesServers()
        Dim ordner = Starten()
        ' The server folder is reached by climbing five levels from the test output directory up
        ' to stubs/UpdateServer.
        Dim server = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "UpdateServer"))
        ' The trailing slash makes the file URI name the "newer" folder itself, so paths resolved
        ' against it stay inside that folder.
        File.WriteAllText(Path.Combine(ordner, "UpdateServer.txt"), New Uri(Path.Combine(server, "newer") & "/").AbsoluteUri)
        ' Installed version 4.0.0 lies below the 9.9.0 expected on the overlay.
        mdlKochbuch.ProgrammUpdate = New Update("Kochbuch", "Kochbuch.exe", New Version(4, 0, 0), ordner, ordner, Path.Combine(ordner, "UpdateServer.txt"), {"https://update.example/kochbuchneu/"}, "0")
        Using fenster = Hauptfenster()
            Klicken(fenster, "UpdateSuchenToolStripMenuItem_Click")
            Dim overlay = Feld(Of OverlayUi)(fenster, "ovlUpdate")
            ' The overlay is waited for rather than asserted at once after the click.
            Assert.True(WartenBis(Function() overlay.Visible))
            ' The version may sit on any child control or on the overlay itself, so all their
            ' texts are joined before searching.
            Assert.Contains("9.9.0", String.Join(" ", overlay.Controls.Cast(Of Control).Select(Function(c) c.Text)) & overlay.Text)
            fenster.Close()
        End Using
        ' The check must have stored its time in the settings within the last minute.
        Assert.True(mdlKochbuch.Einstellungen.LetztesUpdate > Date.Now.AddMinutes(-1))
    End Sub
End Class
