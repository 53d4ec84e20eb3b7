' Selects how VAT is computed in the foreign and the base currency: both from invoice items, or
' one currency's VAT derived from the other's.
Imports System.ComponentModel

Namespace Config.Global.Accounting
''' <summary>
''' Typy sazeb výpočtu hodnoty a základu daně
''' </summary>
Public Enum ForeignVATCalculationTypes

  <Description("DPH v cizí měně a v základní měně je počítáno z položek faktury v obou případech")>
  AllFromItems

  <Description("DPH v základní měně je počítáno z hodnoty DPH v cizí měně")>
  BaseFromForeign

  <Description("DPH v cizí měně je počítáno z hodnoty DPH v základní měně VAT")>
  ForeignFromBase

End Enum
End Namespace
