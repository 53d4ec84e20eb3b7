' Holds the e-shop's per-branch e-mail settings: EshopV9Email covers operator copy addresses, the
' no-reply sender, order e-mail subject, text and reply-to, a returned-goods attachment and
' related flags, while EshopV9EmailSMTP holds the SMTP connection values. Most properties pair a
' getter and setter over one numeric key via the inherited GetValue and SetValue helpers. The
' exceptions are the SMTP sub-object held in a field, the returned-goods file read through
' ConfigurationRepository with the branch id, and the two EmailByBranch properties, which query
' the branch table directly. EshopV9EmailSMTP converts to and from ERP.Communication.Email.SMTP
' through ToSMTP and FromSMTP.
Imports Ixleza.ERP.Entities
Imports Ixleza.ElvaLia.SQLClient

Namespace Config.Global.Internet

    ''' <summary>
    ''' The root e-mail settings; the SMTP values live in a separate EshopV9EmailSMTP object reached
    ''' through the SMTP property, and branch e-mail addresses come from the branch table rather
    ''' than from configuration keys.
    ''' </summary>
    <ConfigurableByBranch()>
    Public Class EshopV9Email
        Inherits Configuration(Of EshopV9Email)

        ''' <summary>
        ''' Created once with this instance and returned by every SMTP read, so edits made through
        ''' SMTP act on this same object; it is not obtained through Configuration(Of T).Inherit.
        ''' </summary>
        Private _SMTP As New EshopV9EmailSMTP

        <System.ComponentModel.Browsable(True)>
        <CustomConverter(CustomConverters.ExpandableClassConverter)>
        <System.ComponentModel.DisplayName("Nastavení SMTP")>
        <System.ComponentModel.Category("Informační služby")>
        <System.ComponentModel.Description("")>
        Public ReadOnly Property SMTP() As EshopV9EmailSMTP
            Get
                Return _SMTP
            End Get
        End Property

        ''' <summary>
        ''' Per its Description, this flag chooses whether copies of customer e-mails go to one
        ''' company-wide address, ProviderEmailSendAdress, or to a separate address per branch as
        ''' listed by EmailByBranch; nothing in this class reads the flag.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Adresa provozovatele (rozlišovat podle střediska)")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("Nastavení určuje zda pro zasílání kopií emailů, odesílaných zákazníkům se použije jediná společná adresa pro celou firmu, nebo samostatná adresa pro každou provozovnu")>
        Public Property ProviderEmailSendByBranch As Boolean
            Get
                Return GetValueBoolean(8110021, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110021, value)
            End Set
        End Property

        ''' <summary>
        ''' The company-wide address for copies of customer e-mails; it is paired with
        ''' ProviderEmailSend, which turns those copies on.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Adresa provozovatele")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("(Pro zasílání kopií emailů, odesílaných zákazníkům)")>
        Public Property ProviderEmailSendAdress As String
            Get
                Return GetValueString(8110022, "")
            End Get
            Set(value As String)
                SetValueString(8110022, value)
            End Set
        End Property

        ''' <summary>
        ''' Per the Description, this is the sender for contact, sharing, forgotten-password,
        ''' registration, payment-gateway status and order-confirmation e-mails; a fixed literal
        ''' address is the fallback.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Adresa emailu odesílatele eshopu")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("(Pro zasílání emailů z formulářů kontaktních, sdílení, zapomenuté heslo, potvrzení registrace, stav platební brány, potvrzení objednávky)")>
        Public Property NoReplyEmailAddress As String
            Get
                Return GetValueString(8110528, "noreply@eshop.example")
            End Get
            Set(value As String)
                SetValueString(8110528, value)
            End Set
        End Property

        ''' <summary>
        ''' Read-only map of branch ID to e-mail, built on every read by querying the branch table.
        ''' It has no ConfigurableByBranch attribute and no setter, so these addresses are not
        ''' stored under a configuration key.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.DisplayName("Adresa provozovatele (seznam podle středisek)")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("(Pro zasílání kopií emailů, odesílaných zákazníkům)")>
        <CustomEditor(CustomEditors.EmailAddressByBranchEditor)>
        <CustomConverter(CustomConverters.EmailAddressByBranchConverter)>
        Public ReadOnly Property EmailByBranch() As SortedList(Of Integer, String)
            Get
                ' Returned even when the query fails, holding whatever rows were added before the
                ' exception.
                Dim o As New SortedList(Of Integer, String)
                Try
                    Using dc As New SQLCommand
                        Dim reader As Microsoft.Data.SqlClient.SqlDataReader
                        ' ISNULL turns a missing ADR_Email into an empty string so the length test
                        ' below works. WITH (NOLOCK) reads without shared locks, so uncommitted
                        ' branch changes can be seen. ORDER BY ID only affects read order, since
                        ' SortedList keeps its keys sorted anyway.
                        dc.CommandText = "SELECT ID, isnull(ADR_Email,'') as Email FROM PROVOZOVNY_CIS_Strediska with (nolock)" &
                                    " WHERE ID is not null ORDER BY ID"
                        reader = dc.ExecuteReader()
                        While reader.Read
                            ' Only non-empty addresses are kept, and the text is not trimmed, so a
                            ' space-only address still passes; for rows (1, first address), (2,
                            ' empty), (3, second address) the result holds keys 1 and 3.
                            Dim email As String = reader("Email")
                            If email.Length > 0 Then
                                ' The ID is converted implicitly to Integer; SortedList.Add throws
                                ' on a repeated key, which ends the loop in the Catch block and
                                ' returns the entries added so far.
                                o.Add(reader("ID"), email)
                            End If
                        End While
                        reader.Close()
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                End Try
                Return o
            End Get
        End Property

        ''' <summary>
        ''' Returns the trimmed e-mail of one branch straight from the branch table, or an empty
        ''' string when no row matches or the query fails; unlike the list form, it trims and does
        ''' not filter.
        ''' </summary>
        Public ReadOnly Property EmailByBranch(ByVal IDBranch As Integer) As String
            Get
                Try
                    Using dc As New SQLCommand
                        Dim reader As Microsoft.Data.SqlClient.SqlDataReader
                        ' IDBranch is an Integer, so the concatenated filter is only its decimal
                        ' text; ORDER BY only decides which row Read returns first if the ID
                        ' repeats.
                        dc.CommandText = "SELECT ID, isnull(ADR_Email,'') as Email FROM PROVOZOVNY_CIS_Strediska with (nolock)" &
                                    " WHERE ID = " & IDBranch & " ORDER BY ID"
                        reader = dc.ExecuteReader()
                        If reader.Read() Then
                            ' Only the first row is read, and ISNULL in the query makes a missing
                            ' address come back as an empty string after Trim.
                            Return reader("Email").ToString.Trim
                        Else
                            Return ""
                        End If
                    End Using
                Catch ex As Exception
                    ' Errors are logged and turned into an empty string, so callers cannot tell a
                    ' failure from a branch without an address.
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
                    Return ""
                End Try
            End Get
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Objednávka - předmět emailu")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("")>
        Public Property EmailSubject As String
            Get
                Return GetValueString(8110017, "")
            End Get
            Set(value As String)
                SetValueString(8110017, value)
            End Set
        End Property

        ''' <summary>
        ''' Uses the NString accessor pair, not the String pair of the other text settings; getter
        ''' and setter must stay on the same pair and key.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Objednávka - text v emailu")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("")>
        <CustomEditor(CustomEditors.ValueLongStringListEditor)>
        <CustomConverter(CustomConverters.ValueLongStringListConverter)>
        Public Property EmailText As String
            Get
                Return GetValueNString(8110018, "")
            End Get
            Set(value As String)
                SetValueNString(8110018, value)
            End Set
        End Property

        ''' <summary>
        ''' Per its Description, this is the master switch for copying customer e-mails to the
        ''' operator address; False is passed as the fallback.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Odesílat kopie emailů provozovateli")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("Odesílání kopie emailu pro zákazníka na email provozovatele (viz adresa provozovatele)")>
        Public Property ProviderEmailSend As Boolean
            Get
                Return GetValueBoolean(8110020, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110020, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Zobrazení vlastního textu v emailu nahoře")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("")>
        Public Property IsCustomEmailTextOnTop As Boolean
            Get
                Return GetValueBoolean(8110517, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110517, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Automaticky odesílat potvrzovací emaily po vytvoření objednávky")>
        <System.ComponentModel.Category("Chování systému")>
        <System.ComponentModel.Description("")>
        Public Property ForceOrderConfirmationEmail As Boolean
            Get
                Return GetValueBoolean(8110504, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110504, value)
            End Set
        End Property

        ''' <summary>
        ''' Per the display names, this flag controls attaching the returned-goods file from
        ''' ReturnedGoodsFiles to order e-mails; False is the fallback.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Objednávka - Odeslat soubor pro vrácení zboží emailem")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("")>
        Public Property ReturnedGoodsFilesSendByEmail As Boolean
            Get
                Return GetValueBoolean(8110545, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110545, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Objednávka - Soubor pro vrácení zboží pro odeslání v emailu")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("")>
        <CustomEditor(CustomEditors.FileSystemEditor)>
        <CustomConverter(CustomConverters.FileSystemConverter)>
        Public Property ReturnedGoodsFiles As File
            Get
                ' Unlike the other settings, this goes through ConfigurationRepository and passes
                ' IDBranch explicitly, with key 8110546 shared by getter and setter.
                Return ConfigurationRepository.GetValueFile(8110546, IDBranch)
            End Get
            Set(value As File)
                ConfigurationRepository.SetValueFile(8110546, value, IDBranch)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Email pro zasílání kopie objednávek")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("Nastavení emailu pro zasílání kopii objednávek")>
        Public Property SendOrderEmailCopyTo As String
            Get
                Return GetValueString(8110628, "")
            End Get
            Set(value As String)
                SetValueString(8110628, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Email pro kontaktní formulář")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("Nastavení emailu pro kontaktní formulář")>
        Public Property ContactFormEmail As String
            Get
                Return GetValueString(8110816, "")
            End Get
            Set(value As String)
                SetValueString(8110816, value)
            End Set
        End Property

        ''' <summary>
        ''' Localized template keyed by language. Per the Description, it may use {0} company name,
        ''' {1} first name, {2} surname, {3} e-shop name and {4} order number; no fallback text is
        ''' passed.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Email objednávky - Šablona předmětu")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("Parametry {X} | 0 - Nazev spolecnosti, 1 - Jméno, 2 - Příjmení, 3 - Název eshopu, 4 - Číslo objednávky")>
        <CustomEditor(CustomEditors.LocalizedStringEditor)>
        <CustomConverter(CustomConverters.LocalizedStringConverter)>
        Public Property OrderEmailSubject As SortedList(Of Ixleza.ElvaLia.Culture.Languages, String)
            Get
                Return GetValueLocalizedString(8110810)
            End Get
            Set(value As SortedList(Of Ixleza.ElvaLia.Culture.Languages, String))
                SetValueLocalizedString(8110810, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Objednávka - Email pro odpověď v potvrzení")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("Nastavení emailu pro odpověd na potvrzení objednávky")>
        Public Property OrderEmailReplyTo As String
            Get
                Return GetValueString(8110755, "")
            End Get
            Set(value As String)
                SetValueString(8110755, value)
            End Set
        End Property

    End Class

    ''' <summary>
    ''' SMTP connection settings. ToSMTP and FromSMTP copy all seven values to and from
    ''' ERP.Communication.Email.SMTP, so a new SMTP setting must be added to both to survive a round
    ''' trip.
    ''' </summary>
    <ConfigurableByBranch>
    Public Class EshopV9EmailSMTP
        Inherits Configuration(Of EshopV9EmailSMTP)

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("SMTP SSL autentifikace")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("")>
        Public Property SMTPUseSSL As Boolean
            Get
                Return GetValueBoolean(8110019, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110019, value)
            End Set
        End Property

        ''' <summary>
        ''' SSL and Start TLS are two independent flags, both with False as fallback, and this class
        ''' does not stop both from being set.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("SMTP Start TLS")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("")>
        Public Property SMTPStartTLS As Boolean
            Get
                Return GetValueBoolean(8110023, False)
            End Get
            Set(value As Boolean)
                SetValueBoolean(8110023, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("Adresa odesílatele")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("Emailová adresa provozovatele eshopu, ze které bude email zákazníkům odesílán")>
        Public Property SMTPServerMailFrom As String
            Get
                Return GetValueString(8110016, "")
            End Get
            Set(value As String)
                SetValueString(8110016, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("SMTP server")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("")>
        Public Property SMTPServer As String
            Get
                Return GetValueString(8110695, "")
            End Get
            Set(value As String)
                SetValueString(8110695, value)
            End Set
        End Property

        ''' <summary>
        ''' The fallback 25 is the standard SMTP port; the setter accepts any integer.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("SMTP server port")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("")>
        Public Property SMTPServerPort As Integer
            Get
                Return GetValueInteger(8110696, 25)
            End Get
            Set(value As Integer)
                SetValueInteger(8110696, value)
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("SMTP server login")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("")>
        Public Property SMTPServerLogin As String
            Get
                Return GetValueString(8110697, "")
            End Get
            Set(value As String)
                SetValueString(8110697, value)
            End Set
        End Property

        ''' <summary>
        ''' PasswordPropertyText makes property grids mask the value; it is read and written through
        ''' the same string accessors as the other text settings.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        <ConfigurableByBranch>
        <System.ComponentModel.DisplayName("SMTP server password")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("")>
        <System.ComponentModel.PasswordPropertyText(True)>
        Public Property SMTPServerPass As String
            Get
                Return GetValueString(8110698, "")
            End Get
            Set(value As String)
                SetValueString(8110698, value)
            End Set
        End Property

        ''' <summary>
        ''' Builds a new SMTP object on each call from the current property values, so later changes
        ''' to this class do not reach an object already returned.
        ''' </summary>
        Public Function ToSMTP() As ERP.Communication.Email.SMTP
            Return New ERP.Communication.Email.SMTP With {
                .SMTPUseSSL = Me.SMTPUseSSL,
                .SMTPStartTLS = Me.SMTPStartTLS,
                .SMTPServerMailFrom = Me.SMTPServerMailFrom,
                .SMTPServer = Me.SMTPServer,
                .SMTPServerLogin = Me.SMTPServerLogin,
                .SMTPServerPass = Me.SMTPServerPass,
                .SMTPServerPort = Me.SMTPServerPort
            }
        End Function

        ''' <summary>
        ''' Writes each value of s through the matching property setter in turn. s must not be
        ''' Nothing, and an exception midway leaves the earlier setters already run, so the settings
        ''' can end up a mix of old and new values.
        ''' </summary>
        Public Sub FromSMTP(ByVal s As ERP.Communication.Email.SMTP)
            With s
                Me.SMTPUseSSL = .SMTPUseSSL
                Me.SMTPStartTLS = .SMTPStartTLS
                Me.SMTPServerMailFrom = .SMTPServerMailFrom
                Me.SMTPServer = .SMTPServer
                Me.SMTPServerLogin = .SMTPServerLogin
                Me.SMTPServerPass = .SMTPServerPass
                Me.SMTPServerPort = .SMTPServerPort
            End With
        End Sub

        ''' <summary>
        ''' Each read returns a fresh ToSMTP copy, so changes made to that returned object do not
        ''' write back into this class.
        ''' </summary>
        <System.ComponentModel.DisplayName("Test odesílání emailů")>
        <System.ComponentModel.Category("Email")>
        <System.ComponentModel.Description("")>
        <CustomEditor(CustomEditors.SMTPTesterEditor)>
        <CustomConverter(CustomConverters.SMTPTesterConverter)>
        Public ReadOnly Property SMTPTester As ERP.Communication.Email.SMTP
            Get
                Return Me.ToSMTP
            End Get
        End Property

    End Class

End Namespace
