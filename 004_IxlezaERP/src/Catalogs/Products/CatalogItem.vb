' Provides shared, ID-keyed accessors over SKLAD_Produkty and SKLAD_Produkty_Bonusy, with no
' object state kept between calls. Each getter runs a SELECT for the given ID, and each setter
' writes an UPDATE. VAT and Nazev first pass the ID through CatalogItemProduct.IDCatalogItem, so
' they work on the resolved row. Most failures are logged and turned into a fallback value or a
' no-op, so callers do not see a failed write. The getters of BrandName, Nazev and Nazev2 have no
' handler and let exceptions through.
Imports Ixleza.ERP.Accounting
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Database
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Utils = Ixleza.ElvaLia.SQLClient.Utils

Namespace Catalogs.Products
Public Class CatalogItem
    Inherits CatalogItemBase

#Region " Product Info Properties "

    ''' <summary>
    ''' Unlike VAT and Nazev, the ID is used as given and is not resolved through
    ''' CatalogItemProduct.IDCatalogItem; the returned name has surrounding spaces trimmed.
    ''' </summary>
    Public Shared Property BrandName(ByVal ID As Integer) As String
        Get
            Dim Brand As String

            Using SQL As New SQLCommand("SELECT Tecdoc_BrandName FROM SKLAD_Produkty with (nolock) where ID=" & ID)
                Brand = SQL.ScalarString.Trim
            End Using
            Return Brand
        End Get
        Set(ByVal Value As String)
            Try
                ' The value is passed through CorrectSQLString with 80 before being quoted into
                ' the statement, and the write goes to the MAIN connection.
                Using SQL As New SQLCommand("UPDATE SKLAD_Produkty SET Tecdoc_BrandName='" & Utils.Strings.CorrectSQLString(Value, 80) & "' where ID=" & ID)
                    SQL.ExecuteNonQuery(SQLCommand.Connections.MAIN)
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Set
    End Property

    Public Shared Property IDUnitBase(ByVal ID As Integer) As Integer
        Get
            Try
                Using _sql As New SQLCommand("SELECT ID_MJ_Zakladni FROM SKLAD_Produkty with (nolock) where ID=" & ID)
                    Dim _res As Integer = _sql.ScalarInt32(0)
                    ' A stored value below 1 falls back to the configured
                    ' KartaProduktuMerneJednotky. So does the 0 passed to ScalarInt32 as its
                    ' default, and the same fallback is returned when the query throws.
                    If _res < 1 Then Return Configuration(Of Config.Global.Products.General).O.KartaProduktuMerneJednotky
                    Return _res
                End Using
            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return Configuration(Of Config.Global.Products.General).O.KartaProduktuMerneJednotky
            End Try
        End Get
        Set(ByVal Value As Integer)
            Try
                ' Calls ExecuteNonQuery without a connection argument, unlike BrandName and VAT,
                ' which name MAIN.
                Using SQL As New SQLCommand("UPDATE SKLAD_Produkty SET ID_MJ_Zakladni=" & Value & " WHERE ID=" & ID)
                    SQL.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Same lookup and fallback rules as IDUnitBase, applied to ID_MJ_Prodejni; there is no setter.
    ''' </summary>
    Public Shared ReadOnly Property IDUnitSell(ByVal ID As Integer) As Integer
        Get
            Try
                Using _sql As New SQLCommand("SELECT ID_MJ_Prodejni FROM SKLAD_Produkty with (nolock) where ID=" & ID)
                    Dim _res As Integer = _sql.ScalarInt32(0)
                    If _res < 1 Then Return Configuration(Of Config.Global.Products.General).O.KartaProduktuMerneJednotky
                    Return _res
                End Using
            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return Configuration(Of Config.Global.Products.General).O.KartaProduktuMerneJednotky
            End Try
        End Get
    End Property

    Public Shared Property VAT(ByVal IDCatalogItem As Integer, ByVal IDBranch As Integer) As VATRate
        Get
            Dim Data As New VATRate

            Try
                Using _sql As New SQLCommand("SELECT ID_SazbaDPH FROM SKLAD_Produkty with (nolock) where ID=" & CatalogItemProduct.IDCatalogItem(IDCatalogItem))
                    Dim _ID As Integer = _sql.ScalarInt32()
                    ' A non-positive ID_SazbaDPH, or an error, returns the VATRate as freshly
                    ' constructed, with neither IDSazba nor Sazba set here. Otherwise Sazba is
                    ' looked up for the given branch.
                    If _ID > 0 Then
                        Data.IDSazba = _ID
                        Data.Sazba = VATRate.GetDPHValue(_ID, IDBranch)
                    End If
                End Using
            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

            Return Data
        End Get
        Set(ByVal Value As VATRate)
            Try
                ' Like the getter, the ID is first resolved through
                ' CatalogItemProduct.IDCatalogItem.
                Using SQL As New SQLCommand("UPDATE SKLAD_Produkty SET ID_SazbaDPH=" & Value.IDSazba & "  where ID=" & CatalogItemProduct.IDCatalogItem(IDCatalogItem))
                    SQL.ExecuteNonQuery(SQLCommand.Connections.MAIN)
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

        End Set
    End Property

    Public Shared ReadOnly Property Nazev(ByVal IDSkupina As Integer) As String
        Get
            ' Shortcut that leaves out the sortiment part and appends Nazev_2.
            Return Nazev(IDSkupina, False, True)
        End Get
    End Property

    Public Shared ReadOnly Property Nazev(ByVal IDSkupina As Integer, ByVal ZobrazitSortiment As Boolean, ByVal ZobrazitNazev2 As Boolean) As String
        Get
            ' The parameter is overwritten with the resolved ID, so both the ID_Nazev lookup and
            ' the Nazev2 call below use the resolved row.
            IDSkupina = CatalogItemProduct.IDCatalogItem(IDSkupina)
            Dim IDNazev As Integer

            Using SQL As New SQLCommand With {.CommandText = "SELECT ID_Nazev FROM SKLAD_Produkty with (nolock) where ID=" & IDSkupina}
                IDNazev = SQL.ScalarInt32(0)
            End Using
            ' Joins the Names text and Nazev_2 with one space and trims the result, so an empty
            ' second part leaves no trailing space; for example, name "A" with an empty Nazev_2
            ' gives "A", not "A ".
            Return String.Concat(Names.Nazev(IDNazev, ZobrazitSortiment), " ", If(ZobrazitNazev2 = True, Nazev2(IDSkupina), "")).Trim
        End Get
    End Property

    Public Shared ReadOnly Property Nazev2(ByVal IDSkupina As Integer) As String
        Get
            Dim Nazev_2 As String

            Using SQL As New SQLCommand
                ' Reads the row with exactly the given ID, without resolving it through
                ' CatalogItemProduct.IDCatalogItem.
                SQL.CommandText = "SELECT Nazev_2 FROM SKLAD_Produkty with (nolock) where ID=" & IDSkupina
                Nazev_2 = SQL.ScalarString()
            End Using

            Return Nazev_2
        End Get
    End Property

#End Region

#Region " Product Group Points Portions for Members / Customers "

    Public Shared Property BonusOutPoints(ByVal ID_Skupina As Integer) As Double
        Get
            Using SQL As New SQLCommand
                Try
                    ' Returns the 0.0 default given to ScalarDouble, and also 0.0 when the query
                    ' throws, so a zero does not tell an unset value from an error.
                    SQL.CommandText = "Select BonusHodnotaProdej FROM SKLAD_Produkty_Bonusy with (nolock) WHERE ID_Skupina=" & ID_Skupina
                    Return SQL.ScalarDouble(0.0)
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0.0
                End Try
            End Using
        End Get
        Set(ByVal value As Double)
            Using SQL As New SQLCommand
                Try
                    SQL.CommandText = "Select Count(ID) FROM SKLAD_Produkty_Bonusy With (nolock) WHERE ID_Skupina=" & ID_Skupina
                    ' A bonus row is updated in place only when exactly one exists for the group.
                    ' With zero rows, or more than one, Table.AddRow creates a new row, and its ID
                    ' is then used to set ID_Skupina and the value.
                    If SQL.ScalarInt32(0) = 1 Then
                        SQL.CommandText = "UPDATE SKLAD_Produkty_Bonusy " &
                                          "Set BonusHodnotaProdej=" & Utils.Numeric.ToSQLFormat(value) &
                                          " WHERE ID_Skupina=" & ID_Skupina
                    Else
                        ' The new row gets only ID_Skupina and this one value here; its other
                        ' columns, including BonusOutPrice, keep whatever Table.AddRow left in
                        ' them.
                        Dim _ID As Integer = CType(Table.AddRow("SKLAD_Produkty_Bonusy"), Integer)
                        SQL.CommandText = "UPDATE SKLAD_Produkty_Bonusy " &
                                          "Set ID_Skupina=" & ID_Skupina & ", " &
                                               "BonusHodnotaProdej=" & Utils.Numeric.ToSQLFormat(value) &
                                          " WHERE ID=" & _ID
                    End If

                    ' The same SQLCommand runs the count query and then the chosen UPDATE; any
                    ' error is logged and not rethrown.
                    SQL.ExecuteNonQuery()
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try
            End Using
        End Set
    End Property

    ''' <summary>
    ''' Mirrors BonusOutPoints for the BonusOutPrice column, with the same zero fallback and the
    ''' same exactly-one-row update rule.
    ''' </summary>
    Public Shared Property BonusOutPrice(ByVal ID_Skupina As Integer) As Double
        Get
            Using SQL As New SQLCommand
                Try
                    SQL.CommandText = "Select BonusOutPrice FROM SKLAD_Produkty_Bonusy with (nolock) WHERE ID_Skupina=" & ID_Skupina
                    Return SQL.ScalarDouble(0.0)
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0.0
                End Try
            End Using
        End Get
        Set(ByVal value As Double)
            Using SQL As New SQLCommand
                Try
                    SQL.CommandText = "Select Count(ID) FROM SKLAD_Produkty_Bonusy With (nolock) WHERE ID_Skupina=" & ID_Skupina
                    If SQL.ScalarInt32(0) = 1 Then
                        SQL.CommandText = "UPDATE SKLAD_Produkty_Bonusy " &
                                          "Set BonusOutPrice=" & Utils.Numeric.ToSQLFormat(value) &
                                          " WHERE ID_Skupina=" & ID_Skupina
                    Else
                        Dim _ID As Integer = CType(Table.AddRow("SKLAD_Produkty_Bonusy"), Integer)
                        SQL.CommandText = "UPDATE SKLAD_Produkty_Bonusy " &
                                          "Set ID_Skupina=" & ID_Skupina & ", " &
                                               "BonusOutPrice=" & Utils.Numeric.ToSQLFormat(value) &
                                          " WHERE ID=" & _ID
                    End If

                    SQL.ExecuteNonQuery()
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try
            End Using
        End Set
    End Property

    Public Shared ReadOnly Property HasBonusPurchasePriceSetting(ByVal IDSkupina As Integer) As Boolean
        Get
            ' Both values must be positive.
            Dim _BonusOutPoints As Double = BonusOutPoints(IDSkupina)
            Dim _BonusOutPrice As Double = BonusOutPrice(IDSkupina)

            ' Because both getters fall back to 0.0 on a missing value or an error, either case
            ' yields False.
            If _BonusOutPoints > 0 And _BonusOutPrice > 0.0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

#End Region

End Class

End Namespace
