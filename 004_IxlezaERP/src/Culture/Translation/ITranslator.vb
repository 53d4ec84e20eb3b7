' Contract exposing a readable and writable LastUsedLanguage property of type Languages.
Imports Ixleza.ElvaLia.Culture

Namespace Culture.Translation
Public Interface ITranslator
  Property LastUsedLanguage As Languages
End Interface
End Namespace
