' Supplies Balikovna branch data: the branch ID is the sub-transport ID returned as text, and the
' ZIP code is read from the branch table with its spaces removed.
Namespace Transportation.Balikovna
Public Class Balikovna
	''' <summary>ID pobočky České pošty</summary>
	Public Shared ReadOnly Property GetBranchID(IDPoddoprava As Integer) As String
		Get
			Return IDPoddoprava.ToString
		End Get
	End Property
	''' <summary>PSČ pobočky</summary>
	Public Shared ReadOnly Property GetZIPCode(IDPoddoprava As Integer) As String
		Get
			Using c As New NSCore.SQLClient.SQLCommand
				c.CommandText = "SELECT ZIPCode FROM DOPRAVA_CIS_Balikovna_Branches with (nolock) WHERE ID=" & IDPoddoprava
				' A missing row yields the empty default, so the result is an empty string.
				Return c.ScalarString("").Replace(" ", "").Trim
			End Using
		End Get
	End Property
End Class
End Namespace
