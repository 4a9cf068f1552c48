' AtomApi: the stand-in server's (StubServer) Atom (0.3, WSSE) posting API, as livedoor's, for
' the program's clsKijiToukou. A GET answers the service feed, whose rel="service.post" link
' names http://HOST/atom/BLOGID; a POST of an entry stores it. Both need a valid X-WSSE header.
Option Strict On

Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml

''' <summary>
''' Handle first authenticates every request through CheckWsse, which finds the Username in
''' BlogStore.Accounts and recomputes the SHA-1 digest from that account's password. It then refuses
''' a path naming another account's blog, answers any method but POST with the service feed, and for
''' a POST reads the title and content children of the entry and hands them to BlogStore.AddEntry.
''' </summary>
Public Module AtomApi
    Public Const AtomNs As String = "http://purl.org/atom/ns#"

    Public Function Handle(req As HttpRequest) As HttpResponse
        Dim a As Account = CheckWsse(req.Header("X-WSSE"))
        If a Is Nothing Then Return HttpResponse.Text(401, "Unauthorized", "WSSE authentication failed")

        ' /atom/BLOGID... must name the signed-in account's blog; /atom alone is fine.
        Dim segs As String() = req.Path.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
        If segs.Length >= 2 AndAlso segs(0) = "atom" AndAlso segs(1) <> a.BlogId Then
            Return HttpResponse.Text(403, "Forbidden", "blog " & segs(1) & " is not " & a.LoginId & "'s")
        End If

        If req.Method <> "POST" Then
            Dim postUrl As String = "http://" & req.Authority & "/atom/" & a.BlogId
            Return HttpResponse.Xml(200, "OK", "application/x.atom+xml; charset=utf-8",
                "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf &
                "<feed xmlns=""" & AtomNs & """>" & vbLf &
                "<link rel=""service.post"" href=""" & Esc(postUrl) & """/>" & vbLf &
                "</feed>" & vbLf)
        End If

        Dim doc As New XmlDocument()
        doc.XmlResolver = Nothing
        Try
            doc.Load(New MemoryStream(req.Body))
        Catch ex As Exception
            Return HttpResponse.Text(400, "Bad Request", "entry is not XML: " & ex.Message)
        End Try
        Dim root As XmlElement = doc.DocumentElement
        If root.LocalName <> "entry" Then Return HttpResponse.Text(400, "Bad Request", "root element is not entry")
        Dim title As String = ""
        Dim body As String = ""
        For Each c As XmlNode In root.ChildNodes
            If c.NodeType <> XmlNodeType.Element Then Continue For
            If c.LocalName = "title" Then title = c.InnerText
            If c.LocalName = "content" Then body = c.InnerText
        Next

        BlogStore.AddEntry(a, title, body)
        Return HttpResponse.Xml(201, "Created", "application/x.atom+xml; charset=utf-8",
            "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf &
            "<entry xmlns=""" & AtomNs & """/>" & vbLf)
    End Function

    ''' <summary>
    ''' Checks "UsernameToken Username="..", PasswordDigest="..", Nonce="..", Created=".."":
    ''' PasswordDigest must be Base64(SHA1(Base64Decode(Nonce) + Created + password)) for the
    ''' account whose loginId is Username. Returns that account, or Nothing.
    ''' </summary>
    Public Function CheckWsse(header As String) As Account
        If Not header.StartsWith("UsernameToken ", StringComparison.Ordinal) Then Return Nothing
        Dim fields As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(header, "(\w+)=""([^""]*)""")
            fields(m.Groups(1).Value) = m.Groups(2).Value
        Next
        For Each k As String In New String() {"Username", "PasswordDigest", "Nonce", "Created"}
            If Not fields.ContainsKey(k) Then Return Nothing
        Next

        Dim nonce As Byte()
        Try
            nonce = Convert.FromBase64String(fields("Nonce"))
        Catch ex As FormatException
            Return Nothing
        End Try

        For Each a As Account In BlogStore.Accounts
            If a.LoginId <> fields("Username") Then Continue For
            Dim tail As Byte() = Encoding.UTF8.GetBytes(fields("Created") & a.Password)
            Dim input(nonce.Length + tail.Length - 1) As Byte
            nonce.CopyTo(input, 0)
            tail.CopyTo(input, nonce.Length)
            Using sha As SHA1 = SHA1.Create()
                If Convert.ToBase64String(sha.ComputeHash(input)) = fields("PasswordDigest") Then Return a
            End Using
        Next
        Return Nothing
    End Function
End Module
