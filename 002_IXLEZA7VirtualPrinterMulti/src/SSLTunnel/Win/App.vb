Imports System.Configuration

Namespace Global.IXLEZA.SSLTunnel.Win
Public Class App
    ''' <summary>
    ''' The tunnel's settings from the program's App.config (appSettings): SSLTunnel.VerifyPID,
    ''' SSLTunnel.LocalPort and SSLTunnel.LocalPort2 (the local ports of the data and files tunnels;
    ''' 0 lets the system choose) and SSLTunnel.Debug. A missing key gives False or 0.
    ''' </summary>
    Public Class AppSettings
        Public Property VerifyPID As Boolean
        Public Property LocalPort As Integer
        Public Property LocalPort2 As Integer
        Public Property Debug As Boolean
    End Class

    Public Shared Function GetSettingsFromAppConfig() As AppSettings
        Dim values = ConfigurationManager.AppSettings
        Return New AppSettings With {
            .VerifyPID = String.Equals(values("SSLTunnel.VerifyPID"), "True", StringComparison.OrdinalIgnoreCase),
            .LocalPort = CInt(Val(values("SSLTunnel.LocalPort"))),
            .LocalPort2 = CInt(Val(values("SSLTunnel.LocalPort2"))),
            .Debug = String.Equals(values("SSLTunnel.Debug"), "True", StringComparison.OrdinalIgnoreCase)}
    End Function
End Class
End Namespace
