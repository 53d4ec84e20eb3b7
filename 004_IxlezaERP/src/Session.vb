' Holds the state of a working session: the logged-in user, licence and machine, and the centre,
' warehouse, branch, partner and recipient currently in use. It also passes through to the
' translator's language and the SQL configuration. One shared instance serves the whole
' application. Any thread can get its own clone through Info(True), and after that Info on that
' thread returns the clone. Changing the centre or warehouse queues a Beacon event, and changing
' the centre can also move the warehouse. Setting User or Machine pushes the current session's
' user name, user ID and machine name into the SQL client configuration, and cloning a session
' copies its SessionUser field by field.
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Licencing
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Beacon
''' <summary>Informace o přihlášeném uživateli certifikované a aktuální licenci, jazyk aplikace a aktuálně pracovaná adresa.</summary>
Public Class Session
	Implements ICloneable
	''' <summary>
	''' Same as Info(False): returns the calling thread's clone if one was made, and otherwise the
	''' shared session.
	''' </summary>
	Public Shared ReadOnly Property Info As Session
		Get
			Return Info(False)
		End Get
	End Property
	Public Shared ReadOnly Property Info(ThreadStatic As Boolean) As Session
		Get
			' This path never creates a clone, so on a thread that never asked for Info(True)
			' every caller reads and changes the one shared instance.
			If (ThreadStatic = False) Then
				If (InfoGeneralTS IsNot Nothing) Then
					Return InfoGeneralTS
				Else
					Return InfoGeneral
				End If
			Else
				' The first Info(True) on a thread clones the shared session once, and later calls
				' reuse that clone. From then on Info(False) on the same thread returns the clone
				' too, and later changes to the shared session do not reach it.
				If InfoGeneralTS Is Nothing Then InfoGeneralTS = CType(InfoGeneral.Clone, Session)
				Return InfoGeneralTS
			End If
		End Get
	End Property
    ''' <summary>Informace o přihlášeném uživateli, licenci, jazyk a db pro celou aplikaci.</summary>
    ''' <remarks>Neměnné vlastnosti iniciované při spuštění aplikace</remarks>
    <ThreadStatic> Private Shared InfoGeneralTS As Session = Nothing
	''' <summary>
	''' Built during shared initialization with centre and warehouse -1. While this constructor
	''' runs, InfoGeneral is still Nothing, so UpdateSQLClientInfo, triggered by the Machine
	''' assignment, finds Info empty and writes only the application name and version.
	''' </summary>
	Private Shared InfoGeneral As Session = New Session(-1, -1)
	''' <summary>
	''' Writes centre and warehouse straight into the fields and bypasses the property setters, so
	''' construction queues no Beacon event and runs no warehouse access check.
	''' </summary>
	Public Sub New(IDStredisko As Integer, IDSklad As Integer)
		iIDStredisko = IDStredisko
		iIDSklad = IDSklad
		Me.Machine = New MachineInfo("", False)
	End Sub
    ''' <summary>
    ''' Licence, IDProvozovna and Machine are assigned from the source, and the MachineInfo instance
    ''' ends up shared between the two sessions. IDPartner, IDPrijemce and State are not copied, so
    ''' a clone starts with -1, -1 and offline.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim NewSession As Session = New Session(iIDStredisko, iIDSklad)
        NewSession.Licence = Me.Licence
        NewSession.IDProvozovna = Me.IDProvozovna
        NewSession.Machine = Me.Machine
        ' This assignment and the Machine one both run UpdateSQLClientInfo, which reads Info and
        ' not NewSession. Inside Info(True) the thread clone is not stored yet, so the values
        ' pushed are the shared session's.
        NewSession.User = CType(Me.User.Clone, SessionUser)
        Return NewSession
    End Function
	<ThreadStatic>
	Private iLicence As New Licencing.Licence
	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
	Public Property Licence As Licence
		Get
			Return iLicence
		End Get
		Set(value As Licence)
			iLicence = value
		End Set
	End Property
	Private iIDProvozovna As Integer = 1
	''' <summary>Aktuálně pracovaná provozovna</summary>
	Public Property IDProvozovna() As Integer
		Get
            Return iIDProvozovna
		End Get
		Set(ByVal Value As Integer)
			iIDProvozovna = Value
		End Set
	End Property
	Private iIDStredisko As Integer = -1
	''' <summary>Aktuálně pracované středisko</summary>
	Public Property IDStredisko As Integer
		Get
			Return iIDStredisko
		End Get
		Set(ByVal value As Integer)
			' The parameterless setter always queues the full ZmenaStrediska event;
			' IDStredisko(False) queues the _woEvent variant instead.
			Me.IDStredisko(True) = value
		End Set
	End Property
	''' <summary>Hdnota strediska bez generovania eventu</summary>
	Public Property IDStredisko(GenerateEvent As Boolean) As Integer
		Get
			Return iIDStredisko
		End Get
		Set(value As Integer)
			iIDStredisko = value
			' The centre is stored first, and then the current warehouse is checked against it. If
			' the centre has no access to that warehouse, the centre's main warehouse is set on
			' this session. That warehouse event is queued before the centre event.
			If Not Company.Warehouse.MaPristupStredisko(value, IDSklad) Then Me.IDSklad(GenerateEvent) = Company.Warehouse.IDHlavniSkladStrediska(value)
			' Both branches queue an event, and GenerateEvent only chooses which of the two is
			' queued, so Beacon sees even a quiet change.
			If GenerateEvent Then
				Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ZmenaStrediska)
			Else
				Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ZmenaStrediska_woEvent)
			End If
		End Set
	End Property
	Private iIDSklad As Integer = -1
	''' <summary>Aktuálně pracovaný sklad</summary>
	Public Property IDSklad() As Integer
		Get
			Return iIDSklad
		End Get
		Set(ByVal Value As Integer)
			' Always queues ZmenaSkladu; use IDSklad(False) for the _woEvent variant.
			Me.IDSklad(True) = Value
		End Set
	End Property
	Public Property IDSklad(GenerateEvent As Boolean) As Integer
		Get
			Return iIDSklad
		End Get
		Set(ByVal Value As Integer)
			' No access check against the centre is done here, so a warehouse set directly can
			' differ from the one the centre setter would choose.
			iIDSklad = Value
			If GenerateEvent Then
				Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ZmenaSkladu)
			Else
				Beacon.Controler.UIPrivate.AddEvent(Beacon.EventsPrivate.ZmenaSkladu_woEvent)
			End If
		End Set
	End Property
	Private iUser As New SessionUser
	''' <summary>Informace o přihlášeném uživateli</summary>
	Public Property User As SessionUser
		Get
			Return iUser
		End Get
		Set(ByVal Value As SessionUser)
            ' The new user is stored on this instance, but UpdateSQLClientInfo reads Info. When
            ' this session is not the current one, the SQL client still receives the current
            ' session's user.
            iUser = Value
            UpdateSQLClientInfo()
		End Set
	End Property
	Public Property Language() As Ixleza.ElvaLia.Culture.Languages
		Get
            ' Not kept per session: every session and clone reads and writes the same translator
            ' setting.
            Return Ixleza.ERP.Culture.Translation.Translator.ActiveLanguage
		End Get
		Set(ByVal Value As Ixleza.ElvaLia.Culture.Languages)
            Ixleza.ERP.Culture.Translation.Translator.ActiveLanguage = Value
        End Set
	End Property
	''' <summary>Uchoci na databazy</summary>
	Public ReadOnly Property Database As SQLConfiguration
		Get
			' Resolved from the SQL configuration on every read; the session holds no database
			' state of its own.
			Return SQLConfiguration.Configuration(Ixleza.ElvaLia.SQLClient.DataSourceType.Default)
		End Get
	End Property
	''' <summary>Uchoci na databazy</summary>
	Public ReadOnly Property Database(src As Ixleza.ElvaLia.SQLClient.DataSourceType) As SQLConfiguration
		Get
			Return SQLConfiguration.Configuration(src)
		End Get
	End Property
	Private iMachine As New MachineInfo("", False)
	''' <summary>Informace o stanici z které je aplikace spuštěna</summary>
	Public Property Machine As MachineInfo
		Get
			Return iMachine
		End Get
		Set(ByVal Value As MachineInfo)
			iMachine = Value
            UpdateSQLClientInfo()
		End Set
	End Property

    ''' <summary>
    ''' Reads the session through Info rather than Me, so it always describes the current thread's
    ''' session or the shared one. Any exception is logged and swallowed, so the User and Machine
    ''' setters never fail because of it.
    ''' </summary>
    Private Sub UpdateSQLClientInfo()
        Try

            NSCore.SQLClient.SQLConfiguration.ApplicationName = NSCore.Application.Name
            NSCore.SQLClient.SQLConfiguration.ApplicationVersion = NSCore.Application.Version

            If Info IsNot Nothing Then
                If Info.User IsNot Nothing Then
                    NSCore.SQLClient.SQLConfiguration.ApplicationUser = Info.User.UserName
                    NSCore.SQLClient.SQLConfiguration.ApplicationUserID = Info.User.ID

                End If
                If Info.Machine IsNot Nothing Then
                    NSCore.SQLClient.SQLConfiguration.ApplicationMachine = Info.Machine.MachineName
                End If
            End If
        Catch ex As Exception
            Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Immutable after construction, so changing machine data means assigning a new instance to
    ''' Machine.
    ''' </summary>
    Public Class MachineInfo

		Private _MachineName As String = ""
		Public ReadOnly Property MachineName As String
			Get
				Return _MachineName
			End Get
		End Property
		Private _IsRDPSession As Boolean = False
		Public ReadOnly Property IsRDPSession As Boolean
			Get
				Return _IsRDPSession
			End Get
		End Property

        Public Sub New(MachineName As String, IsRDPSession As Boolean)
            _MachineName = MachineName
            _IsRDPSession = IsRDPSession
        End Sub
	End Class

	Public Property State As SessionStates = SessionStates.offline
	''' <summary>
	''' Friend fields let code in the same assembly set partner and recipient without going through
	''' the properties.
	''' </summary>
	Friend iIDPartner As Integer = -1

	''' <summary>Aktuálně vybraný subjekt</summary>
	Public Property IDPartner() As Integer
		Get
			Return iIDPartner
		End Get
		Set(ByVal Value As Integer)
			iIDPartner = Value
		End Set
	End Property
	Friend iIDPrijemce As Integer = -1

    ''' <summary>Aktuálně vybraný příjemce</summary>
    Public Property IDPrijemce As Integer
        Get
            Return iIDPrijemce
        End Get
        Set(ByVal value As Integer)
            iIDPrijemce = value
        End Set
    End Property
End Class
''' <summary>Informace o přihlášeném uživateli</summary>
Public Class SessionUser
    Implements ICloneable

    ''' <summary>
    ''' Public fields that Clone and other code fill directly; most of the matching properties below
    ''' are read-only views of them.
    ''' </summary>
    Public iID As Integer = -1
    Public iIDAccount As Integer = -1
	Public iIDGroup As Integer = -1

	''' <summary>Id prideleneho telefonniho hovoru</summary>
	Public iIDPhoneLine As Integer = -1

	Public iUserName As String = ""
    Public iGroupName As String = ""
    Public iIsSupervisor As Boolean = False
    Public iUserPwd As String = ""
    Public iUserPin As Integer = 0
    Public iIDApproving As Integer = -1
    Public iLoginType As NSCore.Security.AuthorizeMethods = NSCore.Security.AuthorizeMethods.User
    Public iInterfaceType As InterfaceTypes = InterfaceTypes.StandardV9

    ''' <summary>
    ''' Fixed shared users, one instance each for every caller, so setting IDPhoneLine or
    ''' InterfaceType on one changes it for everyone who uses it.
    ''' </summary>
    Public Shared UserEShop As New SessionUser(-55, -1, -1, "EShop", "", False, "", 0, 0, NSCore.Security.AuthorizeMethods.User, InterfaceTypes.Other)
    Public Shared UserEDI As New SessionUser(-65, -1, -1, "EDI", "", False, "", 0, 0, NSCore.Security.AuthorizeMethods.User, InterfaceTypes.Other)
    ''' <summary>
    ''' Takes every field except IDPhoneLine, which stays at -1.
    ''' </summary>
    Public Sub New(ID As Integer, IDAccount As Integer, IDGroup As Integer, UserName As String, GroupName As String, IsSupervisor As Boolean, UserPwd As String, UserPin As Integer, IDApproving As Integer, LoginType As NSCore.Security.AuthorizeMethods, InterfaceType As InterfaceTypes)
        iID = ID
        iIDAccount = IDAccount
        iIDGroup = IDGroup
        iUserName = UserName
        iGroupName = GroupName
        iIsSupervisor = IsSupervisor
        iUserPwd = UserPwd
        iUserPin = UserPin
        iIDApproving = IDApproving
        iLoginType = LoginType
        iInterfaceType = InterfaceType
    End Sub
    ''' <summary>
    ''' Leaves every field at its declared default: IDs -1, empty names and password, PIN 0, User
    ''' login and StandardV9 interface.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Copies all twelve fields, IDPhoneLine included, into a new instance. .NET strings are
    ''' immutable, so the copy cannot be changed through the source.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim NewSessionUser As New SessionUser
        NewSessionUser.iID = Me.ID
        NewSessionUser.iIDAccount = Me.iIDAccount
        NewSessionUser.iIDGroup = Me.iIDGroup
        NewSessionUser.iIDPhoneLine = Me.iIDPhoneLine
        NewSessionUser.iUserName = Me.iUserName
        NewSessionUser.iGroupName = Me.iGroupName
        NewSessionUser.iIsSupervisor = Me.iIsSupervisor
        NewSessionUser.iUserPwd = Me.iUserPwd
        NewSessionUser.iUserPin = Me.iUserPin
        NewSessionUser.iIDApproving = Me.iIDApproving
        NewSessionUser.iLoginType = Me.iLoginType
        NewSessionUser.iInterfaceType = Me.iInterfaceType
        Return NewSessionUser
    End Function

    ''' <summary>Identifikační číslo uživatele v db</summary>
    Public ReadOnly Property ID As Integer
        Get
            Return iID
        End Get
    End Property

    Public ReadOnly Property IDAccount As Integer
        Get
            Return iIDAccount
        End Get
    End Property

    ''' <summary>Identifikační číslo aktuálně přihlášeného uživatele</summary>
    Public ReadOnly Property IDGroup As Integer
		Get
			Return iIDGroup
		End Get
	End Property

	''' <summary>Id prideleneho telefonniho hovoru</summary>
	Public Property IDPhoneLine As Integer
		Get
			Return iIDPhoneLine
		End Get
		Set(ByVal value As Integer)
			iIDPhoneLine = value
		End Set
	End Property

	''' <summary>Uživatelské jméno aktuálně přihlášeného uživatele</summary>
	Public ReadOnly Property UserName() As String
		Get
			Return iUserName
		End Get
	End Property
	''' <summary>Jméno skupiny ke které aktuálně přihlášeného uživatele</summary>
	Public ReadOnly Property GroupName() As String
		Get
			Return iGroupName
		End Get
	End Property
	''' <summary>Indikace uživatele s oprávněním SuperVisor</summary>
	Public ReadOnly Property IsSupervisor() As Boolean
		Get
			Return iIsSupervisor
		End Get
	End Property
	''' <summary>Heslo aktuálně přihlášeného uživatele</summary>
	Public ReadOnly Property UserPwd() As String
		Get
			Return iUserPwd
		End Get
	End Property
	''' <summary>PIN aktuálně přihlášeného uživatele</summary>
	Public ReadOnly Property UserPin() As Integer
		Get
			Return iUserPin
		End Get
	End Property
	''' <summary>ID schvalovatele</summary>
	Public ReadOnly Property IDApproving As Integer
		Get
			Return iIDApproving
		End Get
	End Property
    ''' <summary>Jak se uživatel přihlásil</summary>
    Public ReadOnly Property LoginType() As NSCore.Security.AuthorizeMethods
        Get
            Return iLoginType
        End Get
    End Property

    ''' <summary>Jak se uživatel připojuje</summary>
    Public Property InterfaceType() As InterfaceTypes
        Get
            Return iInterfaceType
        End Get
        Set(ByVal value As InterfaceTypes)
            iInterfaceType = value
        End Set
    End Property
    Public ReadOnly Property BlockedModules As List(Of String)
        Get
            ' Looked up again on every read using the account ID, not the user ID, and never
            ' cached.
            Return Users.Modules.BlockedModules(Me.IDAccount)
        End Get
    End Property
End Class
