''' <summary>
''' Holds a form's saved size, position and window state.
''' </summary>
Public Class clsFormGröße
    Friend Größe As Drawing.Size
    Friend Position As Drawing.Point
    Friend WindowState As FormWindowState
End Class
Public NotInheritable Class clsFormBilderGröße
    Inherits clsFormGröße

End Class
