Imports Ixleza.ElvaLia.SQLClient

Namespace Documents.DeliveryNotes

Public Class DeliveryNoteItemBase

#Region "Stuff for Item Vydej Polozka"
    Public Shared ReadOnly Property ItemText(ByVal ID As Integer) As String
        Get
            Using oSQL As New SQLCommand
                Try
                    ' Reads the item's display name from the v_DOKLADY_Polozky_Vydej view; any
                    ' failure is logged and yields an empty string.
                    oSQL.CommandText = "SELECT FullItemName FROM v_DOKLADY_Polozky_Vydej with (nolock) WHERE ID=" & ID
                    Return oSQL.ScalarString
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return ""
                End Try
            End Using
        End Get
    End Property
    Public Shared ReadOnly Property IDSkladovyDoklad(ByVal ID As Integer) As Integer
        Get
            ' Reads ID_Prijemka of the item row, returning -1 when it is NULL, 0 or cannot be
            ' read.
            Return Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Polozky, "ID_Prijemka", -1, True)
        End Get
    End Property
#End Region

End Class

End Namespace
