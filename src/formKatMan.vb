Imports KochbuchLib.KochHalter
Imports KochbuchLib.EnumsAndConsts
Imports TranslationLib.Translation

Partial Public Class formKatMan
    Inherits System.Windows.Forms.Form

    
End Class
