' STAND-IN for the third-party control PresentationControls.CheckBoxComboBox: its settings class
' and the list of check boxes it hands out as CheckBoxItems.

''' <summary>
''' How the check boxes look. The stand-in uses ForeColor; AutoEllipsis is only kept.
''' </summary>
Public Class CheckBoxProperties
    Public Property AutoEllipsis As Boolean
    Public Property ForeColor As Color = SystemColors.ControlText
End Class

''' <summary>
''' The check boxes of a CheckBoxComboBox: entry i belongs to Items(i), so it always follows Items.
''' </summary>
Public Class CheckBoxComboBoxItemList
    Private ReadOnly Besitzer As CheckBoxComboBox

    Friend Sub New(besitzer As CheckBoxComboBox)
        Me.Besitzer = besitzer
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return Besitzer.Items.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As CheckBoxComboBoxItem
        Get
            Return New CheckBoxComboBoxItem(Besitzer, Besitzer.Items(index))
        End Get
    End Property
End Class

''' <summary>
''' One check box: the item of Items it belongs to and whether it is checked. The state is kept
''' by the combo box, so setting Checked raises its CheckBoxCheckedChanged.
''' </summary>
Public Class CheckBoxComboBoxItem
    Private ReadOnly Besitzer As CheckBoxComboBox
    Private ReadOnly Objekt As Object

    Friend Sub New(besitzer As CheckBoxComboBox, comboBoxItem As Object)
        Me.Besitzer = besitzer
        Objekt = comboBoxItem
    End Sub

    Public Property Checked As Boolean
        Get
            Return Besitzer.IstAngehakt(Objekt)
        End Get
        Set(value As Boolean)
            Besitzer.SetzeAngehakt(Objekt, value)
        End Set
    End Property
End Class
