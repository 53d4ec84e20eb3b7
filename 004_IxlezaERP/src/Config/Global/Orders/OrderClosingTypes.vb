' Orders close manually by the user, or automatically per item once goods are in stock.
Imports System.ComponentModel

Namespace Config.Global.Orders
Public Enum OrderClosingTypes
  <Description("Base (orders closed manually by user)")> _Base
  <Description("Extended (automatic system with auto close per items after goods in stock)")> _ExtendedAutomatic
End Enum
End Namespace
