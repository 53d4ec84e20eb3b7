' Defines privacy consent types and holds recorded consents, each with an ID, its type, a
' timestamp and a Boolean state.
Imports System.ComponentModel

Namespace Entities

  Public Class PrivacyConsents

    Public Enum Types

      ''' <summary>
      ''' Values skip zero, so an unassigned Types field holds 0, which matches no member;
      ''' Description carries the display label.
      ''' </summary>
      <Description("Bez výběru")>
      _NA = -1

      <Description("Marketing")>
      Marketing = 1

    End Enum

    Public Property Items As List(Of PrivacyConsentItem)

    Public Sub New()

      Me.Items = New List(Of PrivacyConsentItem)

    End Sub

  End Class

  Public Class PrivacyConsentItem

    Public Property ID As Integer

    Public Property ConsentType As PrivacyConsents.Types
    Public Property Timestamp As DateTime
    Public Property State As Boolean


    Public Sub New(id As Integer, consentType As PrivacyConsents.Types, timestamp As Date, state As Boolean)
      Me.ID = id
      Me.ConsentType = consentType
      Me.Timestamp = timestamp
      Me.State = state
    End Sub

  End Class

End Namespace
