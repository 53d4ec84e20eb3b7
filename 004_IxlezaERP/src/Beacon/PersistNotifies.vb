Imports Ixleza.ERP.Beacon

Namespace Beacon

    Public Enum Events
        'edited -> added record Event type to list -> this must be added to BC client event type class
        'also you have to edit BeaconClient.dll class in order to sync changed between all users

        'odstrihovat v tabulke _EventType v deniku IXLEZA na dev a live !!!!!  
        'POZOR v live systemu dej vedet

        _SYSTEMOFFLINE = -99
        _SYSTEMONLINE = -98

        ''' <summary>
        ''' Negative values are system and error signals. Module events use positive ranges, such as
        ''' 201 to 208 for printing and 301 to 311 for phone.
        ''' </summary>
        _errraised = -9

        _ConfigurationChanged = -150

        UnknownEvent_ = -1

        USER_Connect = 1
        USER_Disconnect = 2
        USER_StateChange = 3

        NETCOM_MessagePublished = 101

        NETPRINT_DocumnetSpooled = 201

        'tisk -> odeslal OBCHODNIK -> poslal 1 doklad do tisku tiskarnik -> MSG "tist"
        NETPRINT_DocumnetPrinted = 202

        NETPRINT_PrintServiceBeginRestarting = 203
        NETPRINT_PrintServiceEndRestarting = 208
        NETPRINT_PrintServiceEndRestartingError = 204
        NETPRINT_AttmeptToRestartPrintServices = 205
        NETPRINT_DocumnetBeginPrint = 206
        NETPRINT_DocumnetEndPrint = 207

        NETPHONE_LineChangeState = 301
        NETPHONE_LineChangeUser = 302
        NETPHONE_NewMisedCall = 303
        NETPHONE_NewCallCompleted = 304

        NETPHONE_ExtensionVisibilityListChange = 308
        NETPHONE_QueueStatusChange = 309
        NETPHONE_PBXConfigurationChange = 310
        NETPHONE_DownloadCallRecord = 311

        ESHOP_NewOrderCreated = 1001
        ESHOP_CustomerLogIn = 1005
        ESHOP_CustomerLogOut = 1006
        ESHOP_OrderTakenByUser = 1009 'aby si uzivatele nebrali stejne doklady do ruky

        SHARED_TaskAdded = 77001 'sledovani resourcu a pridani ukolu do kalendare
        SHARED_TaskChanged = 77002 'sledovani resourcu a zmena ukolu
        SHARED_TaskDeleted = 77003
        SHARED_GlobalSettingsChanged = 77777 'obecne nastaveni pro s.s.
        SHARED_TaskStartRequest = 77791 'hromadny start sledovani vyrabiteho procesu kam vsechny naklikave krokuje odlisne

        'warehouse related tasks
        SHARED_WhsTaskChanged = 600119001

        'orders
        ORDERS_NewCreated = 80001
        ''' <summary>
        ''' Subtypes append two digits to ORDERS_NewCreated: 80001 × 100 = 8000100 for Base, running
        ''' up to 8000103 for Fast.
        ''' </summary>
        ORDERS_NewCreated_Base = 8000100
        ORDERS_NewCreated_Intraday = 8000101
        ORDERS_NewCreated_Stoct = 8000102
        ORDERS_NewCreated_Fast = 8000103
        ORDERS_NewItemsToExpedition = 80002
        ORDERS_UserGetOrderToExpedition = 8003

        ORDERS_SUPPLIER_NewCreated = 81001

        STOCK_NewReleaseCreated = 90001
        STOCK_NewReceiptCreated = 90002

        INVENTORY_InventoryOrderChanged = 95001
        INVENTORY_LocationOrderChanged = 95002

        INTERFACE_MemoEdited = 100001
        INTERFACE_MemoDeleted = 100002

        PBXExtensionRequest = 2000

        ''' <summary>
        ''' The underlying type is Integer, so a new code must stay at or below 2,147,483,647.
        ''' </summary>
        PRICE_ACTION_Change = 300023001

        ''' <summary>
        ''' BEGIN and END form a pair, 400020001 and 400020009; the values in between are unused.
        ''' </summary>
        ResourceCriticalOperation_BEGIN = 400020001
        ResourceCriticalOperation_END = 400020009

        SupplierOrderStateChange = 500020001

        RemoteProcessStateChanged = 600000001


        LOGISTIC_RouteStatChanged = 9005001

        'OpenVox
        OpenVoxSMSSpooled = 401  ' new message in spool, wait on modem

    End Enum

    Public Enum EventsPrivate

        ''' <summary>
        ''' Negative values, -4 to -1, are informational kinds; real events start at 1.
        ''' </summary>
        _warning = -4
        _errinfo = -3
        _textinfo = -2
        _unknown = -1

        ''' <summary>
        ''' (prihlaseni/odhlaseni/zmenastavu) == SYSTEMOVA UDALOST, no BC neposila tento typ -> jen vola udalost handler z UZIVATEL na s.s. na setupu spojeni / stavovych zmen / apod.
        ''' </summary>
        USER_MessageRead = 1

        ZmenaSkladu = 10

        ZmenaStrediska = 11
        ZmenaProvozovny = 12

        ''' <summary>
        ''' Each _woEvent value is the plain value plus 11000: ZmenaSkladu 10 becomes 11010 and
        ''' ZmenaStrediska 11 becomes 11011.
        ''' </summary>
        ZmenaSkladu_woEvent = 11010
        ZmenaStrediska_woEvent = 11011
        ZmenaProvozovny_woEvent = 11012

        'Zmena filtru v moje PP/Z na stavbe
        FavoritesChanged = 31

        ''' <summary>
        ''' SetChange numbers run in the reverse order of the Zmena members: Provozovny is 1001
        ''' here, while ZmenaProvozovny is the highest of its group at 12.
        ''' </summary>
        SetChange_Provozovny = 1001
        SetChange_Strediska = 1002
        SetChange_Sklady = 1003
        TranslationChange = 1000009

        CurrentPartnerChange = 90010101

        UserSettingChanged = 50001

        ProjectTaskChanged = 60001
        ProjectEventchanged = 6002

    End Enum

End Namespace
