' Kinds of data an automatic note can carry: customer name, transport name, total weight.
Imports System.ComponentModel

Namespace Partners.Suppliers.Data
Public Enum AutoNoteTypes

    <Description("Jméno zákazníka")>
    CustomerName = 1

    <Description("Název dopravy")>
    TransportName = 2

    <Description("Celková váha")>
    Weight = 3

End Enum
End Namespace
