' Stand-in for the web server (IIS, or Mono's xsp4, whose Debian build cannot start on Mono 6.8):
' serves one ASP.NET folder on 127.0.0.1 through System.Web.Hosting. Not the real server.
' Usage: mono WebHost.exe <folder> [port]   (default port 8080)
Imports System.IO
Imports System.Net
Imports System.Web
Imports System.Web.Hosting

Public Module Program
    Public Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: WebHost.exe <folder> [port]")
            Return 2
        End If
        Dim root = Path.GetFullPath(args(0))
        Dim port = If(args.Length > 1, CInt(args(1)), 8080)
        ' ASP.NET loads the host class into the application's own domain, from the folder's bin.
        Dim binDir = Path.Combine(root, "bin")
        Directory.CreateDirectory(binDir)
        Dim self = GetType(Host).Assembly.Location
        File.Copy(self, Path.Combine(binDir, Path.GetFileName(self)), True)
        Dim h = CType(ApplicationHost.CreateApplicationHost(GetType(Host), "/", root), Host)
        h.Listen(port)
        Console.WriteLine("serving " & root & " on http://127.0.0.1:" & port & "/")
        System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
        Return 0
    End Function
End Module

Public Class Host
    Inherits MarshalByRefObject
    Private listener As HttpListener

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    Public Sub Listen(port As Integer)
        listener = New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Dim t As New System.Threading.Thread(AddressOf Serve)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub Serve()
        Do
            Dim ctx = listener.GetContext()
            Try
                HttpRuntime.ProcessRequest(New ListenerWorkerRequest(ctx))
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString())
                ctx.Response.Close()
            End Try
        Loop
    End Sub
End Class

' Hands one HttpListener request to ASP.NET and writes its answer back.
Public Class ListenerWorkerRequest
    Inherits SimpleWorkerRequest
    Private ReadOnly ctx As HttpListenerContext
    Private ReadOnly body As Byte()
    Private ReadOnly output As New MemoryStream()

    Public Sub New(c As HttpListenerContext)
        MyBase.New(c.Request.Url.AbsolutePath.TrimStart("/"c), c.Request.Url.Query.TrimStart("?"c), TextWriter.Null)
        ctx = c
        Using ms As New MemoryStream()
            c.Request.InputStream.CopyTo(ms)
            body = ms.ToArray()
        End Using
    End Sub

    Public Overrides Function GetUriPath() As String
        Return ctx.Request.Url.AbsolutePath
    End Function

    Public Overrides Function GetFilePath() As String
        Return ctx.Request.Url.AbsolutePath
    End Function

    Public Overrides Function GetPathInfo() As String
        ' Always empty in this stub, so the whole URL path counts as the file path. IIS instead
        ' passes the part after the file name, as in /page.aspx/more, as PathInfo.
        Return ""
    End Function

    Public Overrides Function GetHttpVerbName() As String
        Return ctx.Request.HttpMethod
    End Function

    Public Overrides Function GetKnownRequestHeader(index As Integer) As String
        Return ctx.Request.Headers(GetKnownRequestHeaderName(index))
    End Function

    Public Overrides Function GetUnknownRequestHeader(name As String) As String
        Return ctx.Request.Headers(name)
    End Function

    Public Overrides Function GetUnknownRequestHeaders() As String()()
        Dim list As New List(Of String())
        For Each k As String In ctx.Request.Headers.AllKeys
            If GetKnownRequestHeaderIndex(k) < 0 Then list.Add(New String() {k, ctx.Request.Headers(k)})
        Next
        Return list.ToArray()
    End Function

    Public Overrides Function GetPreloadedEntityBody() As Byte()
        Return body
    End Function

    Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
        Return True
    End Function

    Public Overrides Function GetTotalEntityBodyLength() As Integer
        Return body.Length
    End Function

    Public Overrides Sub SendStatus(statusCode As Integer, statusDescription As String)
        ctx.Response.StatusCode = statusCode
        ctx.Response.StatusDescription = statusDescription
    End Sub

    Public Overrides Sub SendKnownResponseHeader(index As Integer, value As String)
        SendUnknownResponseHeader(GetKnownResponseHeaderName(index), value)
    End Sub

    Public Overrides Sub SendUnknownResponseHeader(name As String, value As String)
        Select Case name.ToLowerInvariant()
            ' Dropped in this stub, where IIS would send them. HttpListener writes its own, and
            ' the length is taken from the buffered body in EndOfRequest.
            Case "content-length", "transfer-encoding", "connection", "server", "date"
            Case "content-type" : ctx.Response.ContentType = value
            Case Else : ctx.Response.AppendHeader(name, value)
        End Select
    End Sub

    Public Overrides Sub SendResponseFromMemory(data As Byte(), length As Integer)
        output.Write(data, 0, length)
    End Sub

    Public Overrides Sub SendResponseFromFile(filename As String, offset As Long, length As Long)
        Dim data = File.ReadAllBytes(filename)
        output.Write(data, CInt(offset), CInt(If(length < 0, data.Length - offset, length)))
    End Sub

    ''' <summary>
    ''' Empty here, so the answer stays in memory until EndOfRequest and nothing goes out early. IIS
    ''' sends the buffered output when ASP.NET flushes.
    ''' </summary>
    Public Overrides Sub FlushResponse(finalFlush As Boolean)
    End Sub

    Public Overrides Sub EndOfRequest()
        ctx.Response.ContentLength64 = output.Length
        output.Position = 0
        output.CopyTo(ctx.Response.OutputStream)
        ctx.Response.Close()
    End Sub
End Class
