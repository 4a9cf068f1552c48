' StubServer: a stand-in for the outside blog services (FC2-style XML-RPC, livedoor-style Atom
' with WSSE, the blogs' own pages, and through SearchStub the search sites), so that the program
' and its tests can run on this machine without a network. It listens on 127.0.0.1 only and is
' reached as an HTTP proxy (http_proxy=http://127.0.0.1:PORT).
'
'   mono StubServer.exe [--port 8089] [--accounts accounts.csv]
'
' Routing, by host and path:
'   POST (any host)                 X-WSSE header or an Atom Content-Type: Atom entry post,
'                                   otherwise an XML-RPC methodCall
'   GET  with X-WSSE, or /atom...   Atom service feed (any host)
'   GET  an account's blog URL      that blog's page, entries newest first
'   anything else                   SearchStub.Handle, then 404
' Posted entries are kept in memory only.
Option Strict On

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Module Program
    Public Function Main(args As String()) As Integer
        Dim port As Integer = 8089
        Dim accountsFile As String = ""
        Dim i As Integer = 0
        While i < args.Length
            Select Case args(i)
                Case "--port"
                    i += 1
                    If i >= args.Length OrElse Not Integer.TryParse(args(i), port) Then Return Usage()
                Case "--accounts"
                    i += 1
                    If i >= args.Length Then Return Usage()
                    accountsFile = args(i)
                Case Else
                    Return Usage()
            End Select
            i += 1
        End While

        If accountsFile = "" Then
            accountsFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "accounts.csv")
            If Not File.Exists(accountsFile) Then accountsFile = Path.Combine("stubs", "server", "accounts.csv")
        End If
        BlogStore.Load(accountsFile)
        Console.WriteLine("accounts: {0} ({1} accounts)", Path.GetFullPath(accountsFile), BlogStore.Accounts.Count)

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("StubServer listening on 127.0.0.1:{0}", port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            ThreadPool.QueueUserWorkItem(AddressOf Serve, client)
        Loop
    End Function

    Private Function Usage() As Integer
        Console.Error.WriteLine("usage: StubServer.exe [--port N] [--accounts FILE]")
        Return 2
    End Function

    ''' <summary>Serves one request on one connection, then closes it. Never throws.</summary>
    Private Sub Serve(state As Object)
        Dim client As TcpClient = DirectCast(state, TcpClient)
        Try
            client.ReceiveTimeout = 30000
            client.SendTimeout = 30000
            Dim stream As NetworkStream = client.GetStream()
            Dim res As HttpResponse
            Try
                Dim req As HttpRequest = Http.ReadRequest(stream)
                If req Is Nothing Then Return
                Console.WriteLine(req.RequestLine)
                Try
                    res = Route(req)
                Catch ex As Exception
                    Console.WriteLine("  error: " & ex.ToString())
                    res = HttpResponse.Text(500, "Internal Server Error", ex.Message)
                End Try
            Catch ex As InvalidDataException
                Console.WriteLine("  bad request: " & ex.Message)
                res = HttpResponse.Text(400, "Bad Request", ex.Message)
            Catch ex As UriFormatException
                Console.WriteLine("  bad request: " & ex.Message)
                res = HttpResponse.Text(400, "Bad Request", ex.Message)
            End Try
            Console.WriteLine("  -> {0} {1}", res.Status, res.Reason)
            Http.WriteResponse(stream, res)
        Catch ex As Exception
            Console.WriteLine("  connection error: " & ex.Message)
        Finally
            client.Close()
        End Try
    End Sub

    Private Function Route(req As HttpRequest) As HttpResponse
        Dim hasWsse As Boolean = req.Header("X-WSSE") <> ""
        Dim atomPath As Boolean = req.Path = "/atom" OrElse req.Path.StartsWith("/atom/", StringComparison.Ordinal)

        If req.Method = "POST" Then
            If hasWsse OrElse req.Header("Content-Type").IndexOf("atom", StringComparison.OrdinalIgnoreCase) >= 0 Then
                Return AtomApi.Handle(req)
            End If
            Return XmlRpc.Handle(req)
        End If

        If hasWsse OrElse atomPath Then Return AtomApi.Handle(req)

        Dim a As Account = BlogStore.FindByPage(req.Host, req.Path)
        If a IsNot Nothing Then
            Return New HttpResponse(200, "OK", "text/html; charset=utf-8",
                                    Text.Encoding.UTF8.GetBytes(BlogStore.BlogPage(a)))
        End If

        Dim contentType As String = ""
        Dim data As Byte() = SearchStub.Handle(req.Host, req.PathAndQuery, contentType)
        If data IsNot Nothing Then
            If String.IsNullOrEmpty(contentType) Then contentType = "text/html; charset=utf-8"
            Return New HttpResponse(200, "OK", contentType, data)
        End If

        Return HttpResponse.Text(404, "Not Found", "no such page: http://" & req.Authority & req.PathAndQuery)
    End Function
End Module
