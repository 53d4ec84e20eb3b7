' Selects the VAT source: document items, the VAT breakdown, or net for non-fiscal and gross for
' fiscal documents.
Imports System.ComponentModel

Namespace Config.Global.Accounting
Public Enum VATSources

  <Description("Výpočet DPH z položek dokladu")>
  ByItems

  <Description("Výpočet DPH z rozpisu DPH")>
  ByVATList

  <Description("DPH u nefiskálního dokladu z částky bez DPH, u fiskálního z částky včetně DPH")>
  InvoiceByNettoAndSimpleInvoiceByBrutto

End Enum
End Namespace
