' Holds the cash-register EET settings as typed properties over the configuration store inherited
' from Config.Configuration: each getter reads one numeric setting code with a fallback default,
' and each setter writes that same code back. The attributes decide how a property grid lists,
' groups and converts the values, and EETMode may differ per branch. The activation, debug and
' logging switches accept writes only from a supervisor session. For any other user the assignment
' is dropped without an error, so the stored value stays as it was.
Imports System.ComponentModel

Namespace Config.Global.EET
Public Class EETSettings
    Inherits Config.Configuration(Of EETSettings)



    ''' <summary>Defaultní mód pokladny</summary>
    <Browsable(True)>
    <ConfigurableByBranch>
    <DisplayName("Výchozí režim EET")>
    <Category("Obecné")>
    <Description("Nastavení režimu odesílání EET tržby")>
    <CustomConverter(CustomConverters.EnumDescConverter)>
    Public Property EETMode As NSCore.CashRegister.CZ_EET.EET_Mode
        Get
            ' The stored integer is cast to EET_Mode without a range check. An unset code yields
            ' the member with value 0, and a number that matches no member passes through
            ' unchanged.
            Return CType(Me.GetValueInteger(71190900001, 0), NSCore.CashRegister.CZ_EET.EET_Mode)
        End Get
        Set(value As NSCore.CashRegister.CZ_EET.EET_Mode)
            Me.SetValueInteger(71190900001, value)
        End Set
    End Property

    ''' <summary>Timeout doby pro EET tržbu</summary>
    <Browsable(True)>
    <DisplayName("Časová prodleva pro odeslání tržby (msec)")>
    <Category("Obecné")>
    <Description("Časová prodleva pro odeslání tržby. V případě že vyprší, považuje se server finanční správy jako nedostupný")>
    Public Property EETTimeout As Integer
        Get
            ' The unit is milliseconds, so the default of 3000 gives a three-second wait before
            ' the server is treated as unreachable.
            Return Me.GetValueInteger(71190900002, 3000)
        End Get
        Set(value As Integer)
            Me.SetValueInteger(71190900002, value)
        End Set
    End Property

    ''' <summary>Počet opakování zaslání EET tržby</summary>
    <Browsable(True)>
    <DisplayName("Počet opakování zaslání tržby")>
    <Category("Obecné")>
    <Description("Počet opakování zaslání tržby (Včetně prního zaslání). Opakování se provede jen v případě nepřijetí FIK.")>
    Public Property EETRepeatCount As Integer
        Get
            ' With the default of 2, the sale is sent once and retried once.
            Return Me.GetValueInteger(71190900003, 2)
        End Get
        Set(value As Integer)
            Me.SetValueInteger(71190900003, value)
        End Set
    End Property

    ''' <summary>Povinné evidování dobírek v EET</summary>
    <Browsable(True)>
    <DisplayName("Evidovat dobirkové doklady")>
    <Category("Obecné")>
    <Description("Evidovat doklady s formou úhrady dobírka v systému EET")>
    Public Property EETCashOnDelivery As Boolean
        Get
            Return Me.GetValueBoolean(71190900004, False)
        End Get
        Set(value As Boolean)
            Me.SetValueBoolean(71190900004, value)
        End Set
    End Property


    ''' <summary>Aktivovat EET</summary>
    <Browsable(True)>
    <DisplayName("EET Aktivní")>
    <Category("Obecné")>
    <Description("Globální zapnutí nebo vypnutí EET")>
    Public Property EETAppActive As Boolean
        Get
            Return Me.GetValueBoolean(71190900005, False)
        End Get
        Set(value As Boolean)
            ' The setter gives no sign of whether the write happened, so read the property back to
            ' confirm the change took.
            If Session.Info.User.IsSupervisor Then Me.SetValueBoolean(71190900005, value)
        End Set
    End Property

    ''' <summary>Interní debug mód (neměnit)</summary>
    <Browsable(True)>
    <DisplayName("EET Debug mode")>
    <Category("Obecné")>
    <Description("EET Debug mód. Nastavení neměnit bez konzultace s Globální zapnutí nebo vypnutí EET")>
    Public Property DebugMode As Boolean
        Get
            Return Me.GetValueBoolean(71190900006, False)
        End Get
        Set(value As Boolean)
            ' Non-supervisors are silently ignored here, the same as for EETAppActive.
            If Session.Info.User.IsSupervisor Then Me.SetValueBoolean(71190900006, value)
        End Set
    End Property

    ''' <summary>Logování EET do souboru</summary>
    <Browsable(True)>
    <DisplayName("EET Logování")>
    <Category("Obecné")>
    <Description("EET Logování do souboru")>
    Public Property EETLogging As Boolean
        Get
            Return Me.GetValueBoolean(71190900007, False)
        End Get
        Set(value As Boolean)
            If Session.Info.User.IsSupervisor Then Me.SetValueBoolean(71190900007, value)
        End Set
    End Property

End Class
End Namespace
