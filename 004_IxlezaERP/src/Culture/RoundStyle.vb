Imports System.ComponentModel

Namespace Culture
''' <summary>
''' Styl zaokrouhlení
''' </summary>
Public Enum RoundStyle As Short

  ''' <summary>
  ''' N/A (must be first key)
  ''' </summary>
  <Description("N/A")> <Browsable(False)> _NA = -1

  ''' <summary>
  ''' Takes 0 because it follows _NA = -1; moving it changes its value.
  ''' </summary>
  <Description("(vypnuto)")> Nezaokrouhlovat

  <Description("to 0001")> Na_0001 = -1000
  <Description("to 001")> Na_001 = -100
  <Description("to 01")> Na_01 = 1
  <Description("to 1")> Na_1 = 3
  ''' <summary>
  ''' Implicit values continue from Na_1 = 3: Na_10 is 4, Na_100 is 5, Na_1000 is 6.
  ''' </summary>
  <Description("to 10")> Na_10
  <Description("to 100")> Na_100
  <Description("to 1000")> Na_1000

End Enum

''' <summary>
''' Styl zaokrouhlení
''' </summary>
Public Enum RoundType
  <Description("N/A")> <Browsable(False)> _NA = -1
  ''' <summary>
  ''' Up = 1 makes Down 2 and Math 3; 0 belongs to no member.
  ''' </summary>
  <Description("Nahoru")> Up = 1
  <Description("Dolů")> Down
  <Description("Matematicky")> Math
End Enum
End Namespace
