Imports System.Reflection
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Documents.Invoices.Issued
''' <summary>
''' Shared accessors, keyed by item ID, that each read or write one column of an issued invoice
''' item: most columns are in DOKLADY_Polozky, and the chained-items flag is in
''' DOKLADY_Polozky_CustomInfo. The class keeps no state of its own, so every call makes its own
''' database round trip. Integer getters use -1 as their fallback value. IDCatalogItem chains two
''' lookups, first the item's product and then that product's catalog item.
''' </summary>
Public Class InvoiceItem
    Inherits Invoices.InvoiceItem

    Public Shared Property IDDoklad(ID As Integer) As Integer
        Get
            ' The integer ID is concatenated straight into the SQL text; with (nolock) reads
            ' without shared locks, so it can return uncommitted values.
            Using CmdSQL As New SQLCommand("SELECT ID_Doklad FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID)
                ' -1 is the fallback handed to ScalarInt32, matching the other getters.
                Return CmdSQL.ScalarInt32(-1)
            End Using
        End Get
        Set(value As Integer)
            ' Rewriting ID_Doklad moves the item to another document.
            Using CmdSQL As New SQLCommand("UPDATE DOKLADY_Polozky SET ID_Doklad=" & value & " WHERE ID=" & ID)

                ' The affected-row count is discarded, so an ID with no matching row gives no
                ' signal.
                CmdSQL.ExecuteNonQuery()
            End Using
        End Set
    End Property

    Public Shared ReadOnly Property IDCatalogItem(ID As Integer) As Integer
        Get
            ' Resolved through ID_Produkt, so the -1 error value from IDCatalogItemProduct is
            ' passed on to the catalog lookup.
            Return Catalogs.Products.CatalogItemProduct.IDCatalogItem(IDCatalogItemProduct(ID))
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other getters here, this one logs errors and returns -1 instead of throwing.
    ''' </summary>
    Public Shared ReadOnly Property IDCatalogItemProduct(ID As Integer) As Integer
        Get
            Try
                Using CmdSQL As New SQLCommand("SELECT ID_Produkt FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID)
                    Return CmdSQL.ScalarInt32(-1)
                End Using
            Catch ex As Exception
                ' The current method is passed along with the exception so the log shows where the
                ' failure came from.
                Logger.LogEx(ex, MethodBase.GetCurrentMethod())
                Return -1
            End Try
        End Get
    End Property

    Public Shared Property IDSkladKarta(ID As Integer) As Integer
        Get
            Using CmdSQL As New SQLCommand("SELECT ID_SkladKarta FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID)
                Return CmdSQL.ScalarInt32(-1)
            End Using
        End Get
        Set(value As Integer)
            ' Like the IDDoklad setter, this writes the value as given, with no check that the
            ' stock card exists.
            Using CmdSQL As New SQLCommand("UPDATE DOKLADY_Polozky SET ID_SkladKarta=" & value & " WHERE ID=" & ID)
                CmdSQL.ExecuteNonQuery()
            End Using
        End Set
    End Property

    Public Shared ReadOnly Property IDMernaJednotka(ID As Integer) As Integer
        Get
            ' Reads through the generic DBValue_Integer helper instead of a hand-built query, with
            ' -1 as its default.
            Return Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Polozky, "ID_MJednotka", -1, False)
        End Get
    End Property

    Public Shared Property AlreadyAddedChainedItems(ID As Integer) As Boolean
        Get
            ' Stored in DOKLADY_Polozky_CustomInfo under the item ID rather than in
            ' DOKLADY_Polozky. Defaults to False.
            Return Database.Values.DBValue_Boolean(ID, Database.TablesForValues.DOKLADY_Polozky_CustomInfo, "AlreadyAddedChainedItems", False)
        End Get
        Set(value As Boolean)
            ' Assigns through the same helper with the same table, column and default as the
            ' getter.
            Database.Values.DBValue_Boolean(ID, Database.TablesForValues.DOKLADY_Polozky_CustomInfo, "AlreadyAddedChainedItems", False) = value
        End Set
    End Property
End Class
End Namespace
