' Describes each document series as an enum key, a display name and a group heading, and builds
' the full catalogue of them in one shared factory. SeriesDocumentsList creates a fresh SortedList
' on every call, fills it with one SerieInfo per listed series, and returns it. Nothing is cached
' or shared between calls. Names and groups pass through Translator.TranslateObject while the list
' is built, so the texts reflect the translation state at that moment. Instances are plain mutable
' holders, and the constructor sets them through the public properties.
Imports System.Collections.Generic
Imports Ixleza.ERP.Culture.Translation

Namespace Documents
    ''' <summary>
    ''' Pomocná třída, sdružující základní informace o sériích jednotlivých dokladů.
    ''' </summary>
    Public Class SerieInfo

        ''' <summary>
        ''' Defaults to SeriesDocuments._NA. The factory never adds an entry with this key, so
        ''' looking up _NA in the returned list finds nothing and needs ContainsKey or TryGetValue
        ''' to avoid KeyNotFoundException.
        ''' </summary>
        Private _ID As SeriesDocuments = SeriesDocuments._NA
        ''' <summary>
        ''' These empty-string initializers are overwritten by the only constructor, which assigns
        ''' whatever it receives, Nothing included.
        ''' </summary>
        Private _Name As String = ""
        Private _Group As String = ""

        ''' <summary>
        ''' In the catalogue this always equals the SortedList key it is stored under, but the
        ''' setter is public, so changing it afterwards lets key and ID diverge.
        ''' </summary>
        Public Property ID() As SeriesDocuments
            Get
                Return _ID
            End Get
            Set(ByVal value As SeriesDocuments)
                _ID = value
            End Set
        End Property

        ''' <summary>
        ''' Translated label for the series. It is not unique: "Faktura", for example, appears under
        ''' both the received and the issued groups, so series must be identified by ID, not by
        ''' name.
        ''' </summary>
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property

        ''' <summary>
        ''' Heading shared by several series, which lets callers bucket the list. The special issued
        ''' series reuse the plain issued heading, so Group alone cannot tell VD entries from VDS
        ''' entries.
        ''' </summary>
        Public Property Group() As String
            Get
                Return _Group
            End Get
            Set(ByVal value As String)
                _Group = value
            End Set
        End Property

        ''' <summary>
        ''' Assigns through the properties rather than the fields, so any logic later placed in the
        ''' setters also runs at construction. No argument is checked.
        ''' </summary>
        Public Sub New(ByVal ID As SeriesDocuments, ByVal Name As String, ByVal Group As String)
            Me.ID = ID
            Me.Name = Name
            Me.Group = Group
        End Sub

        ''' <summary>
        ''' Vrací seznam všech řad dokladů
        ''' </summary>
        Public Shared Function SeriesDocumentsList() As SortedList(Of SeriesDocuments, SerieInfo)
            ' SortedList orders entries by the underlying value of the SeriesDocuments key.
            ' Enumerating the result therefore follows the enum's numeric values, not the order of
            ' the Add calls below, and the grouping comments here do not control display order.
            Dim lDocumentSeries As New SortedList(Of SeriesDocuments, SerieInfo)
            ' Objednávky
            lDocumentSeries.Add(SeriesDocuments.Objednavka_Odberatel, New SerieInfo(SeriesDocuments.Objednavka_Odberatel, Translator.TranslateObject("Objednávka odběratele"), Translator.TranslateObject("Objednávky")))
            ' SortedList.Add throws ArgumentException for a key already present, so each
            ' SeriesDocuments member may be added only once in this method. A second Add of the
            ' same series would make every call fail at runtime.
            lDocumentSeries.Add(SeriesDocuments.Objednavka_Dodavatel, New SerieInfo(SeriesDocuments.Objednavka_Dodavatel, Translator.TranslateObject("Objednávky u dodavatele"), Translator.TranslateObject("Objednávky")))

            ' Přijaté doklady
            lDocumentSeries.Add(SeriesDocuments.PD_DodaciList, New SerieInfo(SeriesDocuments.PD_DodaciList, Translator.TranslateObject("Dodací list"), Translator.TranslateObject("Přijaté doklady")))
            lDocumentSeries.Add(SeriesDocuments.PD_ZalohovaFaktura, New SerieInfo(SeriesDocuments.PD_ZalohovaFaktura, Translator.TranslateObject("Zálohová faktura"), Translator.TranslateObject("Přijaté doklady")))
            lDocumentSeries.Add(SeriesDocuments.PD_Faktura, New SerieInfo(SeriesDocuments.PD_Faktura, Translator.TranslateObject("Faktura"), Translator.TranslateObject("Přijaté doklady")))
            ' Foreign variants are separate keys with their own series. They are told apart from
            ' the domestic ones only by the "(zahraniční)" suffix in the name, while the group
            ' stays the same.
            lDocumentSeries.Add(SeriesDocuments.PD_Faktura_Zahranicni, New SerieInfo(SeriesDocuments.PD_Faktura_Zahranicni, Translator.TranslateObject("Faktura (zahraniční)"), Translator.TranslateObject("Přijaté doklady")))
            lDocumentSeries.Add(SeriesDocuments.PD_Dobropis, New SerieInfo(SeriesDocuments.PD_Dobropis, Translator.TranslateObject("Dobropis"), Translator.TranslateObject("Přijaté doklady")))
            lDocumentSeries.Add(SeriesDocuments.PD_Dobropis_Zahranicni, New SerieInfo(SeriesDocuments.PD_Dobropis_Zahranicni, Translator.TranslateObject("Dobropis (zahraniční)"), Translator.TranslateObject("Přijaté doklady")))
            lDocumentSeries.Add(SeriesDocuments.PD_Paragon, New SerieInfo(SeriesDocuments.PD_Paragon, Translator.TranslateObject("Paragon"), Translator.TranslateObject("Přijaté doklady")))
            lDocumentSeries.Add(SeriesDocuments.PD_Paragon_Zahranicni, New SerieInfo(SeriesDocuments.PD_Paragon_Zahranicni, Translator.TranslateObject("Paragon (zahraniční)"), Translator.TranslateObject("Přijaté doklady")))

            ' Vydané doklady
            lDocumentSeries.Add(SeriesDocuments.VD_Faktura, New SerieInfo(SeriesDocuments.VD_Faktura, Translator.TranslateObject("Faktura"), Translator.TranslateObject("Vydané doklady")))
            lDocumentSeries.Add(SeriesDocuments.VD_Faktura_Zahranicni, New SerieInfo(SeriesDocuments.VD_Faktura_Zahranicni, Translator.TranslateObject("Faktura (zahraniční)"), Translator.TranslateObject("Vydané doklady")))
            lDocumentSeries.Add(SeriesDocuments.VD_ZalohovaFaktura, New SerieInfo(SeriesDocuments.VD_ZalohovaFaktura, Translator.TranslateObject("Zálohová faktura"), Translator.TranslateObject("Vydané doklady")))
            lDocumentSeries.Add(SeriesDocuments.VD_ZalohovaFaktura_Zahranicni, New SerieInfo(SeriesDocuments.VD_ZalohovaFaktura_Zahranicni, Translator.TranslateObject("Zálohová faktura (zahraniční)"), Translator.TranslateObject("Vydané doklady")))
            lDocumentSeries.Add(SeriesDocuments.VD_Paragon, New SerieInfo(SeriesDocuments.VD_Paragon, Translator.TranslateObject("Paragon"), Translator.TranslateObject("Vydané doklady")))
            lDocumentSeries.Add(SeriesDocuments.VD_Paragon_Zahranicni, New SerieInfo(SeriesDocuments.VD_Paragon_Zahranicni, Translator.TranslateObject("Paragon (zahraniční)"), Translator.TranslateObject("Vydané doklady")))
            lDocumentSeries.Add(SeriesDocuments.VD_Dobropis, New SerieInfo(SeriesDocuments.VD_Dobropis, Translator.TranslateObject("Dobropis"), Translator.TranslateObject("Vydané doklady")))
            lDocumentSeries.Add(SeriesDocuments.VD_Dobropis_Zahranicni, New SerieInfo(SeriesDocuments.VD_Dobropis_Zahranicni, Translator.TranslateObject("Dobropis (zahraniční)"), Translator.TranslateObject("Vydané doklady")))
            ' This issued series has no foreign counterpart in the catalogue, unlike the other
            ' issued invoice kinds above it.
            lDocumentSeries.Add(SeriesDocuments.VD_Faktura_Za_Body, New SerieInfo(SeriesDocuments.VD_Faktura_Za_Body, Translator.TranslateObject("Faktura (za bonusové body)"), Translator.TranslateObject("Vydané doklady")))

            ' Vydané doklady (speciální)
            lDocumentSeries.Add(SeriesDocuments.VDS_Faktura, New SerieInfo(SeriesDocuments.VDS_Faktura, Translator.TranslateObject("Faktura (speciální)"), Translator.TranslateObject("Vydané doklady")))
            ' The special issued series keep the heading "Vydané doklady" shared with the ordinary
            ' issued series. Only their names carry "(speciální)".
            lDocumentSeries.Add(SeriesDocuments.VDS_Paragon, New SerieInfo(SeriesDocuments.VDS_Paragon, Translator.TranslateObject("Paragon (speciální)"), Translator.TranslateObject("Vydané doklady")))
            lDocumentSeries.Add(SeriesDocuments.VDS_Dobropis, New SerieInfo(SeriesDocuments.VDS_Dobropis, Translator.TranslateObject("Dobropis (speciální)"), Translator.TranslateObject("Vydané doklady")))

            ' Skladové doklady (speciální)
            lDocumentSeries.Add(SeriesDocuments.SDS_Vydejka, New SerieInfo(SeriesDocuments.SDS_Vydejka, Translator.TranslateObject("Výdejka (speciální)"), Translator.TranslateObject("Skladové doklady")))

            ' Skladové doklady
            lDocumentSeries.Add(SeriesDocuments.SD_Prijemka, New SerieInfo(SeriesDocuments.SD_Prijemka, Translator.TranslateObject("Příjemka"), Translator.TranslateObject("Skladové doklady")))
            ' The special issue slip added just above shares this heading as well, so within
            ' "Skladové doklady" it is again distinguished only by its name.
            lDocumentSeries.Add(SeriesDocuments.SD_Vydejka, New SerieInfo(SeriesDocuments.SD_Vydejka, Translator.TranslateObject("Výdejka"), Translator.TranslateObject("Skladové doklady")))
            lDocumentSeries.Add(SeriesDocuments.SD_Prevod, New SerieInfo(SeriesDocuments.SD_Prevod, Translator.TranslateObject("Převod"), Translator.TranslateObject("Skladové doklady")))

            ' Reklamace / vratky 
            lDocumentSeries.Add(SeriesDocuments.Reklamace_Odberatel, New SerieInfo(SeriesDocuments.Reklamace_Odberatel, Translator.TranslateObject("Reklamace odběratele"), Translator.TranslateObject("Reklamace a vratky")))
            lDocumentSeries.Add(SeriesDocuments.Reklamace_Dodavatel, New SerieInfo(SeriesDocuments.Reklamace_Dodavatel, Translator.TranslateObject("Reklamace u dodavatele"), Translator.TranslateObject("Reklamace a vratky")))
            lDocumentSeries.Add(SeriesDocuments.ZpetnyList_Odberatel, New SerieInfo(SeriesDocuments.ZpetnyList_Odberatel, Translator.TranslateObject("Zpětný list odběratele"), Translator.TranslateObject("Reklamace a vratky")))

            ' Pokladní doklady
            lDocumentSeries.Add(SeriesDocuments.doklad_PokladniPrijmovy, New SerieInfo(SeriesDocuments.doklad_PokladniPrijmovy, Translator.TranslateObject("Příjmový pokladní doklad"), Translator.TranslateObject("Pokladní doklady")))
            ' Each cash-document direction exists as four keys: plain, PG, foreign and foreign PG.
            ' Two directions times four variants gives the eight entries in this group.
            lDocumentSeries.Add(SeriesDocuments.doklad_PokladniPrijmovyPG, New SerieInfo(SeriesDocuments.doklad_PokladniPrijmovyPG, Translator.TranslateObject("Příjmový pokladní doklad (pro paragon)"), Translator.TranslateObject("Pokladní doklady")))
            lDocumentSeries.Add(SeriesDocuments.doklad_PokladniPrijmovy_Zahranicni, New SerieInfo(SeriesDocuments.doklad_PokladniPrijmovy_Zahranicni, Translator.TranslateObject("Příjmový pokladní doklad (zahraniční)"), Translator.TranslateObject("Pokladní doklady")))
            lDocumentSeries.Add(SeriesDocuments.doklad_PokladniPrijmovy_ZahranicniPG, New SerieInfo(SeriesDocuments.doklad_PokladniPrijmovy_ZahranicniPG, Translator.TranslateObject("Příjmový pokladní doklad (pro zahraniční paragon)"), Translator.TranslateObject("Pokladní doklady")))
            lDocumentSeries.Add(SeriesDocuments.doklad_PokladniVydajovy, New SerieInfo(SeriesDocuments.doklad_PokladniVydajovy, Translator.TranslateObject("Výdajový pokladní doklad"), Translator.TranslateObject("Pokladní doklady")))
            lDocumentSeries.Add(SeriesDocuments.doklad_PokladniVydajovyPG, New SerieInfo(SeriesDocuments.doklad_PokladniVydajovyPG, Translator.TranslateObject("Výdajový pokladní doklad (pro paragon)"), Translator.TranslateObject("Pokladní doklady")))
            lDocumentSeries.Add(SeriesDocuments.doklad_PokladniVydajovy_Zahranicni, New SerieInfo(SeriesDocuments.doklad_PokladniVydajovy_Zahranicni, Translator.TranslateObject("Výdajový pokladní doklad (zahraniční)"), Translator.TranslateObject("Pokladní doklady")))
            lDocumentSeries.Add(SeriesDocuments.doklad_PokladniVydajovy_ZahranicniPG, New SerieInfo(SeriesDocuments.doklad_PokladniVydajovy_ZahranicniPG, Translator.TranslateObject("Výdajový pokladní doklad (pro zahraniční paragon)"), Translator.TranslateObject("Pokladní doklady")))

            ' Ostatní doklady
            lDocumentSeries.Add(SeriesDocuments.doklad_Zapocet, New SerieInfo(SeriesDocuments.doklad_Zapocet, Translator.TranslateObject("Zápočet"), Translator.TranslateObject("Ostatní doklady")))
            lDocumentSeries.Add(SeriesDocuments.Smlouva, New SerieInfo(SeriesDocuments.Smlouva, Translator.TranslateObject("Smlouva"), Translator.TranslateObject("Ostatní doklady")))
            lDocumentSeries.Add(SeriesDocuments.Factoring, New SerieInfo(SeriesDocuments.Factoring, Translator.TranslateObject("Factoring"), Translator.TranslateObject("Ostatní doklady")))
            lDocumentSeries.Add(SeriesDocuments.Pohledavka, New SerieInfo(SeriesDocuments.Pohledavka, Translator.TranslateObject("Balík pohledávek"), Translator.TranslateObject("Ostatní doklady")))
            lDocumentSeries.Add(SeriesDocuments.VyuctVymahaniPohledevek, New SerieInfo(SeriesDocuments.VyuctVymahaniPohledevek, Translator.TranslateObject("Vyuctování vymáhání pohledávek"), Translator.TranslateObject("Ostatní doklady")))
            lDocumentSeries.Add(SeriesDocuments.doklad_interni, New SerieInfo(SeriesDocuments.doklad_interni, Translator.TranslateObject("Interní doklad"), Translator.TranslateObject("Ostatní doklady")))

            ' Evidence majetku
            lDocumentSeries.Add(SeriesDocuments.majetek, New SerieInfo(SeriesDocuments.majetek, Translator.TranslateObject("Karta majetku"), Translator.TranslateObject("Evidence majetku")))
            lDocumentSeries.Add(SeriesDocuments.majetek_LikvidacniProtokol, New SerieInfo(SeriesDocuments.majetek_LikvidacniProtokol, Translator.TranslateObject("Likvidační protokol"), Translator.TranslateObject("Evidence majetku")))

            ' Zásilky
            lDocumentSeries.Add(SeriesDocuments.Zasilka_Odberateli, New SerieInfo(SeriesDocuments.Zasilka_Odberateli, Translator.TranslateObject("Zásilka odběrateli"), Translator.TranslateObject("Zásilky")))
            lDocumentSeries.Add(SeriesDocuments.Zasilka_Dodavateli, New SerieInfo(SeriesDocuments.Zasilka_Dodavateli, Translator.TranslateObject("Zásilka dodavateli"), Translator.TranslateObject("Zásilky")))
            lDocumentSeries.Add(SeriesDocuments.NakladovyList, New SerieInfo(SeriesDocuments.NakladovyList, Translator.TranslateObject("Nákladový list"), Translator.TranslateObject("Zásilky")))
            lDocumentSeries.Add(SeriesDocuments.Manifest, New SerieInfo(SeriesDocuments.Manifest, Translator.TranslateObject("Manifest"), Translator.TranslateObject("Zásilky")))

            ' Nabídky
            lDocumentSeries.Add(SeriesDocuments.NabidkaOdberateli, New SerieInfo(SeriesDocuments.NabidkaOdberateli, Translator.TranslateObject("Nabídka odběrateli"), Translator.TranslateObject("Nabídky")))
            ' On the supplier side of offers and demands, the "(interní číslo)" marking lives only
            ' in the display name. The key and group carry no such distinction.
            lDocumentSeries.Add(SeriesDocuments.NabidkaDodavatele, New SerieInfo(SeriesDocuments.NabidkaDodavatele, Translator.TranslateObject("Nabídka od dodavatele (interní číslo)"), Translator.TranslateObject("Nabídky")))

            ' Poptávky
            lDocumentSeries.Add(SeriesDocuments.PoptavkaOdberatele, New SerieInfo(SeriesDocuments.PoptavkaOdberatele, Translator.TranslateObject("Poptávka odběratele"), Translator.TranslateObject("Poptávky")))
            lDocumentSeries.Add(SeriesDocuments.PoptavkaDodavateli, New SerieInfo(SeriesDocuments.PoptavkaDodavateli, Translator.TranslateObject("Poptávka u dodavatele (interní číslo)"), Translator.TranslateObject("Poptávky")))

            ' Obchodní případy
            lDocumentSeries.Add(SeriesDocuments.ObchodniPripad, New SerieInfo(SeriesDocuments.ObchodniPripad, Translator.TranslateObject("Obchodní případ"), Translator.TranslateObject("Obchodní případy")))

            ' Příkazy k jízdě
            lDocumentSeries.Add(SeriesDocuments.PrikazKJizde, New SerieInfo(SeriesDocuments.PrikazKJizde, Translator.TranslateObject("Příkaz k jízdě"), Translator.TranslateObject("Příkaz k jízdě")))

            ' The caller receives its own new list. Changing it, or the SerieInfo objects in it,
            ' affects no other caller, because the next call rebuilds everything, including a
            ' fresh round of translation lookups.
            Return lDocumentSeries
        End Function

    End Class
End Namespace
