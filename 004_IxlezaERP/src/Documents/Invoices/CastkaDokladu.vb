' Value type holding a document's amounts as public Double fields, most paired with a _Cizi
' counterpart, plus currency IDs, an exchange rate, a Boolean flag and payment state; assigning it
' copies every field.
Namespace Documents.Invoices
#Region "Struktury stavy"

'''<summary>Výpočet ceny dokladu</summary>
Public Structure CastkaDokladu
    Public Castka As Double
    Public Castka_Cizi As Double

    Public Castka_Zaloha As Double
    Public Castka_Zaloha_Cizi As Double


    Public Castka_Uhrazeno As Double
    Public Castka_Uhrazeno_Cizi As Double
    Public Castka_ZbyvaUhradit As Double
    Public Castka_ZbyvaUhradit_Cizi As Double
    Public Castka_Zaklad As Double
    Public Castka_DPH As Double
    Public IDMena As Integer
    Public IDMenaCizi As Integer
    Public DokladVCiziMene As Boolean
    Public Uhrada As StavDokladu
    Public Kurz As Double

End Structure

#End Region
End Namespace
