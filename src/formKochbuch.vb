' Declares part of a Windows Forms form implementing IView; it holds event-bound overlay and popup
' controls, references to two child forms, a menu sync item and plain state fields.
Imports System.Runtime.CompilerServices
Imports ValdaVio.KochbuchLib
Imports ValdaVio.TranslationLib
Imports ValdaVio.UpdateLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class formKochbuch
    Inherits System.Windows.Forms.Form
    Implements IView

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

#Region "Vom Windows Form-Designer verwendet"

    ''' <summary>
    ''' Declared WithEvents so that methods with Handles clauses are attached to its events whenever
    ''' the field is assigned.
    ''' </summary>
    Private WithEvents ovlUpdate As OverlayUi
    Private WithEvents PopupDeleted As Popup
    Friend WithEvents SchnellsucheToolStripMenuItem As ToolStripMenuItem
#End Region

#Region "Deklarationen"

#Region "Forms"
    Private frmHilfe As formHilfe
    Private frmKategorienBearbeiten As frmKategorien

    ''' <summary>
    ''' ReadOnly, so it can be assigned only here or in a constructor.
    ''' </summary>
    Private ReadOnly syncMenu As ToolStripSyncItem

#End Region

#Region "Einstellungen"

    Private FormResizing As Boolean

#End Region

#Region "Listview"

    Private Column As Integer

#End Region

    ''' <summary>
    ''' Point is a value type, so this starts at (0, 0) until assigned.
    ''' </summary>
    Private DragPunkt As Point

#End Region
End Class
