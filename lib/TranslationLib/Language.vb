''' <summary>
''' A language the program can be shown in, with its texts.
''' </summary>
Public Class Language

    Private ReadOnly mEnglishName As String
    Private ReadOnly mTranslatedName As String

    ' Key -> text of this language.
    Friend ReadOnly Texts As Dictionary(Of String, String)

    Friend Sub New(ByVal englishName As String, ByVal translatedName As String, ByVal texts As Dictionary(Of String, String))
        mEnglishName = englishName
        mTranslatedName = translatedName
        Me.Texts = texts
    End Sub

    ''' <summary>
    ''' The name in English, e.g. "German". It identifies the language.
    ''' </summary>
    Public ReadOnly Property EnglishName As String
        Get
            Return mEnglishName
        End Get
    End Property

    ''' <summary>
    ''' The name in the language itself, e.g. "Deutsch".
    ''' </summary>
    Public ReadOnly Property TranslatedName As String
        Get
            Return mTranslatedName
        End Get
    End Property
End Class
