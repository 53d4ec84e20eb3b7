' Sends the pending notifications for customer orders as a background worker. Process loads the
' configured profile, counts and then reads the NOTIFIER_Statuses rows still marked NotNotified,
' and for each event either marks it Skipped when the profile does not enable it or passes
' customer orders to NotifyOrder. NotifyOrder collects recipients from the order, takes the text
' from a Designer.Message template, sends email and SMS, and records every attempt with
' History.Save. UpdateStatus writes the result back to NOTIFIER_Statuses, and when LastStatusOnly
' is on it marks the document's older pending events Superseded.
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Processing
Imports Ixleza.ElvaLia.General
Imports Ixleza.ElvaLia.Communication
Imports Ixleza.ERP.Communication.SMS
Imports Ixleza.ElvaLia.Culture
Imports Ixleza.ERP.Culture.Translation

Imports Ixleza.ERP.Communication.Email
Imports Ixleza.ERP.Notifier.Designer
Imports Ixleza.ERP.SecuritySystem
Imports Ixleza.ERP.Documents

Namespace Notifier
''' <summary>
''' Služba, která vyhodnocuje seznam zmen a notifikuje.
''' </summary>
''' <remarks></remarks>
Public Class Service
  Inherits AsyncWorker

#Region "PROPERTIES"
  Private _Configuration As ServiceParams = Nothing

  Public ReadOnly Property Configuration As ServiceParams
    Get
      Return _Configuration
    End Get
  End Property
  ''' <summary>
  ''' Loaded again at the start of every Process run from Configuration.IDProfile. Its Events and
  ''' PresetEvents decide which events are sent.
  ''' </summary>
  Private Profile As Designer.Profile = Nothing

#End Region

  ''' <summary>
  ''' Konstruktor
  ''' </summary>
  Public Sub New(ByVal p As ServiceParams)
    MyBase.New(True, "Odeslání notifikací", True, PerformanceImpact.low)
    _Configuration = p
  End Sub

#Region "PUBLIC METHODS"
  ''' <summary>
  ''' Vlastní akce procesu
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub [Process]()
    Try
      Profile = Designer.Profile.Load(Configuration.IDProfile)

      Using SQL As New SQLCommand()

        'Smyčkou projdeme a načteme chybějící dokumenty
        Select Case Configuration.LastStatusOnly
          Case True
            ' The count only serves as the progress total. With LastStatusOnly it counts document
            ' and type groups, matching the number of rows the grouped query below returns.
            SQL.CommandText = "SELECT count(*) FROM (SELECT Max(IDStatus) as IDStatus FROM NOTIFIER_Statuses WHERE Notified = " & NotificationResults.NotNotified & " GROUP BY IDDocument,IDDocumentType) Statuses  "
          Case Else
            SQL.CommandText = "SELECT count(*) FROM NOTIFIER_Statuses WHERE Notified = " & NotificationResults.NotNotified & " "
        End Select

        Dim Max As Integer = SQL.ScalarInt32(0)
        Dim i As Integer = 0
        'A nebo všechny vsechny
        Select Case Configuration.LastStatusOnly
          Case True
            ' Reads only the highest pending IDStatus per document and type. For example, pending
            ' statuses 3 and 5 for one order give a single row with 5, and once 5 is notified
            ' UpdateStatus marks 3 Superseded.
            SQL.CommandText = "SELECT max(IDStatus) as IDStatus, IDDocument,IDDocumentType FROM NOTIFIER_Statuses WHERE Notified = " & NotificationResults.NotNotified & " GROUP BY IDDocument,IDDocumentType "
          Case Else
            ' Otherwise every pending row is read in EvaluateDate order, so each event of a
            ' document is handled separately, oldest first.
            SQL.CommandText = "SELECT IDStatus, IDDocument,IDDocumentType FROM NOTIFIER_Statuses WHERE Notified = " & NotificationResults.NotNotified & " ORDER BY EvaluateDate Asc "
        End Select

        While SQL.Read
          ' On cancel, the rows not yet reached stay NotNotified and are read on a later run.
          If CancelPending() Then Exit While

          Dim ID As Integer = SQL.ReadInt32("IDDocument", -1)
          ' The document id and status fall back to -1 when NULL. The type is converted from the
          ' raw column value.
          Dim DocType As NotifiedDocument = SQL.Reader("IDDocumentType")
          Dim EventID As NotificationEvents = SQL.ReadInt32("IDStatus", -1)

          'Kontrolujeme zda je událost povolena v profilu
          If Not Profile.Events.Contains(EventID) Then
            AppendLog("Event disabled in the selected profile.")
            'Přeskočíme a nastavíme tuto notifikaci, ze byla přeskočena
            UpdateStatus(ID, DocType, EventID, Notifier.NotificationResults.Skipped)
            Continue While
          End If

          'Kontrolujeme aktuální povolení události
          If Not Profile.PresetEvents.Contains(EventID) Then
            AppendLog("Event inactive in the selected profile.")
            'Přeskočíme a nastavíme tuto notifikaci, ze byla přeskočena
            UpdateStatus(ID, DocType, EventID, Notifier.NotificationResults.Skipped)
            Continue While
          End If

          Dim Notified As Boolean = False
          'Provedeme notifikaci na základě typu
          Select Case DocType
            Case NotifiedDocument.CustomerOrder
              ' NotifyOrder is passed False so that it does not write the status itself. The loop
              ' writes it below when the call succeeds.
              Notified = NotifyOrder(SQL.Reader("IDDocument"), EventID, False)
            Case NotifiedDocument.IssuedInvoice
          End Select

          ' NotifyOrder returns True even when individual sends fail, since those failures are
          ' only logged. It returns False only after an exception.
          If Notified Then UpdateStatus(ID, DocType, EventID, Notifier.NotificationResults.Notified)

          ' Progress is reported as i of Max before i is incremented. Skipped rows leave the loop
          ' through Continue While and so do not advance i.
          ReportProgress(Max, i, Translator.TranslateObject("Odesílání notifikací"))
          i += 1
        End While
      End Using
    Catch ex As Exception
      Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
    End Try
  End Sub

  ''' <summary>
  ''' Notifikuje požadovaný dokument daným stavem.
  ''' </summary>
  ''' <param name="ID"></param>
  ''' <param name="EventID"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function NotifyOrder(ByVal ID As Integer, ByVal EventID As NotificationEvents, ByVal UpdateStatus As Boolean) As Boolean
    ' Public, so a single order can also be notified outside Process. With UpdateStatus True it
    ' marks the status Notified at the end.
    Try
      Dim StatusName As String = EventID.ToString()
      AppendLog(Orders.OrderBase.Text(ID, True, True) & ", STATUS: " & StatusName)
      Dim Emails As New List(Of String)
      Dim Phones As New List(Of String)
      ' In debug mode the order's own contacts are not read. Each debug setting is added as a
      ' single entry without splitting.
      If Configuration.DebugModeEnabled Then
        AppendLog("------ DEBUG MODE ENABLED -------")
        Emails.Add(Configuration.DebugModeEmails)
        Phones.Add(Configuration.DebugModePhoneNo)
      Else
        Using SQL As New SQLCommand()
          'Nacteme emailove adresy objednavky
          SQL.CommandText = "SELECT PRJ_Email, PRJ_Telefon FROM OBJEDNAVKY with (nolock) WHERE ID=" & ID
          If SQL.Read Then
            Dim EmailText As String = SQL.Reader("PRJ_Email", "")
            If EmailText.Contains(",") Then
              Dim ET() As String = EmailText.Split(",")
              For Each EI In ET
                If EI.Length > 3 And EI.Contains("@") Then Emails.Add(EI)
              Next
            ElseIf EmailText.Contains(";") Then
              Dim ET() As String = EmailText.Split(";")
              For Each EI In ET
                If EI.Length > 3 And EI.Contains("@") Then Emails.Add(EI)
              Next
            Else
              If EmailText.Trim.Length > 0 Then Emails.Add(EmailText)
            End If

            Dim PhoneText As String = SQL.Reader("PRJ_Telefon", "")
            ' Phones follow the same separator precedence as emails.
            If PhoneText.Contains(",") Then
              Dim ET() As String = PhoneText.Split(",")
              For Each EI In ET
                ' A split number must have at least 6 characters. A single number is added
                ' unless it is empty.
                If EI.Length >= 6 Then Phones.Add(EI)
              Next
            ElseIf PhoneText.Contains(";") Then
              Dim ET() As String = PhoneText.Split(";")
              For Each EI In ET
                If EI.Length >= 6 Then Phones.Add(EI)
              Next
            Else
              If PhoneText.Trim.Length > 0 Then Phones.Add(PhoneText)
            End If
          End If
        End Using
      End If

      ' Copy recipients are added after the other recipients, in debug mode as well, so they
      ' receive every message that is sent.
      If Configuration.SendCopyEnabled Then
        Emails.Add(Configuration.SendCopyEmails)
        Phones.Add(Configuration.SendCopyPhoneNo)
      End If

      ' The order's partner decides two things: the template language, through its notifier
      ' settings, and the country whose phone prefix is used for SMS.
      Dim IDCustomer As Integer = Orders.OrderBase.IDPartner(ID)

      'Nacitame nastaveni notifikace firmy (hlavne pro jazyk)
      Dim NotifSettings As Partners.Customers.Customer.PartnerNotificationSetting = Partners.Customers.Customer.NotifierConfiguration(IDCustomer)

      'Nacteme instanci sablony (dle defaultniho profilu pokud neni specificky ulozen)
      Dim T As Designer.Message = New Designer.Message(ID, NotifiedDocument.CustomerOrder, EventID, Configuration.IDProfile, NotifSettings.Language)

      Dim CI As CountryInfo = Partners.Partner.Country(IDCustomer)

      'Kontrola zda odesílat emaily
      If Configuration.SendEmail Then
        AppendLog("Sending emails (" & Emails.Count & " recipients in total) started.")
        ' If the template has no email content or the body is blank, nothing is sent, only a
        ' warning is logged and no History row is written.
        If T.ChannelSpecificContent.ContainsKey(NotificationChannels.Email) Then
          Dim TheBody As String = T.ChannelSpecificContent(NotificationChannels.Email).ProcessedText
          Dim TheTitle As String = T.ChannelSpecificContent(NotificationChannels.Email).ProcessedTitle
          If TheBody.Trim.Length > 0 Then
            For Each EmailI As String In Emails
              Dim Msg As New Communication.Email.Message()
              Msg.Recipient = EmailI
              Msg.Subject = TheTitle
              Msg.Content = TheBody
              ' The send result is only logged. History.Save records the attempt either way, with
              ' Nothing passed as the language.
              Dim SendR As Boolean = Communication.Email.Email.SendMessage(Msg)
              AppendLog("Send email to: " & EmailI & " " & If(SendR, " succeeded.", "failed."))
              History.Save(ID, NotifiedDocument.CustomerOrder, EventID, NotificationChannels.Email, Nothing, EmailI, Msg.Subject, Msg.Content)
            Next
          Else
            AppendLog("WARNING: Message content for the specified event not set")
          End If
        Else
          AppendLog("WARNING: Message content not set")
        End If
        AppendLog("Sending emails finished.")
      End If

      'Pokud ma smysl tak pokracujeme
      If Configuration.SendSMS Then
        AppendLog("Sending SMS messages (" & Phones.Count & " recipients in total) started.")
        If T.ChannelSpecificContent.ContainsKey(NotificationChannels.SMS) Then
          Dim TheBody As String = T.ChannelSpecificContent(NotificationChannels.SMS).ProcessedText
          If TheBody.Trim.Length > 0 Then
            For Each Phone As String In Phones
              ' A new SMS service is created and disposed for each recipient.
              Using SS As New Communication.SMS.Service()
                ' The prefix comes from the customer's country. The number is used exactly as
                ' collected above.
                Dim SMess As New Communication.SMS.Message(CType(CI, CountryInfoAttribute).PhonePrefix, Phone, TheBody)
                Dim SendR As Communication.SMS.Response = SS.Send(SMess)
                AppendLog("Send SMS to: " & Phone & " " & SendR.StatusCode.ToString)
                ' SMS history rows are saved with an empty subject.
                History.Save(ID, NotifiedDocument.CustomerOrder, EventID, NotificationChannels.SMS, Nothing, Phone, "", TheBody)
              End Using
            Next
          Else
            AppendLog("WARNING: Message content for the specified event not set")
          End If
        Else
          AppendLog("WARNING: Message content not set")
        End If
        AppendLog("Sending SMS messages finished.")
      End If

      'Nastavime stav
      If UpdateStatus Then
        ' Me. is needed here because the Boolean parameter UpdateStatus hides the method of the
        ' same name.
        Me.UpdateStatus(ID, NotifiedDocument.CustomerOrder, EventID, NotificationResults.Notified)
      End If
      Return True
    Catch ex As Exception
      Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Sets the status row matched by document, type and event to Result and stamps it with the
  ''' server date. When Result is Notified and LastStatusOnly is on, every lower, still pending
  ''' status of the same document becomes Superseded. For example, notifying status 5 turns pending
  ''' 3 and 4 into Superseded so they are never sent later.
  ''' </summary>
  Private Sub UpdateStatus(ByVal IDDocument As Integer, ByVal DocType As NotifiedDocument, ByVal EventID As NotificationEvents, ByVal Result As NotificationResults)
    'nastavime jako notifikovany
    Using SQLConn As New SQLCommand()
      SQLConn.CommandText = "UPDATE NOTIFIER_Statuses SET Notified=" & Result & ", NotifiedDate = GetDate() WHERE IDDocument=" & IDDocument & " AND IDDocumentType=" & DocType & " AND IDStatus=" & EventID
      SQLConn.ExecuteNonQuery(Data.CommandTypes.Auto)
      If ((Result = NotificationResults.Notified) And (Configuration.LastStatusOnly = True)) Then
        If Configuration.LastStatusOnly Then
          SQLConn.CommandText = "UPDATE NOTIFIER_Statuses SET Notified = " & NotificationResults.Superseded & " WHERE IDStatus < " & EventID & " And Notified = " & NotificationResults.NotNotified & " And IDDocument=" & IDDocument & " And IDDocumentType=" & DocType & ""
          SQLConn.ExecuteNonQuery(Data.CommandTypes.Auto)
        End If
      End If
      AppendLog("Document status updated.")
    End Using
  End Sub

#End Region

End Class
End Namespace
