Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

' Language content format (the string resources English/German and the files *.txt in the
' language folder are the same): UTF-8 text, one entry a line, Key=Text. The key runs up to the
' first "=", the text is the rest of the line. In the text "\n" stands for a line break and "\\"
' for a backslash. Empty lines, lines starting with "#" and lines without "=" are skipped.
' {0}, {1}... in a text take the values passed to Translate, as in String.Format.
' The entry "Language=EnglishName,TranslatedName" names a file's language, e.g.
' "Language=French,Français"; a file without it is named after its file name (French.txt).

''' <summary>
''' Texts of the program in several languages. A key missing in the loaded language falls back
''' to the default (English) content given to the constructor.
''' </summary>
Public Class Translation

    Private Const LanguageEntry As String = "Language"

    Private ReadOnly defaultTexts As Dictionary(Of String, String)
    Private ReadOnly languages As New Dictionary(Of String, Language)(StringComparer.OrdinalIgnoreCase)
    Private currentTexts As Dictionary(Of String, String)
    Private currentName As String = "English"

    Public Event TranslationChanged As EventHandler(Of TranslationChangedEventArgs)

    ''' <summary>
    ''' Reads the default content and every language file (*.txt) in languageFolder. The folder
    ''' may be missing; an unreadable file is skipped.
    ''' </summary>
    Public Sub New(ByVal languageFolder As String, ByVal defaultLanguageContent As String)
        defaultTexts = ReadContent(defaultLanguageContent)
        currentTexts = defaultTexts
        If String.IsNullOrEmpty(languageFolder) OrElse Not Directory.Exists(languageFolder) Then Return
        Try
            For Each file As String In Directory.GetFiles(languageFolder, "*.txt")
                Try
                    Dim texts = ReadContent(IO.File.ReadAllText(file, Encoding.UTF8))
                    Dim englishName As String = Path.GetFileNameWithoutExtension(file)
                    Dim translatedName As String = englishName
                    Dim names As String = Nothing
                    If texts.TryGetValue(LanguageEntry, names) AndAlso names.Trim.Length > 0 Then
                        Dim parts = names.Split(","c)
                        englishName = parts(0).Trim
                        translatedName = If(parts.Length > 1 AndAlso parts(1).Trim.Length > 0, parts(1).Trim, englishName)
                    End If
                    languages(englishName) = New Language(englishName, translatedName, texts)
                Catch ex As IOException
                Catch ex As UnauthorizedAccessException
                End Try
            Next
        Catch ex As IOException
        Catch ex As UnauthorizedAccessException
        End Try
    End Sub

    Public Function ContainsLanguage(ByVal englishName As String) As Boolean
        Return englishName IsNot Nothing AndAlso languages.ContainsKey(englishName)
    End Function

    ''' <summary>
    ''' Adds a language or replaces the one of the same English name.
    ''' </summary>
    Public Sub AddLanguage(ByVal englishName As String, ByVal translatedName As String, ByVal content As String)
        Dim lang As New Language(englishName, translatedName, ReadContent(content))
        languages(englishName) = lang
        If String.Equals(currentName, englishName, StringComparison.OrdinalIgnoreCase) Then currentTexts = lang.Texts
    End Sub

    ''' <summary>
    ''' Returns the English name of a known language: the given one if it is known, otherwise the
    ''' language of the user interface (e.g. German on a German Windows), otherwise English.
    ''' </summary>
    Public Function CheckLanguageName(ByVal languageName As String) As String
        Dim lang As Language = Nothing
        If Not String.IsNullOrEmpty(languageName) AndAlso languages.TryGetValue(languageName, lang) Then Return lang.EnglishName
        ' "German (Germany)" has the parent "German", whose name matches the language names.
        Dim culture As CultureInfo = CultureInfo.CurrentUICulture
        If Not culture.IsNeutralCulture AndAlso culture.Parent.Name.Length > 0 Then culture = culture.Parent
        If languages.TryGetValue(culture.EnglishName, lang) Then Return lang.EnglishName
        If languages.TryGetValue("English", lang) Then Return lang.EnglishName
        If languages.Count > 0 Then Return languages.Values.First.EnglishName
        Return "English"
    End Function

    ''' <summary>
    ''' Makes a language the current one and raises TranslationChanged. An unknown name loads the
    ''' language CheckLanguageName chooses.
    ''' </summary>
    Public Sub Load(ByVal languageName As String)
        Dim name As String = CheckLanguageName(languageName)
        Dim lang As Language = Nothing
        If languages.TryGetValue(name, lang) Then
            currentTexts = lang.Texts
        Else
            currentTexts = defaultTexts
        End If
        currentName = name
        RaiseEvent TranslationChanged(Me, New TranslationChangedEventArgs(name))
    End Sub

    ''' <summary>
    ''' English name of the loaded language.
    ''' </summary>
    Public ReadOnly Property CurrentLanguage As String
        Get
            Return currentName
        End Get
    End Property

    ''' <summary>
    ''' All languages, sorted by their translated names.
    ''' </summary>
    Public Function GetLanguagesSorted() As IList(Of Language)
        Return languages.Values.OrderBy(Function(l) l.TranslatedName, StringComparer.CurrentCultureIgnoreCase).ToList
    End Function

    ''' <summary>
    ''' The text of key in the loaded language (or English), with {0}, {1}... filled from
    ''' parameters. An unknown key gives the key itself.
    ''' </summary>
    Public Function Translate(ByVal key As String, ByVal ParamArray parameters As Object()) As String
        If key Is Nothing Then Return String.Empty
        Dim text As String = GetText(key)
        If text Is Nothing Then text = key
        Return FillIn(text, parameters)
    End Function

    ''' <summary>
    ''' Sets the Text of a control and of everything in it from its Tag "arg1,...,Key": the last
    ''' part is the key, the parts before it fill {0}, {1}... Walks child controls, tab pages,
    ''' tool strip items with their drop down items, context menus, list view columns and groups.
    ''' A Tag that is empty, no string or no known key leaves the Text alone.
    ''' </summary>
    Public Sub TranslateControl(ByVal control As Control)
        If control Is Nothing Then Return
        Dim text As String = TextFromTag(control.Tag)
        If text IsNot Nothing Then control.Text = text

        If TypeOf control Is ToolStrip Then TranslateItems(DirectCast(control, ToolStrip).Items)
        If TypeOf control Is ListView Then
            Dim list = DirectCast(control, ListView)
            For Each column As ColumnHeader In list.Columns
                text = TextFromTag(column.Tag)
                If text IsNot Nothing Then column.Text = text
            Next
            For Each group As ListViewGroup In list.Groups
                text = TextFromTag(group.Tag)
                If text IsNot Nothing Then group.Header = text
            Next
        End If
        If control.ContextMenuStrip IsNot Nothing AndAlso control.ContextMenuStrip IsNot control Then
            TranslateControl(control.ContextMenuStrip)
        End If
        For Each child As Control In control.Controls
            TranslateControl(child)
        Next
    End Sub

    Private Sub TranslateItems(ByVal items As ToolStripItemCollection)
        For Each item As ToolStripItem In items
            Dim text As String = TextFromTag(item.Tag)
            If text IsNot Nothing Then item.Text = text
            Dim dropDownItem = TryCast(item, ToolStripDropDownItem)
            ' HasDropDownItems does not create an empty drop down the way DropDownItems would.
            If dropDownItem IsNot Nothing AndAlso dropDownItem.HasDropDownItems Then TranslateItems(dropDownItem.DropDownItems)
        Next
    End Sub

    ''' <summary>
    ''' The text for a Tag "arg1,...,Key", or Nothing when the Tag names no known key.
    ''' </summary>
    Private Function TextFromTag(ByVal tag As Object) As String
        Dim tagText = TryCast(tag, String)
        If String.IsNullOrEmpty(tagText) Then Return Nothing
        Dim parts As String() = tagText.Split(","c)
        Dim text As String = GetText(parts(parts.Length - 1).Trim)
        If text Is Nothing Then Return Nothing
        Dim args(parts.Length - 2) As Object
        Array.Copy(parts, args, parts.Length - 1)
        Return FillIn(text, args)
    End Function

    Private Function GetText(ByVal key As String) As String
        Dim text As String = Nothing
        If currentTexts.TryGetValue(key, text) Then Return text
        If defaultTexts.TryGetValue(key, text) Then Return text
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills {0}, {1}... of text from args. Values beyond the text's highest placeholder are
    ''' joined with commas onto the last one, or appended to a text without braces, so "Quelle"
    ''' with ":" gives "Quelle:" and a name holding a comma stays whole. A text whose braces do
    ''' not fit the values is returned unfilled.
    ''' </summary>
    Private Shared Function FillIn(ByVal text As String, ByVal args As Object()) As String
        If args Is Nothing OrElse args.Length = 0 Then Return text
        Dim count As Integer = 0
        For Each m As Match In Regex.Matches(text, "\{(\d+)[,:}]")
            count = Math.Max(count, CInt(m.Groups(1).Value) + 1)
        Next
        If count = 0 AndAlso text.IndexOf("{"c) < 0 Then Return text & JoinValues(args, 0)
        If count > 0 AndAlso args.Length > count Then
            Dim joined(count - 1) As Object
            Array.Copy(args, joined, count - 1)
            joined(count - 1) = JoinValues(args, count - 1)
            args = joined
        End If
        Try
            Return String.Format(text, args)
        Catch ex As FormatException
            Return text
        End Try
    End Function

    Private Shared Function JoinValues(ByVal args As Object(), ByVal start As Integer) As String
        Return String.Join(",", args.Skip(start).Select(Function(a) Convert.ToString(a)).ToArray)
    End Function

    Private Shared Function ReadContent(ByVal content As String) As Dictionary(Of String, String)
        Dim texts As New Dictionary(Of String, String)(StringComparer.Ordinal)
        If String.IsNullOrEmpty(content) Then Return texts
        For Each line As String In content.TrimStart(ChrW(&HFEFF)).Split({vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
            Dim pos As Integer = line.IndexOf("="c)
            If pos < 1 OrElse line.StartsWith("#") Then Continue For
            texts(line.Substring(0, pos).Trim) = Unescape(line.Substring(pos + 1))
        Next
        Return texts
    End Function

    ''' <summary>
    ''' "\n" becomes a line break, "\\" a backslash; any other backslash stays as it is.
    ''' </summary>
    Private Shared Function Unescape(ByVal value As String) As String
        If value.IndexOf("\"c) < 0 Then Return value
        Dim sb As New StringBuilder(value.Length)
        Dim i As Integer = 0
        While i < value.Length
            If value(i) = "\"c AndAlso i + 1 < value.Length AndAlso value(i + 1) = "n"c Then
                sb.Append(vbCrLf)
                i += 2
            ElseIf value(i) = "\"c AndAlso i + 1 < value.Length AndAlso value(i + 1) = "\"c Then
                sb.Append("\"c)
                i += 2
            Else
                sb.Append(value(i))
                i += 1
            End If
        End While
        Return sb.ToString
    End Function
End Class
