' Cash movement kinds for cash desk documents. Members marked Browsable(False) are hidden from
' property grids, which leaves receipt and expense documents selectable. Values 5, 7 and 8 are
' unassigned.
Imports System.ComponentModel

Namespace CashDesk
    ''' <summary>
    ''' (DeployScript OK)
    ''' </summary>
    Public Enum TypPohybu
        <Browsable(False), Description("(není nastaveno)")> _NA = -1

        <Description("Příjmový pokladní doklad")> Prijmovydoklad = 1
        <Description("Výdajový pokladní doklad")> Vydajovydoklad = 2
        <Browsable(False)> Prevod_OLD = 3
        <Browsable(False)> Prevod = 4
        <Browsable(False)> Kontrola = 6

        <Browsable(False)> PocatecniStav = 9
    End Enum
End Namespace
