' Chooses how a text search matches a value: starts with, ends with, contains or exact match,
' numbered 1 to 4 and given English extra names; 0 is unnamed.
Imports System.ComponentModel

Namespace General
    ''' <summary>
    ''' enumerace, která definuje směr vyhledávání textového řetezce
    ''' </summary>
    Public Enum TextSearchDirection
        <Description("Starts with")> ZacatekPole = 1
        <Description("Ends with")> KonecPole = 2
        <Description("Contains")> Kdekoli = 3
        <Description("Exact match")> PresnaHodnota = 4

        StartsWith = ZacatekPole
        EndsWith = KonecPole
        Contain = Kdekoli
        Equal = PresnaHodnota
        Exact = PresnaHodnota
    End Enum

End Namespace
