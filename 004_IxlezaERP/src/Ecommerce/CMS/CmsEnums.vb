' Categories for CMS pages and menu positions; CmsMenuCategory adds Description texts for display
' and uses -1 for nothing selected.
Imports System.ComponentModel

Namespace Ecommerce.CMS
Public Enum CmsPageCategory
    HomePage = 1
    AboutUs = 2
    Contacts = 3
    News = 4
    Infos = 5
    Products = 6
    Partners = 7
    Services = 8
    Support = 9
    Downloads = 10
    Career = 11

    ''' <summary>
    ''' FreeArticle = 99 stands apart from the 1 to 11 block, and with no zero member an unassigned
    ''' field matches no category.
    ''' </summary>
    FreeArticle = 99
End Enum

Public Enum CmsMenuCategory
    <Description("(nevybráno)")> _NA = -1

    <Description("Hlavní menu")> MainMenu = 1
    <Description("Horní menu")> SubmenuTop = 2
    <Description("Menu vlevo")> SubmenuLeft = 3
    <Description("Menu vpravo")> SubmenuRight = 4
    <Description("Dolní menu")> SubmenuBottom = 5

    <Description("Blog")> Blog = 6

    <Description("Úvodní stránka")> HomePage = 7

    <Description("Vyskakovací okna")> PopUp = 8

    <Description("Autoři")> Authors = 9

End Enum
End Namespace
