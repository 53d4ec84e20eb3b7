' Holds the settings of the notification-sending task, which Service reads on each run. The
' System.ComponentModel attributes group and label the properties for editors such as a property
' grid. By default both channels are on and debug mode is on, so the order's own contacts are not
' used until debug mode is switched off.
Imports Ixleza.ERP.Config
Imports System.ComponentModel

Namespace Notifier
Public Class ServiceParams
  Inherits TaskInfoConfiguration

  Private _SendEmail As Boolean = True
  Private _SendSMS As Boolean = True
  ''' <summary>
  ''' True by default. Service then ignores the order's contacts and sends to DebugModeEmails and
  ''' DebugModePhoneNo instead.
  ''' </summary>
  Private _DebugModeEnabled As Boolean = True
  ''' <summary>
  ''' Added to the recipient list as one entry, never split on separators. The same applies to
  ''' DebugModePhoneNo.
  ''' </summary>
  Private _DebugModeEmails As String = ""
  Private _DebugModePhoneNo As String = ""
  Private _SendCopyEnabled As Boolean = False
  ''' <summary>
  ''' Added as one extra recipient to every notification, in debug mode too. The same applies to
  ''' SendCopyPhoneNo.
  ''' </summary>
  Private _SendCopyEmails As String = ""
  Private _SendCopyPhoneNo As String = ""
  ''' <summary>
  ''' Stays -1 until set. Service passes it both to Designer.Profile.Load and to each
  ''' Designer.Message it builds.
  ''' </summary>
  Private _IDProfile As Integer = -1
  ''' <summary>
  ''' True by default. Service then reads only the highest pending status per document and
  ''' supersedes the lower ones once that status is notified.
  ''' </summary>
  Private _LastStatusOnly As Boolean = True

  <Category("Nastavení odesílání"),
  DisplayName("Odesílat emaily")>
  Public Property SendEmail As Boolean
    Get
      Return _SendEmail
    End Get
    Set(ByVal value As Boolean)
      _SendEmail = value
    End Set
  End Property
  <Category("Nastavení odesílání"),
  DisplayName("Odesílat SMS")>
  Public Property SendSMS As Boolean
    Get
      Return _SendSMS
    End Get
    Set(ByVal value As Boolean)
      _SendSMS = value
    End Set
  End Property

  <Category("Testovací režim"),
  DisplayName("Testovací režim aktivní")>
  Public Property DebugModeEnabled As Boolean
    Get
      Return _DebugModeEnabled
    End Get
    Set(ByVal value As Boolean)
      _DebugModeEnabled = value
    End Set
  End Property
  <Category("Testovací režim"),
  DisplayName("Emailová adresa příjemce v testovacím režimu")>
  Public Property DebugModeEmails As String
    Get
      Return _DebugModeEmails
    End Get
    Set(ByVal value As String)
      _DebugModeEmails = value
    End Set
  End Property
  <Category("Testovací režim"),
  DisplayName("Telefonní číslo příjemce v testovacím režimu")>
  Public Property DebugModePhoneNo As String
    Get
      Return _DebugModePhoneNo
    End Get
    Set(ByVal value As String)
      _DebugModePhoneNo = value
    End Set
  End Property

  <Category("Odesílání kopií"),
  DisplayName("Odesílat kopie notifikací")>
  Public Property SendCopyEnabled As Boolean
    Get
      Return _SendCopyEnabled
    End Get
    Set(ByVal value As Boolean)
      _SendCopyEnabled = value
    End Set
  End Property
  <Category("Odesílání kopií"),
  DisplayName("Emailová adresa příjemce kopie notifikace")>
  Public Property SendCopyEmails As String
    Get
      Return _SendCopyEmails
    End Get
    Set(ByVal value As String)
      _SendCopyEmails = value
    End Set
  End Property
  <Category("Odesílání kopií"),
  DisplayName("Telefonní číslo příjemce kopie notifikace")>
  Public Property SendCopyPhoneNo As String
    Get
      Return _SendCopyPhoneNo
    End Get
    Set(ByVal value As String)
      _SendCopyPhoneNo = value
    End Set
  End Property

  <Category("Události"),
  DisplayName("Notifikační profil"),
  Description("Notifikační profil, který bude použit pokud nemá zákazník nastaven vlastní profil (jiný než výchozí)")>
  Public Property IDProfile As Integer
    Get
      Return _IDProfile
    End Get
    Set(ByVal value As Integer)
      _IDProfile = value
    End Set
  End Property

  <Category("Události"),
  DisplayName("Notifikovat jen poslední událost"),
  Description("Bude notifikována pouze poslední událost, která ještě nebyla notifikována a předchozí události budou vynechány (výchozí nastavení).")>
  Public Property LastStatusOnly As Boolean
    Get
      Return _LastStatusOnly
    End Get
    Set(ByVal value As Boolean)
      _LastStatusOnly = value
    End Set
  End Property
End Class
End Namespace
