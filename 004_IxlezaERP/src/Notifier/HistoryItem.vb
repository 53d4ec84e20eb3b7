' Holds one logged notification: the document and document type it concerned, the triggering
' event, when it was sent, the channel and language, and the recipient, subject and body.
' History.LoadData builds these from NOTIFIER_History rows. Every value comes in through the
' constructor and is exposed only through read-only properties.
Imports Ixleza.ElvaLia.Culture
Imports DateTime = System.DateTime

Namespace Notifier
Public Class HistoryItem
#Region "PROPERTIES"
  ''' <summary>
  ''' Holds -1 only when -1 is passed in, which History.LoadData does when the ID column is NULL.
  ''' </summary>
  Private _ID As Integer = -1
  Private _IDDocument As Integer = -1
  Private _DocumentType As NotifiedDocument
  Private _EventID As NotificationEvents
  ''' <summary>
  ''' When History reads a NULL date it passes Nothing, which holds DateTime.MinValue here.
  ''' </summary>
  Private _NotifyDate As DateTime
  Private _Channel As NotificationChannels
  Private _Language As Languages
  ''' <summary>
  ''' Filled from the NotifiedContact column. Service.NotifyOrder saves an email address there for
  ''' email entries and a phone number for SMS entries.
  ''' </summary>
  Private _Recipient As String
  ''' <summary>
  ''' Empty for SMS entries, because NotifyOrder saves those with an empty subject.
  ''' </summary>
  Private _Subject As String
  Private _Content As String

  Public ReadOnly Property ID As Integer
    Get
      Return _ID
    End Get
  End Property
  Public ReadOnly Property IDDocument As Integer
    Get
      Return _IDDocument
    End Get
  End Property
  Public ReadOnly Property DocumentType As NotifiedDocument
    Get
      Return _DocumentType
    End Get
  End Property
  Public ReadOnly Property EventID As NotificationEvents
    Get
      Return _EventID
    End Get
  End Property
  Public ReadOnly Property NotifyDate As DateTime
    Get
      Return _NotifyDate
    End Get
  End Property
  Public ReadOnly Property Channel As NotificationChannels
    Get
      Return _Channel
    End Get
  End Property
  Public ReadOnly Property Language As Languages
    Get
      Return _Language
    End Get
  End Property
  Public ReadOnly Property Recipient As String
    Get
      Return _Recipient
    End Get
  End Property
  Public ReadOnly Property Subject As String
    Get
      Return _Subject
    End Get
  End Property
  Public ReadOnly Property Content As String
    Get
      Return _Content
    End Get
  End Property
#End Region
#Region "METHODS"
  ''' <summary>
  ''' The arguments map one to one onto the fields, and none of them is validated.
  ''' </summary>
  Public Sub New(ByVal ID As Integer,
                 ByVal IDDocument As Integer,
                 ByVal DocumentType As NotifiedDocument,
                 ByVal EventID As NotificationEvents,
                 ByVal NotifyDate As DateTime,
                 ByVal Channel As NotificationChannels,
                 ByVal Language As Languages,
                 ByVal Recipient As String,
                 ByVal Subject As String,
                 ByVal Content As String)
    _ID = ID
    _IDDocument = IDDocument
    _ID = ID
    _IDDocument = IDDocument
    _DocumentType = DocumentType
    _EventID = EventID
    _NotifyDate = NotifyDate
    _Channel = Channel
    _Language = Language
    _Recipient = Recipient
    _Subject = Subject
    _Content = Content
  End Sub
#End Region
End Class
End Namespace
