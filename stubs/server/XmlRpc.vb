' XmlRpc: the stand-in server's (StubServer) XML-RPC posting endpoint (FC2, DTI, seesaa,
' WordPress, MovableType), for the program's clsKijiToukou. Only metaWeblog.newPost(blogid,
' username, password, struct{title, description, ...}, publish) is known; anything else gets a fault.
Option Strict On

Imports System.IO
Imports System.Xml

Public Module XmlRpc
    Public Function Handle(req As HttpRequest) As HttpResponse
        Dim doc As New XmlDocument()
        doc.XmlResolver = Nothing
        Try
            ' Load from bytes so the encoding named in the XML declaration is honoured.
            doc.Load(New MemoryStream(req.Body))
        Catch ex As Exception
            Return Fault(-32700, "parse error: " & ex.Message)
        End Try

        Dim nameNode As XmlNode = doc.SelectSingleNode("/methodCall/methodName")
        If nameNode Is Nothing Then Return Fault(-32600, "not a methodCall")
        Dim methodName As String = nameNode.InnerText.Trim()
        Dim params As XmlNodeList = doc.SelectNodes("/methodCall/params/param/value")

        Select Case methodName
            Case "metaWeblog.newPost"
                Return NewPost(params)
            Case Else
                Return Fault(-32601, "unknown method: " & methodName)
        End Select
    End Function

    Private Function NewPost(params As XmlNodeList) As HttpResponse
        If params.Count < 4 Then Return Fault(-32602, "metaWeblog.newPost needs blogid, username, password, struct")
        Dim blogId As String = Scalar(params(0))
        Dim user As String = Scalar(params(1))
        Dim password As String = Scalar(params(2))

        Dim a As Account = BlogStore.FindByBlogId(blogId)
        If a Is Nothing Then Return Fault(404, "unknown blog id: " & blogId)
        If a.LoginId <> user OrElse a.Password <> password Then Return Fault(403, "login failed for " & user)

        Dim struct As XmlNode = params(3).SelectSingleNode("struct")
        If struct Is Nothing Then Return Fault(-32602, "the fourth parameter must be a struct")
        Dim title As String = ""
        Dim body As String = ""
        For Each m As XmlNode In struct.SelectNodes("member")
            Dim n As XmlNode = m.SelectSingleNode("name")
            Dim v As XmlNode = m.SelectSingleNode("value")
            If n Is Nothing OrElse v Is Nothing Then Continue For
            Select Case n.InnerText.Trim()
                Case "title" : title = Scalar(v)
                Case "description" : body = Scalar(v)
            End Select
        Next

        ' The publish flag, a fifth parameter, and all struct members except title and description
        ' are never read here. Real metaWeblog hosts use publish to decide whether the post goes
        ' live.
        Dim e As BlogEntry = BlogStore.AddEntry(a, title, body)
        Return HttpResponse.Xml(200, "OK", "text/xml; charset=utf-8",
            "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf &
            "<methodResponse><params><param><value><string>" & Esc(e.Id) &
            "</string></value></param></params></methodResponse>" & vbLf)
    End Function

    ''' <summary>The text of a value: its typed child (string, int, boolean...) or the bare text.</summary>
    Private Function Scalar(value As XmlNode) As String
        For Each c As XmlNode In value.ChildNodes
            If c.NodeType = XmlNodeType.Element Then Return c.InnerText
        Next
        Return value.InnerText
    End Function

    Public Function Fault(code As Integer, message As String) As HttpResponse
        Console.WriteLine("  fault {0}: {1}", code, message)
        Return HttpResponse.Xml(200, "OK", "text/xml; charset=utf-8",
            "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf &
            "<methodResponse><fault><value><struct>" &
            "<member><name>faultCode</name><value><int>" & code.ToString() & "</int></value></member>" &
            "<member><name>faultString</name><value><string>" & Esc(message) & "</string></value></member>" &
            "</struct></value></fault></methodResponse>" & vbLf)
    End Function
End Module
