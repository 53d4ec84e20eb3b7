' Defines enumerations for route planning and delivery: colour palettes, detail levels, route and
' document types, confirmation states, matrix errors, pricing items and method results. Many
' declare extra names that share an existing value. Several start at -1 or leave gaps, so the
' default 0 is a real member in some enums and unnamed in others. DocType reuses PlanDocType
' values, and the numbers in DocumentOfDelivery coincide with document kinds in Documents.Druhy.
Imports System.ComponentModel

Namespace Logistics

    Public Enum ColorPalettes
        IxlezaMobile = 0
        PastelRainbow = 1
        DistinctColors = 2
        SoftModern = IxlezaMobile
        NSABADARK = IxlezaMobile
        Pastel = PastelRainbow
        VibrantPowder = DistinctColors
    End Enum

    Public Enum InformationLevel
        ''' <summary>
        ''' The only values are 0, 5 and 7, so the levels compare by magnitude but cannot be stepped
        ''' through by adding 1.
        ''' </summary>
        OnlyDriveOrders = 0
        FromDriveOrderToDocumentItems = 5
        FromDriveOrderIncludedToDocumentItems = 7
        DriveOrders = OnlyDriveOrders
        Documents = FromDriveOrderToDocumentItems
        FullItemize = FromDriveOrderIncludedToDocumentItems
    End Enum

    Public Enum RouteType
        _NA = -1
        Both = 0
        Nakladka = 1
        Vykladka = 2
        Undefined = _NA
        StandardRoute = Both
        Receive = Nakladka
        Delivery = Vykladka
    End Enum

    Public Enum UpdateType
        Selected = 0
        Alldocs = 1
        Vydejky = 2
        ZpetListy = 3
        DanovyDoklad = 4
    End Enum

    Public Enum TaxDocDateFrom
        ''' <summary>
        ''' The values are not in day order. The current day is 4, one to three days back are 0 to
        ''' 2, and AllDays is 3, so a default value means one working day back.
        ''' </summary>
        <Description("Aktuální den")> FromLast0WD = 4
        <Description("Jeden pracovní den nazpět")> FromLast1WD = 0
        <Description("Dva pracovní dny nazpět")> FromLast2WD = 1
        <Description("Tři pracovní dny nazpět")> FromLast3WD = 2
        <Description("Všechny doklady")> AllDays = 3
        Today = FromLast0WD
        MinusDay = FromLast1WD
        MinusTwoDay = FromLast2WD
        MinusThreeDay = FromLast3WD
    End Enum

    Public Enum DocType
        _NA = -1
        Vydejka = 0
        ZpetList = 1
        DanovyDoklad = 2
        SpecialTask = 3
        DeliveryNote = Vydejka
        ReturnNote = ZpetList
        Document = DanovyDoklad
        SpecialPointAdd = SpecialTask
        SpecialPoint = SpecialTask
        PrijemkaMajetkuDoc = Vydejka
        DopravaDoc = DanovyDoklad
        ''' <summary>
        ''' The plan document types of an optimisation model, under the names GetAllowedDocTypes
        ''' reads them by; they hold PlanDocType values.
        ''' </summary>
        Invoice = PlanDocType.DeliveryNote
        ''' <summary>
        ''' BuyDocument is 2, the same number as DanovyDoklad and Document. DocumentWithoutGoods is
        ''' 6, which lies outside the 0 to 3 range of this enum's own members.
        ''' </summary>
        BuyDocument = PlanDocType.ReturnList
        DocumentWithoutGoods = PlanDocType.DocWithoutGoods
    End Enum

    Public Enum NestedLevel
        ''' <summary>
        ''' The depth runs one step per level, from the drive order at 0 down to the document item
        ''' at 4.
        ''' </summary>
        driveOrder = 0
        routePoint = 1
        routeTarget = 2
        document = 3
        documentItem = 4
    End Enum

    ''' <summary>
    ''' Definuje typ bodu na plánu
    ''' </summary>
    Public Enum PlanPointType
        <Description("Bod")> UserPoint = 0
        <Description("Trasová skupina")> RouteGroup = 1
        <Description("Speciální skupina")> SpecialGroup = 2
        <Description("Chybová skupina")> ErrorGroup = 3
        <Description("Startovní bod")> StartPoint = 4
        <Description("Uživatelská skupina")> UserDefinedGroup = 5
    End Enum

    '' Definuje typy dokumentů - vyskytující se na plánech, resp. plánovacích bodech.
    Public Enum PlanDocType
        ''' <summary>
        ''' Besides None at -1, only 0, 2 and 6 are used, and the extra names rename those three.
        ''' </summary>
        None = -1
        DeliveryNote = 0
        ReturnList = 2 'Zpětný list
        DocWithoutGoods = 6 ' Doklad bez zboží (bez množství)
        Delivery = DeliveryNote
        IssueReceipt = ReturnList
        Visits = DocWithoutGoods
    End Enum

    Public Enum PossibilityToMoveRoutePlanTargets
        ''' <summary>
        ''' None takes the implicit value 0 and InWholeRoute is 2, so 1 is unnamed.
        ''' </summary>
        <Description("Vypnuto")> None
        <Description("V celé trase")> InWholeRoute = 2
    End Enum

    Public Enum DocumentOfDelivery
        ''' <summary>
        ''' Invoice 1, Receipt 6, CreditNote 8 and DeliveryNote 15 equal Faktura, Paragon, Dobropis
        ''' and DodaciList in Documents.Druhy. ReturnNote 0 has no counterpart there.
        ''' </summary>
        <Description("N/A")> _NA = -1
        <Description("Zpětný list")> ReturnNote = 0
        <Description("Faktura")> Invoice = 1
        <Description("Paragon")> Receipt = 6
        <Description("Dobropis")> CreditNote = 8
        <Description("Dodací list")> DeliveryNote = 15
    End Enum

    Public Enum LogisticMovementType
        <Description("N/A")> _NA = -1
        <Description("Závoz zboží")> DeliveryOfGoods = 0
        <Description("Svoz zboží")> PickUpOfGoods = 1
        <Description("Předání dokumentu")> HandoverOfDocument = 2
        <Description("Speciální úkol")> SpecialTask = 3
        Confirmed = DeliveryOfGoods
        Ordered = SpecialTask
    End Enum

    Public Enum WaypointDefaultParameterType
        ''' <summary>
        ''' _LatLng is -1, so the default 0 is Address.
        ''' </summary>
        <Description("Bod")> _LatLng = -1
        <Description("Adresa")> Address = 0
    End Enum

    Public Enum TargetConfirmation
        <Description("Nepotrvzeno")> NotConfirmed = 0
        <Description("Částečně potvrzeno")> PartlyConfirmed = 1
        <Description("Kompletně potvrzeno")> FullyConfirmed = 2
    End Enum

    Public Enum CustomerConfirmationStates
        ''' <summary>
        ''' The value 2 is skipped, and Unconfirmed is another name for the default NotConfirmed 0.
        ''' </summary>
        <Description("Nenastaveno")> NotConfirmed = 0
        <Description("Potvrzeno")> Confirmed = 1
        <Description("Potvrzeno s výhradou")> ConfirmedWithProviso = 3
        <Description("Odmítnuto s výhradou")> NotTaken = 4
        <Description("Přesunuto k dalšímu rozvozu")> MovedToNextRoute = 5
        Unconfirmed = NotConfirmed
    End Enum

    Public Enum MatrixErrorStatus
        ''' <summary>
        ''' Here _NA is 0, the default, unlike the -1 used in the other enums; SystemError stands
        ''' apart at 99.
        ''' </summary>
        _NA = 0
        NoPoints = 1
        FailPointsFound = 2
        InputPointFail = 3
        DistanceNotGenerated = 4
        DurationNotGenerated = 5
        NoRouteForSelectedDay = 6
        APIError = 7
        UserPointFail = 8
        NoTarget = 9
        ANTError = 10
        InputPointCountExceeded = 11
        SystemError = 99
    End Enum

    Public Enum ItemPricingType
        ''' <summary>
        ''' The implicit values run 0 to 4 in declaration order.
        ''' </summary>
        DistanceMatrixElement
        DirectionsAPIRequest
        JavaScriptMapLoad
        RoadAPIRequest
        Geocoding
    End Enum

    Public Enum MethodResponseStatus
        ''' <summary>
        ''' The extra names reuse codes 0, 1, 3, 5, 6 and 7; for example, ObjectNotFound, NoData and
        ''' EmptyResponse are all 7. The explicit FormatNotCorrect 8 through LocationSetLong 11
        ''' extend the range.
        ''' </summary>
        _NA = -1
        OK = 0
        ExceptionThrowed = 1
        SelectCommandNotExecuted = 2
        UpdateCommandNotExecuted = 3
        InsertCommandNotExecuted = 4
        IllegalOperation = 5
        CoreMethodError = 6
        EmptyResponse = 7
        Done = OK
        CriticalError = ExceptionThrowed
        NoData = EmptyResponse
        SaveError = UpdateCommandNotExecuted
        FormatNotCorrect = 8
        OutOfRange = 9
        CommandFailed = 10
        LocationSetLong = 11
        UnknownError = ExceptionThrowed
        ObjectNotFound = EmptyResponse
        OperationFailed = CoreMethodError
        DocumentIsNotFree = IllegalOperation
    End Enum
End Namespace
