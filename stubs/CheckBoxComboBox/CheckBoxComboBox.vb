' STAND-IN for the third-party control PresentationControls.CheckBoxComboBox, which no registry
' serves: a ComboBox whose drop-down is a list of check boxes. Only the members the program uses.
Imports System.ComponentModel

''' <summary>
''' A ComboBox with checkable items. Opening it shows a popup with one check box per item of
''' Items; the box shows the texts of the checked items joined by ", ".
''' </summary>
Public Class CheckBoxComboBox
    Inherits ComboBox

    Private ReadOnly lstAuswahl As New CheckedListBox
    Private ReadOnly Popup As New ToolStripDropDown
    Private ReadOnly Filter As PopupFilter
    Private ReadOnly Einträge As CheckBoxComboBoxItemList
    ' The checked objects of Items. Kept here rather than per position, so an item keeps its
    ' state when Items is cleared and filled again with the same objects.
    Private ReadOnly Angehakt As New List(Of Object)
    Private PopupGeschlossenUm As Integer
    Private Füllen As Boolean

    Public Event CheckBoxCheckedChanged(sender As Object, e As EventArgs)
    Public Event PopupShown(sender As Object, e As EventArgs)
    Public Event PopupHidden(sender As Object, e As EventArgs)

    Public Sub New()
        Einträge = New CheckBoxComboBoxItemList(Me)
        Filter = New PopupFilter(Popup)
        ' Owner drawing lets the box show the joined texts instead of the selected item.
        DrawMode = DrawMode.OwnerDrawFixed
        lstAuswahl.CheckOnClick = True
        lstAuswahl.BorderStyle = BorderStyle.None
        lstAuswahl.IntegralHeight = False
        Dim Host As New ToolStripControlHost(lstAuswahl)
        Host.AutoSize = False
        Host.Margin = Padding.Empty
        Host.Padding = Padding.Empty
        Popup.Padding = New Padding(1)
        Popup.Items.Add(Host)
        AddHandler lstAuswahl.ItemCheck, AddressOf lstAuswahl_ItemCheck
        AddHandler Popup.Opened,
            Sub(sender, e)
                Application.AddMessageFilter(Filter)
                RaiseEvent PopupShown(Me, EventArgs.Empty)
            End Sub
        AddHandler Popup.Closed,
            Sub(sender, e)
                Application.RemoveMessageFilter(Filter)
                PopupGeschlossenUm = Environment.TickCount
                Invalidate()
                RaiseEvent PopupHidden(Me, EventArgs.Empty)
            End Sub
    End Sub

    Public Property CheckBoxProperties As New CheckBoxProperties

    ''' <summary>
    ''' The member of an item whose value is its text in the popup and in the box; empty means
    ''' the text the ComboBox itself shows for the item.
    ''' </summary>
    Public Property DisplayMemberSingleItem As String = ""

    ''' <summary>
    ''' One entry per item of Items, in the same order.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property CheckBoxItems As CheckBoxComboBoxItemList
        Get
            Return Einträge
        End Get
    End Property

    Protected Overrides Sub OnDropDown(e As EventArgs)
        MyBase.OnDropDown(e)
        ' The ComboBox's own list is closed at once and the popup takes its place. A click on the
        ' box that has just closed the popup does not open it again.
        BeginInvoke(New MethodInvoker(
            Sub()
                DroppedDown = False
                If Environment.TickCount - PopupGeschlossenUm > 250 Then ZeigePopup()
            End Sub))
    End Sub

    Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
        e.DrawBackground()
        Dim Text As String
        If (e.State And DrawItemState.ComboBoxEdit) <> 0 OrElse e.Index < 0 OrElse e.Index >= Items.Count Then
            Text = AnzeigeText()
        Else
            Text = ItemText(Items(e.Index))
        End If
        TextRenderer.DrawText(e.Graphics, Text, e.Font, e.Bounds, e.ForeColor,
                              TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
        e.DrawFocusRectangle()
        MyBase.OnDrawItem(e)
    End Sub

#Region "Zustand der Einträge"
    Friend Function IstAngehakt(item As Object) As Boolean
        Return Angehakt.Contains(item)
    End Function

    Friend Sub SetzeAngehakt(item As Object, value As Boolean)
        If IstAngehakt(item) = value Then Return
        If value Then Angehakt.Add(item) Else Angehakt.Remove(item)
        Invalidate()
        RaiseEvent CheckBoxCheckedChanged(Me, EventArgs.Empty)
    End Sub
#End Region

    ''' <summary>
    ''' Fills the check list from Items and opens it below the box.
    ''' </summary>
    Private Sub ZeigePopup()
        ' Objects no longer in Items are forgotten.
        Angehakt.RemoveAll(Function(o) Items.IndexOf(o) < 0)
        Füllen = True
        lstAuswahl.Items.Clear()
        lstAuswahl.Font = Font
        lstAuswahl.ForeColor = CheckBoxProperties.ForeColor
        For Each Objekt In Items
            lstAuswahl.Items.Add(ItemText(Objekt), IstAngehakt(Objekt))
        Next
        Füllen = False
        Dim Höhe = Math.Min(Math.Max(lstAuswahl.Items.Count, 1), MaxDropDownItems) * lstAuswahl.ItemHeight + 4
        lstAuswahl.Size = New Size(Math.Max(Width, DropDownWidth) - 2, Höhe)
        Popup.Items(0).Size = lstAuswahl.Size
        Popup.Show(Me, New Point(0, Height))
        lstAuswahl.Focus()
    End Sub

    Private Sub lstAuswahl_ItemCheck(sender As Object, e As ItemCheckEventArgs)
        If Füllen OrElse e.Index >= Items.Count Then Return
        SetzeAngehakt(Items(e.Index), e.NewValue = CheckState.Checked)
    End Sub

    Private Function AnzeigeText() As String
        Dim Texte As New List(Of String)
        For Each Objekt In Items
            If IstAngehakt(Objekt) Then Texte.Add(ItemText(Objekt))
        Next
        Return String.Join(", ", Texte)
    End Function

    Private Function ItemText(item As Object) As String
        If Not String.IsNullOrEmpty(DisplayMemberSingleItem) AndAlso item IsNot Nothing Then
            Dim Eigenschaft = TypeDescriptor.GetProperties(item)(DisplayMemberSingleItem)
            If Eigenschaft IsNot Nothing Then Return Convert.ToString(Eigenschaft.GetValue(item))
        End If
        Return GetItemText(item)
    End Function

    ''' <summary>
    ''' Closes the popup on a click outside it and on Escape. ToolStripDropDown does so itself on
    ''' Windows, but not under Mono once the hosted list has the focus.
    ''' </summary>
    Private Class PopupFilter
        Implements IMessageFilter

        Private ReadOnly Popup As ToolStripDropDown

        Sub New(popup As ToolStripDropDown)
            Me.Popup = popup
        End Sub

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Select Case m.Msg
                Case &H201, &H204, &H207, &HA1, &HA4, &HA7 ' (NC)LBUTTONDOWN, (NC)RBUTTONDOWN, (NC)MBUTTONDOWN
                    If Popup.Visible AndAlso Not Popup.Bounds.Contains(Control.MousePosition) Then Popup.Close()
                Case &H100 ' WM_KEYDOWN
                    If Popup.Visible AndAlso CType(m.WParam.ToInt32(), Keys) = Keys.Escape Then
                        Popup.Close()
                        Return True
                    End If
            End Select
            Return False
        End Function
    End Class

End Class
