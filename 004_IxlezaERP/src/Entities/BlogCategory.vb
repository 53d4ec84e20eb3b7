Namespace Entities
    ''' <summary>
    ''' Count is not derived from Articles and is kept separately. Both constructors leave Articles
    ''' as Nothing.
    ''' </summary>
    Public Class BlogCategory
        Public Enum ViewModes
            ''' <summary>
            ''' After -1 the numbering continues from 0: CatalogList 0, Catalog 1, Tiles 2, List 3.
            ''' An unset value is therefore CatalogList, not _NA.
            ''' </summary>
            _NA = -1
            CatalogList
            Catalog
            Tiles
            List
        End Enum

        ''' <summary>
        ''' Články daného archivu
        ''' </summary>
        Public Property Articles As List(Of Entities.Article)
        ''' <summary>
        ''' ID
        ''' </summary>
        Public Property Id As Integer
        ''' <summary>
        ''' Název
        ''' </summary>
        Public Property Name As String
        ''' <summary>
        ''' Počet článků
        ''' </summary>
        Public Property Count As Integer
        ''' <summary>
        ''' URL
        ''' </summary>
        Public Property Url As String

        Public Sub New()

        End Sub

        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal url As String)
            Me.Id = id
            Me.Name = name
            Me.Url = url
        End Sub
    End Class
End Namespace
