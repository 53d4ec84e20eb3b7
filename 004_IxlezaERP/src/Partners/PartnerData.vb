Namespace Partners
''' <summary>
''' Values run 0 to 13 with no gaps. BankAccounts is 0 and is therefore also the default.
''' </summary>
Public Enum PartnerData
    BankAccounts = 0
    Subsidiaries = 1
    Persons = 2
    Warnings = 3
    CRMActivities = 4
    CRMRecords = 5
    Documents = 6
    Notes = 7
    OrderingMode = 8
    Prices = 9
    PaymentOptions = 10
    Licences = 11
    BonusProgram = 12

    ''' <summary>
    ''' Nastavení transportu, jakým způsoben dávat na středisko dopravu zákazníkovi (pouze v módech partnera s táhnutím poznámky z partnera do dokladu)
    ''' </summary>
    TransportSetting = 13
End Enum
End Namespace
