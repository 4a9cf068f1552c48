' Http: the stand-in server's (StubServer) small HTTP/1.1 reader and writer, for the requests the
' program sends it as its proxy: a header block, then a Content-Length body. Each response is
' sent with "Connection: close" and the connection is then closed.
Option Strict On

Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' One parsed HTTP/1.1 request. Host and PathAndQuery come from its absolute-form request line
''' ("POST http://host/path HTTP/1.1", as sent through a proxy).
''' </summary>
Public Class HttpRequest
    Public Method As String = ""
    Public Target As String = ""
    Public RequestLine As String = ""
    ''' <summary>Host name in lower case, without the port.</summary>
    Public Host As String = ""
    ''' <summary>Host with the port when it is not 80, as the client named it.</summary>
    Public Authority As String = ""
    Public Path As String = "/"
    Public PathAndQuery As String = "/"
    Public Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public Body As Byte() = New Byte() {}

    Public Function Header(name As String) As String
        Dim v As String = Nothing
        If Headers.TryGetValue(name, v) Then Return v
        Return ""
    End Function
End Class

Public Class HttpResponse
    Public Status As Integer = 200
    Public Reason As String = "OK"
    Public ContentType As String = "text/plain; charset=utf-8"
    Public Body As Byte() = New Byte() {}

    Public Sub New(status As Integer, reason As String, contentType As String, body As Byte())
        Me.Status = status
        Me.Reason = reason
        Me.ContentType = contentType
        Me.Body = body
    End Sub

    Public Shared Function Text(status As Integer, reason As String, message As String) As HttpResponse
        Return New HttpResponse(status, reason, "text/plain; charset=utf-8", Encoding.UTF8.GetBytes(message & vbLf))
    End Function

    Public Shared Function Xml(status As Integer, reason As String, contentType As String, xmlText As String) As HttpResponse
        Return New HttpResponse(status, reason, contentType, Encoding.UTF8.GetBytes(xmlText))
    End Function
End Class

Public Module Http
    ''' <summary>Reads one request, or returns Nothing when the client closed without sending one.</summary>
    Public Function ReadRequest(stream As NetworkStream) As HttpRequest
        Dim head As New MemoryStream()
        Dim buf(4095) As Byte
        Dim headerEnd As Integer = -1
        Do
            Dim n As Integer = stream.Read(buf, 0, buf.Length)
            If n <= 0 Then
                If head.Length = 0 Then Return Nothing
                Throw New IOException("connection closed inside the request header")
            End If
            head.Write(buf, 0, n)
            headerEnd = FindHeaderEnd(head.GetBuffer(), CInt(head.Length))
        Loop While headerEnd < 0

        Dim all As Byte() = head.ToArray()
        Dim headerText As String = Encoding.UTF8.GetString(all, 0, headerEnd)
        Dim lines As String() = headerText.Split(New String() {vbCrLf}, StringSplitOptions.None)

        Dim req As New HttpRequest()
        req.RequestLine = lines(0)
        Dim parts As String() = lines(0).Split(" "c)
        If parts.Length <> 3 OrElse Not parts(2).StartsWith("HTTP/", StringComparison.Ordinal) Then
            Throw New InvalidDataException("bad request line: " & lines(0))
        End If
        req.Method = parts(0).ToUpperInvariant()
        req.Target = parts(1)

        For i As Integer = 1 To lines.Length - 1
            Dim colon As Integer = lines(i).IndexOf(":"c)
            If colon > 0 Then
                req.Headers(lines(i).Substring(0, colon).Trim()) = lines(i).Substring(colon + 1).Trim()
            End If
        Next

        Dim uri As New Uri(req.Target)
        req.Host = uri.Host.ToLowerInvariant()
        req.Authority = uri.Authority.ToLowerInvariant()
        req.Path = uri.AbsolutePath
        req.PathAndQuery = uri.PathAndQuery

        Dim length As Integer = 0
        Dim lengthText As String = req.Header("Content-Length")
        If lengthText <> "" Then
            If Not Integer.TryParse(lengthText, length) OrElse length < 0 Then
                Throw New InvalidDataException("bad Content-Length: " & lengthText)
            End If
        End If

        ' A client that asked for it waits for this before sending the body.
        If length > 0 AndAlso req.Header("Expect").Equals("100-continue", StringComparison.OrdinalIgnoreCase) _
           AndAlso all.Length - (headerEnd + 4) < length Then
            Dim cont As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
            stream.Write(cont, 0, cont.Length)
        End If

        Dim body(length - 1) As Byte
        Dim have As Integer = Math.Min(length, all.Length - (headerEnd + 4))
        Array.Copy(all, headerEnd + 4, body, 0, have)
        While have < length
            Dim n As Integer = stream.Read(body, have, length - have)
            If n <= 0 Then Throw New IOException("connection closed inside the request body")
            have += n
        End While
        req.Body = body
        Return req
    End Function

    Private Function FindHeaderEnd(data As Byte(), count As Integer) As Integer
        For i As Integer = 0 To count - 4
            If data(i) = 13 AndAlso data(i + 1) = 10 AndAlso data(i + 2) = 13 AndAlso data(i + 3) = 10 Then
                Return i
            End If
        Next
        Return -1
    End Function

    Public Sub WriteResponse(stream As NetworkStream, res As HttpResponse)
        Dim sb As New StringBuilder()
        sb.Append("HTTP/1.1 ").Append(res.Status).Append(" ").Append(res.Reason).Append(vbCrLf)
        sb.Append("Content-Type: ").Append(res.ContentType).Append(vbCrLf)
        sb.Append("Content-Length: ").Append(res.Body.Length).Append(vbCrLf)
        ' Mono's client reads Proxy-Connection instead of Connection on answers it got through a proxy.
        sb.Append("Connection: close").Append(vbCrLf).Append("Proxy-Connection: close").Append(vbCrLf).Append(vbCrLf)
        Dim headBytes As Byte() = Encoding.UTF8.GetBytes(sb.ToString())
        stream.Write(headBytes, 0, headBytes.Length)
        stream.Write(res.Body, 0, res.Body.Length)
        stream.Flush()
    End Sub

    ''' <summary>Escapes text for XML and HTML element content and attribute values.</summary>
    Public Function Esc(s As String) As String
        Return s.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;")
    End Function
End Module
