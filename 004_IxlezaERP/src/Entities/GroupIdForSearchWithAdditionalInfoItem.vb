' Pairs an integer ID with a catalog item. Combine in GroupIdsForSearchWithAdditionalInfo matches
' entries on ID and reads TecDocItem.Code.
Namespace Entities

    Public Class GroupIdForSearchWithAdditionalInfoItem

#Region "Properties"

        Public Property ID As Integer

        Public Property TecDocItem As CatalogTecDocItem

#End Region

#Region "Constructor"

        Public Sub New(id As Integer, tdi As CatalogTecDocItem)

            Me.ID = id
            Me.TecDocItem = tdi

        End Sub

#End Region

    End Class

End Namespace
