Imports System.Drawing

Public Class SaveKochbuchException
    Inherits Exception

    Public Sub New(message As String, Optional inner As Exception = Nothing)
        MyBase.New(message, inner)
    End Sub
End Class

''' <summary>
''' What the exports share: the recipes (auswahlRezepte, or the whole cookbook when Nothing), the
''' picture folders and the e-mail of the written file.
''' </summary>
Public MustInherit Class Export
    Protected ReadOnly kochbuch As KochbuchData
    Protected ReadOnly rezepte As IList(Of Rezept)
    Protected ReadOnly bilderPfad, bilderThumbPfad As String

    Protected Sub New(kochbuch As KochbuchData, auswahlRezepte As IList(Of Rezept), bilderPfad As String, bilderThumbPfad As String)
        Me.kochbuch = kochbuch
        rezepte = If(auswahlRezepte, kochbuch.Rezepte.Values.ToList)
        Me.bilderPfad = bilderPfad
        Me.bilderThumbPfad = bilderThumbPfad
    End Sub

    Public Function GetPictureSize(bigPictures As Boolean) As Long
        Throw New NotImplementedException()
    End Function

    Public Function IsEmailSizeOk() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Function GetExportSize() As Long
        Throw New NotImplementedException()
    End Function

    Public Sub SendEmail(body As String)
        Throw New NotImplementedException()
    End Sub
End Class

Public Class ExportReze
    Inherits Export

    Public Sub New(kochbuch As KochbuchData, auswahlRezepte As IList(Of Rezept), bilderPfad As String, bilderThumbPfad As String)
        MyBase.New(kochbuch, auswahlRezepte, bilderPfad, bilderThumbPfad)
    End Sub

    Public Sub ExportReze(datei As String, menüsExportieren As Boolean, bilderExportieren As Boolean, auflösung As Size, qualität As Integer, zip As Boolean)
        Throw New NotImplementedException()
    End Sub
End Class

Public Class ExportRTF
    Inherits Export

    Public Sub New(kochbuch As KochbuchData, auswahlRezepte As IList(Of Rezept), bilderPfad As String, bilderThumbPfad As String)
        MyBase.New(kochbuch, auswahlRezepte, bilderPfad, bilderThumbPfad)
    End Sub

    Public Sub Export(datei As String, bilderExportieren As Boolean, auflösung As Size, qualität As Integer, onlyFirstPicture As Boolean, picturesLast As Boolean)
        Throw New NotImplementedException()
    End Sub
End Class

Public Class ExportHtml
    Inherits Export

    Public Sub New(kochbuch As KochbuchData, auswahlRezepte As IList(Of Rezept), bilderPfad As String, bilderThumbPfad As String)
        MyBase.New(kochbuch, auswahlRezepte, bilderPfad, bilderThumbPfad)
    End Sub

    Public Sub ExportHTML(zielOrdner As String, überschrift As String, inhaltsverzeichnis As Boolean, bilder As Boolean, großeBilder As Boolean, qualität As Integer, auflösung As Size, zip As Boolean)
        Throw New NotImplementedException()
    End Sub
End Class

Public Class ExportLatex
    Inherits Export

    Public Sub New(kochbuch As KochbuchData, auswahlRezepte As IList(Of Rezept), bilderPfad As String, bilderThumbPfad As String)
        MyBase.New(kochbuch, auswahlRezepte, bilderPfad, bilderThumbPfad)
    End Sub

    Public Sub Export(datei As String)
        Throw New NotImplementedException()
    End Sub
End Class
