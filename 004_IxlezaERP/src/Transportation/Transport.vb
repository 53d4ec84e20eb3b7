' Reads and writes transport-service settings kept in the DOPRAVA_* tables, and works out for a
' customer which services and payment methods are offered and what each costs. Most members are
' shared one-query lookups: they build SQL text, run it through SQLCommand, log any exception
' through Logger.LogEx and return a fallback such as -1, "" or False. The main path starts in the
' CustomerTransportConfiguration constructor. It resolves branch, country and payment type,
' selects eligible service IDs, and hands them to TransportConfigurations, which builds Transport
' objects with their TransportPayment entries; FillAdditionalCosts then attaches TransportCosts
' price lines to those payments. The nested CzechPost classes pad and cut text fields and compute
' modulo-11 check digits for parcel barcodes.
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Partners
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports System.Reflection

Namespace Transportation

    Public Class TransportService

        ''' <summary>
        ''' Looks up NazevDopravy of one DOPRAVA_CIS_SkupinyDoprav row. The shared Transport.Name
        ''' further down does the same lookup against DOPRAVA_CIS_SeznamDoprav, so the two are not
        ''' interchangeable even though they share a name.
        ''' </summary>
        Public Shared ReadOnly Property Name(ByVal ID As Integer) As String
            Get
                Try
                    ' IDs below 1 never reach the database and get the translated placeholder text
                    ' instead, so callers can pass -1 for "no service" and still get a displayable
                    ' string.
                    If ID < 1 Then Return Culture.Translation.Translator.TranslateObject("(není nastaveno)")
                    Using SQL As New SQLCommand("SELECT NazevDopravy FROM DOPRAVA_CIS_SkupinyDoprav with (nolock) where ID=" & ID)
                        Return SQL.ScalarString.Trim
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    ' A failed lookup yields the literal marker "[ERR]" rather than an empty
                    ' string, so a screen shows the failure instead of a blank name.
                    Return "[ERR]"
                End Try
            End Get
        End Property

        ''' <summary>
        ''' The getter lists the payment methods a transport service accepts: its explicit rows in
        ''' DOPRAVA_CIS_SkupinyDoprav_PaymentsSupported plus its default cash and default
        ''' wire-transfer payments. The setter replaces only the explicit rows and leaves the
        ''' default columns alone, so a read right after a save can still return a default that was
        ''' not in the saved list.
        ''' </summary>
        Public Shared Property SupportedPayments(ByVal IDTransport As Integer) As List(Of Payments.PaymentMethods)
            Get
                Dim IDPayments As List(Of Integer)
                Dim PaymentMethods As New List(Of Payments.PaymentMethods)
                Try
                    Using SQL As New SQLCommand()
                        ' UNION removes duplicates across the three selects, so a default payment
                        ' that is also listed explicitly comes back once. A NULL default becomes
                        ' -1, so a service lacking either default adds -1 to the result; unlike
                        ' TransportConfigurations, this getter does not filter -1 out.
                        SQL.CommandText = "SELECT     " &
                                "IDPayment " &
                            "FROM " &
                                "DOPRAVA_CIS_SkupinyDoprav_PaymentsSupported with (nolock) " &
                            "WHERE " &
                               "IDTransport=" & IDTransport & " " &
                             "UNION      " &
                                "SELECT     " &
                                    "isnull(IDDefaultPaymentCash,-1) " &
                                "FROM " &
                                    "DOPRAVA_CIS_SkupinyDoprav with (nolock) " &
                                "WHERE " &
                                    "ID = " & IDTransport & " UNION      " &
                                "SELECT     " &
                                    "isnull(IDDefaultPaymentWireTransfer,-1) " &
                                "FROM " &
                                    "DOPRAVA_CIS_SkupinyDoprav with (nolock) " &
                                "WHERE " &
                                    "ID = " & IDTransport
                        ' ExecuteList is given IDPayment, the column name of the first select,
                        ' which SQL Server also uses as the column name of the whole UNION result.
                        IDPayments = SQL.ExecuteList("IDPayment")
                        For Each item As Integer In IDPayments
                            ' The Contains check is a second duplicate guard over the UNION; each
                            ' Integer is converted to the PaymentMethods enum as it is added.
                            If Not PaymentMethods.Contains(item) Then PaymentMethods.Add(item)
                        Next
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                End Try
                ' After an exception the list built so far is returned, which is empty when the
                ' query itself failed, so a caller cannot tell a failure from a service with no
                ' payments except through the log.
                Return PaymentMethods
            End Get
            Set(value As List(Of Payments.PaymentMethods))
                Try
                    ' The command starts as a DELETE of every explicit payment row of this
                    ' service. ExecuteList runs it once, then INSERT statements are appended to
                    ' the same CommandText, so the batch sent at the end deletes again and inserts
                    ' the new set in a single command.
                    Using SQL As New SQLCommand("DELETE DOPRAVA_CIS_SkupinyDoprav_PaymentsSupported WHERE IDTransport=" & IDTransport)
                        SQL.ExecuteList("IDPayment")
                        For Each paymentMethod As Payments.PaymentMethods In value
                            ' One INSERT ... SELECT per method, each on a new line, storing the
                            ' enum's numeric value through CInt. An empty list leaves only the
                            ' DELETE, clearing the service's explicit payments. A Nothing value
                            ' throws at the loop and is logged, after the first DELETE has already
                            ' run.
                            SQL.CommandText &= vbCrLf & " INSERT INTO DOPRAVA_CIS_SkupinyDoprav_PaymentsSupported (IDTransport, IDPayment) SELECT " & IDTransport & ", " & CInt(paymentMethod) & " "
                        Next
                        SQL.ExecuteNonQuery(3)
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Builds a display label "(key) name" for a pickup place. The pickup type selects the
        ''' branch table and the column used as key: upper-cased country, BranchID, ZIPCode or
        ''' Number. Types with no branch table, such as Standard, fall to Case Else and return ""
        ''' without a query.
        ''' </summary>
        Public Shared Function PickupPlaceName(ByVal PickupType As Entities.TransportMethodItem.Types, ByVal PickupPlaceID As Integer) As String
            Try
                Using SQL As New SQLCommand()
                    Select Case PickupType
                        Case Entities.TransportMethodItem.Types.Zasilkovna
                            SQL.CommandText = "SELECT '(' + UPPER(Country) + ') ' + Name as PickupName from DOPRAVA_CIS_Zasilkovna_Branches with (nolock) where ID = " & PickupPlaceID & " "
                        Case Entities.TransportMethodItem.Types.PPL
                            ' CONCAT converts BranchID to text, so the following '+' is string
                            ' concatenation whatever the column's type; the DPD query uses
                            ' BranchID directly.
                            SQL.CommandText = "SELECT '(' + CONCAT(BranchID,'') + ') ' + Name as PickupName from DOPRAVA_CIS_PPL_Branches with (nolock) where ID = " & PickupPlaceID & "  "
                        Case Entities.TransportMethodItem.Types.DPD
                            SQL.CommandText = "SELECT '(' + BranchID + ') ' + Name as PickupName from DOPRAVA_CIS_DPD_Branches with (nolock) where ID = " & PickupPlaceID & " "
                        Case Entities.TransportMethodItem.Types.Balikovna
                            SQL.CommandText = "SELECT '(' + ZIPCode + ') ' + Name as PickupName from DOPRAVA_CIS_Balikovna_Branches with (nolock) where ID = " & PickupPlaceID & " "
                        Case Entities.TransportMethodItem.Types.PersonalPick
                            SQL.CommandText = "SELECT '(' + Number + ') ' + Nazev as PickupName FROM PROVOZOVNY_CIS_Strediska with (nolock) WHERE ID = " & PickupPlaceID & " "
                        Case Else
                            SQL.CommandText = ""
                    End Select
                    ' The empty CommandText set by Case Else is the signal to skip the query and
                    ' return "".
                    If SQL.CommandText.Length > 0 Then Return SQL.ScalarString.Trim Else Return ""
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' PackingListGenerate flag of a transport service. Any exception is logged and reads as
        ''' False, so packing-list generation is treated as off rather than raising.
        ''' </summary>
        Public Shared ReadOnly Property PackingListGenerate(ByVal IDDoprava As Integer) As Boolean
            Get
                Using SQL As New SQLCommand
                    Try
                        SQL.CommandText = "SELECT PackingListGenerate from DOPRAVA_CIS_SkupinyDoprav with (nolock) where ID=" & IDDoprava
                        Return SQL.ScalarBoolean
                    Catch ex As Exception
                        Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        Return False
                    End Try
                End Using
            End Get
        End Property

        ''' <summary>
        ''' PackingListPrint flag, read the same way as PackingListGenerate; errors are logged and
        ''' read as False.
        ''' </summary>
        Public Shared ReadOnly Property PackingListPrint(ByVal IDDoprava As Integer) As Boolean
            Get
                Using SQL As New SQLCommand
                    Try
                        SQL.CommandText = "SELECT PackingListPrint from DOPRAVA_CIS_SkupinyDoprav with (nolock) where ID=" & IDDoprava
                        Return SQL.ScalarBoolean
                    Catch ex As Exception
                        Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        Return False
                    End Try
                End Using
            End Get
        End Property

        ''' <summary>
        ''' WeightLimit of a transport service as a Double. An exception gives 0.0, so a caller
        ''' cannot tell a failed read from a stored zero without the log.
        ''' </summary>
        Public Shared ReadOnly Property DeliveryWeightLimit(ByVal ID As Integer) As Double
            Get
                Using SQL As New SQLCommand()
                    Try
                        SQL.CommandText = "SELECT WeightLimit FROM DOPRAVA_CIS_SkupinyDoprav with (nolock) where ID=" & ID
                        Return SQL.ScalarDouble
                    Catch ex As Exception
                        Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        Return 0.0#
                    End Try
                End Using
            End Get
        End Property

        ''' <summary>
        ''' AvgCosts of a transport service; as in DeliveryWeightLimit, an exception is logged and
        ''' gives 0.0.
        ''' </summary>
        Public Shared ReadOnly Property DeliveryAvgCost(ByVal ID As Integer) As Double
            Get
                Using SQL As New SQLCommand()
                    Try
                        SQL.CommandText = "SELECT AvgCosts FROM DOPRAVA_CIS_SkupinyDoprav with (nolock) where ID=" & ID
                        Return SQL.ScalarDouble
                    Catch ex As Exception
                        Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        Return 0.0#
                    End Try
                End Using
            End Get
        End Property

        ''' <summary>
        ''' Pickup type of a transport service, falling back to Standard at three levels: NULL in
        ''' SQL through isnull, the value handed to ScalarInt32, and any stored value of zero or
        ''' less. An exception also gives Standard.
        ''' </summary>
        Public Shared ReadOnly Property PickupType(ByVal TransportServiceID As Integer) As Entities.TransportMethodItem.Types
            Get
                Using SQL As New SQLCommand
                    Try
                        ' The numeric value of Standard is written into the SQL text, so a NULL
                        ' PickupTypeID already arrives as Standard.
                        SQL.CommandText = "SELECT isnull(PickupTypeID, " & CInt(Entities.TransportMethodItem.Types.Standard) & ") FROM DOPRAVA_CIS_SkupinyDoprav with (nolock) where ID=" & TransportServiceID
                        Dim PickupTypeValue As Integer = SQL.ScalarInt32(CInt(Entities.TransportMethodItem.Types.Standard))
                        ' Example: a stored 0 or -1 becomes Standard; a stored 3 is returned
                        ' unchanged and converted to the Types enum, whether or not 3 is a defined
                        ' member.
                        Return If(PickupTypeValue <= 0, CInt(Entities.TransportMethodItem.Types.Standard), PickupTypeValue)
                    Catch ex As Exception
                        Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        Return Entities.TransportMethodItem.Types.Standard
                    End Try
                End Using
            End Get
        End Property

        ''' <summary>
        ''' Reads the first-packing-label settings of one transport service and combines them with
        ''' ParentSettings in a FirstPackingLabelInfo. NULL columns come back as -1, -1 and "", so
        ''' the constructor receives those values instead of DBNull. With no row, or on any
        ''' exception, the constructor that takes only ParentSettings is used.
        ''' </summary>
        Public Shared Function GetFirstPackingLabelInfo(ByVal ID As Integer, ByVal ParentSettings As FirstPackingLabelInfo) As FirstPackingLabelInfo
            Using SQL As New SQLCommand
                Try

                    SQL.CommandText = "
	SELECT		isnull(EnablePrintFirstPackingLabel, -1)			Enabled, 
				isnull(FirstPackingLabelPrintReport, -1)			PrintReportID, 
				isnull(FirstPackingLabelVirtualPrinter, '')			VirtualPrinter 
	FROM		DOPRAVA_CIS_SkupinyDoprav		with (nolock) 
	WHERE		ID = " & ID
                    ' Read moves to the first row; when the ID has no row it is False and only
                    ' ParentSettings is passed on.
                    If SQL.Read Then
                        Return New FirstPackingLabelInfo(SQL.Reader("Enabled").ToString.ToInt32, SQL.Reader("PrintReportID").ToString.ToInt32, SQL.Reader("VirtualPrinter").ToString.Trim, ParentSettings)
                    Else
                        Return New FirstPackingLabelInfo(ParentSettings)
                    End If
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return New FirstPackingLabelInfo(ParentSettings)
                End Try
            End Using
        End Function

        ''' <summary>
        ''' ExternalID of a transport service; exceptions are logged and give -1.
        ''' </summary>
        Public Shared ReadOnly Property ExtIDDopravy(ByVal ID As Integer) As Integer
            Get
                Using SQL As New SQLCommand()
                    Try
                        SQL.CommandText = "SELECT ExternalID FROM DOPRAVA_CIS_SkupinyDoprav with (nolock) where ID=" & ID
                        Return SQL.ScalarInt32(0)
                    Catch ex As Exception
                        Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        Return -1
                    End Try
                End Using
            End Get
        End Property

        ''' <summary>
        ''' Parent groups containing a transport service, from the link table
        ''' DOPRAVA_TransportServiceInTransportParentGroup.
        ''' GetTransportServicesForTransportParentGroup reads the same table in the other direction.
        ''' Errors give an empty list, the same result as having no membership.
        ''' </summary>
        Public Shared Function GetTransportParentGroupsForTransportService(ByVal TransportServiceID As Integer) As List(Of Integer)
            Using SQL As New SQLCommand()
                Try
                    SQL.CommandText = "SELECT TransportParentGroupID FROM DOPRAVA_TransportServiceInTransportParentGroup with (nolock) WHERE TransportServiceID = " & TransportServiceID
                    Return SQL.ExecuteList("TransportParentGroupID")
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return New List(Of Integer)
                End Try
            End Using
        End Function

        ''' <summary>
        ''' The service IDs linked to one parent group. Unlike the two map-building functions
        ''' further down, this returns the column as read: IDs of zero or less are kept and
        ''' duplicate rows are not removed.
        ''' </summary>
        Public Shared Function GetTransportServicesForTransportParentGroup(ByVal TransportParentGroupID As Integer) As List(Of Integer)
            Using SQL As New SQLCommand()
                Try
                    SQL.CommandText = "SELECT TransportServiceID FROM DOPRAVA_TransportServiceInTransportParentGroup with (nolock) WHERE TransportParentGroupID = " & TransportParentGroupID
                    Return SQL.ExecuteList("TransportServiceID")
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return New List(Of Integer)
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Single-service form of TransportConfigurations: wraps the ID in a one-item list and
        ''' picks its entry from the result. When the ID has no row, or the batch query failed, it
        ''' returns a Transport with ID -1 and a translated placeholder name, so the result is never
        ''' Nothing.
        ''' </summary>
        Public Shared ReadOnly Property TransportConfiguration(ByVal IDTransport As Integer, ByVal WireTransferCustomer As Boolean, ByVal CustomerPreferredPayment As Payments.PaymentMethods) As Transport
            Get
                Dim TransportList As SortedList(Of Integer, Transport) = TransportConfigurations(New List(Of Integer) From {IDTransport}, WireTransferCustomer, CustomerPreferredPayment)
                If TransportList.ContainsKey(IDTransport) Then Return TransportList(IDTransport)
                Return New Transport(-1, Culture.Translation.Translator.TranslateObject("(nenastaveno)"), "")
            End Get
        End Property

        ''' <summary>
        ''' Builds one Transport per requested service ID, with its allowed payments filtered by
        ''' customer kind and a CustomerDefaultPayment chosen. The query returns one row per pair of
        ''' service and payment, so the loop creates each Transport on its first row and adds one
        ''' payment per row. The result is keyed and sorted by service ID; IDs with no row are
        ''' simply absent.
        ''' </summary>
        Public Shared ReadOnly Property TransportConfigurations(ByVal IDsTransport As List(Of Integer), ByVal WireTransferCustomer As Boolean, ByVal CustomerPreferredPayment As Payments.PaymentMethods) As SortedList(Of Integer, Transport)
            Get
                Dim TransportList As New SortedList(Of Integer, Transport)
                ' An empty ID list would produce "IN ()", which is invalid SQL, so an empty map is
                ' returned before any query.
                If IDsTransport.Count = 0 Then Return TransportList
                Try
                    ' Joins the IDs into a comma list for the IN clause. Example: {4, 9, 12} gives
                    ' "4,9,12".
                    Dim IDsList As String = ""
                    For Each itemID As Integer In IDsTransport
                        IDsList &= If(IDsList.Length = 0, itemID.ToString, "," & itemID.ToString)
                    Next
                    Using SQL As New SQLCommand()
                        Dim SQLDataReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                        ' The Platby subquery is the same three-way UNION as SupportedPayments,
                        ' widened to every service and joined on IDTransport. The LEFT JOIN keeps
                        ' a service with no payment rows as one row whose IDPaymentAllowed is -1,
                        ' so that service still gets a Transport, only without payments.
                        SQL.CommandText = " 
	SELECT		Dopravy.ID, 
				CASE WHEN isnull(Dopravy.HideOnEshop,0) = 0 And isnull(Dopravy.Zakazat,0)=0 Then 1 Else 0 End As ShowOnDefault, 
				" & Culture.Translation.SQLTranslator.TSQLDynamic("isnull(Dopravy.NazevDopravy,'')") & " as Nazev, 
				" & Culture.Translation.SQLTranslator.TSQLDynamic("isnull(Dopravy.Popis,'')") & " as Popis, 
				isnull(Dopravy.Uhrada_Hotove,0) as Uhrada_Hotove, 
				isnull(Dopravy.Uhrada_Prevodem,0) as Uhrada_Prevodem, 
				isnull(Dopravy.IDDefaultPaymentCash,-1) as IDDefaultPaymentCash, 
				isnull(Dopravy.IDDefaultPaymentWireTransfer,-1) as IDDefaultPaymentWireTransfer, 
				isnull(PickupTypeID, " & CInt(Entities.TransportMethodItem.Types.Standard) & ") as PickupTypeID, 
				isnull(Platby.IDPayment,-1) as IDPaymentAllowed 
	FROM		DOPRAVA_CIS_SkupinyDoprav Dopravy with (nolock) 
	LEFT JOIN	(	SELECT		IDPayment,IDTransport FROM DOPRAVA_CIS_SkupinyDoprav_PaymentsSupported with (nolock)  
					UNION      
					SELECT     isnull(IDDefaultPaymentCash,-1) as IDPayment, ID as IDTransport FROM DOPRAVA_CIS_SkupinyDoprav with (nolock) 
					UNION      
					SELECT     isnull(IDDefaultPaymentWireTransfer,-1) as IDPayment, ID as IDTransport FROM DOPRAVA_CIS_SkupinyDoprav with (nolock)  
				) Platby ON Platby.IDTransport=Dopravy.ID 
	WHERE		Dopravy.ID in (" & IDsList & ")"
                        SQLDataReader = SQL.ExecuteReader
                        Do While SQLDataReader.Read
                            ' The first row seen for a service creates its Transport with name,
                            ' description and pickup type; later rows with the same ID only add to
                            ' it.
                            Dim IDDoprava As Integer = SQLDataReader("ID")
                            If Not TransportList.ContainsKey(IDDoprava) Then
                                Dim Dopr As New Transport(SQLDataReader("ID"), SQLDataReader("Nazev"), SQLDataReader("Popis"))
                                Dopr.PickupType = SQLDataReader("PickupTypeID")
                                TransportList.Add(IDDoprava, Dopr)
                            End If
                            ' AllowCash, AllowWireTransfer and both default payments repeat on
                            ' every row of a service, so reassigning them per row leaves the same
                            ' values.
                            With TransportList(IDDoprava)
                                ' Uhrada_Hotove goes through CDbl, so a stored 1.0 also counts;
                                ' Uhrada_Prevodem goes through ToInt32. Any value other than 1
                                ' means not allowed.
                                .AllowCash = If(CDbl(SQLDataReader("Uhrada_Hotove").ToString) = 1, True, False)
                                .AllowWireTransfer = If(SQLDataReader("Uhrada_Prevodem").ToString.ToInt32 = 1, True, False)
                                .DefaultPaymentCash = SQLDataReader("IDDefaultPaymentCash").ToString.ToInt32
                                .DefaultPaymentWireTransfer = SQLDataReader("IDDefaultPaymentWireTransfer").ToString.ToInt32
                                ' Adds the row's payment only when it is not -1 and not yet in the
                                ' list. The -1 rows come from the LEFT JOIN finding nothing or
                                ' from a NULL default payment.
                                If (.SupportedPayments.Keys.Contains(SQLDataReader("IDPaymentAllowed").ToString.ToInt32)) = False And SQLDataReader("IDPaymentAllowed").ToString.ToInt32 <> -1 Then
                                    If WireTransferCustomer Then
                                        .SupportedPayments.Add(SQLDataReader("IDPaymentAllowed").ToString.ToInt32, New TransportPayment(SQLDataReader("IDPaymentAllowed").ToString.ToInt32))
                                    Else
                                        ' A customer who does not pay by wire transfer is not
                                        ' offered payments that Payments.Payment marks as for
                                        ' wire-transfer customers only; a wire-transfer customer
                                        ' is offered every payment.
                                        If Payments.Payment.PaymentForWireTransferCustomerOnly(SQLDataReader("IDPaymentAllowed").ToString.ToInt32) = False Then .SupportedPayments.Add(SQLDataReader("IDPaymentAllowed").ToString.ToInt32, New TransportPayment(SQLDataReader("IDPaymentAllowed").ToString.ToInt32))
                                    End If
                                End If
                                ' The customer default starts from the service's wire-transfer or
                                ' cash default according to the customer kind; it may be -1 when
                                ' that default column is NULL.
                                If WireTransferCustomer Then
                                    .CustomerDefaultPayment = .DefaultPaymentWireTransfer
                                Else
                                    .CustomerDefaultPayment = .DefaultPaymentCash
                                End If
                                ' The preferred payment replaces that default only when it is set
                                ' and present in SupportedPayments. This runs on every row and the
                                ' list only grows, so the value left after a service's last row
                                ' reflects all its payments. Example: payments 2 and 5 read in
                                ' that order, cash default 2, preferred 5, cash customer: after
                                ' the row for 2 the default is 2, after the row for 5 it is 5.
                                If (CustomerPreferredPayment <> Payments.PaymentMethods._NA And .SupportedPayments.ContainsKey(CustomerPreferredPayment)) Then
                                    .CustomerDefaultPayment = CustomerPreferredPayment
                                End If
                            End With
                        Loop
                        SQLDataReader.Close()
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                End Try
                ' After an exception the Transports built before the failure are still returned,
                ' so a partial map is possible and the failure shows only in the log.
                Return TransportList
            End Get
        End Property

        ''' <summary>
        ''' IDSubtransport configured for one pair of transport service and payment. The outer
        ''' isnull covers a missing row and the inner one a NULL column, so both give -1, as does an
        ''' exception.
        ''' </summary>
        Public Shared ReadOnly Property TransportToService(ByVal IDTransportService As Integer, ByVal Payment As Payments.PaymentMethods) As Integer
            Get
                Try
                    Using SQL As New SQLCommand()
                        SQL.CommandText = "" &
                    "SELECT         " &
                    "isnull((SELECT         " &
                    "isnull(IDSubtransport,-1) " &
                    "FROM           " &
                    "DOPRAVA_CIS_SkupinyDoprav_PaymentsSupported with (nolock) " &
                    "WHERE          " &
                    "IDTransport=" & IDTransportService & " AND                " &
                    "IDPayment=" & CInt(Payment) & "),-1) "
                        Return SQL.ExecuteScalar(3)
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return -1
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Subtransport of a service regardless of payment. TOP 1 takes one PaymentsSupported row
        ''' of the service; with no ORDER BY, which row is picked among several is up to the
        ''' database. A NULL IDSubtransport reads as -1, as does an exception.
        ''' </summary>
        Public Shared ReadOnly Property TransportToServiceForInterBranchTransports(ByVal IDTransportService As Integer) As Integer
            Get
                Try
                    Using SQL As New SQLCommand()
                        SQL.CommandText = "
	SELECT		TOP 1 isnull(IDSubtransport,-1) 
	FROM		DOPRAVA_CIS_SkupinyDoprav_PaymentsSupported with (nolock) 
	WHERE		IDTransport = " & IDTransportService & " "
                        Return SQL.ExecuteScalar(3).ToString.ToInt32(-1)
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return -1
                End Try
            End Get
        End Property


        ''' <summary>
        ''' Returns CustomerTransportConfiguration instance
        ''' </summary>
        ''' <param name="IDCustomer"></param>
        ''' <param name="IDCustomerBranch"></param>
        ''' <param name="IDBranch"></param>
        ''' <param name="TotalAmount"></param>
        ''' <param name="IDCountryDestination"></param>
        Public Shared ReadOnly Property CustomerTransport(ByVal IDCustomer As Integer, ByVal IDCustomerBranch As Integer, ByVal IDBranch As Integer, ByVal TotalAmount As Double, ByVal IDCountryDestination As Integer) As CustomerTransportConfiguration
            Get
                ' Every read builds a new CustomerTransportConfiguration, and that constructor
                ' runs all its queries, so callers needing the result more than once keep the
                ' returned object.
                Return New CustomerTransportConfiguration(IDCustomer, IDCustomerBranch, IDBranch, TotalAmount, IDCountryDestination)
            End Get
        End Property

        ''' <summary>
        ''' Remove transportservice from DB
        ''' </summary>
        ''' <param name="ID"></param>
        ''' <param name="ForceDelete"></param>
        ''' <returns></returns>
        Public Shared Function Delete(ByVal ID As Integer, ByVal ForceDelete As Boolean) As Boolean
            ' Removes a transport service together with its DOPRAVA_CIS_SeznamDoprav rows,
            ' exception rows, explicit payments and price rows, all in one batch. A non-positive
            ' ID skips the batch yet still returns True; False only means an exception was logged.
            Try
                Using SQL As New SQLCommand
                    If ID > 0 Then
                        SQL.CommandText &= vbNewLine & "DELETE FROM DOPRAVA_CIS_SkupinyDoprav WHERE ID=" & ID & " "
                        SQL.CommandText &= vbNewLine & "DELETE FROM DOPRAVA_CIS_SeznamDoprav WHERE SkupinaID=" & ID & " "
                        SQL.CommandText &= vbNewLine & "DELETE FROM DOPRAVA_CIS_SkupinyDoprav_Vyjimky WHERE IDSkupinaDoprav=" & ID & " "
                        SQL.CommandText &= vbNewLine & "DELETE FROM DOPRAVA_CIS_SkupinyDoprav_PaymentsSupported WHERE IDTransport=" & ID & " "
                        SQL.CommandText &= vbNewLine & "DELETE FROM DOPRAVA_Prices WHERE TransportID=" & ID & " "
                        SQL.ExecuteNonQuery(3)
                    End If
                    Return True
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' SkupinaID of a DOPRAVA_CIS_SeznamDoprav row, the transport service that row belongs to.
        ''' </summary>
        Public Shared Function TransportServiceBySubtransport(ByVal IDSubtransport As Integer) As Integer
            Try
                Using SQL As New SQLCommand
                    SQL.CommandText = "" &
                "SELECT           " &
                "SkupinaID " &
                "FROM             " &
                "DOPRAVA_CIS_SeznamDoprav with (nolock) " &
                "WHERE            " &
                "ID=" & IDSubtransport
                    Dim ExtID As Integer = SQL.ScalarInt32.ToString.ToInt32
                    ' Comparing an Integer with Nothing tests for 0, so a SkupinaID of 0 is
                    ' reported as -1, the same as an exception.
                    If ExtID = Nothing Then Return -1
                    Return ExtID
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                Return -1
            End Try
        End Function


        ''' <summary>
        ''' Name under which a transport service appears in one external catalog feed, from
        ''' DOPRAVA_CIS_SkupinyDoprav_ExtCatalogs, with the feed type's numeric value selecting the
        ''' row. Errors are logged and give an empty string.
        ''' </summary>
        Public Shared Function ExtCatalogsTransportName(ByVal IDTransport As Integer, ByVal IDCatalog As Ecommerce.XMLFeed.XmlFeedType) As String
            Try
                Using SQL As New SQLCommand
                    SQL.CommandText = "" &
                "SELECT           " &
                "Nazev " &
                "FROM             " &
                "DOPRAVA_CIS_SkupinyDoprav_ExtCatalogs with (nolock) " &
                "WHERE            " &
                "IDSkupinaDoprav=" & IDTransport & "					" &
                "AND ID_Catalog=" & CInt(IDCatalog) & ""
                    Return SQL.ScalarString("")
                End Using
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Map from parent group ID to the service IDs it contains, built from every row of the
        ''' link table in one pass. Rows where either ID is zero or less are skipped.
        ''' ListOfTransportServicesWithTransportParentGroups builds the inverse map from the same
        ''' rows.
        ''' </summary>
        Public Shared Function ListOfTransportParentGroupsWithTransportServices() As SortedList(Of Integer, List(Of Integer))
            Try
                Dim outList As New SortedList(Of Integer, List(Of Integer))
                Using SQL As New SQLCommand()
                    Dim SQLDataReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                    SQL.CommandText = "SELECT TransportParentGroupID, TransportServiceID FROM DOPRAVA_TransportServiceInTransportParentGroup with (NOLOCK)"
                    SQLDataReader = SQL.ExecuteReader
                    Dim TransportParentGroupID As Integer = -1, TransportServiceID As Integer = -1
                    Do While SQLDataReader.Read
                        TransportParentGroupID = SQLDataReader("TransportParentGroupID").ToString.ToInt32(-1)
                        TransportServiceID = SQLDataReader("TransportServiceID").ToString.ToInt32(-1)
                        If TransportParentGroupID > 0 And TransportServiceID > 0 Then
                            If outList.ContainsKey(TransportParentGroupID) = False Then outList.Add(TransportParentGroupID, New List(Of Integer))
                            ' Contains keeps each service once per group even if the link table
                            ' holds the same pair twice.
                            If outList(TransportParentGroupID).Contains(TransportServiceID) = False Then outList(TransportParentGroupID).Add(TransportServiceID)
                        End If
                    Loop
                    SQLDataReader.Close()
                End Using
                Return outList
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                Return New SortedList(Of Integer, List(Of Integer))
            End Try
        End Function

        ''' <summary>
        ''' Inverse of the previous map: service ID to the parent groups it belongs to, with the
        ''' same skipping of non-positive IDs and of duplicate pairs.
        ''' </summary>
        Public Shared Function ListOfTransportServicesWithTransportParentGroups() As SortedList(Of Integer, List(Of Integer))
            Try
                Dim OutList As New SortedList(Of Integer, List(Of Integer))
                Using SQL As New SQLCommand()
                    Dim SQLDataReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                    SQL.CommandText = "SELECT TransportServiceID, TransportParentGroupID FROM DOPRAVA_TransportServiceInTransportParentGroup with (NOLOCK)"
                    SQLDataReader = SQL.ExecuteReader
                    Dim TransportServiceID As Integer = -1, TransportParentGroupID As Integer = -1
                    Do While SQLDataReader.Read
                        TransportServiceID = SQLDataReader("TransportServiceID").ToString.ToInt32(-1)
                        TransportParentGroupID = SQLDataReader("TransportParentGroupID").ToString.ToInt32(-1)
                        If TransportServiceID > 0 And TransportParentGroupID > 0 Then
                            If OutList.ContainsKey(TransportServiceID) = False Then OutList.Add(TransportServiceID, New List(Of Integer))
                            If OutList(TransportServiceID).Contains(TransportParentGroupID) = False Then OutList(TransportServiceID).Add(TransportParentGroupID)
                        End If
                    Loop
                End Using
                Return OutList
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                Return New SortedList(Of Integer, List(Of Integer))
            End Try
        End Function

        ''' <summary>
        ''' Pairs of service ID and NazevDopravy for every service not flagged Zakazat, ordered by
        ''' name, for pick lists. With AddNullValue an entry with key -1 comes first, labelled with
        ''' NullValueText or, when that text is blank, with the translated placeholder.
        ''' </summary>
        Public Shared Function GetListOfTransportServices(AddNullValue As Boolean, NullValueText As String) As List(Of KeyValuePair(Of Integer, String))
            Try
                Dim TransportServices As New List(Of KeyValuePair(Of Integer, String))
                If AddNullValue Then
                    ' NullValueText.Trim throws on Nothing; the Catch then logs and returns an
                    ' empty list.
                    If NullValueText.Trim.Length > 0 Then
                        TransportServices.Add(New KeyValuePair(Of Integer, String)(-1, NullValueText))
                    Else
                        TransportServices.Add(New KeyValuePair(Of Integer, String)(-1, Culture.Translation.Translator.TranslateObject("(není nastaveno)")))
                    End If
                End If
                Using SQL As New SQLCommand
                    SQL.CommandText = "SELECT ID, NazevDopravy FROM DOPRAVA_CIS_SkupinyDoprav with (nolock) WHERE isnull(Zakazat,0)=0 ORDER BY NazevDopravy "
                    Do While SQL.Read
                        ' The ID is read as a string and converted to the Integer key implicitly.
                        TransportServices.Add(New KeyValuePair(Of Integer, String)(SQL.Reader("ID").ToString, SQL.Reader("NazevDopravy").ToString))
                    Loop
                End Using
                Return TransportServices
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                ' On error a new empty list is returned, so even the requested -1 entry is
                ' dropped.
                Return New List(Of KeyValuePair(Of Integer, String))
            End Try
        End Function

        ''' <summary>
        ''' Transport has two roles. Instances are the in-memory services built by
        ''' TransportConfigurations, carrying payment flags, defaults and the SupportedPayments that
        ''' FillAdditionalCosts later fills with costs. The shared members read and write single
        ''' columns of DOPRAVA_CIS_SeznamDoprav, keyed by that table's row ID and not by transport
        ''' service ID.
        ''' </summary>
        Public Class Transport
            Public Sub New()

            End Sub

            ''' <summary>
            ''' Description is only set here; its property has no setter.
            ''' </summary>
            Public Sub New(ID As Integer, Name As String, ByVal Description As String)
                Me.ID = ID
                Me.Name = Name
                _Description = Description
            End Sub

            ''' <summary>
            ''' Shared overload of Name that takes an ID and reads NazevDopravy from
            ''' DOPRAVA_CIS_SeznamDoprav, so the ID is a row of that table. IDs below 1 return the
            ''' translated placeholder; there is no Try, so database errors reach the caller.
            ''' </summary>
            Public Shared ReadOnly Property Name(ByVal ID As Integer) As String
                Get
                    If ID < 1 Then Return Culture.Translation.Translator.TranslateObject("(není nastaveno)")
                    Using SQL As New SQLCommand("SELECT NazevDopravy FROM DOPRAVA_CIS_SeznamDoprav with (nolock) where ID=" & ID)
                        Return SQL.ScalarString.Trim
                    End Using
                End Get
            End Property

            Public Shared ReadOnly Property ManifestEmail(ByVal ID As Integer) As String
                Get
                    Using SQL As New SQLCommand
                        Try
                            ' Unlike the neighbouring lookups, the ID is bound as parameter @ID
                            ' through AddParameter, whose returned text is placed in the query.
                            SQL.CommandText = "
	SELECT		ManifestEmail 
	FROM		DOPRAVA_CIS_SeznamDoprav		with (nolock) 
	WHERE		ID = " & SQL.AddParameter("@ID", SqlDbType.Int, ID) & " 
	 "
                            Return SQL.ScalarString
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return ""
                        End Try
                    End Using
                End Get
            End Property

            ''' <summary>
            ''' Gets and sets Tiskopis_ID. Reads give -1 on error; writes log and swallow errors, so
            ''' a failed save is silent to the caller. IDReport reads the same column but maps every
            ''' value below 1 to -1.
            ''' </summary>
            Public Shared Property IDTiskopisNL(ByVal IDDoprava As Integer) As Integer
                Get
                    Using SQL As New SQLCommand
                        Try
                            SQL.CommandText = "SELECT Tiskopis_ID FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
                            Return SQL.ScalarInt32(-1)
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return -1
                        End Try
                    End Using
                End Get
                Set(value As Integer)
                    Using SQL As New SQLCommand
                        Try
                            SQL.CommandText = "UPDATE DOPRAVA_CIS_SeznamDoprav SET Tiskopis_ID=" & value & " WHERE ID=" & IDDoprava
                            SQL.ExecuteNonQuery()
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        End Try
                    End Using
                End Set
            End Property

            Public Shared Property IDTiskopisSlozenka(ByVal IDDoprava As Integer) As Integer
                Get
                    Using SQL As New SQLCommand
                        Try
                            ' The scalar subquery inside isnull makes a missing row read as -1,
                            ' the same as a NULL column.
                            SQL.CommandText = "SELECT isnull((SELECT Tiskopis_ID_Slozenka FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava & "),-1) "
                            Return SQL.ScalarInt32(-1)
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return -1
                        End Try
                    End Using
                End Get
                Set(value As Integer)
                    Using SQL As New SQLCommand
                        Try
                            SQL.CommandText = "UPDATE DOPRAVA_CIS_SeznamDoprav SET Tiskopis_ID_Slozenka=" & value & " WHERE ID=" & IDDoprava
                            SQL.ExecuteNonQuery()
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        End Try
                    End Using
                End Set
            End Property

            ''' <summary>
            ''' Gets and sets Tiskopis_ID_Stitek, with -1 on a failed read and logged, swallowed
            ''' write errors as in IDTiskopisNL.
            ''' </summary>
            Public Shared Property IDTiskopisStitek(ByVal IDDoprava As Integer) As Integer
                Get
                    Using SQL As New SQLCommand()
                        Try
                            SQL.CommandText = "SELECT Tiskopis_ID_Stitek FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
                            Return SQL.ScalarInt32(-1)
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return -1
                        End Try
                    End Using
                End Get
                Set(value As Integer)
                    Using SQL As New SQLCommand()
                        Try
                            SQL.CommandText = "UPDATE DOPRAVA_CIS_SeznamDoprav SET Tiskopis_ID_Stitek=" & value & " WHERE ID=" & IDDoprava
                            SQL.ExecuteNonQuery()
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        End Try
                    End Using
                End Set
            End Property

            ''' <summary>
            ''' The flag is stored as 1 or 0: the setter writes that literal and the getter reads
            ''' through ScalarBoolean. Errors are logged; a failed read gives False.
            ''' </summary>
            Public Shared Property TisknoutSlozenku(ByVal IDDoprava As Integer) As Boolean
                Get
                    Using SQL As New SQLCommand
                        Try
                            SQL.CommandText = "SELECT Tisknout_Slozenku FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
                            Return SQL.ScalarBoolean
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return False
                        End Try
                    End Using
                End Get
                Set(value As Boolean)
                    Using SQL As New SQLCommand()
                        Try
                            SQL.CommandText = "UPDATE DOPRAVA_CIS_SeznamDoprav SET Tisknout_Slozenku=" & If(value = True, 1, 0) & " WHERE ID=" & IDDoprava
                            SQL.ExecuteNonQuery()
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        End Try
                    End Using
                End Set
            End Property

            ''' <summary>
            ''' Tisknout_Stitek flag with the same 1/0 storage and error handling as
            ''' TisknoutSlozenku.
            ''' </summary>
            Public Shared Property TisknoutStitek(ByVal IDDoprava As Integer) As Boolean
                Get
                    Using SQL As New SQLCommand
                        Try
                            SQL.CommandText = "SELECT Tisknout_Stitek FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
                            Return SQL.ScalarBoolean
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return False
                        End Try
                    End Using
                End Get
                Set(value As Boolean)
                    Using SQL As New SQLCommand()
                        Try
                            SQL.CommandText = "UPDATE DOPRAVA_CIS_SeznamDoprav SET Tisknout_Stitek=" & If(value = True, 1, 0) & " WHERE ID=" & IDDoprava
                            SQL.ExecuteNonQuery()
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        End Try
                    End Using
                End Set
            End Property

            ''' <summary>
            ''' NeTisknout_NL flag with the same 1/0 storage and error handling as the other print
            ''' flags.
            ''' </summary>
            Public Shared Property NeprovadetTiskNL(ByVal IDDoprava As Integer) As Boolean
                Get
                    Using SQL As New SQLCommand()
                        Try
                            SQL.CommandText = "SELECT NeTisknout_NL FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
                            Return SQL.ScalarBoolean
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return False
                        End Try
                    End Using
                End Get
                Set(value As Boolean)
                    Using SQL As New SQLCommand()
                        Try
                            SQL.CommandText = "UPDATE DOPRAVA_CIS_SeznamDoprav SET NeTisknout_NL=" & If(value = True, 1, 0) & " WHERE ID=" & IDDoprava
                            SQL.ExecuteNonQuery()
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        End Try
                    End Using
                End Set
            End Property

            ''' <summary>
            ''' Read-only UseBarCode flag of the row; errors are logged and read as False.
            ''' </summary>
            Public Shared ReadOnly Property GetEANStaticByBarCode(ByVal IDDoprava As Integer) As Boolean
                Get
                    Using SQL As New SQLCommand
                        Try
                            SQL.CommandText = "SELECT UseBarCode FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
                            Return SQL.ScalarBoolean
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return False
                        End Try
                    End Using
                End Get
            End Property

            ''' <summary>
            ''' CiselnaRadaType of the row. ISNULL turns a NULL column into 0, errors also give 0,
            ''' and the Integer is converted to the TypPouzitiCiselneRady enum on return.
            ''' </summary>
            Public Shared Function GetCiselnaRadaType(ByVal IDDoprava As Integer) As NSCore.Transportation.TypPouzitiCiselneRady
                Using SQL As New SQLCommand()
                    Try
                        SQL.CommandText = "SELECT ISNULL(CiselnaRadaType,0) as CiselnaRadaType FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
                        Return SQL.ScalarInt32(0)
                    Catch ex As Exception
                        Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        Return 0
                    End Try
                End Using
            End Function

            ''' <summary>
            ''' Same Tiskopis_ID column as IDTiskopisNL, but every value below 1, including 0,
            ''' becomes -1. There is no Try here, so database errors propagate.
            ''' </summary>
            Public Shared ReadOnly Property IDReport(ByVal IDDoprava As Integer) As Integer
                Get
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT Tiskopis_ID from DOPRAVA_CIS_SeznamDoprav with (nolock) where ID=" & IDDoprava
                        Dim reportID As Integer = SQL.ScalarInt32(-1)
                        If reportID < 1 Then Return (-1)
                        Return reportID
                    End Using
                End Get
            End Property

            ''' <summary>
            ''' Tiskopis_ID_Slozenka, normalised the same way: values below 1 become -1 and errors
            ''' are not caught.
            ''' </summary>
            Public Shared ReadOnly Property IDReportPostalOrder(ByVal IDDoprava As Integer) As Integer
                Get
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT Tiskopis_ID_Slozenka from DOPRAVA_CIS_SeznamDoprav with (nolock) where ID=" & IDDoprava
                        Dim reportID As Integer = SQL.ScalarInt32(-1)
                        If reportID < 1 Then Return (-1)
                        Return reportID
                    End Using
                End Get
            End Property

            ''' <summary>
            ''' Reads the same Tisknout_Slozenku column as TisknoutSlozenku, but without a Try, so
            ''' errors propagate instead of reading as False.
            ''' </summary>
            Public Shared ReadOnly Property PrintPostalOrder(ByVal IDDoprava As Integer) As Boolean
                Get
                    Using SQL As New SQLCommand
                        SQL.CommandText = "SELECT Tisknout_Slozenku from DOPRAVA_CIS_SeznamDoprav with (nolock) where ID=" & IDDoprava
                        Return SQL.ScalarBoolean
                    End Using
                End Get
            End Property

            ''' <summary>
            ''' Rozvoz flag; the setter writes 1 or 0, and neither accessor catches errors.
            ''' </summary>
            Public Shared Property Rozvoz(ByVal ID As Integer) As Boolean
                Get
                    Using SQL As New SQLCommand()
                        SQL.CommandText = "SELECT Rozvoz FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & ID
                        Return SQL.ScalarBoolean
                    End Using
                End Get
                Set(value As Boolean)
                    Using SQL As New SQLCommand()
                        SQL.CommandText = "UPDATE DOPRAVA_CIS_SeznamDoprav SET Rozvoz=" & If(value = True, 1, 0) & "  WHERE ID=" & ID
                        SQL.ExecuteNonQuery()
                    End Using
                End Set
            End Property

            ''' <summary>
            ''' Rozvoz_IDRidic is written exactly as given, and neither accessor catches errors.
            ''' </summary>
            Public Shared Property RozvozIDRidic(ByVal ID As Integer) As Integer
                Get
                    Using SQL As New SQLCommand()
                        SQL.CommandText = "SELECT Rozvoz_IDRidic FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & ID
                        Return SQL.ScalarInt32(-1)
                    End Using
                End Get
                Set(value As Integer)
                    Using SQL As New SQLCommand()
                        SQL.CommandText = "UPDATE DOPRAVA_CIS_SeznamDoprav SET Rozvoz_IDRidic=" & value & "  WHERE ID=" & ID
                        SQL.ExecuteNonQuery()
                    End Using
                End Set
            End Property

            ''' <summary>
            ''' Same SkupinaID column that TransportServiceBySubtransport reads, with different
            ''' fallbacks: an exception gives -1, and a stored 0 is not mapped to -1.
            ''' </summary>
            Public Shared ReadOnly Property DopravaSkupina(ByVal ID As Integer) As Integer
                Get
                    Using SQL As New SQLCommand()
                        Try
                            SQL.CommandText = "SELECT SkupinaID FROM DOPRAVA_CIS_SeznamDoprav with (nolock) where ID=" & ID
                            Return SQL.ScalarInt32(0)
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return -1
                        End Try
                    End Using
                End Get
            End Property

            ''' <summary>
            ''' UseLabelPrinter flag, False on error. The LabelPrinter_* properties below read
            ''' string columns of the same row, each logging errors and returning "".
            ''' </summary>
            Public Shared ReadOnly Property UseLabelPrinter(ByVal ID As Integer) As Boolean
                Get
                    Using SQL As New SQLCommand()
                        Try
                            SQL.CommandText = "SELECT UseLabelPrinter FROM DOPRAVA_CIS_SeznamDoprav with (nolock) where ID=" & ID
                            Return SQL.ScalarBoolean
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return False
                        End Try
                    End Using
                End Get
            End Property

            Public Shared ReadOnly Property LabelPrinter_ShipperCode(ByVal ID As Integer) As String
                Get
                    Using SQL As New SQLCommand()
                        Try
                            SQL.CommandText = "SELECT LabelPrinter_ShipperCode FROM DOPRAVA_CIS_SeznamDoprav with (nolock) where ID=" & ID
                            Return SQL.ScalarString
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return ""
                        End Try
                    End Using
                End Get
            End Property

            Public Shared ReadOnly Property LabelPrinter_ServiceCode(ByVal ID As Integer) As String
                Get
                    Using SQL As New SQLCommand()
                        Try
                            SQL.CommandText = "SELECT LabelPrinter_ServiceCode FROM DOPRAVA_CIS_SeznamDoprav with (nolock) where ID=" & ID
                            Return SQL.ScalarString
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return ""
                        End Try
                    End Using
                End Get
            End Property

            Public Shared ReadOnly Property LabelPrinter_PaletteManipulationType(ByVal ID As Integer) As String
                Get
                    Using SQL As New SQLCommand()
                        Try
                            SQL.CommandText = "SELECT LabelPrinter_PaletteManipulationType FROM DOPRAVA_CIS_SeznamDoprav with (nolock) where ID=" & ID
                            Return SQL.ScalarString
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return ""
                        End Try
                    End Using
                End Get
            End Property

            Public Shared ReadOnly Property LabelPrinter_PalettePickupType(ByVal ID As Integer) As String
                Get
                    Using SQL As New SQLCommand()
                        Try
                            SQL.CommandText = "SELECT LabelPrinter_PalettePickupType FROM DOPRAVA_CIS_SeznamDoprav with (nolock) where ID=" & ID
                            Return SQL.ScalarString
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return ""
                        End Try
                    End Using
                End Get
            End Property

            Public Shared ReadOnly Property LabelPrinter_WrapCode(ByVal ID As Integer) As String
                Get
                    Using SQL As New SQLCommand()
                        Try
                            SQL.CommandText = "SELECT LabelPrinter_wrapCode FROM DOPRAVA_CIS_SeznamDoprav with (nolock) where ID=" & ID
                            Return SQL.ScalarString
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return ""
                        End Try
                    End Using
                End Get
            End Property

            ''' <summary>
            ''' DotazNa_CarovyKod flag stored as 1 or 0; unlike most members here, neither accessor
            ''' catches errors.
            ''' </summary>
            Public Shared Property DotazNa_CarovyKod(ByVal IDDoprava As Integer) As Boolean
                Get
                    Using SQL As New SQLCommand()
                        SQL.CommandText = "SELECT DotazNa_CarovyKod FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                        Return SQL.ScalarBoolean
                    End Using
                End Get
                Set(value As Boolean)
                    Using SQL As New SQLCommand()
                        SQL.CommandText = "UPDATE DOPRAVA_CIS_SeznamDoprav SET DotazNa_CarovyKod=" & If(value = True, 1, 0) & "  WHERE ID=" & IDDoprava
                        SQL.ExecuteNonQuery()
                    End Using
                End Set
            End Property

            ''' <summary>
            ''' PPL_WSLogin and PPL_WSPass are plain string reads of the row, each "" on a logged
            ''' error. PPL_ClientNumber and ClientNumber both read the ClientNumber column and
            ''' behave identically.
            ''' </summary>
            Public Shared ReadOnly Property PPL_WSLogin(ByVal IDDoprava As Integer) As String
                Get
                    Using SQL As New SQLCommand
                        Try
                            SQL.CommandText = "SELECT PPL_WSLogin FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
                            Return SQL.ScalarString
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return ""
                        End Try
                    End Using
                End Get
            End Property

            Public Shared ReadOnly Property PPL_WSPass(ByVal IDDoprava As Integer) As String
                Get
                    Using SQL As New SQLCommand
                        Try
                            SQL.CommandText = "SELECT PPL_WSPass FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
                            Return SQL.ScalarString
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return ""
                        End Try
                    End Using
                End Get
            End Property

            Public Shared ReadOnly Property PPL_ClientNumber(ByVal IDDoprava As Integer) As String
                Get
                    Using SQL As New SQLCommand
                        Try
                            SQL.CommandText = "SELECT ClientNumber FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
                            Return SQL.ScalarString
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return ""
                        End Try
                    End Using
                End Get
            End Property


            ''' <summary>
            ''' RT_Depo_Svoz string of the row; errors are logged and give "".
            ''' </summary>
            Public Shared ReadOnly Property Depo_Svoz(ByVal IDDoprava As Integer) As String
                Get
                    Using SQL As New SQLCommand
                        Try
                            SQL.CommandText = "SELECT RT_Depo_Svoz FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
                            Return SQL.ScalarString
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return ""
                        End Try
                    End Using
                End Get
            End Property

            ''' <summary>
            ''' Sledovani_Adresa string of the row, with the Sledovani flag read by the next
            ''' property; errors give "" and False.
            ''' </summary>
            Public Shared ReadOnly Property SledovaniOnlineAdresa(ByVal IDDoprava As Integer) As String
                Get
                    Using SQL As New SQLCommand
                        Try
                            SQL.CommandText = "SELECT Sledovani_Adresa FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
                            Return SQL.ScalarString
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return ""
                        End Try
                    End Using
                End Get
            End Property

            Public Shared ReadOnly Property SledovaniOnline(ByVal IDDoprava As Integer) As Boolean
                Get
                    Using SQL As New SQLCommand
                        Try
                            SQL.CommandText = "SELECT Sledovani FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
                            Return SQL.ScalarBoolean
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return False
                        End Try
                    End Using
                End Get
            End Property

            Public Shared ReadOnly Property ClientNumber(ByVal IDDoprava As Integer) As String
                Get
                    Using SQL As New SQLCommand
                        Try
                            SQL.CommandText = "SELECT ClientNumber FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
                            Return SQL.ScalarString
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return ""
                        End Try
                    End Using
                End Get
            End Property

            ''' <summary>
            ''' ClientID string of the row; errors are logged and give "".
            ''' </summary>
            Public Shared ReadOnly Property ClientID(ByVal IDDoprava As Integer) As String
                Get
                    Using SQL As New SQLCommand
                        Try
                            SQL.CommandText = "SELECT ClientID FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & IDDoprava
                            Return SQL.ScalarString
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return ""
                        End Try
                    End Using
                End Get
            End Property

            ''' <summary>
            ''' Same NazevDopravy read as the shared Name, but with no placeholder for IDs below 1,
            ''' and with "" on a logged error instead of propagating it.
            ''' </summary>
            Public Shared ReadOnly Property DopravaNazev(ByVal ID As Integer) As String
                Get
                    Using SQL As New SQLCommand
                        Try
                            SQL.CommandText = "SELECT NazevDopravy FROM DOPRAVA_CIS_SeznamDoprav WITH (NOLOCK) WHERE ID=" & ID
                            Return SQL.ScalarString
                        Catch ex As Exception
                            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                            Return ""
                        End Try
                    End Using
                End Get
            End Property

            ''' <summary>
            ''' -1 marks a Transport not loaded from the database, as in the placeholder that
            ''' TransportConfiguration returns.
            ''' </summary>
            Private _ID As Integer = -1
            Public Property ID As Integer
                Get
                    Return _ID
                End Get
                Set(value As Integer)
                    _ID = value
                End Set
            End Property

            Private _Name As String = ""
            Public Property Name As String
                Get
                    Return _Name
                End Get
                Set(value As String)
                    _Name = value
                End Set
            End Property

            Private _Description As String = ""
            Public ReadOnly Property Description As String
                Get
                    Return _Description
                End Get
            End Property

            ''' <summary>
            ''' AllowCash and AllowWireTransfer are copied from Uhrada_Hotove and Uhrada_Prevodem by
            ''' TransportConfigurations and stay False otherwise.
            ''' </summary>
            Private _AllowCash As Boolean = False
            Public Property AllowCash As Boolean
                Get
                    Return _AllowCash
                End Get
                Set(value As Boolean)
                    _AllowCash = value
                End Set
            End Property

            Private _AllowWireTransfer As Boolean = False
            Public Property AllowWireTransfer As Boolean
                Get
                    Return _AllowWireTransfer
                End Get
                Set(value As Boolean)
                    _AllowWireTransfer = value
                End Set
            End Property

            ''' <summary>
            ''' _NA until TransportConfigurations copies IDDefaultPaymentCash; a NULL column arrives
            ''' there as -1, not as _NA.
            ''' </summary>
            Private _DefaultPaymentCash As Payments.PaymentMethods = Payments.PaymentMethods._NA
            Public Property DefaultPaymentCash As Payments.PaymentMethods
                Get
                    Return _DefaultPaymentCash
                End Get
                Set(value As Payments.PaymentMethods)
                    _DefaultPaymentCash = value
                End Set
            End Property

            Private _DefaultPaymentWireTransfer As Payments.PaymentMethods = Payments.PaymentMethods._NA
            Public Property DefaultPaymentWireTransfer As Payments.PaymentMethods
                Get
                    Return _DefaultPaymentWireTransfer
                End Get
                Set(value As Payments.PaymentMethods)
                    _DefaultPaymentWireTransfer = value
                End Set
            End Property

            ''' <summary>
            ''' Keyed by payment method, so a method appears at most once and iteration follows the
            ''' enum's numeric order. Each TransportPayment receives its cost lines later from
            ''' FillAdditionalCosts.
            ''' </summary>
            Private _SupportedPayments As New SortedList(Of Payments.PaymentMethods, TransportPayment)
            Public Property SupportedPayments As SortedList(Of Payments.PaymentMethods, TransportPayment)
                Get
                    Return _SupportedPayments
                End Get
                Set(value As SortedList(Of Payments.PaymentMethods, TransportPayment))
                    _SupportedPayments = value
                End Set
            End Property

            ''' <summary>
            ''' Payment pre-selected for this customer: the wire-transfer or cash default of the
            ''' service, replaced by the customer's preferred method when the service supports it.
            ''' </summary>
            Private _CustomerDefaultPayment As Payments.PaymentMethods = Payments.PaymentMethods._NA
            Public Property CustomerDefaultPayment As Payments.PaymentMethods
                Get
                    Return _CustomerDefaultPayment
                End Get
                Set(value As Payments.PaymentMethods)
                    _CustomerDefaultPayment = value
                End Set
            End Property

            ''' <summary>
            ''' Standard until TransportConfigurations assigns PickupTypeID, which the query already
            ''' maps from NULL to Standard.
            ''' </summary>
            Private _PickupType As Entities.TransportMethodItem.Types = Entities.TransportMethodItem.Types.Standard
            Public Property PickupType As Entities.TransportMethodItem.Types
                Get
                    Return _PickupType
                End Get
                Set(value As Entities.TransportMethodItem.Types)
                    _PickupType = value
                End Set
            End Property

            ''' <summary>
            ''' Holds the padding enum and the sender-number splitter that the CzechPost_DR and
            ''' CzechPost_EMS helpers use.
            ''' </summary>
            Public Class CzechPost

                ''' <summary>
                ''' Selects the side GetCzechPostStringFormated pads; None pads nothing and the
                ''' input is only cut.
                ''' </summary>
                Public Enum PaddingString
                    [None] = 0
                    Left = 1
                    Right = 2
                End Enum


                ''' <summary>
                ''' Splits a sender number into parts: the first character, the next two and the
                ''' next three, each lower-cased, plus the complete number with spaces removed.
                ''' </summary>
                Public Class CzechPostFileName


                    Public Sub New()
                    End Sub

                    Public Sub New(ByVal _CisloPodavatele As String)
                        ' A Nothing argument throws on Replace; the empty Catch swallows it and
                        ' every property stays "".
                        Try
                            ' Example: " A12 345" becomes "A12345", giving "a", "12" and "345". A
                            ' short input is padded with zeros on the right before splitting, so
                            ' "B7" gives "b", "70" and "000", while CisloPodavateleKompletni keeps
                            ' the unpadded "B7".
                            CisloPodavateleKompletni = _CisloPodavatele.Replace(" ", "").Trim
                            Dim fullNum As String = CisloPodavateleKompletni.PadRight(6, "0")
                            TypPodavatele = fullNum.Substring(0, 1).ToLower
                            CisloPodavatele1_2 = fullNum.Substring(1, 2).ToLower
                            CisloPodavatele3_5 = fullNum.Substring(3, 3).ToLower
                        Catch

                        End Try
                    End Sub

                    Private iCisloPodavateleKompletni As String = ""
                    Public Property CisloPodavateleKompletni As String
                        Get
                            Return iCisloPodavateleKompletni
                        End Get
                        Set(ByVal value As String)
                            iCisloPodavateleKompletni = value
                        End Set
                    End Property

                    Private iTypPodavatele As String = ""
                    Public Property TypPodavatele As String
                        Get
                            Return iTypPodavatele
                        End Get
                        Set(ByVal value As String)
                            iTypPodavatele = value
                        End Set
                    End Property

                    Private iCisloPodavatele3_5 As String = ""
                    Public Property CisloPodavatele3_5 As String
                        Get
                            Return iCisloPodavatele3_5
                        End Get
                        Set(ByVal value As String)
                            iCisloPodavatele3_5 = value
                        End Set
                    End Property

                    Private iCisloPodavatele1_2 As String = ""
                    Public Property CisloPodavatele1_2 As String
                        Get
                            Return iCisloPodavatele1_2
                        End Get
                        Set(ByVal value As String)
                            iCisloPodavatele1_2 = value
                        End Set
                    End Property

                End Class

                ''' <summary>
                ''' Factory that only forwards to the CzechPostFileName constructor.
                ''' </summary>
                Public Shared Function GetCzechPostExportFileName(ByVal CisloPodavateleKompletni As String) As CzechPostFileName
                    Return New CzechPostFileName(CisloPodavateleKompletni)
                End Function

            End Class

            ''' <summary>
            ''' Barcode and field helpers for the DR variant; CzechPost_EMS repeats most of them
            ''' with a shorter barcode. All values come from the CP_* columns of one
            ''' DOPRAVA_CIS_SeznamDoprav row. Errors in these helpers return "" or 0 without a log
            ''' entry.
            ''' </summary>
            Public Class CzechPost_DR

                Public Shared ReadOnly Property GetCzechPostBarCode(ByVal IDDoprava As Integer, ByVal CisloBaliku As String) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                Dim DruhZasilky As String = ""
                                Dim SbernaPosta As String = ""
                                Dim Podavatel As String = ""
                                Dim DruhCarKodu As String = ""
                                SQL.CommandText = "SELECT CP_DruhZasilky, CP_SbernaPosta, CP_Podavatel, CP_DruhCarKodu FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                ' With no row the four parts stay "", so the barcode is built from
                                ' CisloBaliku alone, plus its check digit.
                                If SQL.Read Then
                                    DruhZasilky = SQL.Reader("CP_DruhZasilky").ToString.Trim
                                    SbernaPosta = SQL.Reader("CP_SbernaPosta").ToString.Trim
                                    Podavatel = SQL.Reader("CP_Podavatel").ToString.Trim
                                    DruhCarKodu = SQL.Reader("CP_DruhCarKodu").ToString.Trim
                                End If
                                ' Layout: DruhZasilky in upper case, SbernaPosta, Podavatel and
                                ' CisloBaliku, then one check digit, then DruhCarKodu. The digit
                                ' covers the last nine characters of the joined prefix. Example:
                                ' "dr", "12", "34", "123456789" and "U" give prefix
                                ' "DR1234123456789", check digit 4, barcode "DR12341234567894U".
                                Dim partialResult As String = (DruhZasilky.ToUpper & SbernaPosta & Podavatel & CisloBaliku)
                                Return partialResult & GetCzechPostControlCharModulo11(partialResult) & DruhCarKodu
                            Catch
                                ' Any failure, including a prefix shorter than nine characters
                                ' reaching the check-digit step, gives "" with no log entry.
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                ''' <summary>
                ''' Modulo-11 check digit over the last nine characters of its argument, with
                ''' weights 1, 8, 6, 4, 2, 3, 5, 9, 7 from left to right. Remainder 0 maps to 5,
                ''' remainder 1 to 0, and any other r to 11 - r, so the result is a single digit
                ''' from 0 to 9.
                ''' </summary>
                Public Shared Function GetCzechPostControlCharModulo11(ByVal CisloBaliku As String) As Integer

                    Dim partCisloBaliku As String = ""
                    ' With fewer than nine characters the start index is negative and Substring
                    ' throws, so callers must pass at least nine characters.
                    If CisloBaliku.Length = 9 Then partCisloBaliku = CisloBaliku Else partCisloBaliku = CisloBaliku.Substring((CisloBaliku.Length - 9), 9)

                    Dim pb1 As Integer = partCisloBaliku.Substring(0, 1).ToInt32
                    Dim pb2 As Integer = partCisloBaliku.Substring(1, 1).ToInt32
                    Dim pb3 As Integer = partCisloBaliku.Substring(2, 1).ToInt32
                    Dim pb4 As Integer = partCisloBaliku.Substring(3, 1).ToInt32
                    Dim pb5 As Integer = partCisloBaliku.Substring(4, 1).ToInt32
                    Dim pb6 As Integer = partCisloBaliku.Substring(5, 1).ToInt32
                    Dim pb7 As Integer = partCisloBaliku.Substring(6, 1).ToInt32
                    Dim pb8 As Integer = partCisloBaliku.Substring(7, 1).ToInt32
                    Dim pb9 As Integer = partCisloBaliku.Substring(8, 1).ToInt32

                    ' Worked example: "123456789" gives 1+16+18+16+10+18+35+72+63 = 249, and 249
                    ' Mod 11 = 7, so the check digit is 11 - 7 = 4.
                    Dim v As Integer = (((pb1 * 1) + (pb2 * 8) + (pb3 * 6) + (pb4 * 4) + (pb5 * 2) + (pb6 * 3) + (pb7 * 5) + (pb8 * 9) + (pb9 * 7)) Mod 11)
                    Select Case v
                        Case 0
                            Return 5
                        Case 1
                            Return 0
                        Case Else
                            Return (11 - v)
                    End Select

                End Function

                ''' <summary>
                ''' Each of the following getters reads one CP_* column of the row as a string and
                ''' gives "" on any error.
                ''' </summary>
                Public Shared ReadOnly Property GetCzechPostCisloPodavatele(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_Podavatel FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechPostCisloPodavatele_Kompletni(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_PodavatelCely FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechPostCisloSbernePosty(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_SbernaPosta FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechPostDruhCarovehoKodu(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_DruhCarKodu FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechPostKodSluzebPrevodem(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_KodSluzebPrevodem FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechPostKodSluzebDobirka(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_KodSluzebDobirka FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property


                ''' <summary>
                ''' Amount columns are read as Double and converted with CDec; on error Return
                ''' Nothing yields 0 for a Decimal, which looks like a stored zero.
                ''' </summary>
                Public Shared ReadOnly Property GetCzechPostVyplatnePrevodem(ByVal IDDoprava As Integer) As Decimal
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_CenaPrevodem FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return CDec(SQL.ScalarDouble)
                            Catch
                                Return Nothing
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechPostVyplatneDobirka(ByVal IDDoprava As Integer) As Decimal
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_CenaDobirka FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return CDec(SQL.ScalarDouble)
                            Catch
                                Return Nothing
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechPostUdanaCena(ByVal IDDoprava As Integer) As Decimal
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_UdanaCena FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return CDec(SQL.ScalarDouble)
                            Catch
                                Return Nothing
                            End Try
                        End Using
                    End Get
                End Property


                Public Shared ReadOnly Property GetCzechKodDoplnkoveSluzby(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_DalsiSluzby FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechKodSluzbyAvizo(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_KodAviza FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared Function GetCzechPostNumberFormatedToString(ByVal num As String, ByVal FormatValue As String, ByVal Lenght As Integer) As String
                    Return SQLClient.Utils.Numeric.ToDouble(num).ToString(FormatValue).PadLeft(Lenght, " ").Replace(",", ".")
                End Function

                ''' <summary>
                ''' Fits input to exactly MaxLenght characters: pads with spaces on the chosen side,
                ''' then cuts from the right. Example: "ABC", 5, Left gives "  ABC"; "ABCDEFG", 5
                ''' gives "ABCDE" on any side. With None and an input shorter than MaxLenght,
                ''' Substring throws.
                ''' </summary>
                Public Shared Function GetCzechPostStringFormated(ByVal input As String, ByVal MaxLenght As Integer, ByVal PaddingPosition As CzechPost.PaddingString) As String
                    Select Case PaddingPosition
                        Case CzechPost.PaddingString.Left
                            input = input.PadLeft(MaxLenght, " ")
                        Case CzechPost.PaddingString.Right
                            input = input.PadRight(MaxLenght, " ")
                        Case Else
                    End Select
                    Return input.Substring(0, MaxLenght)
                End Function

                ''' <summary>
                ''' Same as the overload above with a caller-chosen PaddingChar. Example: "42", 6,
                ''' Left, "0"c gives "000042".
                ''' </summary>
                Public Shared Function GetCzechPostStringFormated(ByVal input As String, ByVal MaxLenght As Integer, ByVal PaddingPosition As CzechPost.PaddingString, ByVal PaddingChar As Char) As String
                    Select Case PaddingPosition
                        Case CzechPost.PaddingString.Left
                            input = input.PadLeft(MaxLenght, PaddingChar)
                        Case CzechPost.PaddingString.Right
                            input = input.PadRight(MaxLenght, PaddingChar)
                        Case Else
                    End Select
                    Return input.Substring(0, MaxLenght)
                End Function

            End Class

            ''' <summary>
            ''' EMS variant of the CzechPost_DR helpers: the barcode leaves out SbernaPosta and
            ''' Podavatel, and the check digit covers eight characters with its own weights. The
            ''' other lookups read the same CP_* columns, plus CP_KodSluzebSobotniDoruceni.
            ''' </summary>
            Public Class CzechPost_EMS

                Public Shared ReadOnly Property GetCzechPostBarCode(ByVal IDDoprava As Integer, ByVal CisloBaliku As String) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                Dim DruhZasilky As String = ""
                                Dim SbernaPosta As String = ""
                                Dim Podavatel As String = ""
                                Dim DruhCarKodu As String = ""
                                SQL.CommandText = "SELECT CP_DruhZasilky, CP_SbernaPosta, CP_Podavatel, CP_DruhCarKodu FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                If SQL.Read Then
                                    DruhZasilky = SQL.Reader("CP_DruhZasilky").ToString.Trim
                                    SbernaPosta = SQL.Reader("CP_SbernaPosta").ToString.Trim
                                    Podavatel = SQL.Reader("CP_Podavatel").ToString.Trim
                                    DruhCarKodu = SQL.Reader("CP_DruhCarKodu").ToString.Trim
                                End If
                                ' Layout: DruhZasilky in upper case and CisloBaliku, then the
                                ' check digit over the last eight characters of that prefix, then
                                ' DruhCarKodu. A prefix shorter than eight characters ends in the
                                ' Catch and gives "".
                                Dim partialResult As String = (DruhZasilky.ToUpper & CisloBaliku)
                                Return partialResult & GetCzechPostControlCharModulo11(partialResult) & DruhCarKodu
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                ''' <summary>
                ''' Modulo-11 check digit over the last eight characters with weights 8, 6, 4, 2, 3,
                ''' 5, 9, 7; remainders map to digits exactly as in CzechPost_DR. Fewer than eight
                ''' characters make Substring throw.
                ''' </summary>
                Public Shared Function GetCzechPostControlCharModulo11(ByVal CisloBaliku As String) As Integer

                    Dim partCisloBaliku As String = ""
                    If CisloBaliku.Length = 8 Then partCisloBaliku = CisloBaliku Else partCisloBaliku = CisloBaliku.Substring((CisloBaliku.Length - 8), 8)

                    Dim pb1 As Integer = partCisloBaliku.Substring(0, 1).ToInt32
                    Dim pb2 As Integer = partCisloBaliku.Substring(1, 1).ToInt32
                    Dim pb3 As Integer = partCisloBaliku.Substring(2, 1).ToInt32
                    Dim pb4 As Integer = partCisloBaliku.Substring(3, 1).ToInt32
                    Dim pb5 As Integer = partCisloBaliku.Substring(4, 1).ToInt32
                    Dim pb6 As Integer = partCisloBaliku.Substring(5, 1).ToInt32
                    Dim pb7 As Integer = partCisloBaliku.Substring(6, 1).ToInt32
                    Dim pb8 As Integer = partCisloBaliku.Substring(7, 1).ToInt32

                    ' Worked example: "12345678" gives 8+12+12+8+15+30+63+56 = 204, and 204 Mod 11
                    ' = 6, so the check digit is 11 - 6 = 5.
                    Dim v As Integer = ((pb1 * 8) + (pb2 * 6) + (pb3 * 4) + (pb4 * 2) + (pb5 * 3) + (pb6 * 5) + (pb7 * 9) + (pb8 * 7)) Mod 11
                    Select Case v
                        Case 0
                            Return 5
                        Case 1
                            Return 0
                        Case Else
                            Return (11 - v)
                    End Select

                End Function

                Public Shared ReadOnly Property GetCzechPostCisloPodavatele(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_Podavatel FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechPostCisloPodavatele_Kompletni(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_PodavatelCely FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechPostCisloSbernePosty(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_SbernaPosta FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechPostDruhCarovehoKodu(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_DruhCarKodu FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechPostKodSluzebPrevodem(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_KodSluzebPrevodem FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechPostKodSluzebDobirka(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_KodSluzebDobirka FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                ''' <summary>
                ''' CP_KodSluzebSobotniDoruceni is read only by this helper set; errors give "".
                ''' </summary>
                Public Shared ReadOnly Property GetCzechPostKodSluzebSobotaDoruceni(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_KodSluzebSobotniDoruceni FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechPostVyplatnePrevodem(ByVal IDDoprava As Integer) As Decimal
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_CenaPrevodem FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return CDec(SQL.ScalarDouble)
                            Catch
                                Return Nothing
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechPostVyplatneDobirka(ByVal IDDoprava As Integer) As Decimal
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_CenaDobirka FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return CDec(SQL.ScalarDouble)
                            Catch
                                Return Nothing
                            End Try
                        End Using
                    End Get
                End Property

                Public Shared ReadOnly Property GetCzechPostUdanaCena(ByVal IDDoprava As Integer) As Decimal
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_UdanaCena FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return CDec(SQL.ScalarDouble)
                            Catch
                                Return Nothing
                            End Try
                        End Using
                    End Get
                End Property


                Public Shared ReadOnly Property GetCzechKodSluzbyAvizo(ByVal IDDoprava As Integer) As String
                    Get
                        Using SQL As New SQLCommand
                            Try
                                SQL.CommandText = "SELECT CP_KodAviza FROM DOPRAVA_CIS_SeznamDoprav with (nolock) WHERE ID=" & IDDoprava
                                Return SQL.ScalarString
                            Catch
                                Return ""
                            End Try
                        End Using
                    End Get
                End Property

                ''' <summary>
                ''' These formatting helpers match the CzechPost_DR ones line for line, so a change
                ''' to field formatting has to be made in both classes.
                ''' </summary>
                Public Shared Function GetCzechPostNumberFormatedToString(ByVal num As String, ByVal FormatValue As String, ByVal Lenght As Integer) As String
                    Return SQLClient.Utils.Numeric.ToDouble(num).ToString(FormatValue).PadLeft(Lenght, " ").Replace(",", ".")
                End Function

                Public Shared Function GetCzechPostStringFormated(ByVal input As String, ByVal MaxLenght As Integer, ByVal PaddingPosition As CzechPost.PaddingString) As String
                    Select Case PaddingPosition
                        Case CzechPost.PaddingString.Left
                            input = input.PadLeft(MaxLenght, " ")
                        Case CzechPost.PaddingString.Right
                            input = input.PadRight(MaxLenght, " ")
                        Case Else
                    End Select
                    Return input.Substring(0, MaxLenght)
                End Function

                Public Shared Function GetCzechPostStringFormated(ByVal input As String, ByVal MaxLenght As Integer, ByVal PaddingPosition As CzechPost.PaddingString, ByVal PaddingChar As Char) As String
                    Select Case PaddingPosition
                        Case CzechPost.PaddingString.Left
                            input = input.PadLeft(MaxLenght, PaddingChar)
                        Case CzechPost.PaddingString.Right
                            input = input.PadRight(MaxLenght, PaddingChar)
                        Case Else
                    End Select
                    Return input.Substring(0, MaxLenght)
                End Function

            End Class

        End Class


        ''' <summary>
        ''' One payment method offered for a transport service, with the price lines that apply to
        ''' it. TransportConfigurations creates it with an empty Costs list; FillAdditionalCosts
        ''' adds the lines that match the customer's branch, country and order total.
        ''' </summary>
        Public Class TransportPayment

            Public Sub New(ByVal ID As Payments.PaymentMethods)
                _ID = ID
            End Sub

            Private _ID As Payments.PaymentMethods = Payments.PaymentMethods._NA
            Public ReadOnly Property ID As Payments.PaymentMethods
                Get
                    Return _ID
                End Get
            End Property

            ''' <summary>
            ''' Costs has no setter, but the list itself is mutable: FillAdditionalCosts adds to it
            ''' directly and scans its IDs so the same price row is not added twice.
            ''' </summary>
            Private _Costs As New List(Of TransportCosts)
            Public ReadOnly Property Costs As List(Of TransportCosts)
                Get
                    Return _Costs
                End Get
            End Property

            ''' <summary>
            ''' Sum of TotalPriceCustomer over all cost lines, 0 when there are none. Every line's
            ''' Price is dereferenced, so it must be set; lines built by FillAdditionalCosts always
            ''' have one.
            ''' </summary>
            Public ReadOnly Property CostsSummaryBaseCurrency As Double
                Get
                    Dim sum As Double = 0
                    For Each item As TransportCosts In Costs
                        sum += item.Price.TotalPriceCustomer
                    Next
                    Return sum
                End Get
            End Property

            ''' <summary>
            ''' Same sum including VAT, from TotalPriceCustomerIncVAT.
            ''' </summary>
            Public ReadOnly Property CostsSummaryBaseCurrencyIncVAT As Double
                Get
                    Dim sum As Double = 0
                    For Each item As TransportCosts In Costs
                        sum += item.Price.TotalPriceCustomerIncVAT
                    Next
                    Return sum
                End Get
            End Property

            ''' <summary>
            ''' Sums of the Foreign totals in the customer's currency; FillAdditionalCosts sets
            ''' foreign unit prices only when the item's base currency differs from the customer
            ''' currency, and base-currency prices otherwise.
            ''' </summary>
            Public ReadOnly Property CostsSummaryCustomerCurrency As Double
                Get
                    Dim sum As Double = 0
                    For Each item As TransportCosts In Costs
                        sum += item.Price.TotalPriceCustomerForeign
                    Next
                    Return sum
                End Get
            End Property

            Public ReadOnly Property CostsSummaryCustomerCurrencyIncVAT As Double
                Get
                    Dim sum As Double = 0
                    For Each item As TransportCosts In Costs
                        sum += item.Price.TotalPriceCustomerIncVATForeign
                    Next
                    Return sum
                End Get
            End Property

        End Class

        ''' <summary>
        ''' One price line from DOPRAVA_Prices attached to a TransportPayment. ID, IDTransport and
        ''' Payment are fixed at construction. Payment is the row's IDPayment, so a line that
        ''' applies to all payments carries -1 here even though it hangs under a specific method.
        ''' </summary>
        Public Class TransportCosts

            Public Sub New(ByVal ID As Integer, ByVal IDTransport As Integer, ByVal Payment As Payments.PaymentMethods)
                _ID = ID
                _IDTransport = IDTransport
                _Payment = Payment
            End Sub

            Private _ID As Integer = -1
            Public ReadOnly Property ID As Integer
                Get
                    Return _ID
                End Get
            End Property

            Private _IDTransport As Integer = -1
            Public ReadOnly Property IDTransport As Integer
                Get
                    Return _IDTransport
                End Get
            End Property

            Private _Payment As Payments.PaymentMethods = Payments.PaymentMethods._NA
            Public ReadOnly Property Payment As Payments.PaymentMethods
                Get
                    Return _Payment
                End Get
            End Property

            ''' <summary>
            ''' ServiceID of the price row: the catalog item whose price and VAT rate make up this
            ''' line.
            ''' </summary>
            Private _IDCatalogCard As Integer = -1
            Public Property IDCatalogCard As Integer
                Get
                    Return _IDCatalogCard
                End Get
                Set(value As Integer)
                    _IDCatalogCard = value
                End Set
            End Property

            ''' <summary>
            ''' Nothing until FillAdditionalCosts assigns a DocumentItemBase with quantity 1; the
            ''' TransportPayment sums read it without a Nothing check.
            ''' </summary>
            Private _Price As Documents.DocumentItemBase = Nothing
            Public Property Price As Documents.DocumentItemBase
                Get
                    Return _Price
                End Get
                Set(value As Documents.DocumentItemBase)
                    _Price = value
                End Set
            End Property

            Private _CatalogCardText As String = ""
            Public Property CatalogCardText As String
                Get
                    Return _CatalogCardText
                End Get
                Set(value As String)
                    _CatalogCardText = value
                End Set
            End Property

            ''' <summary>
            ''' Starts as -1 cast to the Currencies enum; FillAdditionalCosts sets it to the
            ''' customer's currency.
            ''' </summary>
            Private _IDCurrency As NSCore.Culture.Currencies = -1
            Public Property IDCurrency As NSCore.Culture.Currencies
                Get
                    Return _IDCurrency
                End Get
                Set(value As NSCore.Culture.Currencies)
                    _IDCurrency = value
                End Set
            End Property
        End Class

        ''' <summary>
        ''' Works out, for a known customer or an anonymous visitor, which transport services are
        ''' offered and their price lines. All the work runs in the constructor: resolve branch,
        ''' default service, country and payment type, query the eligible service IDs, build the
        ''' Transport map through TransportConfigurations, then attach costs. The properties only
        ''' expose the results.
        ''' </summary>
        Public Class CustomerTransportConfiguration

            Public Sub New(ByVal IDCustomer As Integer, ByVal IDCustomerBranch As Integer, ByVal IDBranch As Integer, ByVal TotalAmount As Double, ByVal IDCountryDestination As Integer)
                _IDCustomer = IDCustomer
                _IDCustomerBranch = IDCustomerBranch
                _IDBranch = IDBranch
                _TotalAmount = TotalAmount
                ' -1 for the customer branch means the customer itself. From here on
                ' Me.IDCustomerBranch holds that substituted value, while IDCustomer is still used
                ' for payment type, preferred payment and currency.
                If IDCustomerBranch = -1 Then _IDCustomerBranch = IDCustomer

                ' A positive branch takes the known-customer path; zero or less is treated as
                ' anonymous and uses eshop and company defaults.
                If Me.IDCustomerBranch > 0 Then
                    _TransportDefault = Customers.Customer.IDTransportService(Me.IDCustomerBranch, Date.Now)
                    ' The customer's own transport service for the current date, falling back to
                    ' the eshop B2C default of IDBranch when the customer has none (-1).
                    If TransportDefault = -1 Then _TransportDefault = Config.Configuration(Of Config.Global.Internet.EshopV9).O(IDBranch).B2C.DefaultTransportService

                    ' An explicit destination country wins; otherwise the branch partner's country
                    ' is used, or for an anonymous visitor the headquarters country.
                    If IDCountryDestination > 0 Then
                        _IDCountryDestination = IDCountryDestination
                    Else
                        _IDCountryDestination = Partner.IDCountry(Me.IDCustomerBranch)
                    End If

                    _CustomerPaymentType = Customers.Customer.PaymentType(Me.IDCustomer)
                Else
                    _TransportDefault = Config.Configuration(Of Config.Global.Internet.EshopV9).O(IDBranch).B2C.DefaultTransportService

                    If IDCountryDestination > 0 Then
                        _IDCountryDestination = IDCountryDestination
                    Else
                        _IDCountryDestination = Company.Headquarters.IDCountry
                    End If

                    ' Anonymous visitors are always NotSetCashOnly, which limits the generally
                    ' offered services to those allowing cash.
                    _CustomerPaymentType = Payments.PaymentTypes.NotSetCashOnly
                End If


                ' Maps DayOfWeek, where Sunday is 0, to 1 for Monday through 7 for Sunday, the
                ' numbering compared with the Day column of SYSTEM_Kontakty_Transportation.
                ' Example: Sunday gives 7, Wednesday gives 3.
                Dim WeekDay As Int16
                Select Case Date.Now.DayOfWeek
                    Case "1"
                        WeekDay = 1
                    Case "2"
                        WeekDay = 2
                    Case "3"
                        WeekDay = 3
                    Case "4"
                        WeekDay = 4
                    Case "5"
                        WeekDay = 5
                    Case "6"
                        WeekDay = 6
                    Case "0"
                        WeekDay = 7
                End Select

                Try
                    Using SQLCommand As New SQLCommand
                        SQLCommand.CommandText = ""


                        ' The resolved IDs enter the batch as T-SQL variables, so the rest of the
                        ' script refers to @IDCustomer, @IDBranch and @IDCountry; @IDCustomer
                        ' holds the branch ID.
                        SQLCommand.CommandText &= vbNewLine & "Declare @IDCustomer Int =  " & Me.IDCustomerBranch & " "
                        SQLCommand.CommandText &= vbNewLine & "Declare @IDBranch Int =  " & Me.IDBranch & " "
                        SQLCommand.CommandText &= vbNewLine & "Declare @IDCountry Int =  " & Me.IDCountryDestination & " "

                        SQLCommand.CommandText &= vbNewLine & "Declare @HasTemplate Int = 0 "
                        SQLCommand.CommandText &= vbNewLine & " "
                        SQLCommand.CommandText &= vbNewLine & " IF @IDCustomer > 0 "
                        SQLCommand.CommandText &= vbNewLine & "	BEGIN "
                        ' @HasTemplate becomes 1 when the customer has its own rows in
                        ' SYSTEM_Kontakty_Transportation, or when rows exist for the transport
                        ' template named in its SYSTEM_Kontakty_CustomInfo; rows for any day count
                        ' here.
                        SQLCommand.CommandText &= vbNewLine & "		IF exists(Select distinct IDTransportGroup As IDTransport " &
                                        "from SYSTEM_Kontakty_Transportation with (nolock) WHERE IDPartner = @IDCustomer And IDPartner !=-1 " &
                                        "union " &
                                        "Select distinct IDTransportGroup As IDTransport " &
                                        "from SYSTEM_Kontakty_Transportation with (nolock) WHERE IDPartner = -1 And  " &
                                        "IDTransportTemplate = (Select TOP 1 ID_TransportTemplate FROM SYSTEM_Kontakty_CustomInfo with (nolock) WHERE ID_Kontakt = @IDCustomer) ) "
                        SQLCommand.CommandText &= vbNewLine & "			SET @HasTemplate = 1 "
                        SQLCommand.CommandText &= vbNewLine & "		ELSE "
                        SQLCommand.CommandText &= vbNewLine & "			SET @HasTemplate = 0 "
                        SQLCommand.CommandText &= vbNewLine & "	END "
                        SQLCommand.CommandText &= vbNewLine & " ELSE "
                        SQLCommand.CommandText &= vbNewLine & "	SET @HasTemplate = 0 "
                        SQLCommand.CommandText &= vbNewLine & " "
                        ' A service is offered when it passes every general filter in the first
                        ' bracket, or when it appears in the explicit list after the OR. Explicit
                        ' entries bypass HideOnEshop, Zakazat, template, branch, country and cash
                        ' filters.
                        SQLCommand.CommandText &= vbNewLine & "Select  ID "
                        SQLCommand.CommandText &= vbNewLine & "FROM	DOPRAVA_CIS_SkupinyDoprav Dopravy with (nolock) "
                        SQLCommand.CommandText &= vbNewLine & "where   ("
                        SQLCommand.CommandText &= vbNewLine & "        isnull(Dopravy.HideOnEshop,0) = 0 And "
                        SQLCommand.CommandText &= vbNewLine & "        isnull(Dopravy.Zakazat,0)=0 And "
                        ' Services flagged HideForTransportTemplates stay hidden only from
                        ' customers that have a template or their own transport rows.
                        SQLCommand.CommandText &= vbNewLine & "        (isnull(Dopravy.HideForTransportTemplates, 0) = 0 OR (isnull(Dopravy.HideForTransportTemplates, 0) = 1 and @HasTemplate = 0)) And "
                        ' A NULL IDStredisko or IDCountry means the service is not limited to a
                        ' branch or country.
                        SQLCommand.CommandText &= vbNewLine & "        (isnull(IDStredisko,-1)=-1 Or isnull(IDStredisko,-1)=@IDBranch) AND "
                        SQLCommand.CommandText &= vbNewLine & "        (isnull(IDCountry,-1)=-1 Or isnull(IDCountry,-1)=@IDCountry)  "
                        ' Cash-only customers, including every anonymous visitor, see only
                        ' services with Uhrada_Hotove = 1 among the generally offered ones.
                        If CustomerPaymentType = Payments.PaymentTypes.NotSetCashOnly Or CustomerPaymentType = Payments.PaymentTypes.CashOnly Then
                            SQLCommand.CommandText &= vbNewLine & "        AND isnull(Dopravy.Uhrada_Hotove,0) = 1 "
                        End If
                        SQLCommand.CommandText &= vbNewLine & "        ) "
                        SQLCommand.CommandText &= vbNewLine & "		Or Dopravy.ID in  "
                        SQLCommand.CommandText &= vbNewLine & "(  "
                        If Me.IDCustomerBranch > 0 Then
                            ' Explicit list for known customers: Doprava_ostatni_val of the
                            ' customer row, the customer's own rows for today's weekday, and
                            ' today's rows of its transport template.
                            SQLCommand.CommandText &= vbNewLine & "		Select Doprava_ostatni_val As IDTransport from SYSTEM_Kontakty with (nolock) where ID=@IDCustomer  "
                            SQLCommand.CommandText &= vbNewLine & "		union "
                            SQLCommand.CommandText &= vbNewLine & "		Select distinct IDTransportGroup As IDTransport " &
                                            "from SYSTEM_Kontakty_Transportation with (nolock) " &
                                            "WHERE Day = " & WeekDay & " AND IDPartner = @IDCustomer And IDPartner !=-1 "
                            SQLCommand.CommandText &= vbNewLine & "		union "
                            SQLCommand.CommandText &= vbNewLine & "		Select distinct IDTransportGroup As IDTransport " &
                                            "from SYSTEM_Kontakty_Transportation with (nolock) " &
                                            "WHERE Day = " & WeekDay & " AND IDPartner = -1 And  " &
                                            "IDTransportTemplate = (Select TOP 1 ID_TransportTemplate FROM SYSTEM_Kontakty_CustomInfo with (nolock) WHERE ID_Kontakt = @IDCustomer ) "
                        Else
                            ' Anonymous visitors get only the eshop's default service added to the
                            ' general list.
                            SQLCommand.CommandText &= vbNewLine & "		Select " & Config.Configuration(Of Config.Global.Internet.EshopV9).O(IDBranch).B2C.DefaultTransportService & " As IDTransport  "
                        End If
                        SQLCommand.CommandText &= vbNewLine & "		) "
                        SQLCommand.CommandText &= vbNewLine & "        "

                        ' ExecuteList collects the ID column of the final SELECT, the only
                        ' statement in the batch that returns rows.
                        Dim IDTransports As List(Of Integer) = SQLCommand.ExecuteList("ID")
                        ' Only wire-transfer customers are flagged for TransportConfigurations, so
                        ' everyone else loses payments reserved for wire-transfer customers. The
                        ' preferred payment is looked up for IDCustomer, not the branch.
                        _TransportsAvailable = Transportation.TransportService.TransportConfigurations(IDTransports, If(CustomerPaymentType = Payments.PaymentTypes.Wiretransfer, True, False), Ixleza.ERP.Partners.Customers.Customer.PreferredPaymentMethod(Me.IDCustomer))

                    End Using
                    ' Costs are attached only after TransportsAvailable has been built; an
                    ' exception earlier in the Try leaves TransportsAvailable as Nothing and loads
                    ' no costs.
                    Call FillAdditionalCosts()
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                End Try

            End Sub

            ''' <summary>
            ''' Attaches price lines from DOPRAVA_Prices to every supported payment of every
            ''' available service. A line is added when its payment, country and branch each match
            ''' or are -1, and TotalAmount lies between PriceFrom and PriceTo inclusive. Prices come
            ''' from dbo.fn_PriceList for the customer, in the customer's currency at the business
            ''' exchange rate.
            ''' </summary>
            Private Sub FillAdditionalCosts()
                Try

                    ' With no services the IN list below would be empty and the query invalid, so
                    ' the method returns first.
                    If TransportsAvailable.Count = 0 Then Exit Sub

                    Dim IDsTransport As String = ""
                    For Each IDTransport As Integer In TransportsAvailable.Keys
                        IDsTransport &= If(IDsTransport.Length = 0, IDTransport.ToString, "," & IDTransport.ToString)
                    Next

                    ' The currency, and the exchange rate derived from it, belong to IDCustomer,
                    ' not to the branch.
                    Dim CustomerCurrency As Ixleza.ElvaLia.Culture.Currencies = Partner.IDCurrency(IDCustomer)

                    Using SQL As New SQLCommand
                        Dim SQLDataReader As Microsoft.Data.SqlClient.SqlDataReader = Nothing

                        ' @IDs is filled with every ServiceID referenced by the selected services'
                        ' price rows, so dbo.fn_PriceList prices them all in one call; its rows
                        ' are joined back on ServiceID. The exchange rate is written into the text
                        ' as a literal through ToSQLFormat.
                        SQL.CommandText = "DECLARE @IDs dbo.IDsList  " &
                                            " " &
                                            "INSERT INTO @IDs (id) " &
                                            "SELECT ServiceID  FROM DOPRAVA_Prices with (nolock) WHERE ServiceID > 0 AND TransportID in (" & IDsTransport & ") " &
                                            "DECLARE @IDCustomer int ; SET @IDCustomer = " & Me.IDCustomer & "  " &
                                            "DECLARE @IDCurrency int ; SET @IDCurrency = " & CustomerCurrency & "  " &
                                            "DECLARE @ExRate decimal (18,4)  ; SET @ExRate =  " & SQLClient.Utils.Numeric.ToSQLFormat(Ixleza.ERP.Culture.ExRates.ExchangeRate.GetExRate(NSCore.Culture.ExRates.ExRatePurposes.Business, CustomerCurrency, IDCustomer).exRate) & "  " &
                                            " " &
                                            "SELECT     " &
                                            "DOPRAVA_Prices.ID,             " &
                                            "DOPRAVA_Prices.TransportID,            " &
                                            "DOPRAVA_Prices.IDBranch,            " &
                                            "DOPRAVA_Prices.IDCountry,            " &
                                            "DOPRAVA_Prices.IDPayment,            " &
                                            "DOPRAVA_Prices.ServiceID,            " &
                                            "@ExRate as ExRate,            " &
                                            "@IDCurrency as IDCurrency,            " &
                                            "isnull(DOPRAVA_Prices.PriceFrom,0.00) as PriceFrom,            " &
                                            "isnull(DOPRAVA_Prices.PriceTo,0.00) as PriceTo,            " &
                                            "isnull(DOPRAVA_Prices.UnlimitedPrice,0) as UnlimitedPrice,             " &
                                            "" & Culture.Translation.SQLTranslator.TSQLDynamic("Sluzby.Nazev_2") & " as NazevSluzby,            " &
                                            "isnull(Prices.PriceBaseCurrency,0.00) as PriceBaseCurrency,            " &
                                            "isnull(Prices.Price,0.00) as Price,               " &
                                            "isnull(Prices.EndPriceBaseCurrency,0.00) as EndPriceBaseCurrency,            " &
                                            "isnull(Prices.EndPrice,0.00) as EndPrice,               " &
                                            "isnull(VATRateVirtualTable.ID,-1) as IDDPH,            " &
                                            "isnull(VATRateVirtualTable.Value,0.0) as DPHSazba " &
                                            " " &
                                            "FROM       " &
                                            "DOPRAVA_Prices with (nolock)            LEFT JOIN" &
                                            "            SKLAD_Produkty Sluzby with (nolock) ON Sluzby.ID=DOPRAVA_Prices.ServiceID" &
                                            "            LEFT JOIN" &
                                            "            dbo.fn_PriceList(@IDs ,@IDCustomer, @IDCurrency, @ExRate, 0) Prices ON DOPRAVA_Prices.ServiceID = Prices.ID" &
                                            "            LEFT JOIN" &
                                            "            (" & Accounting.SQLVat.VATRateVirtualTable & ") VATRateVirtualTable ON VATRateVirtualTable.ID = Sluzby.ID_SazbaDPH" &
                                            " WHERE      " &
                                            "DOPRAVA_Prices.TransportID in (" & IDsTransport & ") "


                        SQLDataReader = SQL.ExecuteReader
                        Do While SQLDataReader.Read
                            Dim IDTransportFromDB As Integer = SQLDataReader("TransportID")
                            Dim IDPayment As Integer = SQLDataReader("IDPayment")
                            Dim IDCountry As Integer = SQLDataReader("IDCountry")
                            Dim IDBranch As Integer = SQLDataReader("IDBranch")
                            Dim PriceFrom As Double = CDbl(SQLDataReader("PriceFrom"))
                            ' UnlimitedPrice replaces PriceTo with 9999999999.0, leaving the band
                            ' without a practical upper limit. Example: a TotalAmount of 1500
                            ' skips a row for 0 to 999 and matches a row from 1000 with
                            ' UnlimitedPrice set.
                            Dim PriceTo As Double = If(SQLDataReader("UnlimitedPrice").ToString.ToInt32 = 0, SQLDataReader("PriceTo").ToString.ToDouble, 9999999999.0)

                            ' Price rows whose service is not in TransportsAvailable are ignored.
                            If TransportsAvailable.ContainsKey(IDTransportFromDB) Then
                                With TransportsAvailable(IDTransportFromDB)
                                    For Each TransportPaymentItem As TransportPayment In .SupportedPayments.Values
                                        ' An IDPayment of -1 applies the row to every supported
                                        ' payment of the service, so one row can produce several
                                        ' cost lines.
                                        If IDPayment = -1 Or (TransportPaymentItem.ID = IDPayment) Then
                                            If IDCountry = -1 Or IDCountry = Me.IDCountryDestination Then
                                                If IDBranch = -1 Or IDBranch = Me.IDBranch Then
                                                    If Me.TotalAmount >= PriceFrom And Me.TotalAmount <= PriceTo Then

                                                        For Each TransportCostItem As TransportCosts In TransportPaymentItem.Costs
                                                            ' A price row already on this payment is skipped.
                                                            ' The GoTo jumps to the label just before Next, so
                                                            ' the loop moves on to the next payment, not to the
                                                            ' next row.
                                                            If TransportCostItem.ID = SQLDataReader("ID").ToString.ToInt32 Then GoTo DalsiZaznamPrices
                                                        Next

                                                        ' The line records the row's ID, service and
                                                        ' IDPayment, which is -1 for rows that apply to all
                                                        ' payments.
                                                        Dim TransportCostsItemNew As New TransportCosts(SQLDataReader("ID").ToString.ToInt32, IDTransportFromDB, IDPayment)

                                                        TransportCostsItemNew.IDCatalogCard = SQLDataReader("ServiceID")

                                                        TransportCostsItemNew.Price = New Documents.DocumentItemBase
                                                        With TransportCostsItemNew
                                                            .Price.LoadDefaults()
                                                            With .Price
                                                                .Quantity = 1.0
                                                                .IDCurrencyForeign = CInt(SQLDataReader("IDCurrency"))
                                                                .ExRate = CDbl(SQLDataReader("ExRate"))
                                                                .VATRate = SQLDataReader("DPHSazba")
                                                                ' After LoadDefaults, when the item's base currency
                                                                ' differs from the customer currency the foreign
                                                                ' retail and customer prices are set; otherwise the
                                                                ' base-currency columns are used. Only one of the
                                                                ' two pairs is filled.
                                                                If .IDCurrencyBase <> .IDCurrencyForeign Then
                                                                    .UnitPriceRetailForeign = CDbl(SQLDataReader("EndPrice"))
                                                                    .UnitPriceCustomerForeign = CDbl(SQLDataReader("Price"))
                                                                Else
                                                                    .UnitPriceRetail = CDbl(SQLDataReader("EndPriceBaseCurrency"))
                                                                    .UnitPriceCustomer = CDbl(SQLDataReader("PriceBaseCurrency"))
                                                                End If

                                                            End With
                                                            ' IDCurrency records the customer currency even when
                                                            ' the prices were set in base currency.
                                                            .IDCurrency = CustomerCurrency
                                                            .CatalogCardText = SQLDataReader("NazevSluzby")
                                                        End With
                                                        TransportPaymentItem.Costs.Add(TransportCostsItemNew)
                                                    End If
                                                End If
                                            End If
                                        End If
' Target of the duplicate skip; placed before Next so the loop continues with the next supported
' payment.
DalsiZaznamPrices:
                                    Next
                                End With
                            End If
                        Loop
                        SQLDataReader.Close()
                    End Using
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                End Try
            End Sub

            Private _IDCustomer As Integer = -1
            Public ReadOnly Property IDCustomer As Integer
                Get
                    Return _IDCustomer
                End Get
            End Property

            ''' <summary>
            ''' Equals IDCustomer when -1 was passed in; this is the ID the query and the
            ''' known-customer path use.
            ''' </summary>
            Private _IDCustomerBranch As Integer = -1
            Public ReadOnly Property IDCustomerBranch As Integer
                Get
                    Return _IDCustomerBranch
                End Get
            End Property

            Private _IDBranch As Integer = -1
            Public ReadOnly Property IDBranch As Integer
                Get
                    Return _IDBranch
                End Get
            End Property

            Private _IDCountryDestination As Integer = -1
            Public ReadOnly Property IDCountryDestination As Integer
                Get
                    Return _IDCountryDestination
                End Get
            End Property

            ''' <summary>
            ''' The customer's own service for the current date or the eshop default; -1 when
            ''' neither is set.
            ''' </summary>
            Private _TransportDefault As Integer = -1
            Public ReadOnly Property TransportDefault As Integer
                Get
                    Return _TransportDefault
                End Get
            End Property


            ''' <summary>
            ''' Nothing until the constructor's query succeeds; afterwards keyed by service ID
            ''' exactly as TransportConfigurations returned it.
            ''' </summary>
            Private _TransportsAvailable As SortedList(Of Integer, Transport)
            Public ReadOnly Property TransportsAvailable As SortedList(Of Integer, Transport)
                Get
                    Return _TransportsAvailable
                End Get
            End Property

            ''' <summary>
            ''' Payment type of IDCustomer, or NotSetCashOnly for anonymous visitors; it controls
            ''' the cash filter and the wire-transfer flag.
            ''' </summary>
            Private _CustomerPaymentType As Payments.PaymentTypes = Payments.PaymentTypes.NotSetCashOnly
            Public ReadOnly Property CustomerPaymentType As Payments.PaymentTypes
                Get
                    Return _CustomerPaymentType
                End Get
            End Property

            ''' <summary>
            ''' Order total compared against each price row's band in FillAdditionalCosts.
            ''' </summary>
            Private _TotalAmount As Double = 0.0#
            Public ReadOnly Property TotalAmount As Double
                Get
                    Return _TotalAmount
                End Get
            End Property

        End Class

    End Class

End Namespace
