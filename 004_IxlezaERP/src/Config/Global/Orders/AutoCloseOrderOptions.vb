' Whether a delivery is compared to orders of all branches or only its own branch.
Imports System.ComponentModel

Namespace Config.Global.Orders
Public Enum AutoCloseOrderOptions
  <Description("Compare delivery to orders of all branches")> AllBranch
  <Description("Compare delivery to orders only on same branch")> SameBranch
End Enum
End Namespace
