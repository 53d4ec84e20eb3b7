Imports Ixleza.ElvaLia.Logistics.Catalog.TecDoc

Namespace Entities.TecDoc
''' <summary>
''' Zpřístupňuje funkce z TecDoc katalogu.
''' </summary>
Public Interface IConnectorTecDoc


    ''' <summary>
    ''' The interface cannot make callers run this before the other members. Overloads that differ
    ''' only in their last parameters resolve by argument type. For example, GetManufacturers(True,
    ''' p, "PC") takes the id overload with id -1, while a fourth String argument selects the
    ''' search-phrase overload. GetModels and GetEngines resolve the same way: GetModels(m, "PC")
    ''' treats "PC" as the linking target type, but GetModels(m, "x", "PC") treats "x" as a search
    ''' phrase. In several members, -1 means do not filter on that value.
    ''' </summary>
    Sub Initialize(ByVal settings As Settings)

    ''' <summary>
    ''' Pokusí se přidat dynamickou adresu
    ''' </summary>
    Function AddDynamicAddress(ByVal ip As String) As Boolean

    ''' <summary>
    ''' Vrací dynamický API klíč
    ''' </summary>
    Function GetDynamicAPIKey() As String


    ''' <summary>
    ''' Vrací seznam výrobců 
    ''' </summary>
    ''' <param name="favoritesOnly">definuje, zdali se mají vyhledávat pouze výrobci s oblíbeností (True - hledá jen oblíbené, False - hledá oblíbené i neoblíbené)</param>
    ''' <param name="prefferedManufacturers">určuje výrobce použité jako faktor oblíbenosti</param>
    ''' <param name="linkingTargetType">určuje vazebný cíl mezi výrobcem a modelem (PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels)</param>
    ''' <param name="id">id výrobce, nastaveno na -1, pokud se nemá hledat konktrétní výrobce (místo id je vyhledáván searchPhrase), nastaveno na -2, pokud se nemá filtrovat podle ID</param>
    ''' <returns>skupinu nalezených výrobců</returns>
    Function GetManufacturers(ByVal favoritesOnly As Boolean, ByVal prefferedManufacturers As PrefferedItems, ByVal linkingTargetType As String, Optional ByVal id As Integer = -1) As Manufacturers

    ''' <summary>
    ''' Vrací seznam výrobců 
    ''' </summary>
    ''' <param name="favoritesOnly">definuje, zdali se mají vyhledávat pouze výrobci s oblíbeností (True - hledá jen oblíbené, False - hledá oblíbené i neoblíbené)</param>
    ''' <param name="prefferedManufacturers">určuje výrobce použité jako faktor oblíbenosti</param>
    ''' <param name="searchPhrase">vyhledávaný řetězec, přesný název výrobce (id je nastaveno na -2)</param>
    ''' <param name="linkingTargetType">určuje vazebný cíl mezi výrobcem a modelem (PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels)</param>
    ''' <returns>skupinu nalezených výrobců</returns>
    Function GetManufacturers(ByVal favoritesOnly As Boolean, ByVal prefferedManufacturers As PrefferedItems, ByVal searchPhrase As String, ByVal linkingTargetType As String) As Manufacturers

    ''' <summary>
    ''' Vrací skupinu nalezených modelů.
    ''' </summary>
    ''' <param name="linkingTargetType">
    ''' Specifikuje typ propojovacího cíle, PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels
    ''' </param>
    ''' <returns>
    ''' Pokud se nenajde žádný odpovídající model, počet nalezených modelů je nastaveno na 0 a nejsou zadány žádné data. Jinak vrací skupinu nalezených modelů na požadovaném výrobci a typu propojovací cíle.
    ''' </returns>
    Function GetModels(ByVal manufacturerID As Long, ByVal linkingTargetType As String, Optional ByVal id As Integer = -1) As Models

    ''' <summary>
    ''' Vrací skupinu nalezených modelů.
    ''' </summary>
    ''' <param name="manufacturerID">
    ''' ID výrobce
    ''' </param>
    ''' <param name="searchPhrase">
    ''' Vyhledávaný řetězec (model.Description), pokud není nastaveno, kontrola vyhledávaného řetězce se přeskočí.
    ''' </param>
    ''' <param name="linkingTargetType">
    ''' Specifikuje typ propojovacího cíle, PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels
    ''' </param>
    ''' <returns>
    ''' Pokud se nenajde žádný odpovídající model, počet nalezených modelů je nastaveno na 0 a nejsou zadány žádné data. Jinak vrací skupinu nalezených modelů na požadovaném výrobci a typu propojovací cíle.
    ''' </returns>
    Function GetModels(ByVal manufacturerID As Long, ByVal searchPhrase As String, ByVal linkingTargetType As String) As Models

    ''' <summary>
    ''' Vrací skupinu nalezených modelů.
    ''' </summary>
    ''' <param name="manufacturerID">
    ''' ID výrobce
    ''' </param>
    ''' <param name="manufacturedYearFrom">
    ''' Produkční rok (od)
    ''' </param>
    ''' <param name="manufacturedYearTo">
    ''' Produkční rok (do)
    ''' </param>
    ''' <param name="linkingTargetType">
    ''' Specifikuje typ propojovacího cíle, PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels
    ''' </param>
    ''' <returns>
    ''' Pokud se nenajde žádný odpovídající model, počet nalezených modelů je nastaveno na 0 a nejsou zadány žádné data. Jinak vrací skupinu nalezených modelů na požadovaném výrobci a typu propojovací cíle.
    ''' </returns>
    Function GetModels(ByVal manufacturerID As Long, ByVal manufacturedYearFrom As Integer, ByVal manufacturedYearTo As Integer, ByVal linkingTargetType As String, ByVal currentDate As Date) As Models



    ''' <summary>
    ''' Vrací skupinu nalezených motorů.
    ''' </summary>
    ''' <param name="manufacturerID">
    ''' ID výrobce
    ''' </param>
    ''' <param name="modelID">
    ''' ID modelu
    ''' </param>
    ''' <param name="linkingTargetType">
    ''' Specifikuje typ propojovacího cíle, PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels
    ''' </param>
    ''' <param name="id">
    ''' ID motoru, nastaveno na -1, pokud se nemá hledat konktrétní motor (místo id je vyhledáván searchPhrase), nastaveno na -2, pokud se nemá filtrovat podle ID
    ''' </param>
    ''' <remarks>
    ''' Pokud se nenajde žádný odpovídající motor, počet nalezených motorů je nastaveno na 0 a nejsou zadána žádná data. Jinak vrací skupinu nalezených motorů na požadovaném výrobci a modelu s daným propojovacím cílem.
    ''' </remarks>
    Function GetEngines(ByVal manufacturerID As Long, ByVal modelID As Long, ByVal linkingTargetType As String, Optional ByVal id As Integer = -1) As Engines

    ''' <summary>
    ''' Vrací skupinu nalezených motorů.
    ''' </summary>
    ''' <param name="manufacturerID">
    ''' ID výrobce
    ''' </param>
    ''' <param name="modelID">
    ''' ID modelu
    ''' </param>
    ''' <param name="searchPhrase">
    ''' Vyhledávaný řetězec (ccmCm3 nebo hp nebo kW motoru), pokud není definován, kontrola vyhledávaného řetězce se přeskočí.
    ''' </param>
    ''' <param name="linkingTargetType">
    ''' Specifikuje typ propojovacího cíle, PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels
    ''' </param>
    ''' <remarks>
    ''' Pokud se nenajde žádný odpovídající motor, počet nalezených motorů je nastaveno na 0 a nejsou zadána žádná data. Jinak vrací skupinu nalezených motorů na požadovaném výrobci a modelu s daným propojovacím cílem.
    ''' </remarks>
    Function GetEngines(ByVal manufacturerID As Long, ByVal modelID As Long, ByVal searchPhrase As String, ByVal linkingTargetType As String) As Engines

    ''' <summary>
    ''' Vrací položku nalezeného motoru
    ''' </summary>
    ''' <param name="engineID">ID hledaného motoru</param>
    Function GetVehicleDetail(ByVal engineID As Integer) As EngineItem

    ''' <summary>
    ''' Vrací skupinu nalezených konstruktů (strom kategorií).
    ''' </summary>
    ''' <param name="engineID">
    ''' ID motoru
    ''' </param>
    ''' <param name="searchPhrase">
    ''' Vyhledávaný řetězec, pokud není nastavena, kontrola vyhledávaného řetězce se přeskočí.
    ''' </param>
    ''' <param name="parentalNodeID">
    ''' ID rodičovského uzlu. Pokud -1, uzel není kontrolován.
    ''' </param>
    ''' <param name="shortcutID">
    ''' Zástupce(zkratka) ID. Pokud -1, zástupce není kontrolován.
    ''' </param>
    ''' <param name="linkingTargetType">
    ''' Specifikuje typ propojovacího cíle, PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels
    ''' </param>
    ''' <remarks>
    ''' Pokud se nenajde žádná odpovídající konstrukční skupina, počet nalezených konstrukčních skupin je nastaveno na 0 a nejsou zadána žádná data.
    ''' </remarks>
    Function GetConstructionGroups(ByVal engineID As Long, ByVal searchPhrase As String, ByVal parentalNodeID As Long, ByVal shortcutID As Long, ByVal linkingTargetType As String, ByVal fullCategoryIDsPath As String) As Categories

    ''' <summary>
    ''' Vrací seznam konstrukčních podskupin
    ''' </summary>
    ''' <param name="engineID">
    ''' ID motoru
    ''' </param>
    ''' <param name="parentNodeID">
    ''' Rodičovský uzel ID
    ''' </param>
    ''' <param name="shortcutID">
    ''' Zástupce(zkratka) ID. Pokud -1, zástupce není kontrolován.
    ''' </param>
    ''' <param name="linkingTargetType">
    ''' Specifikuje typ propojovacího cíle, PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels
    ''' </param>
    ''' <param name="fullCategoryIDsPath">
    ''' Úplná cesta kategorie
    ''' </param>
    Function GetConstructionGroupNode(ByVal engineID As Long, ByVal parentNodeID As Long, ByVal shortcutID As Long, ByVal linkingTargetType As String, ByVal fullCategoryIDsPath As String) As List(Of CategoryItem)

    ''' <summary>
    ''' Vrací seznam zkratek
    ''' </summary>
    ''' <param name="engineID">
    ''' ID motoru
    ''' </param>
    ''' <param name="linkingTargetType">
    ''' Specifikuje typ propojovacího cíle, PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels
    ''' </param>
    Function GetConstructionGroupsShortcuts(ByVal engineID As Long, ByVal linkingTargetType As String) As List(Of CategoryItem)

    ''' <summary>
    ''' Vyhledá konstrukční skupiny podle textového řetezce
    ''' </summary>
    ''' <param name="searchPhrase">
    ''' Vyhledávaný řetězec
    ''' </param>
    ''' <param name="engineID">
    ''' ID motoru
    ''' </param>
    ''' <param name="linkingTargetType">
    ''' Specifikuje typ propojovacího cíle, PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels
    ''' </param>
    Function GetConstructionGroupsBySearchPhrase(ByVal searchPhrase As String, ByVal engineID As Long, ByVal linkingTargetType As String) As Categories

    ''' <summary>
    ''' Vrací seznam nalezených obecných článků
    ''' </summary>
    ''' <param name="engineID">
    ''' ID motoru
    ''' </param>
    ''' <param name="constructionGroupID">
    ''' Konstukční ID skupiny
    ''' </param>
    ''' <param name="linkingTargetType">
    ''' Specifikuje typ propojovacího cíle, PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels
    ''' </param>
    ''' <param name="resultMode">
    ''' Jaký druh výsledků? (1: "použitých" nebo "neúplných" článků, 2: pouze "neúplné" články - článkové návrhy, 3: pouze "kompletní" články)
    ''' </param>
    ''' <param name="sortMode">
    ''' Režim třídění (1: v souvislosti s "genericArticleID", 2: v souvislosti s genericArticleText)
    ''' </param>
    Function GetGenericArticles(ByVal engineID As Long, ByVal constructionGroupID As Long, ByVal linkingTargetType As String, Optional ByVal resultMode As Integer = 3, Optional ByVal sortMode As Integer = 2) As GenericArticles

    ''' <summary>
    ''' Vrací seznam nalezených obecných článků
    ''' </summary>
    ''' <param name="engineID">
    ''' ID motoru
    ''' </param>
    ''' <param name="genericArticlesIDs">
    ''' Obecné ID článku (musí být v TecDoc databázi vyplněné)
    ''' </param>
    ''' <param name="linkingTargetType">
    ''' Specifikuje typ propojovacího cíle, PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels
    ''' </param>
    ''' <param name="resultMode">
    ''' Jaký druh výsledků? (1: "použitých" nebo "neúplných" článků, 2: pouze "neúplné" články - článkové návrhy, 3: pouze "kompletní" články)
    ''' </param>
    ''' <param name="sortMode">
    ''' Režim třídění (1: v souvislosti s "genericArticleID", 2: v souvislosti s genericArticleText)
    ''' </param>
    Function GetGenericArticlesDetails(ByVal engineID As Long, ByVal genericArticlesIDs As List(Of Long), ByVal linkingTargetType As String, Optional ByVal resultMode As Integer = 3, Optional ByVal sortMode As Integer = 2) As GenericArticles

    ''' <summary>
    ''' Vrací seznam nalezených článků
    ''' </summary>
    ''' <param name="engineID">
    ''' ID motoru
    ''' </param>
    ''' <param name="constructionGroupID">
    ''' ID konstruktní skupiny
    ''' </param>
    ''' <param name="genericArticles">
    ''' Určuje filtr pro obecné i-ds. Pole netriviálního obsahu bude znakem, že by měly být nalezeny články s nastaveným obecným artikl-ids. Pole s potenciálně trivial obecných článků-ids (0), bude ignorováno. Zvláštní hodnota "-1" pro pole obecných článků-ids znamená, že pouze uspořádané články, ale ne obecné odkazy by měly být nalezeny.
    ''' </param>
    ''' <param name="filters">
    ''' Určuje filtr pro všechny požadované id. Pole netriviálního obsahu bude označovat, že by měly být nalezeny pouze články se specifickým článkem. Pole s potenciální triviální konstrukční skupinou id(0), bude ignorováno.
    ''' </param>
    ''' <param name="useFilters">
    ''' Při nastavení uživatelských faktorů na hodnotu "true", pole filtrů bude platné. Při nastavení hodnoty "false", všechny hodnoty filtru by nemyly být vzaty v úvahu (každý článek bude ponechán), v tomto případě použijte pouze hodnotu null jako triviální hodnotu pole filtru..
    ''' </param>
    ''' <param name="linkingTargetType">
    ''' Specifikuje typ propojovacího cíle, PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels
    ''' </param>
    ''' <param name="sortMode">
    ''' Režim třídění (1: v souvislosti s "genericArticleID", 2: v souvislosti s genericArticleText)
    ''' </param>
    Function GetArticles(ByVal engineID As Long, ByVal constructionGroupID As Long, ByVal genericArticles As GenericArticles, ByVal filters As Filters, ByVal useFilters As Boolean, ByVal linkingTargetType As String, Optional ByVal sortMode As Integer = 2) As Articles

    ''' <summary>
    ''' Vrací seznam nalezených filtrů
    ''' </summary>
    ''' <param name="engineID">
    ''' ID motoru
    ''' </param>
    ''' <param name="genericArticles">
    ''' Určuje filtr pro obecné i-ds. Pole netriviálního obsahu bude znakem, že by měly být nalezeny články s nastaveným obecným článek-ids. Pole s potenciálními trivial obecných článků-ids (0), bude ignorováno.
    ''' </param>
    ''' <param name="appliedFilters">
    ''' Určuje filtr pro všechny požadované id. Pole netriviálního obsahu bude označovat, že by měly být nalezeny pouze články se specifickým článkem. Pole s potenciální triviální konstrukční skupinou id(0), bude ignorováno
    ''' </param>
    ''' <param name="linkingTargetType">
    ''' Specifikuje typ propojovacího cíle, PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels
    ''' </param>
    ''' <param name="requestMode">
    ''' Specifikuje režim požadavku, pokud 1, ukazuje pouze změnu filtrů v triviálním případě (pouze "count" a "images" se vrátily). Pokud 2, pouze specifické filtry budou vráceny (pouze "count" a "images"). Pokud 3, všechny detaily budou vráceny pro vybrané filtry (např. text)
    ''' </param>
    Function GetFilters(ByVal engineID As Long, ByVal genericArticles As GenericArticles, ByVal appliedFilters As Filters, ByVal linkingTargetType As String, Optional ByVal requestMode As Integer = 3) As Filters

    ''' <summary>
    ''' Sloučí articles a enginescodes
    ''' </summary>
    Function GetMergeTecDocArticlesWithEngineCodes(ByVal articles As Articles, ByVal engineID As Long) As Articles

    ''' <summary>
    ''' Načte podrobné informace o vybraném článku/článkách
    ''' </summary>
    ''' <param name="articles">Vybráne položky</param>
    Function GetArticleDetailsByIDs(ByVal manufacturerID As Long, ByVal modelID As Long, ByVal engineID As Long, ByVal articles As Articles, ByVal cr As CatalogResult, ByVal includeInfo As Boolean, ByVal includeImages As Boolean, ByVal includeOENumbers As Boolean, ByVal includeUsageNumbers As Boolean, ByVal includeAttributes As Boolean, ByVal includeReplacements As Boolean, ByVal includeDocuments As Boolean, ByVal areBlankTecDocArticlesUsed As Boolean, ByVal startIndex As Integer, ByVal linkingTagetType As String, ByVal page As Integer, Optional ByVal loadAll As Boolean = False) As CatalogResult

    ''' <summary>
    ''' Vyhledá přiložené dokumenty ke článku
    ''' </summary>
    Function GetArticleDownloads(ByVal articleID As Integer) As ProductDownloads

    ''' <summary>
    ''' V TecDocu nalezne kod v danem brandu
    ''' </summary>
    ''' <param name="code">vyhledvaný kód</param>
    ''' <param name="searchSimilar">k çíslu hledat i podobné</param>
    ''' <param name="brandID">pokud -1, značka se neřeší, jinak se hledá v dané značce</param>
    ''' <param name="numberType">default(10) - typ čísla článku (articleNumberType)</param>
    Function SearchByCodeBrand(ByVal code As String, ByVal searchSimilar As Boolean, Optional ByVal brandID As Long = -1, Optional ByVal numberType As Integer = 10) As Articles

    ''' <summary>
    ''' Hromadně provádí dotaz SearchByCodeBrand
    ''' </summary>
    Function SearchByCodeBrandCollection(ByVal pairs As CodeBrandPairs, ByVal searchSimilar As Boolean, Optional ByVal numberType As Integer = 10) As Articles

    ''' <summary>
    ''' Načte podrobné informace o vybraném článku/článkách
    ''' </summary>
    ''' <param name="articles">Vybrané položky</param>
    Function GetArticleDetailsByIDsDirect(ByVal articles As Articles, ByVal cr As CatalogResult, ByVal includeInfo As Boolean, ByVal includeImages As Boolean, ByVal includeOENumbers As Boolean, ByVal includeUsageNumbers As Boolean, ByVal includeAttributes As Boolean, ByVal includeReplacements As Boolean, ByVal includeDocuments As Boolean, ByVal areBlankTecDocArticlesUsed As Boolean, ByVal startIndex As Integer, ByVal forAllResults As Boolean) As CatalogResult

    ''' <summary>
    ''' Vrací výrobce, modely a motory, které se vztahují na vybraný článek.
    ''' </summary>
    ''' <param name="articleID">
    ''' ID článku
    ''' </param>
    Function GetArticleApplications(ByVal articleID As Long, ByVal startIndex As Integer) As Applications

    ''' <summary>
    ''' Vrací všechny výrobce, modely a motory, které se vztahují na vybraný článek.
    ''' </summary>
    ''' <param name="articleID">
    ''' ID článku
    ''' </param>
    Function GetAllArticleApplications(ByVal articleID As Long) As Applications

    ''' <summary>
    ''' Vrací OE čísla pro článek
    ''' </summary>
    ''' <param name="articleID">
    ''' ID článku
    ''' </param>
    Function GetArticleOENumbers(ByVal articleID As Long) As OENumbers


    ''' <summary>
    ''' Načte podrobné informace o vybraném článku/článkách
    ''' </summary>
    Function GetArticleDynamicCrossDetailByID(ByVal article As ArticleItem, ByVal includeInfo As Boolean, ByVal includeImages As Boolean, ByVal includeOENumbers As Boolean, ByVal includeUsageNumbers As Boolean, ByVal includeAttributes As Boolean, ByVal includeReplacements As Boolean, ByVal includeDocuments As Boolean) As CatalogTecDocItem

    ''' <summary>
    ''' Načte podrobné informace o vybraných článcích.
    ''' </summary>
    Function GetArticleDynamicCrossDetailByIDs(ByVal articles As Articles, ByVal includeInfo As Boolean, ByVal includeImages As Boolean, ByVal includeOENumbers As Boolean, ByVal includeUsageNumbers As Boolean, ByVal includeAttributes As Boolean, ByVal includeReplacements As Boolean, ByVal includeDocuments As Boolean, ByVal linkingTargetType As String, ByVal manufacturerId As Integer, ByVal modelId As Integer, ByVal engineId As Integer) As List(Of CatalogTecDocItem)

    ''' <summary>
    ''' Vrací engines a obecné informace pro dané klíčové číslo nebo VIN. 
    ''' </summary>
    ''' <param name="number">Klíčové číslo nebo VIN</param>
    ''' <param name="type">Typ čísla, nastavte na 10, pokud je zadán VIN. Pokud je nastaveno na 20, mělo by být zadáno klíčové číslo.</param>
    Function GetVehicleByKeyNumber(ByVal number As String, Optional ByVal type As Integer = 20) As Engines

    ''' <summary>
    ''' Vrací články na základ obecného artikl-id a engineID.
    ''' </summary>
    Function GetArticleParts(ByVal articleID As Long, ByVal engineID As Long, ByVal linkingTargetType As String) As Articles

    ''' <summary>
    ''' Pro daný engineID vrací kompletní stromovou strukturu konstrukčních skupin
    ''' </summary>
    ''' <param name="engineID">
    ''' ID engine
    ''' </param>
    ''' <param name="linkingTargetType">
    ''' Specifikuje typ propojovacího cíle, PC - Passenger Cars, CV - Commercial Vehicles, MC - Motorcycles, V - Vans, VU - Light Trucks, 3W - 3 wheels
    ''' </param>
    ''' <returns>
    ''' Vrací kategorie v příslušném engineID v rámci linkingTargetType v kompletní stromové struktuře
    ''' </returns>
    Function GetAllConstructionGroups(ByVal engineID As Long, ByVal linkingTargetType As String) As Categories

End Interface
End Namespace
