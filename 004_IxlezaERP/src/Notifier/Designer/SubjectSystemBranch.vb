' Fills system-branch markers without a query: the ID itself becomes one constant, and the company
' name comes from the AdresaSidla setting for a Session built on that ID.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Errors

Namespace Notifier.Designer

Public Class SubjectSystemBranch
  Inherits SubjectBase

  Public Sub New()
    MyBase.New(SubjectTypes.SystemBranch, GetType(MarkerIDsForSystemBranch))
  End Sub

  Public Sub New(SystemBranchID As Integer)
    MyBase.New(SubjectTypes.SystemBranch, GetType(MarkerIDsForSystemBranch))
    ReInit(SystemBranchID, -1, Nothing)
  End Sub

  Public Overrides Sub LoadConstructElements()
  End Sub

  Public Overrides Sub FillConstantsBySubjectIDs(SubjectID As Integer, SubSubjectID As Integer)
    If SubjectID > 0 Then
      ' Zero or negative IDs set nothing; nothing here catches errors, so a failure in AdresaSidla
      ' reaches the caller.
      SetConstantText(MarkerIDs.SystemBranchID, SubjectID)
      SetConstantText(MarkerIDs.SystemBranchCompanyName, SettingForProvozovnyStrediskaSklady.AdresaSidla(New Session(SubjectID, -1)).Nazev)
    End If
  End Sub

  Public Overrides Function CompleteTextConstructElements(Text As String) As String
    Return Text
  End Function

End Class

End Namespace
