Imports Ixleza.ERP.Config

Namespace Prices
    Partial Public Class Margin
        ''' <summary>
        ''' Identifies where a margin is shown. Only ContactCenterSupplierSelection and
        ''' ContactCenterBasket change the mode in MarginCalculatorSQL. _NA is what calculators get
        ''' when built without a location. The later members take consecutive implicit values, so
        ''' inserting one renumbers those after it.
        ''' </summary>
        Public Enum MarginLocation As Integer
            _NA = 0
            ''' <summary>
            ''' @Location: Contact Center - Výběr Dodavatele
            ''' </summary>
            ContactCenterSupplierSelection
            ''' <summary>
            ''' @Location: Contact Center - Košík/Položky košíku
            ''' </summary>
            ContactCenterBasket
            ''' <summary>
            ''' @Location: Výpisy a položky Dokladů/Výdejek - modul Faktury, Výdejky
            ''' </summary>
            Documents
            ''' <summary>
            ''' @Location: Výpisy a položky Dokladů/Výdejek - modul Faktury, Výdejky
            ''' </summary>
            DocumentItems
            ''' <summary>
            ''' @Location: Zakázky/Rezervace
            ''' </summary>
            Orders
            ''' <summary>
            ''' @Location: Zakázky/Rezervace
            ''' </summary>
            OrderItems
            ''' <summary>
            ''' @Location: Statistiky
            ''' </summary>
            Statisics
            ''' <summary>
            ''' @Location: Dashboard
            ''' </summary>
            Dashboard
        End Enum
    End Class
End Namespace
