' Fills partner markers for a contact ID. One query reads the contact as the branch and, through
' its ID_Centraly link, its parent contact, and four constants are set from the row. Completing
' construct elements leaves text unchanged.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors
Imports System.Reflection

Namespace Notifier.Designer

Public Class SubjectPartner
  Inherits SubjectBase

  Public Sub New()
    MyBase.New(SubjectTypes.Partner, GetType(MarkerIDsForPartner))
  End Sub

  Public Sub New(PartnerID As Integer)
    MyBase.New(SubjectTypes.Partner, GetType(MarkerIDsForPartner))
    ReInit(PartnerID, -1, Nothing)
  End Sub

  Public Overrides Sub LoadConstructElements()
  End Sub

  Public Overrides Sub FillConstantsBySubjectIDs(SubjectID As Integer, SubSubjectID As Integer)
    ' IDs of zero or below, or a missing row, leave the constants unset; query errors are logged,
    ' not thrown.
    If SubjectID > 0 Then
      Try
        Using cmd As New SQLClient.SQLCommand
          ' Without a parent row, partner ID and name fall back to the branch's own values, so
          ' contact 57 with no ID_Centraly yields 57 as both PartnerID and PartnerBranchID.
          cmd.CommandText = "
	SELECT		PartnerBranch.ID										PartnerBranchID, 
				PartnerBranch.NazevFirmy								PartnerBranchName, 
				isnull(Partner.ID, PartnerBranch.ID)					PartnerID, 
				isnull(Partner.NazevFirmy, PartnerBranch.NazevFirmy)	PartnerName 
	FROM		SYSTEM_Kontakty		PartnerBranch	with (nolock) 
	LEFT JOIN	SYSTEM_Kontakty		Partner			with (nolock)	ON	Partner.ID = PartnerBranch.ID_Centraly 
	WHERE		PartnerBranch.ID = " & SubjectID & " 
	 "
          If cmd.Read Then
            SetConstantText(MarkerIDs.PartnerID, cmd.Reader("PartnerID", -1).ToString.ToInt32)
            SetConstantText(MarkerIDs.PartnerName, cmd.Reader("PartnerName", "").ToString.Trim)
            SetConstantText(MarkerIDs.PartnerBranchID, cmd.Reader("PartnerBranchID", -1).ToString.ToInt32)
            SetConstantText(MarkerIDs.PartnerBranchName, cmd.Reader("PartnerBranchName", "").ToString.Trim)
          End If
        End Using
      Catch ex As Exception
        Logger.LogEx(ex, MethodBase.GetCurrentMethod)
      End Try
    End If
  End Sub

  Public Overrides Function CompleteTextConstructElements(Text As String) As String
    Return Text
  End Function

End Class

End Namespace
