Imports Ixleza.ERP.Ecommerce.CMS

Namespace Entities
    ''' <summary>
    ''' MenuItems is never initialised here, so it stays Nothing until assigned.
    ''' </summary>
    Public Class MenuV9

        ''' <summary>
        ''' Položky menu
        ''' </summary>
        Public Property MenuItems As List(Of MenuItemV9)

        ''' <summary>
        ''' Umístění menu
        ''' </summary>
        Public Property MenuType As Ecommerce.CMS.CmsMenuCategory
    End Class
End Namespace
