Option Strict On

Namespace Commissions
    Public Enum CommissionSource
        _na = -1
        ''' <summary>
        ''' Zdrojem pro vypocet provize je licencni smlouva
        ''' </summary>
        Licence = 1
        ''' <summary>
        ''' Zdrojem pro vypocet je tabulka dokladu.
        ''' </summary>
        Document = 2
    End Enum

    ''' <summary>
    ''' No member is 0; a default BeneficiaryTypes matches no name.
    ''' </summary>
    Public Enum BeneficiaryTypes
        InternalDirect = 1
        InternalTeam = 2
        External = 3
    End Enum

    ''' <summary>
    ''' Zdroj cenoveho levelu pro vypocet provize. Jestli se ma pocitat s ceny z licence nebo ze slevy
    ''' </summary>
    Public Enum CommissionPriceSource
        ''' <summary>
        ''' Discounted is 0, so an unset price source means Discounted, not _na.
        ''' </summary>
        _na = -1
        ''' <summary>
        ''' Cena po pripadne partnerske sleve
        ''' </summary>
        Discounted = 0
        ''' <summary>
        ''' Koncova prodejni cena
        ''' </summary>
        Retail = 1
    End Enum
End Namespace
