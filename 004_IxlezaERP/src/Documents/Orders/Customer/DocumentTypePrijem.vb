' Enumerations for customer orders. DruhObjednavky carries Description texts for display and hides
' _NA through Browsable(False); its values do not follow declaration order.
Imports System.ComponentModel

Namespace Documents.Orders.Customer
Public Enum DruhObjednavky
    <Browsable(False), Description("<N/A>")> _NA = -1

    <Description("Běžná")> Bezna = 0

    <Description("Skladová")> Skladova = 1

    <Description("Skladová (výrobce)")> SkladovaVyrobce = 6

    <Description("Intradenní")> Intradenni = 2

    <Description("Osobní")> Osobni = 5

    <Description("Výroba")> Vyroba = 500
End Enum

Public Enum OrderExpeditionStart
    Immediately = 1
    EntireOnly = 2
End Enum
End Namespace
