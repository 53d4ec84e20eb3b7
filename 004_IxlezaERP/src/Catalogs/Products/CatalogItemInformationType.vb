Namespace Catalogs.Products
    ''' <summary>
    ''' Typy informací, které je možné tisknout z produktu do štítku
    ''' </summary>
    <ComponentModel.DefaultValue(-1)>
    Public Enum CatalogItemInformationType
        ''' <summary>
        ''' Prázdné, tady se nic nemá tisknout
        ''' </summary>
        <ComponentModel.Description("Prázdné")> _NA = -1
        ''' <summary>
        ''' Katalogové číslo
        ''' </summary>
        <ComponentModel.Description("Katalogové číslo")> CatalogCode = 0
        ''' <summary>
        ''' Název výrobce
        ''' </summary>
        <ComponentModel.Description("Výrobce")> BrandName = 1
        ''' <summary>
        ''' Katalogové číslo a Název výrobce
        ''' </summary>
        <ComponentModel.Description("Katalogové číslo a Výrobce")> CatalogCodeAndBrandName = 2
        ''' <summary>
        ''' Hlavní OE číslo
        ''' </summary>
        <ComponentModel.Description("Hlavní OE číslo")> MainOENumber = 3
        ''' <summary>
        ''' Hlavní čárový kód
        ''' </summary>
        <ComponentModel.Description("Hlavní čárový kód")> MainBarcode = 4
        ''' <summary>
        ''' Váha
        ''' </summary>
        <ComponentModel.Description("Váha")> Weight = 5
        ''' <summary>
        ''' Identifikátory
        ''' </summary>
        <ComponentModel.Description("Identifikátory")> Identificators = 6
        ''' <summary>
        ''' Název produktu
        ''' </summary>
        <ComponentModel.Description("Název")> Name = 7

        ''' <summary>
        ''' Násobek odběrového množství
        ''' </summary>
        <ComponentModel.Description("Násobek odběrového množství")> MultiplyOrderQuantity = 8

        ''' <summary>
        ''' Množství v balení
        ''' </summary>
        <ComponentModel.Description("Množství v balení")> QuantityInPackage = 9

        ''' <summary>
        ''' Minimum a maximum
        ''' </summary>
        <ComponentModel.Description("Minimum a maximum")> MinMax = 10

        ''' <summary>
        ''' Malobchodní cena
        ''' </summary>
        <ComponentModel.Description("Malobchodní cena")> RetailPrice = 11
    End Enum

    ''' <summary>
    ''' Typ dávkovací položky
    ''' </summary>
    Public Enum ChainedItemType
        ''' <summary>
        ''' Service is 0, so an uninitialized ChainedItemType reads as Service, not _NA; assign _NA
        ''' where an unset value matters.
        ''' </summary>
        _NA = -1
        Service = 0
        Goods = 1
    End Enum

    ''' <summary>
    ''' Agregovane mnozstvi na sklade z skladovych zamericek a z pohybu
    ''' </summary>
    Public Structure ZustatekSkladoveKarty
        ''' <summary>
        ''' All three quantities start at 0 in a new instance. Double allows fractional units, so
        ''' exact equality checks can fail after arithmetic.
        ''' </summary>
        Public MJSkladem As Double
        Public MJRezervace As Double
        Public MJDispozice As Double
    End Structure

End Namespace
