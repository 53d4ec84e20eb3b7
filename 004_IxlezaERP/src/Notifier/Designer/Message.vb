' Builds notification messages for one event, profile and language, holding a text and title
' template for each delivery channel plus a set of subjects that fill those templates. The first
' constructor adds disabled, empty email, SMS and Viber entries, then loads stored templates from
' GLOBAL_Notifications_Services over them. The second constructor also loads subjects from a
' customer order and fills each channel's processed title and text. MessageContent remembers the
' last loaded or stored text and title so callers can tell unsaved edits, and StoreService writes
' one channel's text and title back and resets that baseline.
Namespace Notifier.Designer


''' <summary>
''' One notification for an event, profile and language: its translated name, its subjects keyed by
''' type and its content keyed by channel.
''' </summary>
Public Class Message

    Public ReadOnly Property EventID() As NotificationEvents
        Get
            Return Me._EventID
        End Get
    End Property
    ''' <summary>
    ''' Holds _na until a constructor assigns the real event; used as the EventID filter in every
    ''' query.
    ''' </summary>
    Private _EventID As NotificationEvents = NotificationEvents._na
    Public ReadOnly Property Profile() As Integer
        Get
            Return Me._Profile
        End Get
    End Property
    ''' <summary>
    ''' Sent as VersionID in the queries and the insert, so each profile keeps its own set of
    ''' channel templates.
    ''' </summary>
    Private _Profile As Integer = -1
    Public ReadOnly Property Language() As NSCore.Culture.Languages
        Get
            Return Me._Language
        End Get
    End Property
    Private _Language As NSCore.Culture.Languages = NSCore.Culture.Languages._NA
    Public ReadOnly Property Subjects() As SortedList(Of SubjectTypes, SubjectBase)
        Get
            Return Me._Subjects
        End Get
    End Property
    ''' <summary>
    ''' At most one subject per SubjectTypes key; because SortedList enumerates in key order, that
    ''' is also the order in which CompleteText is applied to a template.
    ''' </summary>
    Private _Subjects As SortedList(Of SubjectTypes, SubjectBase) = New SortedList(Of SubjectTypes, SubjectBase)
    Public Property ChannelSpecificContent() As SortedList(Of NotificationChannels, MessageContent)
        Get
            Return Me._ChannelSpecificContent
        End Get
        Set(value As SortedList(Of NotificationChannels, MessageContent))
            Me._ChannelSpecificContent = value
        End Set
    End Property
    ''' <summary>
    ''' Email, SMS and Viber keys exist after construction; because the setter replaces the whole
    ''' list, StoreService will then fail on any channel the new list lacks.
    ''' </summary>
    Private _ChannelSpecificContent As SortedList(Of NotificationChannels, MessageContent) = New SortedList(Of NotificationChannels, MessageContent)
    Public ReadOnly Property Name() As String
        Get
            Return Me._Name
        End Get
    End Property
    Private _Name As String = ""

    ''' <summary>
    ''' Channel entries are added before InitServices runs, so each channel has an entry even when
    ''' no row exists for it; rows found then overwrite them through ReInit.
    ''' </summary>
    Public Sub New(EventID As NotificationEvents, Profile As Integer, Lang As NSCore.Culture.Languages)
        Me._EventID = EventID
        Me._Profile = Profile
        Me._Language = Lang

        ' Display name is the event's enum item translated into the message's language.
        Me._Name = ERP.Culture.Translation.Translator.EnumItem(EventID, Lang)

        ' Inicializace názvů služeb
        Me.InitServiceEmail(False, "", "")
        Me.InitServiceSMS(False, "")
        Me.InitServiceViber(False, "")

        ' Inicializace nastavení služeb
        Me.InitServices(False)

    End Sub
    ''' <summary>
    ''' Runs the basic constructor first so the channel templates are loaded before the subjects are
    ''' built, then fills ProcessedTitle and ProcessedText for every channel.
    ''' </summary>
    Public Sub New(IDDocument As Integer, DocType As NotifiedDocument, EventID As NotificationEvents, Profile As Integer, Lang As NSCore.Culture.Languages)
        Me.New(EventID, Profile, Lang)

        Me.InitMessageContent(IDDocument, DocType)

        ' Every channel is processed against the same subject list, whether or not it is enabled.
        For Each MsgContent As MessageContent In Me.ChannelSpecificContent.Values
            MsgContent.ProcessTitle(Me._Subjects)
            MsgContent.ProcessText(Me._Subjects)
        Next

    End Sub
    ''' <summary>
    ''' Each InitSubject method reuses an existing subject through ReInit rather than adding a
    ''' second one, since SortedList.Add would throw on a duplicate key.
    ''' </summary>
    Private Sub InitSubjectSystemBranch(SystemBranchID As Integer)
        ' Vyplň nebo uprav
        If Me._Subjects.ContainsKey(SubjectTypes.SystemBranch) Then
            ' Uprav
            Me._Subjects(SubjectTypes.SystemBranch).ReInit(SystemBranchID, -1, Nothing)
        Else
            ' Ulož
            Me._Subjects.Add(SubjectTypes.SystemBranch, New SubjectSystemBranch(SystemBranchID))
        End If


    End Sub
    Private Sub InitSubjectOrder(OrderID As Integer)
        ' Vyplň nebo uprav
        If Me._Subjects.ContainsKey(SubjectTypes.Order) Then
            ' Uprav
            Me._Subjects(SubjectTypes.Order).ReInit(OrderID, -1, Nothing)
        Else
            ' Ulož
            Me._Subjects.Add(SubjectTypes.Order, New SubjectOrder(OrderID))
        End If

    End Sub
    Private Sub InitSubjectOrderItem(OrderID As Integer)
        ' Vyplň nebo uprav
        If Me._Subjects.ContainsKey(SubjectTypes.OrderItem) Then
            ' Uprav
            Me._Subjects(SubjectTypes.OrderItem).ReInit(-1, -1, Nothing)
        Else
            ' Ulož
            Me._Subjects.Add(SubjectTypes.OrderItem, New SubjectOrderItem())
        End If

    End Sub
    Private Sub InitSubjectPartner(PartnerBranchID As Integer)
        ' Vyplň nebo uprav
        If Me._Subjects.ContainsKey(SubjectTypes.Partner) Then
            ' Uprav
            Me._Subjects(SubjectTypes.Partner).ReInit(PartnerBranchID, -1, Nothing)
        Else
            ' Ulož
            Me._Subjects.Add(SubjectTypes.Partner, New SubjectPartner(PartnerBranchID))
        End If


    End Sub
    ''' <summary>
    ''' Transport is the only subject that takes a second ID, the pickup place, passed both to
    ''' ReInit and to the constructor.
    ''' </summary>
    Private Sub InitSubjectTransport(TransportID As Integer, PickupPlaceID As Integer)
        ' Vyplň nebo uprav
        If Me._Subjects.ContainsKey(SubjectTypes.Transport) Then
            ' Uprav
            Me._Subjects(SubjectTypes.Transport).ReInit(TransportID, PickupPlaceID, Nothing)
        Else
            ' Ulož
            Me._Subjects.Add(SubjectTypes.Transport, New SubjectTransport(TransportID, PickupPlaceID))
        End If

    End Sub
    ''' <summary>
    ''' Only CustomerOrder is handled; for any other document type the subjects stay as they were,
    ''' which is empty on a newly built message.
    ''' </summary>
    Public Sub InitMessageContent(IDDocument As Integer, DocType As NotifiedDocument)
        Select Case DocType
            Case NotifiedDocument.CustomerOrder
                Me.InitSubjectsByOrder(IDDocument)
        End Select

    End Sub
    Protected Sub InitSubjectsByOrder(OrderID As Integer)

        ' A zero or negative ID skips the query and resets every subject to -1, so templates are
        ' still processed with a full set of subjects.
        If OrderID <= 0 Then
            ' Nulování položek
            Me.InitSubjectSystemBranch(-1)
            Me.InitSubjectOrder(-1)
            Me.InitSubjectOrderItem(-1)
            Me.InitSubjectPartner(-1)
            Me.InitSubjectTransport(-1, -1)
        Else

            Try
                Using cmd As New NSCore.SQLClient.SQLCommand
                    ' Loads the order row whose ID matches, aliasing its columns to the names read
                    ' below.
                    cmd.CommandText = " " & vbCrLf &
                                  "	SELECT		ID_Stredisko				SystemBranchID, " & vbCrLf &
                                  "				ID							OrderID, " & vbCrLf &
                                  "				ID_Prijemce					PartnerBranchID, " & vbCrLf &
                                  "				ID_Doprava					TransportID, " & vbCrLf &
                                  "				ID_Doprava_Poddoprava		PickupPlaceID " & vbCrLf &
                                  "	FROM		OBJEDNAVKY		with (nolock) " & vbCrLf &
                                  "	WHERE		ID = " & OrderID & " "

                    ' Only the first row is read; with no row the subjects are reset exactly as
                    ' for an invalid ID.
                    If cmd.Read() Then
                        Me.InitSubjectSystemBranch(SystemBranchID:=cmd.Reader("SystemBranchID", -1).ToString.ToInt32)
                        Me.InitSubjectOrder(OrderID:=cmd.Reader("OrderID", -1).ToString.ToInt32)
                        Me.InitSubjectOrderItem(OrderID:=cmd.Reader("OrderID", -1).ToString.ToInt32)
                        Me.InitSubjectPartner(PartnerBranchID:=cmd.Reader("PartnerBranchID", -1).ToString.ToInt32)

                        Dim PickupPlaceID As Integer = cmd.Reader("PickupPlaceID", -1).ToString.ToInt32
                        ' With no pickup place and a personal-pickup transport, the order's branch
                        ' serves as the pickup place: PickupPlaceID -1 and SystemBranchID 5 give a
                        ' Transport subject with pickup place 5.
                        If PickupPlaceID < 0 AndAlso Transportation.TransportService.PickupType(cmd.Reader("TransportID", -1).ToString.ToInt32) = Entities.TransportMethodItem.Types.PersonalPick Then
                            PickupPlaceID = cmd.Reader("SystemBranchID", -1).ToString.ToInt32
                        End If

                        Me.InitSubjectTransport(TransportID:=cmd.Reader("TransportID", -1).ToString.ToInt32, PickupPlaceID:=PickupPlaceID)
                    Else
                        ' Nulování položek
                        Me.InitSubjectSystemBranch(-1)
                        Me.InitSubjectOrder(-1)
                        Me.InitSubjectOrderItem(-1)
                        Me.InitSubjectPartner(-1)
                        Me.InitSubjectTransport(-1, -1)
                    End If

                End Using
            Catch ex As Exception
                ' Errors are logged and not rethrown, so the message keeps whatever subjects were
                ' set before the failure.
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try

        End If


    End Sub
    ''' <summary>
    ''' Loading through ReInit also sets the previous text and title, so content read from the
    ''' database counts as stored.
    ''' </summary>
    Private Sub InitServiceEmail(Enabled As Boolean, Text As String, Title As String)
        ' Vyplň nebo uprav
        If Me.ChannelSpecificContent.ContainsKey(NotificationChannels.Email) Then
            ' Uprav
            Me.ChannelSpecificContent(NotificationChannels.Email).ReInit(Enabled, Text, Title)

        Else
            ' Ulož
            Me.ChannelSpecificContent.Add(NotificationChannels.Email, New ServiceEmail(Enabled, Text, Title))
        End If


    End Sub
    ''' <summary>
    ''' SMS content carries no title; an empty title is passed both when reinitialising and when
    ''' creating.
    ''' </summary>
    Private Sub InitServiceSMS(Enabled As Boolean, Text As String)
        ' Vyplň nebo uprav
        If Me.ChannelSpecificContent.ContainsKey(NotificationChannels.SMS) Then
            ' Uprav
            Me.ChannelSpecificContent(NotificationChannels.SMS).ReInit(Enabled, Text, "")

        Else
            ' Ulož
            Me.ChannelSpecificContent.Add(NotificationChannels.SMS, New MessageContentSMS(Enabled, Text))
        End If


    End Sub
    Private Sub InitServiceViber(Enabled As Boolean, Text As String)
        ' Vyplň nebo uprav
        If Me.ChannelSpecificContent.ContainsKey(NotificationChannels.Viber) Then
            ' Uprav
            Me.ChannelSpecificContent(NotificationChannels.Viber).ReInit(Enabled, Text, "")

        Else
            ' Ulož
            Me.ChannelSpecificContent.Add(NotificationChannels.Viber, New MessageContentSMS(Enabled, Text))
        End If


    End Sub
    ''' <summary>
    ''' Loads channel templates for this event, profile and language; with EnabledOnly set, disabled
    ''' rows are filtered out, but the constructor passes False so every row is loaded.
    ''' </summary>
    Protected Sub InitServices(EnabledOnly As Boolean)
        Try
            Using cmd As New NSCore.SQLClient.SQLCommand
                cmd.CommandText = " " & vbCrLf &
                                  "	SELECT		ID, " & vbCrLf &
                                  "				ServiceID, " & vbCrLf &
                                  "				Enabled, " & vbCrLf &
                                  "				Text, " & vbCrLf &
                                  "				Title " & vbCrLf &
                                  "	FROM		GLOBAL_Notifications_Services		with (nolock) " & vbCrLf &
                                  "	WHERE		EventID = " & Me.EventID & " " & vbCrLf &
                                  "			AND VersionID = " & Me.Profile & " " & vbCrLf &
                                  "			AND LanguageID = " & Me.Language & " " & vbCrLf &
                                  "	" & If(EnabledOnly, " AND Enabled = 1", "") & " "

                ' Each row reinitialises its channel entry, so if several rows share a ServiceID
                ' the last one read wins.
                While cmd.Read
                    ' Rows whose ServiceID is not email, SMS or Viber match no case and are
                    ' ignored.
                    Select Case CType(cmd.Reader("ServiceID", -1).ToString.ToInt32, NotificationChannels)
                        Case NotificationChannels.Email
                            ' A channel counts as enabled only when the Enabled column reads as 1;
                            ' text and title are trimmed before use.
                            Me.InitServiceEmail(Enabled:=cmd.Reader("Enabled", 0).ToString.ToInt32 = 1,
                                                Text:=cmd.Reader("Text", "").ToString.Trim(),
                                                Title:=cmd.Reader("Title", "").ToString.Trim())

                        Case NotificationChannels.SMS
                            Me.InitServiceSMS(Enabled:=cmd.Reader("Enabled", 0).ToString.ToInt32 = 1,
                                              Text:=cmd.Reader("Text", "").ToString.Trim())

                        Case NotificationChannels.Viber
                            Me.InitServiceViber(Enabled:=cmd.Reader("Enabled", 0).ToString.ToInt32 = 1,
                                                Text:=cmd.Reader("Text", "").ToString.Trim())

                    End Select
                End While


            End Using

        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub
    ''' <summary>
    ''' Updates the row for this event, profile, language and channel, or inserts one if none
    ''' exists; only text and title are written as values.
    ''' </summary>
    Public Sub StoreService(Channel As NotificationChannels)
        Try
            Using cmd As New NSCore.SQLClient.SQLCommand
                cmd.CommandText = " " & vbCrLf &
                                  "	IF EXISTS (SELECT * FROM GLOBAL_Notifications_Services with (nolock) WHERE EventID = " & CInt(Me.EventID) & " AND VersionID = " & Me.Profile & " AND LanguageID = " & Me.Language & " AND ServiceID = " & CInt(Channel) & ") " & vbCrLf &
                                  "		BEGIN " & vbCrLf &
                                  "			UPDATE		GLOBAL_Notifications_Services " & vbCrLf &
                                  "			SET			Text = @Text, " & vbCrLf &
                                  "						Title = @Title " & vbCrLf &
                                  "			WHERE		EventID = " & CInt(Me.EventID) & " " & vbCrLf &
                                  "					AND VersionID = " & Me.Profile & " " & vbCrLf &
                                  "					AND LanguageID = " & Me.Language & " " & vbCrLf &
                                  "					AND ServiceID = " & CInt(Channel) & " " & vbCrLf &
                                  "		END " & vbCrLf &
                                  "	ELSE " & vbCrLf &
                                  "		BEGIN " & vbCrLf &
                                  "			INSERT INTO		GLOBAL_Notifications_Services " & vbCrLf &
                                  "							(EventID, VersionID, LanguageID, ServiceID, Text, Title) " & vbCrLf &
                                  "			VALUES			(" & CInt(Me.EventID) & ", " & Me.Profile & ", " & Me.Language & ", " & CInt(Channel) & ", @Text, @Title) " & vbCrLf &
                                  "		END " & vbCrLf &
                                  "	 "

                ' The channel must already have an entry in ChannelSpecificContent; otherwise the
                ' lookup throws and the error is only logged.
                cmd.AddParameter("@Text", SqlDbType.NVarChar, Me.ChannelSpecificContent(Channel).Text)
                cmd.AddParameter("@Title", SqlDbType.NVarChar, Me.ChannelSpecificContent(Channel).Title)

                cmd.ExecuteNonQuery()

                ' Marked stored only after the command has run, so a failed write leaves IsStored
                ' false and the edit still pending.
                Me.ChannelSpecificContent(Channel).Stored()
            End Using

        Catch ex As Exception
            ' Failures are logged and swallowed, so callers learn of them only through IsStored.
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try


    End Sub
End Class

''' <summary>
''' Channel content with editable Text and Title, a Previous copy of each taken when loaded or
''' stored, and Processed copies built from the subjects.
''' </summary>
Public MustInherit Class MessageContent

    Public Sub New(Channel As NotificationChannels, Enabled As Boolean, Text As String, Title As String)
        Me.Channel = Channel
        Me.Enabled = Enabled
        Me.Text = Text
        Me.Title = Title

    End Sub
    ''' <summary>
    ''' Decides whether ProcessText strips HTML; the title is stripped for every channel regardless.
    ''' </summary>
    Protected Property Channel As NotificationChannels = NotificationChannels._notset
    Protected Property Enabled As Boolean = False
    Public Property Text As String = ""
    Public Property Title As String = ""
    ''' <summary>
    ''' Baseline for IsStored, set by ReInit and Stored but not by Save.
    ''' </summary>
    Public Property PreviousText As String = ""
    Public Property PreviousTitle As String = ""

    ''' <summary>
    ''' Unlike Save, sets the baseline too, so freshly loaded content reports itself as stored.
    ''' </summary>
    Public Sub ReInit(Enabled As Boolean, Text As String, Title As String)
        Me.Enabled = Enabled
        Me.Text = Text
        Me.Title = Title
        Me.PreviousText = Text
        Me.PreviousTitle = Title

    End Sub
    ''' <summary>
    ''' True while both values match their baseline: after Save("New", "Hi") on content loaded as
    ''' ("Old", "Hi"), the text differs and this returns False until Stored is called.
    ''' </summary>
    Public Function IsStored() As Boolean
        Return Me.PreviousTitle = Me.Title And
               Me.PreviousText = Me.Text

    End Function
    Public Sub Stored()
        ' Jakmile dojde k uložení tak musím zaznamenat aktuální titulek a text pro porovnání
        Me.PreviousText = Me.Text
        Me.PreviousTitle = Me.Title

    End Sub
    ''' <summary>
    ''' Changes only the working values, leaving the content unstored until StoreService succeeds.
    ''' </summary>
    Public Sub Save(Text As String, Title As String)
        Me.Text = Text
        Me.Title = Title

    End Sub
    Public Property ProcessedText As String = ""
    ''' <summary>
    ''' Feeds the template through every subject's CompleteText in key order, each call receiving
    ''' the previous call's output.
    ''' </summary>
    Public Sub ProcessText(ListOfSubjects As SortedList(Of SubjectTypes, SubjectBase))
        Dim t As String = Me.Text

        For Each s As SubjectBase In ListOfSubjects.Values
            t = s.CompleteText(t)
        Next

        ' For text-only channels, HTML is turned into plain text after the subjects are filled, so
        ' markup added by subjects is removed as well.
        If Me.Channel = NotificationChannels.SMS Or Me.Channel = NotificationChannels.Viber Or Me.Channel = NotificationChannels.WhatsApp Then
            t = Me.RemoveHTML(t)
        End If

        Me.ProcessedText = t

    End Sub
    Public Property ProcessedTitle As String = ""
    ''' <summary>
    ''' Titles are always reduced to plain text after the subjects are filled.
    ''' </summary>
    Public Sub ProcessTitle(ListOfSubjects As SortedList(Of SubjectTypes, SubjectBase))
        Dim t As String = Me.Title

        For Each s As SubjectBase In ListOfSubjects.Values
            t = s.CompleteText(t)
        Next

        t = Me.RemoveHTML(t)
        Me.ProcessedTitle = t

    End Sub
    ''' <summary>
    ''' Line breaks and paragraph ends become CRLF before the tags are removed:
    ''' "&lt;p&gt;Hi&lt;br/&gt;there&lt;/p&gt;" becomes "Hi", CRLF, "there", CRLF.
    ''' </summary>
    Private Function RemoveHTML(Text As String) As String
        Text = Text.Replace("&nbsp;", " ") _
                   .Replace("<br>", vbCrLf) _
                   .Replace("<br/>", vbCrLf) _
                   .Replace("<br />", vbCrLf) _
                   .Replace("</p>", vbCrLf)

        ' Removes any remaining tag, including break tags in other letter cases that the
        ' case-sensitive replacements above do not match.
        Dim HTMLcodes As New System.Text.RegularExpressions.Regex("<[^>]+>")
        RemoveHTML = HTMLcodes.Replace(Text, String.Empty)

    End Function
    Public MustOverride Sub Send()

End Class

''' <summary>
''' Email content keeps both text and title, and its Channel is Email, so its text keeps its HTML.
''' </summary>
Public NotInheritable Class ServiceEmail : Inherits MessageContent

    Public Sub New(Enabled As Boolean, Text As String, Title As String)
        MyBase.New(NotificationChannels.Email, Enabled, Text, Title)

    End Sub
    Public Overrides Sub Send()
        Throw New NotImplementedException()

    End Sub
End Class

''' <summary>
''' Text-only content whose title is always empty and whose Channel is SMS.
''' </summary>
Public NotInheritable Class MessageContentSMS : Inherits MessageContent

    Public Sub New(Enabled As Boolean, Text As String)
        MyBase.New(NotificationChannels.SMS, Enabled, Text, "")

    End Sub
    Public Overrides Sub Send()
        Throw New NotImplementedException()

    End Sub

End Class
''' <summary>
''' Content tagged with the Viber channel, which takes a title as well as text.
''' </summary>
Public NotInheritable Class MessageContentViber : Inherits MessageContent

    Public Sub New(Enabled As Boolean, Text As String, Title As String)
        MyBase.New(NotificationChannels.Viber, Enabled, Text, Title)

    End Sub
    Public Overrides Sub Send()
        Throw New NotImplementedException()

    End Sub

End Class

End Namespace
