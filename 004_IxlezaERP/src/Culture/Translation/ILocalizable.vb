' Contract with one parameterless Translate method, which returns nothing.
Namespace Culture.Translation
Public Interface ILocalizable
  Sub Translate()
End Interface
End Namespace
