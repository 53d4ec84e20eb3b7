' Stand-in for the Infragistics library (not the vendor's code): a drop-down Windows Forms ComboBox
' whose Items are ValueListItems (a value and the text shown).
Namespace Infragistics.Win.UltraWinEditors
    Public Class UltraComboEditor
        Inherits ComboBox

        Public Shadows ReadOnly Property Items As ValueListItemsCollection

        Public Sub New()
            ' Forced to a list that cannot be typed into, whereas the Infragistics editor accepts
            ' typed text unless its DropDownStyle is set to DropDownList.
            DropDownStyle = ComboBoxStyle.DropDownList
            Items = New ValueListItemsCollection(MyBase.Items)
        End Sub
    End Class

    Public Class ValueListItemsCollection
        Private ReadOnly iItems As ComboBox.ObjectCollection

        Friend Sub New(ByVal items As ComboBox.ObjectCollection)
            iItems = items
        End Sub

        Public Function Add(ByVal dataValue As Object, ByVal displayText As String) As ValueListItem
            Dim item As New ValueListItem(dataValue, displayText)
            iItems.Add(item)
            Return item
        End Function

        Public Sub Clear()
            iItems.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return iItems.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ValueListItem
            Get
                Return CType(iItems(index), ValueListItem)
            End Get
        End Property
    End Class
End Namespace
