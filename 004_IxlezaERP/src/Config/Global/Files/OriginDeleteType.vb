' Keep, delete or ask; numbering starts at 1, so Question is 3.
Imports System.ComponentModel

Namespace Config.Global.Files
Public Enum OriginDeleteType
  <Description("Ponechat")> Keep = 1
  <Description("Smazat")> Delete
  <Description("Dotázat se")> Question
End Enum
End Namespace
