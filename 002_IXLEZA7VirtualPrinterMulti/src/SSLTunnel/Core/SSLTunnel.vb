Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading

Namespace Global.IXLEZA.SSLTunnel.Core
''' <summary>
''' A tunnel to a SQL Server behind the Ixleza SSL gateway: a listener on this machine's loopback
''' address takes the program's connections and forwards each to Server:Port over TLS, authenticated
''' with the client certificate. With VerifyPID only connections opened by this process are served.
''' Errors, and with Debug every connection, are written to the log file LogName.txt beside the
''' program.
''' </summary>
Public Class SSLTunnel
    Public Enum OSType
        WINDOWS = 1
    End Enum

    Public Enum TlsVersions
        ''' <summary>
        ''' The value equals SslProtocols.Tls12, so Forward can cast it straight to SslProtocols.
        ''' </summary>
        TLS12 = SslProtocols.Tls12
    End Enum

    ''' <summary>
    ''' On failure Started stays False and LocalListenerPort stays -1, with the reason in ErrorText.
    ''' </summary>
    Public Class InitResponse
        Public Property Started As Boolean = False
        Public Property ErrorText As String = ""
        Public Property LocalListenerPort As Integer = -1
        Public Property Listener As Socket
    End Class

    Private ReadOnly iAppName As String
    Private ReadOnly iLogName As String
    Private ReadOnly iServer As String
    Private ReadOnly iPort As Integer
    ''' <summary>
    ''' May be Nothing, in which case the TLS handshake offers no client certificate.
    ''' </summary>
    Private ReadOnly iCertificate As X509Certificate
    Private ReadOnly iVerifyPID As Boolean
    Private ReadOnly iLocalPort As Integer
    Private ReadOnly iDebug As Boolean
    Private ReadOnly iOSType As OSType
    Private ReadOnly iTlsVersion As TlsVersions
    ''' <summary>
    ''' Holds both ends of every live forwarded connection so Stop can close them. It also serves as
    ''' the lock for writes to the log file.
    ''' </summary>
    Private ReadOnly iOpenSockets As New List(Of Socket)
    ''' <summary>
    ''' Set by Init and reset to Nothing when Init fails. LocalListenerPort reads from it.
    ''' </summary>
    Private iListener As Socket

    ''' <summary>
    ''' LocalPort 0 lets the system choose a free port.
    ''' </summary>
    Public Sub New(ByVal AppName As String, ByVal LogName As String, ByVal Server As String, ByVal Port As Integer, ByVal Certificate As X509Certificate,
                   ByVal VerifyPID As Boolean, ByVal LocalPort As Integer, ByVal Debug As Boolean, ByVal OS As OSType, ByVal TlsVersion As TlsVersions)
        iAppName = AppName
        iLogName = LogName
        iServer = Server
        iPort = Port
        iCertificate = Certificate
        iVerifyPID = VerifyPID
        iLocalPort = LocalPort
        iDebug = Debug
        iOSType = OS
        iTlsVersion = TlsVersion
    End Sub

    Public ReadOnly Property LocalListenerPort As Integer
        Get
            If iListener Is Nothing Then Return -1
            ' Reads the port actually bound, which is the system's choice when LocalPort was 0.
            Return CType(iListener.LocalEndPoint, IPEndPoint).Port
        End Get
    End Property

    Public Function Init() As InitResponse
        Try
            iListener = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            ' Binding to the loopback address means only processes on this machine can reach the
            ' tunnel.
            iListener.Bind(New IPEndPoint(IPAddress.Loopback, iLocalPort))
            iListener.Listen(20)
            ' A background thread, so the accept loop does not keep the process alive.
            Call New Thread(AddressOf AcceptConnections) With {.IsBackground = True}.Start()
            Log("listening on port " & LocalListenerPort & " for " & iServer & ":" & iPort, False)
            Return New InitResponse With {.Started = True, .LocalListenerPort = LocalListenerPort, .Listener = iListener}
        Catch ex As Exception
            Log("not started : " & ex.Message, True)
            ' The partly built socket is closed and cleared so LocalListenerPort reads -1 after a
            ' failed start.
            If iListener IsNot Nothing Then iListener.Close()
            iListener = Nothing
            Return New InitResponse With {.ErrorText = ex.Message}
        End Try
    End Function

    ''' <summary>
    ''' Closes the listener and every forwarded connection.
    ''' </summary>
    Public Sub [Stop]()
        ' Closing the listener makes Accept throw in AcceptConnections, which ends that loop.
        If iListener IsNot Nothing Then iListener.Close()
        ' Closing the sockets makes the pumps' reads fail, which ends each forwarding thread.
        ' Their later Remove calls on the cleared list do nothing.
        SyncLock iOpenSockets
            For Each s As Socket In iOpenSockets
                s.Close()
            Next
            iOpenSockets.Clear()
        End SyncLock
    End Sub

    Private Sub AcceptConnections()
        ' A local copy, so the loop keeps using the socket it started with even if iListener is
        ' later replaced.
        Dim listener As Socket = iListener
        Do
            Dim client As Socket
            Try
                client = listener.Accept()
            Catch ex As Exception
                Exit Do
            End Try
            ' One thread per connection. client is declared inside the loop, so each lambda
            ' captures its own socket.
            Call New Thread(Sub() Forward(client)) With {.IsBackground = True}.Start()
        Loop
    End Sub

    Private Sub Forward(ByVal client As Socket)
        ' The remote socket is registered before connecting, so Stop can close it even during the
        ' connect or the handshake.
        Dim remote As New TcpClient
        Dim remoteSocket As Socket = remote.Client
        SyncLock iOpenSockets
            iOpenSockets.Add(client)
            iOpenSockets.Add(remoteSocket)
        End SyncLock
        Try
            ' The process check runs before any outbound connection is made.
            If iVerifyPID AndAlso Not FromThisProcess(client) Then Throw New UnauthorizedAccessException("connection from another process refused")
            remote.Connect(iServer, iPort)
            Dim tls As New SslStream(remote.GetStream, False)
            Dim certificates As New X509CertificateCollection
            If iCertificate IsNot Nothing Then certificates.Add(iCertificate)
            ' iServer is the name the server certificate is checked against. The final False skips
            ' the revocation check.
            tls.AuthenticateAsClient(iServer, certificates, CType(iTlsVersion, SslProtocols), False)
            Log("connection from " & client.RemoteEndPoint.ToString & " forwarded", False)
            Dim local As New NetworkStream(client, True)
            ' Two pumps: the new thread copies local to TLS and this thread copies TLS to local.
            ' When either ends, Pump closes both sockets, the other read fails, and Join returns.
            Dim upstream As New Thread(Sub() Pump(local, tls, client, remoteSocket)) With {.IsBackground = True}
            upstream.Start()
            Pump(tls, local, client, remoteSocket)
            upstream.Join()
        Catch ex As Exception
            Log("connection closed : " & ex.Message, True)
            ' Failures before pumping starts leave both sockets open, so they are closed here.
            client.Close()
            remote.Close()
        Finally
            ' Runs on every path, so finished connections never stay in the list.
            SyncLock iOpenSockets
                iOpenSockets.Remove(client)
                iOpenSockets.Remove(remoteSocket)
            End SyncLock
        End Try
    End Sub

    ''' <summary>
    ''' Copies one direction until it ends, then closes both sockets, which ends the other one.
    ''' </summary>
    Private Shared Sub Pump(ByVal source As Stream, ByVal target As Stream, ByVal client As Socket, ByVal remote As Socket)
        Dim buffer(16383) As Byte
        Try
            Do
                Dim count As Integer = source.Read(buffer, 0, buffer.Length)
                ' A read of 0 bytes means the sender closed its side.
                If count <= 0 Then Exit Do
                target.Write(buffer, 0, count)
                ' Each chunk is flushed at once, so small packets are not held back.
                target.Flush()
            Loop
        Catch ex As Exception
        Finally
            ' Any read or write error ends this direction just like a normal close.
            client.Close()
            remote.Close()
        End Try
    End Sub

    ' The owner of a TCP connection, from the system's TCP table (Windows, iphlpapi.dll).
    <DllImport("iphlpapi.dll", SetLastError:=True)>
    Private Shared Function GetExtendedTcpTable(ByVal pTcpTable As IntPtr, ByRef dwOutBufLen As Integer, ByVal sort As Boolean, ByVal ipVersion As Integer, ByVal tblClass As Integer, ByVal reserved As Integer) As Integer
    End Function

    ''' <summary>
    ''' True when the socket at the other end of client belongs to this process. Rows of
    ''' TCP_TABLE_OWNER_PID_ALL are six DWORDs: state, local address, local port, remote address,
    ''' remote port, owning PID; ports in network byte order.
    ''' </summary>
    Private Function FromThisProcess(ByVal client As Socket) As Boolean
        Const AF_INET As Integer = 2, TCP_TABLE_OWNER_PID_ALL As Integer = 5
        ' The peer's port is the client's ephemeral port. The table row whose local port equals it
        ' and whose remote port is the listener's port is this connection's client side.
        Dim peerPort As Integer = CType(client.RemoteEndPoint, IPEndPoint).Port
        Dim size As Integer = 0
        ' The first call passes no buffer and only fills size with the number of bytes needed.
        GetExtendedTcpTable(IntPtr.Zero, size, False, AF_INET, TCP_TABLE_OWNER_PID_ALL, 0)
        Dim table As IntPtr = Marshal.AllocHGlobal(size)
        Try
            ' If the table grows between the two calls, this call fails and the connection is
            ' treated as coming from another process.
            If GetExtendedTcpTable(table, size, False, AF_INET, TCP_TABLE_OWNER_PID_ALL, 0) <> 0 Then Return False
            For row As Integer = 0 To Marshal.ReadInt32(table) - 1
                ' The first DWORD is the row count, and rows start at offset 4, 24 bytes each. For
                ' example, row 2 starts at table + 52.
                Dim rowStart As IntPtr = table + 4 + row * 24
                Dim localPort As Integer = PortFromNetworkOrder(Marshal.ReadInt32(rowStart, 8))
                Dim remotePort As Integer = PortFromNetworkOrder(Marshal.ReadInt32(rowStart, 16))
                ' Only ports are compared, not addresses; both ends of the connection are on the
                ' loopback address.
                If localPort = peerPort AndAlso remotePort = LocalListenerPort Then Return Marshal.ReadInt32(rowStart, 20) = Process.GetCurrentProcess.Id
            Next
            Return False
        Finally
            Marshal.FreeHGlobal(table)
        End Try
    End Function

    Private Shared Function PortFromNetworkOrder(ByVal Value As Integer) As Integer
        ' Swaps the two low bytes. Port 1234 (0x04D2) is stored as bytes 04 D2, read as 0xD204,
        ' and swapped back to 0x04D2.
        Return ((Value And &HFF) << 8) Or ((Value >> 8) And &HFF)
    End Function

    Private Sub Log(ByVal Text As String, ByVal IsError As Boolean)
        ' Errors are always written; other messages only with Debug.
        If Not IsError AndAlso Not iDebug Then Exit Sub
        Try
            ' The lock serialises appends from concurrent forwarding threads. Any write failure is
            ' swallowed so logging never breaks a connection.
            SyncLock iOpenSockets
                File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, iLogName & ".txt"), Date.Now.ToString("dd.MM.yy HH:mm:ss") & " " & iAppName & " " & Text & vbCrLf)
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace
