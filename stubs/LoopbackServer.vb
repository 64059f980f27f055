' The listening part shared by the stand-ins for the two SMS gateways' servers (SmsHttpGateway,
' SmsSoapGateway): an HTTP listener on a free port of 127.0.0.1 that hands each request to the
' stand-in and writes back what it answers.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace SmsGateways

    Public MustInherit Class LoopbackServer
        Implements IDisposable

        Private ReadOnly listener As New HttpListener()
        Private ReadOnly worker As Thread
        ''' <summary>The address the server answers at, e.g. "http://127.0.0.1:40123/".</summary>
        Public ReadOnly Property BaseUrl As String

        Protected Sub New()
            Dim probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
            BaseUrl = "http://127.0.0.1:" & port & "/"
            listener.Prefixes.Add(BaseUrl)
            listener.Start()
            worker = New Thread(AddressOf Serve)
            worker.IsBackground = True
            worker.Start()
        End Sub

        ''' <summary>The answer to one request: its path, query string and body.</summary>
        Protected MustOverride Function Answer(ByVal path As String, ByVal query As Specialized.NameValueCollection, ByVal body As String, ByRef contentType As String) As String

        Private Sub Serve()
            While listener.IsListening
                Dim ctx As HttpListenerContext
                Try
                    ctx = listener.GetContext()
                Catch ex As Exception
                    Exit While
                End Try
                Dim body As String
                Using r As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                    body = r.ReadToEnd()
                End Using
                Dim contentType As String = "text/plain; charset=utf-8"
                Dim reply As String
                SyncLock Me
                    reply = Answer(ctx.Request.Url.AbsolutePath, ctx.Request.QueryString, body, contentType)
                End SyncLock
                Dim bytes As Byte() = Encoding.UTF8.GetBytes(reply)
                ctx.Response.ContentType = contentType
                ctx.Response.ContentLength64 = bytes.Length
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                ctx.Response.Close()
            End While
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            listener.Close()
        End Sub
    End Class

End Namespace
