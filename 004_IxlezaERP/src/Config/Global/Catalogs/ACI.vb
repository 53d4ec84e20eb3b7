' Exposes connection settings for a data source (web-service login and password, a remote-access
' password and a directory contact ID) as typed properties over the Configuration(Of ACI) store.
' Each getter reads a value by a fixed numeric identifier with a fallback, and each setter writes
' back under the same identifier, so the two must stay identical.
Imports System.ComponentModel
Imports Ixleza.ElvaLia

Namespace Config.Global.Catalogs
Public Class ACI
    Inherits Configuration(Of ACI)

    <DisplayName("Přihlašovací jméno (webová služba)")>
    <Category("Zdroje dat")>
    <Description("")>
    Public Property WSLogin() As String
        Get
            Return GetValueString(8110573, "")
        End Get
        Set(ByVal value As String)
            SetValueString(8110573, value)
        End Set
    End Property

    <DisplayName("Heslo (webová služba)")>
    <Category("Zdroje dat")>
    <Description("")>
    Public Property WSPassword() As String
        Get
            Return GetValueString(8110574, "")
        End Get
        Set(ByVal value As String)
            SetValueString(8110574, value)
        End Set
    End Property

    <DisplayName("Heslo pro vzdálený přístup")>
    <Category("Zdroje dat")>
    <Description("")>
    Public Property RemoteControlPassword() As String
        Get
            Return GetValueString(8110575, "")
        End Get
        Set(ByVal value As String)
            SetValueString(8110575, value)
        End Set
    End Property

    <Browsable(True)>
    <DisplayName("ID kontaktu v adresáři")>
    <Category("Zdroje dat")>
    <Description("")>
    Public Property ContactID() As Integer
        Get
            ' When no contact is stored, -1 is returned, so callers need to treat it as unset
            ' rather than as a real directory ID.
            Return GetValueInteger(8110724, -1)
        End Get
        Set(ByVal value As Integer)
            SetValueInteger(8110724, value)
        End Set
    End Property

End Class

End Namespace
