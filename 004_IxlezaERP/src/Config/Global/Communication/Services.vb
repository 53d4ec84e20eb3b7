' Groups the communication settings. Services exposes the BulkGate SMS gateway and the e-mail
' server settings as child configurations returned by Configuration(Of T).Inherit(Me) on each
' read. Email in turn exposes the client SMTP account, which stores server, port, credentials,
' sender address and SSL/StartTLS flags and can be turned into or filled from an SMTP object.
' SMTPByPreference chooses between this account and the current session user's own account.
' SMSGate and Notifier are flat settings classes of the same get/set-by-identifier pattern.
Imports System.ComponentModel
Imports Ixleza.ERP.Communication.Email
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Config.User.Communication
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.Culture

Namespace Config.Global.Communication
Public Class Services
    Inherits Configuration(Of Services)

    <DisplayName("BulkGate SMS agregátor")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property AggregatorBulkGate() As SMSGate
        Get
            Return Configuration(Of SMSGate).Inherit(Me)
        End Get
    End Property

    <DisplayName("Email (nastavení serverů)")>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    Public ReadOnly Property Email() As Email
        Get
            Return Configuration(Of Email).Inherit(Me)
        End Get
    End Property

End Class

''' <summary>
''' Nastavení parametrů pro odesílání emailů pro cokoliv systémového (ne pro komunikaci přiřazenou účtují).
''' </summary>
<ConfigurableByBranch>
Public Class Email
    Inherits Configuration(Of Email)

    <Browsable(True)>
    <ConfigurableByBranch>
    <CustomConverter(CustomConverters.ExpandableClassConverter)>
    <DisplayName("Nastavení emailu (pro potřeby ERP)")>
    <Category("")>
    <Description("")>
    Public ReadOnly Property ClientAccount() As ClientEmailAccount
        Get
            Return Configuration(Of ClientEmailAccount).Inherit(Me)
        End Get
    End Property

    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Nastavení emailu (pro potřeby ERP) pro jednotlivé uživatele")>
    <Category("")>
    <Description("")>
    Public ReadOnly Property UserAccounts() As SortedList(Of Integer, User.Communication.Email.UserAccount)
        Get
            Return New SortedList(Of Integer, User.Communication.Email.UserAccount)
        End Get
    End Property


    ''' <summary>
    ''' Nastavení parametrů pro odesílání emailů pro cokoliv systémového (ne pro komunikaci přiřazenou účtují).
    ''' </summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    Public Class ClientEmailAccount
        Inherits Configuration(Of ClientEmailAccount)


        <EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
        <Browsable(False)>
        <ConfigurableByBranch>
        Public ReadOnly Property SMTPByPreference As SMTP
            Get
                ' Chooses which SMTP settings to send with. GlobalAddress, and any value outside
                ' the named cases such as _NA or an unnamed stored 1, use this account's ToSMTP
                ' snapshot. UserAddress looks up the account of the user in Session.Info and uses
                ' it only if its sender address is non-empty. Otherwise it falls back to the
                ' global snapshot, so a user without their own From address still sends.
                Select Case PreferedSender
                    Case PreferedSenderType.GlobalAddress
                        Return Me.ToSMTP()
                    Case PreferedSenderType.UserAddress
                        If Ixleza.ERP.Config.User.Communication.Email.UserAccount.O(Session.Info.User.ID).SMTPServerMailFrom.Length = 0 Then Return Me.ToSMTP() Else Return Ixleza.ERP.Config.User.Communication.Email.UserAccount.O(Session.Info.User.ID)
                    Case Else
                        Return Me.ToSMTP()
                End Select
            End Get
        End Property

        <Browsable(True)>
        <ConfigurableByBranch>
        Public Property SMTPServer() As String
            Get
                ' An empty server name is returned when none is stored.
                Return GetValueString(909910301, "")
            End Get
            Set(ByVal value As String)
                SetValueString(909910301, value)
            End Set
        End Property

        <Browsable(True)>
        <ConfigurableByBranch>
        Public Property SMTPServerPort() As Integer
            Get
                ' Port 25 is returned when no port is stored; stored values are not range-checked
                ' here.
                Return GetValueInteger(909910302, 25)
            End Get
            Set(ByVal value As Integer)
                SetValueInteger(909910302, value)
            End Set
        End Property

        <Browsable(True)>
        <ConfigurableByBranch>
        Public Property SMTPServerLogin() As String
            Get
                Return GetValueString(909910303, "")
            End Get
            Set(ByVal value As String)
                SetValueString(909910303, value)
            End Set
        End Property

        <Browsable(True)>
        <ConfigurableByBranch>
        Public Property SMTPServerPass() As String
            Get
                Return GetValueString(909910304, "")
            End Get
            Set(ByVal value As String)
                SetValueString(909910304, value)
            End Set
        End Property

        <Browsable(True)>
        <ConfigurableByBranch>
        Public Property SMTPServerMailFrom() As String
            Get
                Return GetValueString(909910305, "")
            End Get
            Set(ByVal value As String)
                SetValueString(909910305, value)
            End Set
        End Property

        <Browsable(True)>
        <ConfigurableByBranch>
        Public Property SMTPUseSSL() As Boolean
            Get
                Return GetValueBoolean(909910306, False)
            End Get
            Set(ByVal value As Boolean)
                SetValueBoolean(909910306, value)
            End Set
        End Property

        <Browsable(True)>
        <ConfigurableByBranch>
        Public Property SMTPStartTLS As Boolean
            Get
                Return GetValueBoolean(909910308, False)
            End Get
            Set(ByVal value As Boolean)
                SetValueBoolean(909910308, value)
            End Set
        End Property


        <Browsable(True)>
        <ConfigurableByBranch>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        <DisplayName("Preferovaný způsob výběru odesílatele")>
        <Category("")>
        <Description("")>
        Public Property PreferedSender As PreferedSenderType
            Get
                ' 0, which is GlobalAddress, is the default when nothing is stored. The integer is
                ' cast to PreferedSenderType, so stored values without a member end up in the Case
                ' Else branch of SMTPByPreference.
                Return GetValueInteger(909910307, 0)
            End Get
            Set(ByVal value As PreferedSenderType)
                SetValueInteger(909910307, value)
            End Set
        End Property

        <Browsable(True)>
        Public Enum PreferedSenderType
            ''' <summary>
            ''' The values are not contiguous: 1 has no member and _NA (-1) is hidden from the
            ''' editor. Stored integers are read by these exact numbers, so renumbering would remap
            ''' existing settings.
            ''' </summary>
            <Browsable(False)> _NA = -1
            <Description("1. jednotná adresa")> GlobalAddress = 0
            <Description("2. adresa podle uživatele")> UserAddress = 2
        End Enum

        Public Function ToSMTP() As SMTP
            ' Takes a snapshot of the seven stored SMTP settings into a new SMTP object. FromSMTP
            ' does the reverse, writing each value through its property setter. Both must list the
            ' same fields, otherwise a round trip drops a setting.
            Return New SMTP With {.SMTPStartTLS = Me.SMTPStartTLS, .SMTPUseSSL = Me.SMTPUseSSL, .SMTPServerMailFrom = Me.SMTPServerMailFrom, .SMTPServer = Me.SMTPServer, .SMTPServerLogin = Me.SMTPServerLogin, .SMTPServerPass = Me.SMTPServerPass, .SMTPServerPort = Me.SMTPServerPort}
        End Function

        Public Sub FromSMTP(s As SMTP)
            With s
                Me.SMTPStartTLS = .SMTPStartTLS
                Me.SMTPUseSSL = .SMTPUseSSL
                Me.SMTPServerMailFrom = .SMTPServerMailFrom
                Me.SMTPServer = .SMTPServer
                Me.SMTPServerLogin = .SMTPServerLogin
                Me.SMTPServerPass = .SMTPServerPass
                Me.SMTPServerPort = .SMTPServerPort
            End With
        End Sub

        <Browsable(True)>
        <ConfigurableByBranch>
        <DisplayName("Test odesílání emailů")>
        <Category("Email")>
        <Description("")>
        <CustomEditor(CustomEditors.SMTPTesterEditor)>
        <CustomConverter(CustomConverters.SMTPTesterConverter)>
        Public ReadOnly Property SMTPTester() As SMTP
            Get
                ' Each read builds a fresh snapshot from the current stored values for the tester
                ' editor. Changes made to the returned object do not reach this account unless
                ' passed back through FromSMTP.
                Return Me.ToSMTP()
            End Get
        End Property

    End Class


End Class

Public Class SMSGate
    Inherits Configuration(Of SMSGate)

    <DisplayName("Token")>
    Public Property AppToken() As String
        Get
            ' The gateway settings fall back to an empty string or 0 when unset, so callers need
            ' to check for these before sending.
            Return GetValueString(10005001, "")
        End Get

        Set(value As String)
            SetValueString(10005001, value)
        End Set
    End Property

    <DisplayName("ID aplikace")>
    Public Property AppID() As Integer
        Get
            Return GetValueInteger(10005002, 0)
        End Get

        Set(value As Integer)
            SetValueInteger(10005002, value)
        End Set
    End Property

    <DisplayName("Název odesílatele")>
    Public Property SenderName() As String
        Get
            Return GetValueString(10005003, "")
        End Get

        Set(value As String)
            SetValueString(10005003, value)
        End Set
    End Property

End Class

Public Class Notifier
    Inherits Configuration(Of Notifier)

    Public Property Enabled() As Boolean
        Get
            ' Notification stays off unless a true value has been stored.
            Return GetValueBoolean(12002001, False)
        End Get

        Set(value As Boolean)
            SetValueBoolean(12002001, value)
        End Set
    End Property
End Class

End Namespace
