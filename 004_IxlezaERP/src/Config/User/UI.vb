' Exposes per-user UI preferences of ConfigurationUser(Of UI) as typed properties; their
' DisplayName, Category and Description attributes carry the captions shown for editing. The
' values live in three places. The first is the set_WindowState column of the user's UZIVATELE
' row. The second is keyed values read and written through GetValueInteger, GetValueBoolean and
' their Set counterparts. The third is a GLOBAL_Setting_User row with SET_ID 909920791 for the
' current IDUser. Enum members carry Description texts, and the enum properties name
' EnumDescConverter as their converter.
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Partners

Namespace Config.User
    <System.ComponentModel.Description("UI (výkon)")>
    Partial Public Class UI
        Inherits ConfigurationUser(Of UI)

        ''' <summary>
        ''' These member numbers are what SetValueInteger stores, so renumbering a member changes
        ''' how saved values read back.
        ''' </summary>
        Public Enum NxStyleFormBorderOptions
            <System.ComponentModel.Description("(neutrální)")> _default = 0
            <System.ComponentModel.Description("Barva pozadí hlavního okna")> InheritMainWindowBackground = 1
            <System.ComponentModel.Description("Barevné téma střediska")> InheritBranchThemeColor = 2
        End Enum

        ''' <summary>
        ''' Members are numbered like the same-named members of
        ''' System.Drawing.Text.TextRenderingHint, so a stored integer cast to that type keeps its
        ''' meaning; value 2 is not offered.
        ''' </summary>
        Public Enum NxTextRenderingHints
            <System.ComponentModel.Description("(výchozí)")> SystemDefault = 0
            <System.ComponentModel.Description("Anti alias")> AntiAlias = 4
            <System.ComponentModel.Description("Anti alias (grid fit)")> AntiAliasGridFit = 3
            <System.ComponentModel.Description("Clear type (grid fit)")> ClearTypeGridFit = 5
            <System.ComponentModel.Description("Single bit per pixel (grid fit)")> SingleBitPerPixelGridFit = 1
        End Enum

        Public Enum NxStyleFormWindowState
            <System.ComponentModel.Description("Normální")> normal = 0
            <System.ComponentModel.Description("Minimalizované")> Minimized = 1
            <System.ComponentModel.Description("Maximalizované")> Maximized = 2
        End Enum

        <CustomConverter(CustomConverters.EnumDescConverter)>
        <System.ComponentModel.DisplayName("Velikost hlavního okna (po spuštění)")>
        <System.ComponentModel.Category("UI")>
        <System.ComponentModel.Description("")>
        Public Property MainFormWindowState As NxStyleFormWindowState
            Get
                ' With no logged-in user (ID 0 or below), no query runs and Maximized is returned.
                ' Otherwise the set_WindowState integer comes back as the enum; for example, 1
                ' gives Minimized.
                If Session.Info.User.ID > 0 Then
                    Using qCmd As New SQLCommand
                        qCmd.CommandText = "SELECT set_WindowState from UZIVATELE with (nolock) where ID=" & Session.Info.User.ID
                        Return qCmd.ScalarInt32(2)
                    End Using
                End If
                Return NxStyleFormWindowState.Maximized
            End Get
            Set
                Using cmd As New SQLCommand()
                    ' The setter writes CInt of the enum, for example Maximized as 2, into the
                    ' current user's UZIVATELE row.
                    cmd.CommandText = "UPDATE UZIVATELE SET set_WindowState=" & CInt(Value) & " where ID=" & Session.Info.User.ID
                    cmd.ExecuteNonQuery(2)
                End Using
            End Set
        End Property

        <System.ComponentModel.DisplayName("Vykreslování písma")>
        <System.ComponentModel.Category("UI")>
        <System.ComponentModel.Description("")>
        Public Property TextRendering As NxTextRenderingHints
            Get
                ' The second argument, 1, corresponds to SingleBitPerPixelGridFit in the enum
                ' above.
                Return GetValueInteger(9799_00002, 1)
            End Get
            Set
                SetValueInteger(9799_00002, Value)
            End Set
        End Property

        ''' <summary>
        ''' This property is shared and not persisted: the process holds one value, empty until code
        ''' assigns it.
        ''' </summary>
        Public Shared Property CKEditorServerFolder As String = ""

        <CustomConverter(CustomConverters.EnumDescConverter)>
        <System.ComponentModel.DisplayName("Barva okraje okna")>
        <System.ComponentModel.Category("UI")>
        <System.ComponentModel.Description("")>
        Public Property FormBorderOption As NxStyleFormBorderOptions
            Get
                Return GetValueInteger(9799_00003, 0)
            End Get
            Set
                SetValueInteger(9799_00003, Value)
            End Set
        End Property

        <System.ComponentModel.DisplayName("Zobrazovat stín okna")>
        <System.ComponentModel.Category("UI")>
        <System.ComponentModel.Description("Zapnuto zlepší odlišení otevřených oken pomocí stínu. Vypnuto zvýší rychlost otevírání oken.")>
        Public Property EnableDropShadow As Boolean
            Get
                Return GetValueBoolean(9799_00001, True)
            End Get
            Set
                SetValueBoolean(9799_00001, Value)
            End Set
        End Property

        <System.ComponentModel.DisplayName("Zobrazovat okna jako záložky")>
        <System.ComponentModel.Category("UI")>
        <System.ComponentModel.Description("")>
        Public Property OpenFormAsMDIChild As Boolean
            Get
                Using sqlCmd As New SQLCommand()
                    ' SET_VALUE is read as a Boolean, and the setter below stores the text '1' or
                    ' '0'.
                    sqlCmd.CommandText = "SELECT SET_VALUE from GLOBAL_Setting_User with (nolock) where SET_ID=909920791 AND SET_IDUser=" & IDUser
                    Return sqlCmd.ScalarBoolean
                End Using
            End Get
            Set
                Using sqlCmd As New SQLCommand
                    ' The UPDATE changes only an existing row for this SET_ID and IDUser; if none
                    ' exists, nothing is written. The user overload of _Obsolete.VerifySetID is
                    ' one way to create that row first.
                    sqlCmd.CommandText = "UPDATE GLOBAL_Setting_User SET SET_VALUE='" & If(Value, 1, 0) & "' where SET_ID=909920791 AND SET_IDUser=" & IDUser
                    sqlCmd.ExecuteNonQuery()
                End Using
            End Set
        End Property

    End Class
End Namespace
