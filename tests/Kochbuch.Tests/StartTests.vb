Imports System.IO
Imports ValdaVio.Kochbuch
Imports ValdaVio.KochbuchLib
Imports Xunit

Public Class StartTests
    <Fact>
    Public Sub J01_StartLegtKochbuchAnUndZeigtHauptfenster()
        Dim ordner = Starten()
        mdlKochbuch.Einstellungen.PositionSpeichern = True
        Using fenster = Hauptfenster()
            Assert.True(File.Exists(Path.Combine(ordner, "Rezepte.rez")))
            Dim kategorien = Feld(Of ComboBox)(fenster, "cmbKategorien")
            Assert.Equal("Alle Rezepte", kategorien.Items(0))
            Assert.True(Feld(Of MenuStrip)(fenster, "mnsKochbuch").Enabled)
            fenster.Close()
        End Using
        Assert.True(File.Exists(Path.Combine(ordner, "NeuSettings.txt")))
        Assert.True(File.Exists(Path.Combine(ordner, "Position.pos")))
    End Sub
End Class
