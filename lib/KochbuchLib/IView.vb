''' <summary>
''' The main window as the library sees it: formKochbuch implements it and the manager and the
''' search call back through it.
''' </summary>
Public Interface IView

    Enum ImportConflictOptions
        useNew
        useOld
        merge
    End Enum

    Function UserSelectImportRecipes(importSpeicherung As KochbuchData, rezepteHash As IDictionary(Of String, Rezept), rezepteNamenHash As Dictionary(Of String, Rezept), importErrorMessages As String) As Tuple(Of List(Of Integer), List(Of Integer), Boolean)
    Function AskUserImportConflictChoice(rezeptÜberschreiben As Rezept, importRezept As Rezept) As Tuple(Of Boolean, ImportConflictOptions)
    Sub SelectRecipes(recipeKeys As ICollection(Of Integer), Optional categoryKey As Integer = -2, Optional ensureVisible As Boolean = True)
    Sub Start()
    Sub ErrorMessage(message As String, Optional caption As String = Nothing)
    Function AskClipboardImport() As Boolean
    Sub DoEvents()
End Interface
