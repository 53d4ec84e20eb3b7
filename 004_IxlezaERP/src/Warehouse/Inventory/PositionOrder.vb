' Holds the data of one order for counting a warehouse position, and provides shared methods that
' change the INVENTURA_Dynamic_Order and INVENTURA_Dynamic_Order_Item tables by building SQL text
' from lists of order IDs. The instance side is plain storage: the constructors and properties
' only copy values and run no database code. CreateOrder asks GetCreateSQLCommand for a new row ID
' and the statement that fills it, runs that statement, and uses DeleteOrders to remove the row if
' that step fails. Every bulk method does nothing for an empty ID list, and it logs and swallows
' its own exceptions, so callers never see a failure. SetOrderStatus stamps rows with the current
' session user and machine name.
Imports Ixleza.ElvaLia.SQLClient

Namespace Warehouse.Inventory

    Public Class PositionOrder

#Region " Fields "

        ''' <summary>
        ''' Integer IDs start at -1, meaning "none". The same -1 is what SetOrderStatus writes to
        ''' StartedUserID and FinnishedUserID when it clears them.
        ''' </summary>
        Private _ID As Integer = -1
        Private _InventoryID As Integer = -1
        Private _WarehouseID As Integer = -1
        Private _PositionID As Integer = -1
        Private _PositionText As String = ""
        Private _AssignedUserID As Integer = -1
        Private _AssignedUserName As String = ""
        ''' <summary>
        ''' Nothing means the order has not been started. SetOrderStatus tests the matching column
        ''' for null before it overwrites the start stamp.
        ''' </summary>
        Private _StartedDate As Nullable(Of Date) = Nothing
        Private _StartedTerminalSN As String = ""
        Private _StartedUserID As Integer = -1
        Private _StartedUserName As String = ""
        ''' <summary>
        ''' Nothing means the order is not finished. For the Checked, ToSolve and Verified statuses,
        ''' the finish user and result are written only while the finish date column is still null.
        ''' </summary>
        Private _FinnishedDate As Nullable(Of Date) = Nothing
        Private _FinnishedUserID As Integer = -1
        Private _FinnishedUserName As String = ""
        ''' <summary>
        ''' Starts as NotFinnished. SetOrderStatus works with the matching column as a raw number
        ''' rather than through this enum.
        ''' </summary>
        Private _FinnishedResult As FinnishedResult = FinnishedResult.NotFinnished
        Private _FinnishedResultText As String = ""
        Private _PositionCorrectionsProtocolID As Integer = -1
        Private _PositionCorrectionsProtocolName As String = ""
        Private _PhysicalCorrectionsProtocolID As Integer = -1
        Private _PhysicalCorrectionsProtocolName As String = ""
        ''' <summary>
        ''' Neither constructor creates this list, so it stays Nothing until a caller assigns it
        ''' through Items.
        ''' </summary>
        Private _Items As SortedList(Of Integer, PositionOrderItem)

#End Region

#Region " Properties "

        Public Property ID As Integer
            Set(value As Integer)
                _ID = value
            End Set
            Get
                Return _ID
            End Get
        End Property

        Public Property InventoryID As Integer
            Set(value As Integer)
                _InventoryID = value
            End Set
            Get
                Return _InventoryID
            End Get
        End Property

        Public Property WarehouseID As Integer
            Set(value As Integer)
                _WarehouseID = value
            End Set
            Get
                Return _WarehouseID
            End Get
        End Property

        Public Property PositionID As Integer
            Set(value As Integer)
                _PositionID = value
            End Set
            Get
                Return _PositionID
            End Get
        End Property

        Public Property PositionText As String
            Set(value As String)
                _PositionText = value
            End Set
            Get
                Return _PositionText
            End Get
        End Property

        Public Property AssignedUserID As Integer
            Set(value As Integer)
                _AssignedUserID = value
            End Set
            Get
                Return _AssignedUserID
            End Get
        End Property

        Public Property AssignedUserName As String
            Set(value As String)
                _AssignedUserName = value
            End Set
            Get
                Return _AssignedUserName
            End Get
        End Property

        Public Property StartedDate As Nullable(Of Date)
            Set(value As Nullable(Of Date))
                _StartedDate = value
            End Set
            Get
                Return _StartedDate
            End Get
        End Property

        Public Property StartedTerminalSN As String
            Set(value As String)
                _StartedTerminalSN = value
            End Set
            Get
                Return _StartedTerminalSN
            End Get
        End Property

        Public Property StartedUserID As Integer
            Set(value As Integer)
                _StartedUserID = value
            End Set
            Get
                Return _StartedUserID
            End Get
        End Property

        Public Property StartedUserName As String
            Set(value As String)
                _StartedUserName = value
            End Set
            Get
                Return _StartedUserName
            End Get
        End Property

        Public Property FinnishedDate As Nullable(Of Date)
            Set(value As Nullable(Of Date))
                _FinnishedDate = value
            End Set
            Get
                Return _FinnishedDate
            End Get
        End Property

        Public Property FinnishedUserID As Integer
            Set(value As Integer)
                _FinnishedUserID = value
            End Set
            Get
                Return _FinnishedUserID
            End Get
        End Property

        Public Property FinnishedUserName As String
            Set(value As String)
                _FinnishedUserName = value
            End Set
            Get
                Return _FinnishedUserName
            End Get
        End Property

        Public Property FinnishedResult As FinnishedResult
            Set(value As FinnishedResult)
                _FinnishedResult = value
            End Set
            Get
                Return _FinnishedResult
            End Get
        End Property

        Public Property FinnishedResultText As String
            Set(value As String)
                _FinnishedResultText = value
            End Set
            Get
                Return _FinnishedResultText
            End Get
        End Property

        Public Property PositionCorrectionsProtocolID As Integer
            Set(value As Integer)
                _PositionCorrectionsProtocolID = value
            End Set
            Get
                Return _PositionCorrectionsProtocolID
            End Get
        End Property

        Public Property PositionCorrectionsProtocolName As String
            Set(value As String)
                _PositionCorrectionsProtocolName = value
            End Set
            Get
                Return _PositionCorrectionsProtocolName
            End Get
        End Property

        Public Property PhysicalCorrectionsProtocolID As Integer
            Set(value As Integer)
                _PhysicalCorrectionsProtocolID = value
            End Set
            Get
                Return _PhysicalCorrectionsProtocolID
            End Get
        End Property

        Public Property PhysicalCorrectionsProtocolName As String
            Set(value As String)
                _PhysicalCorrectionsProtocolName = value
            End Set
            Get
                Return _PhysicalCorrectionsProtocolName
            End Get
        End Property

        ''' <summary>
        ''' Returns the stored list itself, so any change made through it is seen by every holder of
        ''' this order. Reading it on a new instance gives Nothing.
        ''' </summary>
        Public Property Items As SortedList(Of Integer, PositionOrderItem)
            Set(value As SortedList(Of Integer, PositionOrderItem))
                _Items = value
            End Set
            Get
                Return _Items
            End Get
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Leaves every field at its declared default: -1 for IDs, empty text, Nothing for dates,
        ''' NotFinnished for the result, and no item list.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Copies each argument through its property, in declaration order. Items is not among the
        ''' arguments and stays Nothing.
        ''' </summary>
        Public Sub New(ID As Integer, InventoryID As Integer, WarehouseID As Integer, PositionID As Integer, PositionText As String,
                       AssignedUserID As Integer, AssignedUserName As String,
                       StartedDate As Nullable(Of Date), StartedTerminalSN As String, StartedUserID As Integer, StartedUserName As String, FinnishedDate As Nullable(Of Date), FinnishedUserID As Integer, FinnishedUserName As String, FinnishedResult As FinnishedResult, FinnishedResultText As String, PositionCorrectionsProtocolID As Integer, PositionCorrectionsProtocolName As String, PhysicalCorrectionsProtocolID As Integer, PhysicalCorrectionsProtocolName As String)
            Me.ID = ID
            Me.InventoryID = InventoryID
            Me.WarehouseID = WarehouseID
            Me.PositionID = PositionID
            Me.PositionText = PositionText
            Me.AssignedUserID = AssignedUserID
            Me.AssignedUserName = AssignedUserName
            Me.StartedDate = StartedDate
            Me.StartedTerminalSN = StartedTerminalSN
            Me.StartedUserID = StartedUserID
            Me.StartedUserName = StartedUserName
            Me.FinnishedDate = FinnishedDate
            Me.FinnishedUserID = FinnishedUserID
            Me.FinnishedUserName = FinnishedUserName
            Me.FinnishedResult = FinnishedResult
            Me.FinnishedResultText = FinnishedResultText
            Me.PositionCorrectionsProtocolID = PositionCorrectionsProtocolID
            Me.PositionCorrectionsProtocolName = PositionCorrectionsProtocolName
            Me.PhysicalCorrectionsProtocolID = PhysicalCorrectionsProtocolID
            Me.PhysicalCorrectionsProtocolName = PhysicalCorrectionsProtocolName

        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Removes whole orders. Their item rows go first, in the same batch, so no item is left
        ''' pointing at an order that has already been deleted. Example: IDs {3, 7} become "IN
        ''' (3,7)" in both statements.
        ''' </summary>
        Public Shared Sub DeleteOrders(OrderIDs As List(Of Integer))
            Using c As New SQLCommand
                Try
                    ' An empty list is skipped, because String.Join would otherwise produce "IN
                    ' ()", which is not valid SQL.
                    If OrderIDs.Count > 0 Then
                        c.CommandText = "
	DELETE FROM	INVENTURA_Dynamic_Order_Item 
	WHERE		OrderID IN (" & String.Join(",", OrderIDs) & ") 
	 
	DELETE FROM	INVENTURA_Dynamic_Order 
	WHERE		ID IN (" & String.Join(",", OrderIDs) & ") 
	 "
                        c.ExecuteNonQuery()
                    End If
                Catch ex As Exception
                    ' The error is logged and not rethrown, so CreateOrder's own rethrow still
                    ' runs when the cleanup here fails.
                    Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Writes the given user into the CreatedUserID column, which is the same column that
        ''' GetCreateSQLCommand fills when an order is created, so the original creator is
        ''' overwritten.
        ''' </summary>
        Public Shared Sub AssignOrdersToUserToSupervise(OrderIDs As List(Of Integer), UserID As Integer)
            Using c As New SQLCommand
                Try
                    If OrderIDs.Count > 0 Then
                        c.CommandText = "
	UPDATE		INVENTURA_Dynamic_Order 
	SET			CreatedUserID = " & UserID & " 
	WHERE		ID IN (" & String.Join(",", OrderIDs) & ") 
	 "
                        c.ExecuteNonQuery()
                    End If
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Writes the user into the AssignedUserID column, which is the value the AssignedUserID
        ''' property carries on this class.
        ''' </summary>
        Public Shared Sub AssignOrdersToUserToCheck(OrderIDs As List(Of Integer), UserID As Integer)
            Using c As New SQLCommand
                Try
                    If OrderIDs.Count > 0 Then
                        c.CommandText = "
	UPDATE		INVENTURA_Dynamic_Order 
	SET			AssignedUserID = " & UserID & " 
	WHERE		ID IN (" & String.Join(",", OrderIDs) & ") 
	 "
                        c.ExecuteNonQuery()
                    End If
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Writes the user into the VerifyingUserID column. No property on this class holds that
        ''' value.
        ''' </summary>
        Public Shared Sub AssignOrdersToUserToVerify(OrderIDs As List(Of Integer), UserID As Integer)
            Using c As New SQLCommand
                Try
                    If OrderIDs.Count > 0 Then
                        c.CommandText = "
	UPDATE		INVENTURA_Dynamic_Order 
	SET			VerifyingUserID = " & UserID & " 
	WHERE		ID IN (" & String.Join(",", OrderIDs) & ") 
	 "
                        c.ExecuteNonQuery()
                    End If
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Sets order(s) status.
        ''' </summary>
        ''' <param name="OrderIDs">Orders to set the status to. It automatically sets all related data.</param>
        ''' <param name="OrderStatus">Satus to set.</param>
        ''' <param name="ClearItems">If true clears also current order items. (Currently only for 'To Check').</param>
        Public Shared Sub SetOrderStatus(OrderIDs As List(Of Integer), OrderStatus As OrderStatus, ClearItems As Boolean)
            Using c As New SQLCommand
                Try
                    If OrderIDs.Count > 0 Then
                        ' Each branch rebuilds the whole statement. The OrderStatus enum is
                        ' concatenated as its numeric value into the Status column.
                        Select Case OrderStatus
                            Case Ixleza.ERP.Warehouse.Inventory.OrderStatus.ToCheck
                                ' When ClearItems is true, the item delete comes before the update
                                ' in the same batch. When it is false, an empty string takes its
                                ' place. This branch then clears the start and finish stamps
                                ' unconditionally.
                                c.CommandText = "
	" & If(ClearItems, "DELETE FROM INVENTURA_Dynamic_Order_Item WHERE OrderID IN (" & String.Join(",", OrderIDs) & ")", "") & " 
	
	UPDATE		INVENTURA_Dynamic_Order 
	SET			StartedDate = null, 
				StartedUserID = -1, 
				StartedTerminalSN = '', 
				FinnishedDate = null, 
				FinnishedUserID = -1, 
				FinnishedResult = " & 0 & ", 
				Status = " & OrderStatus & " 
	WHERE		ID IN (" & String.Join(",", OrderIDs) & ") 
	 "


                            ' The CASE expressions keep an existing start stamp and fill one only
                            ' when StartedDate is null, so restarting an order keeps its first
                            ' start time. The finish stamp is always cleared.
                            Case Ixleza.ERP.Warehouse.Inventory.OrderStatus.Running
                                ' Single quotes in the machine name are doubled so the name stays
                                ' inside its SQL string literal. For example, AB'C becomes AB''C.
                                c.CommandText = "
	UPDATE		INVENTURA_Dynamic_Order 
	SET			StartedDate = CASE WHEN StartedDate is null THEN GetDate() ELSE StartedDate END, 
				StartedUserID = CASE WHEN StartedDate is null THEN " & Session.Info.User.ID & " ELSE StartedUserID END, 
				StartedTerminalSN = CASE WHEN StartedDate is null THEN '" & Replace(Session.Info.Machine.MachineName, "'", "''") & "' ELSE StartedTerminalSN END, 
				FinnishedDate = null, 
				FinnishedUserID = -1, 
				FinnishedResult = " & 0 & ", 
				Status = " & OrderStatus & " 
	WHERE		ID IN (" & String.Join(",", OrderIDs) & ") 
	 "


                            ' Fills the start stamp and the finish stamp only where each is still
                            ' null, so a later status change keeps the first finisher.
                            ' FinnishedResult is set to 4 only when the finish is stamped now.
                            Case Ixleza.ERP.Warehouse.Inventory.OrderStatus.Checked
                                c.CommandText = "
	UPDATE		INVENTURA_Dynamic_Order 
	SET			StartedDate = CASE WHEN StartedDate is null THEN GetDate() ELSE StartedDate END, 
				StartedUserID = CASE WHEN StartedDate is null THEN " & Session.Info.User.ID & " ELSE StartedUserID END, 
				StartedTerminalSN = CASE WHEN StartedDate is null THEN '" & Replace(Session.Info.Machine.MachineName, "'", "''") & "' ELSE StartedTerminalSN END, 
				FinnishedDate = CASE WHEN FinnishedDate is null THEN GetDate() ELSE FinnishedDate END, 
				FinnishedUserID = CASE WHEN FinnishedDate is null THEN " & Session.Info.User.ID & " ELSE FinnishedUserID END, 
				FinnishedResult = CASE WHEN FinnishedDate is null THEN " & 4 & " ELSE FinnishedResult END, 
				Status = " & OrderStatus & " 
	WHERE		ID IN (" & String.Join(",", OrderIDs) & ") 
	 "


                            ' Uses the same statement as Checked, differing only in the Status
                            ' value written.
                            Case Ixleza.ERP.Warehouse.Inventory.OrderStatus.ToSolve
                                c.CommandText = "
	UPDATE		INVENTURA_Dynamic_Order 
	SET			StartedDate = CASE WHEN StartedDate is null THEN GetDate() ELSE StartedDate END, 
				StartedUserID = CASE WHEN StartedDate is null THEN " & Session.Info.User.ID & " ELSE StartedUserID END, 
				StartedTerminalSN = CASE WHEN StartedDate is null THEN '" & Replace(Session.Info.Machine.MachineName, "'", "''") & "' ELSE StartedTerminalSN END, 
				FinnishedDate = CASE WHEN FinnishedDate is null THEN GetDate() ELSE FinnishedDate END, 
				FinnishedUserID = CASE WHEN FinnishedDate is null THEN " & Session.Info.User.ID & " ELSE FinnishedUserID END, 
				FinnishedResult = CASE WHEN FinnishedDate is null THEN " & 4 & " ELSE FinnishedResult END, 
				Status = " & OrderStatus & " 
	WHERE		ID IN (" & String.Join(",", OrderIDs) & ") 
	 "


                            ' Uses the same statement as Checked and ToSolve. An order that
                            ' already has a finish date keeps its date, user and result.
                            Case Ixleza.ERP.Warehouse.Inventory.OrderStatus.Verified
                                c.CommandText = "
	UPDATE		INVENTURA_Dynamic_Order 
	SET			StartedDate = CASE WHEN StartedDate is null THEN GetDate() ELSE StartedDate END, 
				StartedUserID = CASE WHEN StartedDate is null THEN " & Session.Info.User.ID & " ELSE StartedUserID END, 
				StartedTerminalSN = CASE WHEN StartedDate is null THEN '" & Replace(Session.Info.Machine.MachineName, "'", "''") & "' ELSE StartedTerminalSN END, 
				FinnishedDate = CASE WHEN FinnishedDate is null THEN GetDate() ELSE FinnishedDate END, 
				FinnishedUserID = CASE WHEN FinnishedDate is null THEN " & Session.Info.User.ID & " ELSE FinnishedUserID END, 
				FinnishedResult = CASE WHEN FinnishedDate is null THEN " & 4 & " ELSE FinnishedResult END, 
				Status = " & OrderStatus & " 
	WHERE		ID IN (" & String.Join(",", OrderIDs) & ") 
	 "
                        End Select
                        ' Set after the Select, so it applies to whichever statement was built,
                        ' including the item delete when ClearItems is true.
                        c.CommandTimeout = 1800
                        c.ExecuteNonQuery()
                    End If
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Creates the new (single) order.
        ''' </summary>
        ''' <returns>ID of the created order.</returns>
        Public Shared Function CreateOrder(InventoryID As Integer, PositionID As Integer, CreatedUserID As Integer) As Integer
            ' Builds the SQL and runs it in two steps. The row already exists once
            ' GetCreateSQLCommand returns a positive ID, so if the second step fails that row is
            ' deleted again and -1 is returned.
            Using c As New SQLCommand
                Try
                    ' The Key is the new row's ID, and the Value is the UPDATE that fills that
                    ' row. A Key of -1 or below means no row is available.
                    Dim SQL As KeyValuePair(Of Integer, String) = GetCreateSQLCommand(InventoryID, PositionID, CreatedUserID)
                    ' With a Key that is not positive, nothing is executed and the method falls
                    ' through to return -1.
                    If SQL.Key > 0 Then
                        c.CommandText = SQL.Value
                        Try
                            c.ExecuteNonQuery(5)
                        Catch
                            ' DeleteOrders also removes any item rows, and it logs its own
                            ' failures instead of throwing, so the original exception is the one
                            ' rethrown.
                            DeleteOrders(New List(Of Integer) From {SQL.Key})
                            ' Rethrowing sends control to the outer Catch, which logs the error,
                            ' and then on to Return -1.
                            Throw
                        End Try
                        ' Reached only after the UPDATE succeeds. Example: an AddRow result of 42
                        ' is returned as 42.
                        Return SQL.Key
                    End If
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                End Try
            End Using
            Return -1
        End Function

        ''' <summary>
        ''' Creates the row immediately, but only builds the statement that fills it, so the caller
        ''' must run the returned SQL. Until then, the row holds only what AddRow gave it.
        ''' </summary>
        Public Shared Function GetCreateSQLCommand(InventoryID As Integer, PositionID As Integer, CreatedUserID As Integer) As KeyValuePair(Of Integer, String)
            Try
                ' The value returned by AddRow is taken as the new row's ID. Only a positive value
                ' leads to a statement being built.
                Dim ID As Integer = Database.Table.AddRow("INVENTURA_Dynamic_Order")
                Dim SQL As String = ""
                ' Example: ID 42, InventoryID 5, PositionID 9 and user 3 give an UPDATE that sets
                ' those values with CreatedDate = GetDate() WHERE ID = 42.
                If ID > 0 Then
                    SQL = "
	UPDATE		INVENTURA_Dynamic_Order 
	SET			InventoryID = " & InventoryID & " , 
				PositionID = " & PositionID & ", 
				CreatedDate = GetDate(), 
				CreatedUserID = " & CreatedUserID & " 
	WHERE		ID = " & ID & " "
                End If
                ' When ID is not positive, the pair carries that ID with empty SQL, which
                ' CreateOrder treats as failure.
                Return New KeyValuePair(Of Integer, String)(ID, SQL)
            Catch ex As Exception
                Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            End Try
            ' Reached only when an exception was logged. It returns -1 with empty SQL, even if a
            ' row had already been added before the failure.
            Return New KeyValuePair(Of Integer, String)(-1, "")
        End Function

#End Region

    End Class

End Namespace
