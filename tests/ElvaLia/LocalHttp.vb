Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' A small HTTP server on 127.0.0.1 for the tests: it records each request line and body and answers it
''' with the text that Answer gives for that body (Nothing: status 500), one connection a request.
''' </summary>
Public Class LocalHttp : Implements IDisposable

    ''' <summary>
    ''' The worker thread fills both lists in request order, and both are guarded by the lock on
    ''' Bodies.
    ''' </summary>
    Public ReadOnly Bodies As New List(Of String)
    Public ReadOnly RequestLines As New List(Of String)
    Public ReadOnly Url As String
    ''' <summary>
    ''' Port 0 lets the system choose a free port, and Url is built from it.
    ''' </summary>
    Private ReadOnly Listener As New TcpListener(IPAddress.Loopback, 0)
    Private ReadOnly Worker As Thread

    Public Sub New(Answer As Func(Of String, String))
        Listener.Start()
        Url = "http://127.0.0.1:" & CType(Listener.LocalEndpoint, IPEndPoint).Port & "/"
        Worker = New Thread(Sub()
                                Try
                                    While True
                                        ' Each connection carries one request. The reply says
                                        ' Connection: close, and the Using closes the socket.
                                        Using Client = Listener.AcceptTcpClient(), Stream = Client.GetStream(), Reader As New StreamReader(Stream, Encoding.UTF8)
                                            Dim Length = 0
                                            ' The first line is the request line, and headers
                                            ' follow until the empty line. Because VB treats
                                            ' Nothing as equal to "", the end of the stream also
                                            ' ends the loop.
                                            Dim Line = Reader.ReadLine()
                                            SyncLock Bodies
                                                RequestLines.Add(Line)
                                            End SyncLock
                                            While Line <> ""
                                                ' "Content-Length:" is 15 characters long, and CInt
                                                ' accepts the space that follows the colon.
                                                If Line.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then Length = CInt(Line.Substring(15))
                                                ' A client that sends "Expect: 100-continue" waits
                                                ' for this interim reply before sending the body.
                                                ' The 25 bytes are exactly this status line plus its
                                                ' blank line.
                                                If Line.StartsWith("Expect: 100", StringComparison.OrdinalIgnoreCase) Then Stream.Write(Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf), 0, 25)
                                                Line = Reader.ReadLine()
                                            End While
                                            Dim Body As New StringBuilder
                                            ' Content-Length counts bytes, but the reader returns
                                            ' characters, so the UTF-8 size of the text read is
                                            ' measured on each pass; a "č", for example, adds two
                                            ' bytes.
                                            While Encoding.UTF8.GetByteCount(Body.ToString()) < Length
                                                Body.Append(ChrW(Reader.Read()))
                                            End While
                                            SyncLock Bodies
                                                Bodies.Add(Body.ToString())
                                            End SyncLock
                                            ' A Nothing answer becomes a 500 reply with an empty
                                            ' body, which lets a test simulate a server failure.
                                            Dim ReplyText = Answer(Body.ToString())
                                            Dim Reply = Encoding.UTF8.GetBytes(If(ReplyText, ""))
                                            Dim Status = If(ReplyText Is Nothing, "500 Internal Server Error", "200 OK")
                                            Dim Head = Encoding.ASCII.GetBytes("HTTP/1.1 " & Status & vbCrLf & "Content-Type: application/json" & vbCrLf &
                                                                               "Content-Length: " & Reply.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                                            Stream.Write(Head, 0, Head.Length)
                                            Stream.Write(Reply, 0, Reply.Length)
                                        End Using
                                    End While
                                Catch
                                End Try
                            End Sub)
        Worker.IsBackground = True
        Worker.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stop must come before Join, because the worker only leaves its loop when the pending
        ' accept fails.
        Listener.Stop()
        Worker.Join()
    End Sub

End Class
