' Codes for assessing and resolving reclamations, plus two Flags enums whose members are distinct
' powers of two. Several conditions therefore combine into one value with Or and are tested with
' And.
Namespace Documents.Reclamations
Public Enum IDAssessmentCustomer
    _NA = 0
    Accepted = 1
    NotAccepted = 2
    AcceptedOnGoodWillRepair = 3
    WaitForSupplier = 4
End Enum

Public Enum IDAssessmentSupplier
    _NA = 0
    Accepted = 1
    NotAccepted = 2
End Enum

Public Enum IDSolution
    _NA = 0
    CreditNote = 1
    Repair = 2
    Exchange = 3
    SendBack = 4
    Storno = 5
End Enum

<Flags>
Public Enum ELECTRO_DefectAppearingFlag
    _None = 0
    ''' <summary>
    ''' 2 ^ n gives 1, 2, 4, 8 and 16; for example, ColdEngine Or WarmEngine is 12, and _None = 0
    ''' means no flag is set.
    ''' </summary>
    DependingOnNumberOfRotations = 2 ^ 0
    AppearsOnlySometimes = 2 ^ 1
    ColdEngine = 2 ^ 2
    WarmEngine = 2 ^ 3
    NoneOfListed = 2 ^ 4
End Enum

<Flags>
Public Enum ELECTRO_DefectDescriptionFlag
    _None = 0
    DamagedBearing = 2 ^ 0
    BrokenAxle = 2 ^ 1
    MalfunctioningStarterSwitch = 2 ^ 2
    DoesNotStart = 2 ^ 3
    HighCurrent = 2 ^ 4
    LowVoltage = 2 ^ 5
    PowerIndicatorLightsUp = 2 ^ 6
    GoingHard = 2 ^ 7
    DamagedBody = 2 ^ 8
    MalfunctioningPump = 2 ^ 9
    OilLeaks = 2 ^ 10
    DamagedRamenice = 2 ^ 11
    ShortCiscuit = 2 ^ 12
    Noisy = 2 ^ 13
    ExchangeForDifferentPart = 2 ^ 14
End Enum
End Namespace
