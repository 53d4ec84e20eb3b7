' Supplies per-item lookups on OBJEDNAVKY_Polozky rows by item ID; the supplier OrderItem inherits
' them, and BackOrders uses them for its log lines. Each shared property runs its own query, logs
' any exception and returns "---" or -1 instead of throwing.
Option Explicit On
Option Strict On

Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Partners
Imports Ixleza.ERP.Partners.Suppliers
Imports Ixleza.ERP.Documents.Internal
Imports Ixleza.ERP.Catalogs
Imports Ixleza.ERP.Catalogs.Products
Imports Ixleza.ERP.Catalogs.Items
Imports Ixleza.ERP.Documents.Orders.Supplier


Namespace Documents.Orders

    Public MustInherit Class OrderItemBase
        Inherits DocumentItemBase


#Region "Properties"


        Public Shared ReadOnly Property [Text](ID As Integer) As String
            Get
                Try
                    Using SC As New SQLCommand
                        ' The text comes from dbo.fn_OrderItemText, with "" passed to ScalarString
                        ' as its default; an exception gives "---".
                        SC.CommandText = "SELECT dbo.fn_OrderItemText(" & ID & ")"
                        Return SC.ScalarString("")
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                    Return "---"
                End Try
            End Get
        End Property

        ''' <summary>
        ''' vraci ID objednavky
        ''' </summary>
        Public Shared ReadOnly Property IDObjednavka(ID As Integer) As Integer
            Get
                Using SC As New SQLCommand
                    Try
                        SC.CommandText = "SELECT ID_Objednavka FROM OBJEDNAVKY_Polozky with (nolock) WHERE ID=" & ID
                        ' A missing row and a stored 0 both map to -1 through the 0 default, but a
                        ' negative stored value is returned unchanged because only 0 is tested.
                        Dim rtn As Integer = SC.ScalarInt32(0)
                        If rtn = 0 Then
                            rtn = -1
                        End If
                        Return rtn
                    Catch ex As Exception
                        Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                        Return -1
                    End Try
                End Using
            End Get
        End Property


        ''' <summary>
        ''' Identifikator skupiny produktu
        ''' </summary>
        Public Shared ReadOnly Property IDSkupina(ID As Integer) As Integer
            Get
                Using SC As New SQLCommand
                    Try
                        SC.CommandText = "SELECT ID_Produkt FROM OBJEDNAVKY_Polozky with (nolock) WHERE ID=" & ID
                        ' The item's product ID, or 0 when ScalarInt32 falls back, is handed to
                        ' CatalogItemProduct.IDCatalogItem, so the result comes from that lookup
                        ' rather than from this row. This code itself returns -1 only on an
                        ' exception.
                        Return Products.CatalogItemProduct.IDCatalogItem(SC.ScalarInt32(0))
                    Catch ex As Exception
                        Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod())
                        Return -1
                    End Try
                End Using
            End Get
        End Property


#End Region

    End Class


End Namespace
