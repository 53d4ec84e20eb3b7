' Reads and writes the notification log kept in table NOTIFIER_History. Creating a History with a
' document id and type runs LoadData straight away, which adds one HistoryItem per matching row,
' so the list reflects the table as it was at that moment. Save is shared and needs no instance:
' Table.AddRow creates an empty row, and an UPDATE then fills it and stamps it with the server's
' current date. Both methods log exceptions instead of throwing them, so a failed load leaves an
' empty or partial list and a failed save is invisible to the caller.
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia.General
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ERP.Database

Namespace Notifier
Public Class History
  Inherits DataList(Of HistoryItem)
#Region "PROPERTIES"
  ''' <summary>
  ''' Stays -1 until the constructor sets it; LoadData reads it through the ID property to build its
  ''' WHERE clause.
  ''' </summary>
  Private _ID As Integer = -1
  Private _Type As NotifiedDocument = NotifiedDocument._NA

  ''' <summary>
  ''' ID dokumentu ktery byl notifikován
  ''' </summary>
  Public ReadOnly Property ID As Integer
    Get
      Return _ID
    End Get
  End Property
  ''' <summary>
  ''' Typ notifikovaného dokumentu
  ''' </summary>
  Public ReadOnly Property Type As NotifiedDocument
    Get
      Return _Type
    End Get
  End Property
#End Region
#Region "METHODS"
  ''' <summary>
  ''' The fields must be assigned before LoadData runs, because the query text is built from the ID
  ''' and Type properties.
  ''' </summary>
  Public Sub New(ByVal ID As Integer, ByVal Type As NotifiedDocument)
    _ID = ID
    _Type = Type
    LoadData()
  End Sub

  Private Sub LoadData()
    Try
      'Načteme seznam notifikací dle id dokumentu a jeha typu
      Dim CMD As String = ""
      CMD = ""
      CMD += vbNewLine + "SELECT     ID, "
      CMD += vbNewLine + "           IDStatus, "
      CMD += vbNewLine + "           IDDocument, "
      CMD += vbNewLine + "           IDDocumentType, "
      CMD += vbNewLine + "           IDChannel, "
      CMD += vbNewLine + "           IDLanguage, "
      CMD += vbNewLine + "           NotifyDate , "
      CMD += vbNewLine + "           NotifiedContact, "
      CMD += vbNewLine + "           NotifiedSubject, "
      CMD += vbNewLine + "           NotifiedContent  "
      CMD += vbNewLine + "FROM       NOTIFIER_History "
      ' ID and Type are written into the SQL text as numbers. For example, ID 15 with a type whose
      ' value is 1 gives "IDDocument = 15 And IDDocumentType = 1".
      CMD += vbNewLine + "WHERE      IDDocument = " & ID & " And "
      CMD += vbNewLine + "           IDDocumentType = " & Type & " "

      Using SQL As New SQLCommand()
        SQL.CommandText = CMD

        'Postupne nataci data
        While SQL.Read
          ' Each read has a fallback for NULL: -1 for the integer columns, Nothing for the date
          ' and an empty string for the text columns. IDStatus becomes the item's EventID and
          ' NotifiedContact becomes its Recipient, following the order of the HistoryItem
          ' constructor.
          Dim HI As HistoryItem = New HistoryItem(SQL.ReadInt32("ID", -1),
                                                  SQL.ReadInt32("IDDocument", -1),
                                                  CType(SQL.ReadInt32("IDDocumentType", -1), NotifiedDocument),
                                                  CType(SQL.ReadInt32("IDStatus", -1), NotificationEvents),
                                                  SQL.ReadDateTime("NotifyDate", Nothing),
                                                  CType(SQL.ReadInt32("IDChannel", -1), NotificationChannels),
                                                  CType(SQL.ReadInt32("IDLanguage", -1), Languages),
                                                  SQL.Reader("NotifiedContact", ""),
                                                  SQL.Reader("NotifiedSubject", ""),
                                                  SQL.Reader("NotifiedContent", ""))
          Me.Add(HI)
        End While
      End Using

    Catch ex As Exception
      ' Items added before the exception stay in the list.
      Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
    End Try
  End Sub

  ''' <summary>
  ''' Service.NotifyOrder calls this once for each recipient and channel after a send attempt,
  ''' whether or not that send succeeded.
  ''' </summary>
  Public Shared Sub Save(ByVal IDDocument As Integer, ByVal IDDocumentType As NotifiedDocument,
                         ByVal EventID As NotificationEvents, ByVal Channel As NotificationChannels,
                         ByVal IDLanguage As Languages, ByVal Contact As String,
                         ByVal Subject As String, ByVal Content As String)
    Try

      Using SQL As New SQLCommand()
        Dim CMD As String = ""

        ' Table.AddRow in the WHERE clause runs while this text is being built, before the UPDATE
        ' executes. It creates the row and returns the id that the UPDATE then fills.
        CMD += vbNewLine + "UPDATE     NOTIFIER_History "
        CMD += vbNewLine + "SET        NotifyDate = GetDate(), "
        ' Each AddParameter call returns the text that is spliced into the statement in place of a
        ' literal value. Contact and subject are declared as NVarChar(100), and content is
        ' declared without a length.
        CMD += vbNewLine + "           IDStatus=" & SQL.AddParameter("IDStatus", SqlDbType.Int, EventID) & ", "
        CMD += vbNewLine + "           IDDocument=" & SQL.AddParameter("IDDocument", SqlDbType.Int, IDDocument) & ", "
        CMD += vbNewLine + "           IDDocumentType=" & SQL.AddParameter("IDDocumentType", SqlDbType.Int, IDDocumentType) & ", "
        CMD += vbNewLine + "           IDChannel=" & SQL.AddParameter("IDChannel", SqlDbType.Int, Channel) & ", "
        CMD += vbNewLine + "           IDLanguage=" & SQL.AddParameter("IDLanguage", SqlDbType.Int, IDLanguage) & ", "
        CMD += vbNewLine + "           NotifiedContact=" & SQL.AddParameter("NotifiedContact", SqlDbType.NVarChar, Contact, 100) & ","
        CMD += vbNewLine + "           NotifiedSubject=" & SQL.AddParameter("NotifiedSubject", SqlDbType.NVarChar, Subject, 100) & ","
        CMD += vbNewLine + "           NotifiedContent=" & SQL.AddParameter("NotifiedContent", SqlDbType.NVarChar, Content) & ""
        CMD += vbNewLine + "WHERE      ID=" & Table.AddRow("NOTIFIER_History")

        SQL.CommandText = CMD
        SQL.ExecuteNonQuery(Data.CommandTypes.Auto)
      End Using

    Catch ex As Exception
      ' The error is only logged, so the caller cannot tell whether the row was written.
      Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
    End Try
  End Sub
#End Region
End Class
End Namespace
