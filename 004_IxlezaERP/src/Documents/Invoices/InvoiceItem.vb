' Gives the full name of a document item by looking up its ID in the v_DOKLADY_Polozky_Vydej view.
' An error is logged and returns an empty string.
Imports System.Reflection
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Documents.Invoices
Public MustInherit Class InvoiceItem
    Inherits DocumentItemBase

    Public Shared ReadOnly Property ItemText(ID As Integer) As String
        Get
            Using cmdSQL As New SQLCommand
                Try
                    ' Matches on the view's ID column, so the ID must be a row ID of that view.
                    cmdSQL.CommandText = "SELECT FullItemName FROM v_DOKLADY_Polozky_Vydej with (nolock) WHERE ID=" & ID
                    Return cmdSQL.ScalarString
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod())
                    Return ""
                End Try
            End Using
        End Get
    End Property

End Class
End Namespace
