' Query kinds with fixed integer codes that skip values, including a negative one.
Namespace Core.Enums
Public Enum QryType
    Cislo = 1
    Text = 2
    Datum = 3
    Vychozi = 9
    Testovaci = -99
End Enum
End Namespace
