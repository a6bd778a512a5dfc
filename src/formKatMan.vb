Partial Public Class formKatMan
    Inherits System.Windows.Forms.Form

    
End Class
