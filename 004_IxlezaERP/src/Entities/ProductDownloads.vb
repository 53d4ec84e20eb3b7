' Wraps the list of download items, and the constructor creates that list empty so callers can add
' to it directly.
Imports System.Collections.Generic

Namespace Entities
<Serializable>
Public Class ProductDownloads

#Region " Properties "

    Public Property Items As List(Of ProductDownloadItem)

#End Region ' Properties

#Region " Constructors "

    Sub New()
        Items = New List(Of ProductDownloadItem)
    End Sub

#End Region ' Constructors

End Class
End Namespace
