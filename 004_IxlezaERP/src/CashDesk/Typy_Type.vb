Namespace CashDesk
    'system, na nemto je platba -> v hlavicce dokladu se vybira troje zarizeni pro platbu jin support transitu
    'typ zarizeni/uctu kam vazanejube
    Public Enum MovementTypeDetailed
        _NA = -1

        ''' <summary>
        ''' CheckUnsigned and CheckSigned have no explicit value, so they take 6 and 7 after
        ''' TransferSignedOutcome = 5. Inserting a member before them renumbers both.
        ''' </summary>
        Income = 1
        Outcome = 2

        ''' <summary>
        ''' pouze na pokladne -> zadane parametry prevodu jen jako 12Kc, ale nevi z kam kam 
        ''' </summary>
        TransferUnsigned = 3
        ''' <summary>
        ''' Na banke -> do banky je vysgnuty platebni prikaz , ktery po 2 dny nemuzeme smazat
        ''' </summary>
        TransferSignedIncome = 4
        ''' <summary>
        ''' Na banke -> do banky je vysgnuty platebni prikaz , ktery po 2 dny nemuzeme smazat
        ''' </summary>
        TransferSignedOutcome = 5

        ''' <summary>
        ''' Na pokladne zadany parametry prevodu, napr. 20 z recepce na vnitrni pokladnu pobocky, ktery nemam zadany v penumurception
        ''' </summary>
        CheckUnsigned
        ''' <summary>
        ''' mozna niki, to tu nebude
        ''' </summary>
        CheckSigned

        ''' <summary>
        ''' Jen system pocatecni stavy -> tady nebude mozne vybrat
        ''' </summary>
        InitialValue = 8
    End Enum

    ''' <summary>
    ''' No member is 0, so a default CashRegisterType matches no name.
    ''' </summary>
    Public Enum CashRegisterType
        ''' <summary>
        ''' Osobni pokladna
        ''' </summary>
        Personal = 1

        ''' <summary>
        ''' Pobocka, sklad, provozovna
        ''' </summary>
        Branch = 2

        ''' <summary>
        ''' Vnejsi zarizeni, banka, firmova
        ''' </summary>
        Company = 3
    End Enum

    ''' <summary>
    ''' OK is 0, so a state that was never assigned reads as OK.
    ''' </summary>
    Public Enum FMRecordControlStates
        OK = 0
        OK_PrintDateNotAvailable = 1
        DocumentWritedToday_FMWritedOtherwise = 2
        FMWritedToday_DocumentWritedOtherwise = 3
        FMNotPrinted = 4
        DocumentForSimpleInvoice = 5
    End Enum

End Namespace
