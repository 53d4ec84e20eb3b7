' Classifies catalog cards as product (1) or service (2), and Zbozi is an alias of Produkt.
Namespace Catalogs.Products

    Public Enum TypKarty
        _unknown = -1
        Produkt = 1
        Sluzba = 2
        Zbozi = Produkt
    End Enum

End Namespace
