' Verification levels 0 to 7, where the digit leading each Czech Description equals the member's
' value, from no verification up to the highest. NoVerification is 0, so an unassigned field of
' this type reads as NoVerification.
Imports System.ComponentModel

Namespace Partners
Public Enum VerificationLevel
    <Description("0 - Bez prověření")>
    NoVerification = 0

    <Description("1 - Základní prověření")>
    Basic = 1

    <Description("2 - Veřejné citlivé informace")>
    PublicSensitive = 2

    <Description("3 - Firemní citlivé informace")>
    CompanySensitive = 3

    <Description("4 - Tajné informace")>
    Confidential = 4

    <Description("5 - Přísně tajné informace")>
    TopSecret = 5

    <Description("6 - Strategické informace")>
    Strategic = 6

    <Description("7 - Nejvyšší prověření")>
    Highest = 7
End Enum
End Namespace
