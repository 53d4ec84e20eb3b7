' Enumerates the outcomes of recording a payment or tax document with the Czech EET service. Each
' original member carries a Czech DescriptionAttribute text meant for display. The later members
' add second names for the same numeric codes, so both spellings compare equal and can be used
' interchangeably in code.
Namespace CashRegister.CZ_EET

    Public Enum EET_SendStatus
        ''' <summary>
        ''' _NA = -1 lies below every real outcome code and marks a status that has not been
        ''' determined yet.
        ''' </summary>
        _NA = -1
        <System.ComponentModel.Description("Odeslání úspěšné")> SendSuccess = 1
        <System.ComponentModel.Description("EET pro vybranou provozovnu není aktivní")> EETDisabled = 2
        <System.ComponentModel.Description("Nelze načíst informace z dokladu k provedení zápisu do EET.")> DocInfoProblem = 3
        <System.ComponentModel.Description("Problém s certifikátem na vybrané provozovně! Doklad nelze vystavit.")> CertProblem = 4
        <System.ComponentModel.Description("DIČ certifikátu neodpovídá DIČ vybrané provozovny! Doklad nelze vystavit.")> VATProblem = 5
        <System.ComponentModel.Description("Problém s připojením k finanční správě! Doklad bude vystaven bez FIK.")> ConnProblem = 6
        <System.ComponentModel.Description("Povolená doba pro vystavení dokladu vypršela!")> AllowedCreateTimeExp = 7
        <System.ComponentModel.Description("Platba již byla dříve úspěšně odeslána.")> SendWasAlreadySuccess = 8
        <System.ComponentModel.Description("ID provozovny není nastaveno! Doklad nelze vystavit.")> EETBranchIDProblem = 9
        <System.ComponentModel.Description("ID pokladny není nastaveno! Doklad nelze vystavit.")> EETCashboxIDProblem = 10
        <System.ComponentModel.Description("Částka dokladu je nulová! Doklad nebude zaslán na finanční správu.")> TaxDocSumZero = 11
        <System.ComponentModel.Description("Na daňový doklad je navázaný pokladní doklad, který již byl odeslán do EET!")> TaxDocWithEETPD = 12
        ''' <summary>
        ''' Codes jump from 12 to 50, 99 and 1000, which leaves room for new numbered outcomes
        ''' without renumbering the existing ones.
        ''' </summary>
        <System.ComponentModel.Description("Web služba nevrátila FIK kód.")> FIKNotReceived = 50
        <System.ComponentModel.Description("Systémová chyba v EET procesu.")> EETSystemError = 99
        <System.ComponentModel.Description("Neevidovat v EET.")> NotInEET = 1000
        ''' <summary>
        ''' The aliases carry no description attribute. Enum.ToString returns an unspecified name
        ''' when several members share a value, so TaxDocOK may print as SendSuccess or the other
        ''' way round.
        ''' </summary>
        TaxDocOK = SendSuccess
        EETInactive = EETDisabled
        CouldNotGetRequestData = DocInfoProblem
        CertNoMatch = VATProblem
        ConnectionProblem = ConnProblem
        RequestExpired = AllowedCreateTimeExp
        CorrectlySentAlready = SendWasAlreadySuccess
        CouldNotGetProvozID = EETBranchIDProblem
        CouldNotGetPokladID = EETCashboxIDProblem
        EETStorned = TaxDocSumZero
        NoDocBreak = TaxDocWithEETPD
        ''' <summary>
        ''' CertOK equals FIKNotReceived (50), so a check for CertOK also matches a result where no
        ''' FIK was returned.
        ''' </summary>
        CertOK = FIKNotReceived
        SystemError = EETSystemError
    End Enum

End Namespace
