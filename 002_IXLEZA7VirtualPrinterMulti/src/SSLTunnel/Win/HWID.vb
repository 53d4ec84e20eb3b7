Imports System.Security.Cryptography

Namespace Global.IXLEZA.SSLTunnel.Win
Public Class HWID
    ''' <summary>
    ''' The id of this machine for one application: the SHA-256 (hex) of AppName and the machine's
    ''' own id, the MachineGuid of Windows or, on other systems, /etc/machine-id.
    ''' </summary>
    Public Shared Function HWUniqueID(ByVal AppName As String) As String
        Dim machineId As String
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            machineId = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Cryptography", "MachineGuid", ""))
        Else
            machineId = IO.File.ReadAllText("/etc/machine-id").Trim
        End If
        Using sha As SHA256 = SHA256.Create
            Return BitConverter.ToString(sha.ComputeHash(Text.Encoding.UTF8.GetBytes(AppName & "|" & machineId))).Replace("-", "")
        End Using
    End Function
End Class
End Namespace
