' Keeps an ordered list of slides that refuses a second slide with an ID already present; the list
' is created on first use.
Namespace Entities
Public Class Slideshow

    Dim _items As List(Of SlideshowItem)

    Public ReadOnly Property Items As List(Of SlideshowItem)
        Get
            If _items Is Nothing Then
                _items = New List(Of SlideshowItem)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Returns True and appends the item only when no existing item has the same ID. A duplicate ID
    ''' leaves the list unchanged and returns False.
    ''' </summary>
    Public Function Add(ByVal item As SlideshowItem) As Boolean
        If _items Is Nothing Then
            _items = New List(Of SlideshowItem)
        End If
        If Items.Exists(Function(x) x.ID = item.ID) = False Then
            _items.Add(item)
            Return True
        End If
        Return False
    End Function

End Class
End Namespace
