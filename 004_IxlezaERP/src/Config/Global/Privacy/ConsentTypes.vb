' _NA is -1 for no selection; no member has value 0.
Imports System.ComponentModel

Namespace Config.Global.Privacy
Public Enum ConsentTypes
  <Description("Bez výběru")> _NA = -1
  <Description("Marketing")> Marketing = 1
End Enum
End Namespace
