' Loads the latest stored status of each notification event for a customer order or an issued
' invoice, into a list keyed and sorted by event, and writes new statuses through a stored
' procedure. The constructor must set ID and Type before calling LoadData, because the query is
' built from them; the document's History is created afterwards.
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia.SQLClient

Namespace Notifier
	''' <summary>
	''' Class represents single document with list of statuses. Each of these statuses is represented by one - the last record type of event in history.
	''' </summary>
	Public Class Document
		Inherits SortedList(Of NotificationEvents, DocumentStatus)

		Private _ID As Integer = -1
		Private _Type As NotifiedDocument = Ixleza.ERP.Notifier.NotifiedDocument._NA
		Private _History As History

		Public ReadOnly Property ID As Integer
			Get
				Return _ID
			End Get
		End Property
		Public ReadOnly Property Type As NotifiedDocument
			Get
				Return _Type
			End Get
		End Property
		Public ReadOnly Property History As History
			Get
				Return _History
			End Get
		End Property

		Public Sub New(ID As Integer, Type As NotifiedDocument)
			_ID = ID
			_Type = Type

			LoadData()

			_History = New History(ID, Type)
		End Sub

		''' <summary>
		''' The query starts from a table function that lists the events for the document type and
		''' left-joins the stored statuses. Events that were never stored therefore still come back,
		''' with Notified 0 and default DateTime values. Only CustomerOrder and IssuedInvoice add a
		''' source function, and database errors are logged, leaving the list with whatever had
		''' loaded.
		''' </summary>
		Private Sub LoadData()
			Try
				Using sqlC As New SQLCommand
					Dim strSQL As String = ""
					strSQL &= vbNewLine & "Select     ID, "
					strSQL &= vbNewLine & "           EvaluateDate, "
					strSQL &= vbNewLine & "           Notified, "
					strSQL &= vbNewLine & "           NotifiedDate  "

					Select Case Type
						Case NotifiedDocument.CustomerOrder
							strSQL &= vbNewLine & "From       dbo.fn_NOTIFIER_Statuses_Order(" & ID & ") StatusList	 "
						Case NotifiedDocument.IssuedInvoice
							strSQL &= vbNewLine & "From       dbo.fn_NOTIFIER_Statuses_Invoice(" & ID & ") StatusList	 "
					End Select
					strSQL &= vbNewLine & "           Left Join "
					strSQL &= vbNewLine & "           NOTIFIER_Statuses Statuses with (nolock) ON StatusList.ID = Statuses.IDStatus And "
					strSQL &= vbNewLine & "           Statuses.IDDocument = " & ID & " And "
					strSQL &= vbNewLine & "           Statuses.IDDocumentType =  " & CInt(Type)

					sqlC.CommandText = strSQL

					Do While sqlC.Read
						Dim doc As New DocumentStatus(
							CType(sqlC.ReadInt32("ID", -1), NotificationEvents),
							sqlC.ReadDateTime("EvaluateDate", Nothing),
							CType(sqlC.ReadInt32("Notified", 0), NotificationResults),
							sqlC.ReadDateTime("NotifiedDate", Nothing))

						' The first row for each event wins and later duplicates are skipped,
						' since Add would throw on a repeated key.
						If Not ContainsKey(doc.EventID) Then Add(doc.EventID, doc)
					Loop
				End Using
			Catch ex As Exception
				Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod())
			End Try
		End Sub

		''' <summary>
		''' Stamps the status with the server's GetDate() time. Unlike LoadData it catches no
		''' errors, so they reach the caller.
		''' </summary>
		Public Shared Sub UpdateStatus(IDDocument As Integer, DocType As NotifiedDocument, StatusEvent As NotificationEvents)
			Using SqlC As New SQLCommand
				SqlC.CommandText = "EXEC sp_NOTIFIER_WriteStatus " & IDDocument & ", " & CInt(DocType) & ", " & CInt(StatusEvent) & ", GetDate() "
				SqlC.ExecuteNonQuery(2)
			End Using
		End Sub			'UpdateStatus		

	End Class
End Namespace
