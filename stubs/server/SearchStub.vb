' SearchStub: the search services' part of the stand-in server (StubServer), for running the
' program and its tests on this machine, which has no network. It answers the requests that
' GetRequestString (src/modBlogWork.vb) builds: it searches corpus.txt (beside the exe) for the
' request's keyword and writes up to the asked-for number of hits (else 10) in the tags that each
' Get*Inf parser reads, one record after another, with a line break between tags.
'
'   service  host and path                     keyword   count  tags read (charset)
'   Yahoo!   search.yahoo.co.jp/search         query            div class="yschabstr"      (EUC-JP)
'   Google   www.google.com/search             q         NUM    td class="j" .. span class=a (Shift_JIS)
'   RSSNavi  www.rssnavi.jp/rss/               kw        n      title, description
'   YouTube  youtube.com/api2_rest             tag              url, thumbnail_url
'   Rakuten  api.rakuten.co.jp/rws/1.10/rest   keyword          itemName, affiliateUrl, mediumImageUrl
'   Amazon   ecs.amazonaws.jp/onca/xml         Keywords         Title, DetailPageURL, URL
'
' Keywords come URL-encoded as UTF-8 (HttpUtility.UrlEncode). Yahoo! and Google answer in their
' charset above, the others in UTF-8. An item matches when its title or description holds each
' word of the keyword (case and width aside).
' Handle returns Nothing for any other host or path (the server then answers 404).
Option Strict On

Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.IO
Imports System.Text
Imports System.Web

Public Module SearchStub

    Public Function Handle(host As String, pathAndQuery As String, ByRef contentType As String) As Byte()
        Dim qm As Integer = pathAndQuery.IndexOf("?"c)
        Dim path As String = If(qm < 0, pathAndQuery, pathAndQuery.Substring(0, qm))
        Dim query As String = If(qm < 0, "", pathAndQuery.Substring(qm + 1))
        Dim args As NameValueCollection = HttpUtility.ParseQueryString(query)
        Dim sb As New StringBuilder()
        Dim enc As Encoding = Encoding.UTF8
        contentType = "text/xml"

        Select Case host & path
            Case "search.yahoo.co.jp/search"
                enc = Encoding.GetEncoding("EUC-JP")
                contentType = "text/html"
                sb.Append("<html><head><meta http-equiv=""Content-Type"" content=""text/html; charset=").Append(enc.WebName).Append("""></head><body><ol>").Append(vbLf)
                For Each it As String() In Find("web", args("query"), 10)
                    sb.Append("<li><a href=""").Append(Html(it(2))).Append(""">").Append(Html(it(1))).Append("</a>").Append(vbLf)
                    sb.Append("<div class=""yschabstr"">").Append(Html(it(3))).Append("...</div></li>").Append(vbLf)
                Next
                sb.Append("</ol></body></html>").Append(vbLf)
            Case "www.google.com/search"
                enc = Encoding.GetEncoding("Shift_JIS")
                contentType = "text/html"
                sb.Append("<html><head><meta http-equiv=""content-type"" content=""text/html; charset=").Append(enc.WebName).Append("""></head><body>").Append(vbLf)
                For Each it As String() In Find("web", args("q"), Count(args("num"), 10))
                    ' The snippet, its trailing "..." and <span class=a> stay on one line: the parser drops the "..." only at the very end.
                    sb.Append("<h3 class=r><a href=""").Append(Html(it(2))).Append(""">").Append(Html(it(1))).Append("</a></h3>").Append(vbLf)
                    sb.Append("<table><tr><td class=""j"">").Append(Html(it(3))).Append("...<br><span class=a>").Append(Html(it(2))).Append("</span></td></tr></table>").Append(vbLf)
                Next
                sb.Append("</body></html>").Append(vbLf)
            Case "www.rssnavi.jp/rss/"
                ' The channel has no title or description of its own: the parser would take them for the first item.
                sb.Append("<?xml version=""1.0"" encoding=""UTF-8""?>").Append(vbLf).Append("<rss version=""2.0""><channel><link>http://www.rssnavi.jp/</link>").Append(vbLf)
                For Each it As String() In Find("web", args("kw"), Count(args("n"), 10))
                    sb.Append("<item>").Append(vbLf).Append(Tag("title", it(1))).Append(Tag("link", it(2))).Append(Tag("description", it(3))).Append("</item>").Append(vbLf)
                Next
                sb.Append("</channel></rss>").Append(vbLf)
            Case "youtube.com/api2_rest"
                sb.Append("<?xml version=""1.0"" encoding=""utf-8""?>").Append(vbLf).Append("<ut_response status=""ok""><video_list>").Append(vbLf)
                For Each it As String() In Find("video", args("tag"), 10)
                    sb.Append("<video>").Append(vbLf).Append(Tag("title", it(1))).Append(Tag("url", it(2))).Append(Tag("thumbnail_url", it(4))).Append("</video>").Append(vbLf)
                Next
                sb.Append("</video_list></ut_response>").Append(vbLf)
            Case "api.rakuten.co.jp/rws/1.10/rest"
                sb.Append("<?xml version=""1.0"" encoding=""UTF-8""?>").Append(vbLf).Append("<Response><Body><Items>").Append(vbLf)
                For Each it As String() In Find("rakuten", args("keyword"), 10)
                    sb.Append("<Item>").Append(vbLf).Append(Tag("itemName", it(1))).Append(Tag("affiliateUrl", it(2))).Append(Tag("mediumImageUrl", it(4))).Append("</Item>").Append(vbLf)
                Next
                sb.Append("</Items></Body></Response>").Append(vbLf)
            Case "ecs.amazonaws.jp/onca/xml"
                sb.Append("<?xml version=""1.0"" encoding=""UTF-8""?>").Append(vbLf).Append("<ItemSearchResponse><Items>").Append(vbLf)
                For Each it As String() In Find("amazon", args("Keywords"), 10)
                    sb.Append("<Item>").Append(vbLf).Append(Tag("Title", it(1))).Append(Tag("DetailPageURL", it(2)))
                    sb.Append("<MediumImage>").Append(vbLf).Append(Tag("URL", it(4))).Append("</MediumImage>").Append(vbLf).Append("</Item>").Append(vbLf)
                Next
                sb.Append("</Items></ItemSearchResponse>").Append(vbLf)
            Case Else
                Return Nothing
        End Select
        contentType &= "; charset=" & enc.WebName
        Return enc.GetBytes(sb.ToString())
    End Function

    ''' <summary>Up to max items of the kind whose title or description holds every word of keyword.</summary>
    Private Function Find(kind As String, keyword As String, max As Integer) As List(Of String())
        Dim hits As New List(Of String())
        Dim words As String() = Fold(If(keyword, "")).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        If words.Length = 0 Then Return hits
        For Each line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "corpus.txt"), Encoding.UTF8)
            Dim f As String() = (line & vbTab & vbTab & vbTab & vbTab).Split(ControlChars.Tab)
            If hits.Count >= max OrElse f(0) <> kind Then Continue For
            Dim text As String = Fold(f(1) & " " & f(3))
            If Array.TrueForAll(words, Function(w) text.Contains(w)) Then hits.Add(f)
        Next
        Return hits
    End Function

    ''' <summary>Full-width letters and the ideographic space as ASCII (NFKC), in lower case.</summary>
    Private Function Fold(s As String) As String
        Return s.Normalize(NormalizationForm.FormKC).ToLowerInvariant()
    End Function

    Private Function Count(value As String, def As Integer) As Integer
        Dim n As Integer
        Return If(Integer.TryParse(value, n), n, def)
    End Function

    Private Function Html(s As String) As String
        Return HttpUtility.HtmlEncode(s)
    End Function

    Private Function Tag(name As String, value As String) As String
        Return "<" & name & ">" & System.Security.SecurityElement.Escape(value) & "</" & name & ">" & vbLf
    End Function

End Module
