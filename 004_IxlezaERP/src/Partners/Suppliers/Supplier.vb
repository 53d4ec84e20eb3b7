Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports NSCore.Extensions
Imports Ixleza.ERP.SQLTable
Imports Ixleza.ERP.SQLColumn
Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Documents
Imports Ixleza.ERP.Documents.OnstockCards
Imports Ixleza.ERP.Documents.PurchaseDocuments
Imports Ixleza.ERP.Documents.BasicDocuments
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Config.Global
Imports Ixleza.ERP.Errors

Namespace Partners.Suppliers
    Public Class Supplier
        Inherits Partners.Partner


        ''' <summary>
        ''' Price lookups from a supplier's price list, reached through the product-to-supplier
        ''' cross table.
        ''' </summary>
        Public Class Cenik

            ''' <summary>
            ''' Vrátí cenu za produkt, pokud existuje, a to dle konfigurace dodavatele pro používaní URL a výrobce odlišující ceník
            ''' </summary>
            ''' <param name="IDSkupina"></param>
            ''' <param name="IDDodavatel"></param>
            ''' <returns></returns>
            Public Shared ReadOnly Property Cena(ByVal IDSkupina As Int32, ByVal IDDodavatel As Int32) As Double
                Get
                    Using SQL As New SQLCommand
                        Try
                            ' These per-supplier flags decide whether the join also matches on
                            ' brand and prefix. When both are off, the foreign code alone pairs
                            ' cross rows with price-list rows.
                            Dim UsePrefix = Supplier.UsePrefixResolution(IDDodavatel)
                            Dim UseBrand = Supplier.UseBrandResolution(IDDodavatel)

                            ' Cross rows with Is_True sort first, so the preferred mapping
                            ' supplies the returned price when several match. Only Cena is used as
                            ' the result.
                            SQL.CommandText = "
Select  
        SYSTEM_Kontakty_Cenik.Cena, 
						SYSTEM_Kontakty_Cenik.ID_Mena, 
						SYSTEM_Kontakty_Cenik.Mena FROM
				SYSTEM_Kontakty_Cross With (nolock) 
						INNER JOIN 
						SYSTEM_Kontakty_Cenik With (nolock)  
						On	SYSTEM_Kontakty_Cross.Cizi_Kod = SYSTEM_Kontakty_Cenik.Cizi_Kod 
							" & IIf(UseBrand, " And SYSTEM_Kontakty_Cenik.Znacka = SYSTEM_Kontakty_Cross.Znacka ", "").ToString & "
							" & IIf(UsePrefix, " And SYSTEM_Kontakty_Cenik.Prefix = SYSTEM_Kontakty_Cross.Prefix ", "").ToString & "
WHERE   SYSTEM_Kontakty_Cross.ID_Produkt=" & IDSkupina & " And     
                SYSTEM_Kontakty_Cross.ID_Kontakt=" & IDDodavatel & " And     
                SYSTEM_Kontakty_Cenik.ID_Kontakt=" & IDDodavatel & " 
ORDER BY		SYSTEM_Kontakty_Cross.Is_True Desc       "

                            Return SQL.ScalarDouble
                        Catch ex As Exception
                            Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                            ' An error returns 0, the same value a missing price gives.
                            Return 0R
                        End Try
                    End Using
                End Get
            End Property
        End Class
        ''' <summary>
        ''' Returns the Supplier's short
        ''' </summary>
        ''' <param name="ID">ID of the supplier(contact)</param>
        ''' <returns></returns>
        Public Shared ReadOnly Property SupplierShort(ByVal ID As Integer) As String
            Get
                ' Unlike Cenik.Cena, errors here are not caught.
                Using SQL As New SQLCommand("SELECT JeDodavatel_Zkratka from SYSTEM_Kontakty with (nolock) where ID=" & ID)
                    Return SQL.ScalarString.Trim
                End Using
            End Get
        End Property

        ''' <summary>
        ''' Returns suplier's shortcode which is to be used in e-shop
        ''' </summary>
        ''' <param name="ID">ID of contact</param>
        ''' <returns></returns>
        Public Shared ReadOnly Property SupplierShortEshop(ByVal ID As Integer) As String
            Get
                Using SQL As New SQLCommand("SELECT JeDodavatel_ZkratkaEshop from SYSTEM_Kontakty with (nolock) where ID=" & ID)
                    Return SQL.ScalarString.Trim
                End Using
            End Get
        End Property


        ''' <summary>
        ''' Returns the value, if the Supplier is using Brands(Manufacturers) als main value filter in Supllier prices renewals, otherwise FALSE is returned
        ''' </summary>
        ''' <param name="IDPartner">ID of the supplier(contact)</param>
        Public Shared ReadOnly Property UseBrandResolution(ByVal IDPartner As Integer) As Boolean
            Get
                Return Database.Values.DBValue_Boolean(IDPartner, TablesForValues.SYSTEM_Kontakty, "Dodavatel_PouzivatVyrobce", False)
            End Get
        End Property

        ''' <summary>
        '''Returns the value, if the Supplier is using the SupplierPrefix in Supplier prices renewals, otherwise FALSE is returned
        ''' </summary>
        ''' <param name="IDPartner">ID of the supplier(contact)</param>
        Public Shared ReadOnly Property UsePrefixResolution(ByVal IDPartner As Integer) As Boolean
            Get
                Return Database.Values.DBValue_Boolean(IDPartner, TablesForValues.SYSTEM_Kontakty, "Dodavatel_PouzivatPrefix", False)
            End Get
        End Property

        ''' <summary>
        ''' Returns the ID of currency, in which numbers in columns KonecnaCenaBezDPH are to be read
        ''' </summary>
        ''' <param name="IDPartner"></param>
        Public Shared Property IDCurrencyPriceList(ByVal IDPartner As Integer) As Integer
            Get
                Using SQL As New SQLCommand
                    SQL.CommandText = "SELECT ID_MenaCenik FROM SYSTEM_Kontakty with (nolock) where ID=" & IDPartner
                    Dim result As Integer = SQL.ScalarInt32(0)
                    ' Values below 1, such as an unset column, fall back to the system currency.
                    ' An unset price-list currency therefore reads as the system currency.
                    If result < 1 Then
                        result = Currencies.Currency.O.SystemCurrrency
                    End If
                    Return result
                End Using
            End Get
            Set(ByVal Value As Integer)
                Using SQL As New SQLCommand
                    ' The value is stored as given. Storing 0 makes the getter report the system
                    ' currency again.
                    SQL.CommandText = "UPDATE SYSTEM_Kontakty SET ID_MenaCenik=" & Value & " where ID=" & IDPartner
                    SQL.ExecuteNonQuery()
                End Using
            End Set
        End Property
    End Class

End Namespace
