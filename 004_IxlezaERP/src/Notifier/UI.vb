Imports Ixleza.ERP.Notifier

Namespace Notifier
Public Class UI
  Inherits UIBase(Of Notifier.IUI)

#Region "INTERFACE COMPATIBILITY FUNCTIONS"
  ''' <summary>
  ''' Forwards the call to the injected IUI. Throws when no implementation has been injected.
  ''' </summary>
  Public Shared Sub ShowDocumentInfo(ByVal IDDocument As Integer, ByVal DocumentType As NotifiedDocument)
    If Not UIBase(Of Notifier.IUI).UI Is Nothing Then
      UIBase(Of Notifier.IUI).UI.ShowDocumentInfo(IDDocument, DocumentType)
    Else
      Throw New Exception("UI not injected.")
    End If
  End Sub
#End Region
End Class
End Namespace
