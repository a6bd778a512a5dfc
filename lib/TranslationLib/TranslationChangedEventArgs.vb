''' <summary>
''' Raised by Translation.Load with the English name of the language just loaded.
''' </summary>
Public Class TranslationChangedEventArgs
    Inherits EventArgs

    Private ReadOnly mLanguageName As String

    Friend Sub New(ByVal languageName As String)
        mLanguageName = languageName
    End Sub

    Public ReadOnly Property LanguageName As String
        Get
            Return mLanguageName
        End Get
    End Property
End Class
