' UI callback that shows a document, given its integer ID and its NotifiedDocument kind.
Namespace Notifier
Public Interface IUI
    Sub ShowDocumentInfo(ByVal IDDocument As Integer, ByVal DocumentType As NotifiedDocument)
End Interface
End Namespace
