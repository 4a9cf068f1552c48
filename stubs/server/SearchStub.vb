' SearchStub: the search-services part of the stand-in server (StubServer), used to run the
' program and its tests on this machine, which has no network. It answers the requests that
' RestApi_Get / GetRequestString in src/modBlogWork.vb send, by searching the small corpus in
' corpus.txt (beside this file) and writing the hits in the format each Get*Inf parser reads.
'
'   service (ENUM_RESTAPIINDEX)  host / path                         keyword   count (default)    answer
'   Yahoo!  (0)   search.yahoo.co.jp/search?fr=yjdnqp&appid=&query=    query     n (10), from b     HTML, EUC-JP
'   Google  (1)   www.google.com/search?hl=ja&NUM=100&q=&as_qdr=d&lr=  q         num (10), start    HTML, oe or Shift_JIS
'   RSSNavi (2)   www.rssnavi.jp/rss/?k=srch_feed&n=&kw=               kw        n (10)             RSS 2.0, UTF-8
'   YouTube (3)   youtube.com/api2_rest?method=youtube.videos.list_by_tag&dev_id=&tag=
'                                                                      tag       per_page (20), page  ut_response, UTF-8
'   Rakuten (4)   api.rakuten.co.jp/rws/1.10/rest?developerId=&affiliateId=&operation=ItemSearch
'                 &version=2007-03-28&keyword=&sort=random             keyword   hits (30), page    XML, UTF-8
'   Amazon  (6)   ecs.amazonaws.jp/onca/xml?Service=AWSECommerceService&AWSAccessKeyId=&Version=
'                 &AssociateTag=&Operation=ItemSearch&SearchIndex=Blended&Keywords=&ResponseGroup=Medium
'                                                                      Keywords  10 a page, ItemPage  XML, UTF-8
'
' Keywords: the program URL-encodes every keyword with HttpUtility.UrlEncode, i.e. as UTF-8, so a
' keyword is read as UTF-8; bytes that are not valid UTF-8 are read in the service's own charset
' (EUC-JP for Yahoo!, Shift_JIS for Google), or in the one named by ei (Yahoo!) / ie (Google).
' A keyword matches an item when each of its words occurs in the title or the description,
' ignoring case and full/half width. No match, or an empty keyword, gives a well-formed answer
' without items.
'
' Charsets: ProcGet decodes the Yahoo! and Google answers with the charset picked in the form's
' cmbEncType boxes (SHIFT-JIS by default, or UTF-8, EUC-JP), and that choice is not in the
' request. So these two pages declare EUC-JP / Shift_JIS but write every non-ASCII character as
' a numeric character reference; their bytes are then the same in all three charsets and the
' parsers (which HtmlDecode the text) get the same Japanese whatever the user picked. Only when
' Google's request names an output charset (oe=) is the page written in that charset as such.
' The other four services are decoded as UTF-8 by the program and are answered in UTF-8.
'
' Each parser cuts its tags out by IndexOf, in order, and moves one character past each end tag
' before looking for the next, so every record is written with its tags in the order read and a
' line break after each end tag, and nothing else in the answer carries those tags (the RSS
' channel's own title and description are therefore dc:title / dc:description).
'
' Handle returns Nothing for a host that is not one of these services, or a path on it that is
' not the search endpoint (the server then answers 404). A missing corpus throws.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Text

Public Module SearchStub

    Private Const LF As String = vbLf

    ''' <summary>One line of corpus.txt.</summary>
    Private Class CorpusItem
        Public Kind As String = ""
        Public Title As String = ""
        Public Url As String = ""
        Public Description As String = ""
        Public Number As String = ""
        Public Author As String = ""
        Public Image As String = ""
    End Class

    ''' <summary>The request's query string: names and the percent-decoded bytes of the values.</summary>
    Private Class QueryArgs
        Public ReadOnly Names As New List(Of String)
        Public ReadOnly Values As New List(Of Byte())

        Public Sub New(rawQuery As String)
            For Each part As String In rawQuery.Split("&"c)
                If part = "" Then Continue For
                Dim eq As Integer = part.IndexOf("="c)
                Dim name As String = If(eq < 0, part, part.Substring(0, eq))
                Dim value As String = If(eq < 0, "", part.Substring(eq + 1))
                Names.Add(Encoding.UTF8.GetString(PercentDecode(name)))
                Values.Add(PercentDecode(value))
            Next
        End Sub

        ''' <summary>The first value of name (case-insensitive), or Nothing when it is absent.</summary>
        Public Function Raw(name As String) As Byte()
            For i As Integer = 0 To Names.Count - 1
                If String.Equals(Names(i), name, StringComparison.OrdinalIgnoreCase) Then Return Values(i)
            Next
            Return Nothing
        End Function

        Public Function Has(name As String) As Boolean
            Return Raw(name) IsNot Nothing
        End Function

        ''' <summary>An ASCII-ish parameter (ids, numbers, method names) as text; "" when absent.</summary>
        Public Function Text(name As String) As String
            Dim b As Byte() = Raw(name)
            If b Is Nothing Then Return ""
            Return Encoding.UTF8.GetString(b)
        End Function

        ''' <summary>A whole number between min and max; def when absent or not a number.</summary>
        Public Function Int(name As String, def As Integer, min As Integer, max As Integer) As Integer
            Dim n As Integer
            If Not Integer.TryParse(Text(name).Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, n) Then Return def
            Return Math.Max(min, Math.Min(max, n))
        End Function
    End Class

    ''' <summary>One page of hits: the items shown, the total number of hits and where the page starts (0-based).</summary>
    Private Class HitPage
        Public Items As New List(Of CorpusItem)
        Public Total As Integer
        Public Start As Integer
    End Class

    Private ReadOnly s_lock As New Object
    Private s_corpusPath As String

    '==========================================================================================
    ' Entry point
    '==========================================================================================

    ''' <summary>
    ''' Answers a search-service request. host: the request's host name, lower-case, without port;
    ''' pathAndQuery: the raw path and query, still URL-encoded. Sets contentType (with charset) and
    ''' returns the body, or returns Nothing when the request is not for a search service.
    ''' </summary>
    Public Function Handle(ByVal host As String, ByVal pathAndQuery As String, ByRef contentType As String) As Byte()
        If String.IsNullOrEmpty(host) OrElse pathAndQuery Is Nothing Then Return Nothing

        Dim h As String = host.Trim().TrimEnd("."c).ToLowerInvariant()
        Dim colon As Integer = h.IndexOf(":"c)
        If colon >= 0 Then h = h.Substring(0, colon)

        Dim pq As String = pathAndQuery
        ' Tolerate an absolute URL, as a proxy request line carries it.
        If pq.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse pq.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
            Dim slash As Integer = pq.IndexOf("/"c, pq.IndexOf("//", StringComparison.Ordinal) + 2)
            pq = If(slash < 0, "/", pq.Substring(slash))
        End If
        Dim hash As Integer = pq.IndexOf("#"c)
        If hash >= 0 Then pq = pq.Substring(0, hash)
        Dim qm As Integer = pq.IndexOf("?"c)
        Dim path As String = If(qm < 0, pq, pq.Substring(0, qm))
        Dim query As New QueryArgs(If(qm < 0, "", pq.Substring(qm + 1)))
        If path = "" Then path = "/"
        Dim p As String = path.ToLowerInvariant()

        Select Case h
            Case "search.yahoo.co.jp"
                If p = "/search" OrElse p = "/search/" Then Return Yahoo(query, contentType)
            Case "www.google.com", "google.com", "www.google.co.jp", "google.co.jp"
                If p = "/search" Then Return Google(query, contentType)
            Case "www.rssnavi.jp", "rssnavi.jp"
                If p = "/rss/" OrElse p = "/rss" Then Return RssNavi(query, contentType)
            Case "youtube.com", "www.youtube.com"
                If p = "/api2_rest" OrElse p = "/api2_rest/" Then Return YouTube(query, contentType)
            Case "api.rakuten.co.jp"
                If p.StartsWith("/rws/", StringComparison.Ordinal) AndAlso p.TrimEnd("/"c).EndsWith("/rest", StringComparison.Ordinal) Then
                    Return Rakuten(query, contentType)
                End If
            Case "ecs.amazonaws.jp", "webservices.amazon.co.jp"
                If p = "/onca/xml" OrElse p = "/onca/xml/" Then Return Amazon(query, contentType)
        End Select
        Return Nothing
    End Function

    '==========================================================================================
    ' Yahoo! (GetYahooInf reads <div class="yschabstr"> ... </div>, tags stripped, trailing "..." dropped)
    '==========================================================================================

    Private Function Yahoo(q As QueryArgs, ByRef contentType As String) As Byte()
        Dim euc As Encoding = Encoding.GetEncoding("euc-jp")
        Dim keyword As String = ReadKeyword(q, "query", "ei", euc)
        If keyword = "" AndAlso q.Has("p") Then keyword = ReadKeyword(q, "p", "ei", euc)
        Dim count As Integer = q.Int("n", 10, 0, 100)
        Dim first As Integer = q.Int("b", 1, 1, 1000000)
        Dim hits As HitPage = Search("web", keyword, first - 1, count)
        Dim terms As String() = SplitTerms(keyword)

        Dim sb As New StringBuilder()
        sb.Append("<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.01 Transitional//EN"">").Append(LF)
        sb.Append("<html lang=""ja"">").Append(LF)
        sb.Append("<head>").Append(LF)
        sb.Append("<meta http-equiv=""Content-Type"" content=""text/html; charset=euc-jp"">").Append(LF)
        sb.Append("<title>Yahoo!検索 - ").Append(HtmlEsc(keyword)).Append("</title>").Append(LF)
        sb.Append("</head>").Append(LF)
        sb.Append("<body>").Append(LF)
        If hits.Items.Count > 0 Then
            sb.Append("<div id=""yschinfo""><p>「").Append(HtmlEsc(keyword)).Append("」の検索結果　約").Append(hits.Total) _
              .Append("件中 ").Append(hits.Start + 1).Append(" - ").Append(hits.Start + hits.Items.Count).Append("件目</p></div>").Append(LF)
            sb.Append("<div id=""yschweb"">").Append(LF)
            sb.Append("<ol start=""").Append(hits.Start + 1).Append(""">").Append(LF)
            For Each it As CorpusItem In hits.Items
                sb.Append("<li><div class=""hd""><a class=""yschttl"" href=""").Append(HtmlEsc(it.Url)).Append(""">") _
                  .Append(Highlight(it.Title, terms)).Append("</a></div>").Append(LF)
                sb.Append("<div class=""yschabstr"">").Append(Highlight(it.Description, terms)).Append("...</div>").Append(LF)
                sb.Append("<span class=""yschurl"">").Append(HtmlEsc(DisplayUrl(it.Url))).Append("</span></li>").Append(LF)
            Next
            sb.Append("</ol>").Append(LF)
            sb.Append("</div>").Append(LF)
        Else
            sb.Append("<div id=""yschnores""><p>「").Append(HtmlEsc(keyword)).Append("」に一致するウェブページは見つかりませんでした。</p></div>").Append(LF)
        End If
        sb.Append("</body>").Append(LF)
        sb.Append("</html>").Append(LF)

        contentType = "text/html; charset=EUC-JP"
        Return ToBytes(sb.ToString(), euc, True)
    End Function

    '==========================================================================================
    ' Google (GetGoogleInf reads <td class="j"> ... <span class=a>, tags stripped, trailing "..." dropped)
    '==========================================================================================

    Private Function Google(q As QueryArgs, ByRef contentType As String) As Byte()
        Dim sjis As Encoding = Encoding.GetEncoding("shift_jis")
        Dim keyword As String = ReadKeyword(q, "q", "ie", sjis)
        ' hl, as_qdr (age) and lr (language) are accepted and not used to filter.
        Dim count As Integer = q.Int("num", 10, 0, 100)
        Dim start As Integer = q.Int("start", 0, 0, 1000000)
        Dim hits As HitPage = Search("web", keyword, start, count)
        Dim terms As String() = SplitTerms(keyword)

        ' Output charset: the one oe names, written as such; otherwise Shift_JIS, written as ASCII
        ' with character references (see the top of the file).
        Dim outEnc As Encoding = sjis
        Dim asciiOnly As Boolean = True
        Dim oe As Encoding = TryGetEncoding(q.Text("oe"))
        If oe IsNot Nothing Then
            outEnc = oe
            asciiOnly = False
        End If
        Dim charset As String = CharsetName(outEnc)

        Dim sb As New StringBuilder()
        sb.Append("<html><head><meta http-equiv=""content-type"" content=""text/html; charset=").Append(charset).Append(""">") _
          .Append("<title>").Append(HtmlEsc(keyword)).Append(" - Google 検索</title></head>").Append(LF)
        sb.Append("<body>").Append(LF)
        If hits.Items.Count > 0 Then
            sb.Append("<div id=ssb><p><b>").Append(HtmlEsc(keyword)).Append("</b> の検索結果 約 <b>").Append(hits.Total) _
              .Append("</b> 件中 <b>").Append(hits.Start + 1).Append("</b> - <b>").Append(hits.Start + hits.Items.Count).Append("</b> 件目</p></div>").Append(LF)
            sb.Append("<div id=res>").Append(LF)
            For Each it As CorpusItem In hits.Items
                ' Everything from <td class="j"> to <span class=a> stays on one line: the parser keeps
                ' it whole, and a line break there would stop the trailing "..." from being dropped.
                sb.Append("<div class=g><h2 class=r><a href=""").Append(HtmlEsc(it.Url)).Append(""" class=l>") _
                  .Append(Highlight(it.Title, terms)).Append("</a></h2>").Append(LF)
                sb.Append("<table border=0 cellpadding=0 cellspacing=0><tr><td class=""j""><font size=-1>") _
                  .Append(Highlight(it.Description, terms)).Append("...<br><span class=a>") _
                  .Append(HtmlEsc(DisplayUrl(it.Url))).Append(" - </span></font></td></tr></table></div>").Append(LF)
            Next
            sb.Append("</div>").Append(LF)
        Else
            sb.Append("<div id=res><p><b>").Append(HtmlEsc(keyword)).Append("</b> に一致する情報は見つかりませんでした。</p></div>").Append(LF)
        End If
        sb.Append("</body></html>").Append(LF)

        contentType = "text/html; charset=" & charset
        Return ToBytes(sb.ToString(), outEnc, asciiOnly)
    End Function

    '==========================================================================================
    ' RSSNavi (GetRSSNAVIInf reads <title>, then <description>, per record)
    '==========================================================================================

    Private Function RssNavi(q As QueryArgs, ByRef contentType As String) As Byte()
        Dim keyword As String = ReadKeyword(q, "kw", "", Encoding.UTF8)
        Dim count As Integer = q.Int("n", 10, 0, 100)
        Dim hits As HitPage
        If String.Equals(q.Text("k"), "srch_feed", StringComparison.OrdinalIgnoreCase) Then
            hits = Search("web", keyword, 0, count)
        Else
            hits = New HitPage()   ' not the search feed: an empty feed
        End If

        Dim sb As New StringBuilder()
        sb.Append("<?xml version=""1.0"" encoding=""UTF-8""?>").Append(LF)
        sb.Append("<rss version=""2.0"" xmlns:dc=""http://purl.org/dc/elements/1.1/"">").Append(LF)
        sb.Append("<channel>").Append(LF)
        ' Channel title and description as dc:* so that the parser's first record is the first item.
        sb.Append("<dc:title>RSSナビ - 「").Append(XmlEsc(keyword)).Append("」の検索結果</dc:title>").Append(LF)
        sb.Append("<link>http://www.rssnavi.jp/</link>").Append(LF)
        sb.Append("<dc:description>「").Append(XmlEsc(keyword)).Append("」を含む記事 ").Append(hits.Total).Append("件</dc:description>").Append(LF)
        sb.Append("<dc:language>ja</dc:language>").Append(LF)
        For Each it As CorpusItem In hits.Items
            sb.Append("<item>").Append(LF)
            sb.Append("<title>").Append(XmlEsc(it.Title)).Append("</title>").Append(LF)
            sb.Append("<link>").Append(XmlEsc(it.Url)).Append("</link>").Append(LF)
            sb.Append("<description>").Append(XmlEsc(it.Description)).Append("</description>").Append(LF)
            If it.Author <> "" Then sb.Append("<dc:creator>").Append(XmlEsc(it.Author)).Append("</dc:creator>").Append(LF)
            sb.Append("</item>").Append(LF)
        Next
        sb.Append("</channel>").Append(LF)
        sb.Append("</rss>").Append(LF)

        contentType = "application/rss+xml; charset=UTF-8"
        Return Utf8(sb.ToString())
    End Function

    '==========================================================================================
    ' YouTube (GetYoutubeInf reads <url>, then <thumbnail_url>, per record)
    '==========================================================================================

    Private Function YouTube(q As QueryArgs, ByRef contentType As String) As Byte()
        Dim sb As New StringBuilder()
        sb.Append("<?xml version=""1.0"" encoding=""utf-8""?>").Append(LF)
        contentType = "text/xml; charset=UTF-8"

        Dim method As String = q.Text("method")
        If method <> "youtube.videos.list_by_tag" Then
            sb.Append("<ut_response status=""fail"">").Append(LF)
            sb.Append("<error><code>").Append(If(method = "", "4", "8")).Append("</code><description>") _
              .Append(If(method = "", "Missing required parameter: method", "Unknown method specified: " & XmlEsc(method))) _
              .Append("</description></error>").Append(LF)
            sb.Append("</ut_response>").Append(LF)
            Return Utf8(sb.ToString())
        End If

        Dim keyword As String = ReadKeyword(q, "tag", "", Encoding.UTF8)
        Dim perPage As Integer = q.Int("per_page", 20, 0, 100)
        Dim page As Integer = q.Int("page", 1, 1, 100000)
        Dim hits As HitPage = Search("video", keyword, (page - 1) * perPage, perPage)

        sb.Append("<ut_response status=""ok"">").Append(LF)
        sb.Append("<video_list>").Append(LF)
        sb.Append("<total>").Append(hits.Total).Append("</total>").Append(LF)
        For Each it As CorpusItem In hits.Items
            Dim id As String = QueryValueOf(it.Url, "v")
            sb.Append("<video>").Append(LF)
            sb.Append("<author>").Append(XmlEsc(it.Author)).Append("</author>").Append(LF)
            sb.Append("<id>").Append(XmlEsc(id)).Append("</id>").Append(LF)
            sb.Append("<title>").Append(XmlEsc(it.Title)).Append("</title>").Append(LF)
            sb.Append("<length_seconds>").Append(XmlEsc(it.Number)).Append("</length_seconds>").Append(LF)
            sb.Append("<description>").Append(XmlEsc(it.Description)).Append("</description>").Append(LF)
            sb.Append("<tags>").Append(XmlEsc(keyword)).Append("</tags>").Append(LF)
            sb.Append("<url>").Append(XmlEsc(it.Url)).Append("</url>").Append(LF)
            sb.Append("<thumbnail_url>").Append(XmlEsc(it.Image)).Append("</thumbnail_url>").Append(LF)
            sb.Append("<embed_status>ok</embed_status>").Append(LF)
            sb.Append("</video>").Append(LF)
        Next
        sb.Append("</video_list>").Append(LF)
        sb.Append("</ut_response>").Append(LF)
        Return Utf8(sb.ToString())
    End Function

    '==========================================================================================
    ' Rakuten (GetRakutenInf reads <itemName>, <affiliateUrl>, then <mediumImageUrl>, per record)
    '==========================================================================================

    Private Function Rakuten(q As QueryArgs, ByRef contentType As String) As Byte()
        contentType = "text/xml; charset=UTF-8"
        Dim operation As String = q.Text("operation")
        Dim keyword As String = ReadKeyword(q, "keyword", "", Encoding.UTF8)
        Dim affiliateId As String = q.Text("affiliateId").Trim()
        Dim hitsPerPage As Integer = q.Int("hits", 30, 1, 30)
        Dim page As Integer = q.Int("page", 1, 1, 100)
        Dim sort As String = q.Text("sort").Trim()   ' "+itemPrice" arrives as " itemPrice" when the + is not encoded

        Dim hits As New HitPage()
        Dim status As String
        Dim statusMsg As String = ""
        If operation <> "ItemSearch" Then
            status = "WrongParameter"
            statusMsg = "operation is not valid"
        Else
            Dim all As List(Of CorpusItem) = FindItems("rakuten", keyword)
            If sort.TrimStart("+"c) = "itemPrice" OrElse sort = "-itemPrice" Then
                Dim desc As Boolean = sort.StartsWith("-", StringComparison.Ordinal)
                ' Stable sort on price; "random" and "standard" keep the corpus order, so answers repeat.
                Dim keyed As New List(Of KeyValuePair(Of Integer, CorpusItem))
                For i As Integer = 0 To all.Count - 1
                    keyed.Add(New KeyValuePair(Of Integer, CorpusItem)(i, all(i)))
                Next
                keyed.Sort(Function(a, b)
                               Dim c As Integer = PriceOf(a.Value).CompareTo(PriceOf(b.Value))
                               If desc Then c = -c
                               Return If(c <> 0, c, a.Key.CompareTo(b.Key))
                           End Function)
                all.Clear()
                For Each kv As KeyValuePair(Of Integer, CorpusItem) In keyed
                    all.Add(kv.Value)
                Next
            End If
            hits = Slice(all, (page - 1) * hitsPerPage, hitsPerPage)
            status = If(hits.Items.Count > 0, "Success", "NotFound")
            If hits.Items.Count = 0 Then statusMsg = "データが見つかりませんでした"
        End If

        Dim sb As New StringBuilder()
        sb.Append("<?xml version=""1.0"" encoding=""UTF-8""?>").Append(LF)
        sb.Append("<Response xmlns:header=""http://api.rakuten.co.jp/rws/rest/Header"" xmlns:itemSearch=""http://api.rakuten.co.jp/rws/rest/ItemSearch/2007-03-28"">").Append(LF)
        sb.Append("<header:Header>").Append(LF)
        sb.Append("<Args>").Append(LF)
        For i As Integer = 0 To q.Names.Count - 1
            sb.Append("<Arg key=""").Append(XmlEsc(q.Names(i))).Append(""" value=""").Append(XmlEsc(DecodeLoose(q.Values(i)))).Append("""/>").Append(LF)
        Next
        sb.Append("</Args>").Append(LF)
        sb.Append("<Status>").Append(status).Append("</Status>").Append(LF)
        sb.Append("<StatusMsg>").Append(XmlEsc(statusMsg)).Append("</StatusMsg>").Append(LF)
        sb.Append("</header:Header>").Append(LF)
        If status = "Success" Then
            Dim pageCount As Integer = (hits.Total + hitsPerPage - 1) \ hitsPerPage
            sb.Append("<Body>").Append(LF)
            sb.Append("<itemSearch:ItemSearch>").Append(LF)
            sb.Append("<count>").Append(hits.Total).Append("</count>").Append(LF)
            sb.Append("<page>").Append(page).Append("</page>").Append(LF)
            sb.Append("<first>").Append(hits.Start + 1).Append("</first>").Append(LF)
            sb.Append("<last>").Append(hits.Start + hits.Items.Count).Append("</last>").Append(LF)
            sb.Append("<hits>").Append(hits.Items.Count).Append("</hits>").Append(LF)
            sb.Append("<carrier>0</carrier>").Append(LF)
            sb.Append("<pageCount>").Append(pageCount).Append("</pageCount>").Append(LF)
            sb.Append("<Items>").Append(LF)
            For Each it As CorpusItem In hits.Items
                Dim segs As String() = UrlPathSegments(it.Url)
                Dim shopCode As String = If(segs.Length > 0, segs(0), "")
                Dim itemCode As String = shopCode & ":" & If(segs.Length > 1, segs(1), "")
                ' With an affiliate id the link goes through the affiliate redirector, as the real one does.
                Dim affUrl As String = it.Url
                If affiliateId <> "" Then
                    affUrl = "http://hb.afl.rakuten.co.jp/hgc/" & Uri.EscapeDataString(affiliateId) & "/?pc=" & Uri.EscapeDataString(it.Url) & "&m=" & Uri.EscapeDataString(it.Url)
                End If
                sb.Append("<Item>").Append(LF)
                sb.Append("<itemName>").Append(XmlEsc(it.Title)).Append("</itemName>").Append(LF)
                sb.Append("<itemCode>").Append(XmlEsc(itemCode)).Append("</itemCode>").Append(LF)
                sb.Append("<itemPrice>").Append(PriceOf(it)).Append("</itemPrice>").Append(LF)
                sb.Append("<itemCaption>").Append(XmlEsc(it.Description)).Append("</itemCaption>").Append(LF)
                sb.Append("<itemUrl>").Append(XmlEsc(it.Url)).Append("</itemUrl>").Append(LF)
                sb.Append("<affiliateUrl>").Append(XmlEsc(affUrl)).Append("</affiliateUrl>").Append(LF)
                sb.Append("<imageFlag>").Append(If(it.Image = "", "0", "1")).Append("</imageFlag>").Append(LF)
                sb.Append("<smallImageUrl>").Append(XmlEsc(it.Image.Replace("_ex=128x128", "_ex=64x64"))).Append("</smallImageUrl>").Append(LF)
                sb.Append("<mediumImageUrl>").Append(XmlEsc(it.Image)).Append("</mediumImageUrl>").Append(LF)
                sb.Append("<availability>1</availability>").Append(LF)
                sb.Append("<shopName>").Append(XmlEsc(it.Author)).Append("</shopName>").Append(LF)
                sb.Append("<shopCode>").Append(XmlEsc(shopCode)).Append("</shopCode>").Append(LF)
                sb.Append("<shopUrl>").Append(XmlEsc("http://www.rakuten.co.jp/" & shopCode & "/")).Append("</shopUrl>").Append(LF)
                sb.Append("</Item>").Append(LF)
            Next
            sb.Append("</Items>").Append(LF)
            sb.Append("</itemSearch:ItemSearch>").Append(LF)
            sb.Append("</Body>").Append(LF)
        Else
            sb.Append("<Body/>").Append(LF)
        End If
        sb.Append("</Response>").Append(LF)
        Return Utf8(sb.ToString())
    End Function

    '==========================================================================================
    ' Amazon (GetAmazonInf reads <Title> and <DetailPageURL> from the same place, then <URL> after
    ' the DetailPageURL, per record; so each Item has Title, DetailPageURL, image URL in that order)
    '==========================================================================================

    Private Function Amazon(q As QueryArgs, ByRef contentType As String) As Byte()
        contentType = "text/xml; charset=UTF-8"
        Dim operation As String = q.Text("Operation")
        Dim keyword As String = ReadKeyword(q, "Keywords", "", Encoding.UTF8)
        Dim tag As String = q.Text("AssociateTag").Trim()
        Dim itemPage As Integer = q.Int("ItemPage", 1, 1, 400)
        Const PerPage As Integer = 10

        Dim sb As New StringBuilder()
        sb.Append("<?xml version=""1.0"" encoding=""UTF-8""?>").Append(LF)
        If operation <> "ItemSearch" Then
            Dim root As String = If(operation = "", "ItemSearch", operation) & "Response"
            If operation <> "" AndAlso Not IsXmlName(root) Then root = "ItemSearchResponse"
            sb.Append("<").Append(root).Append(" xmlns=""http://webservices.amazon.com/AWSECommerceService/2007-10-29"">").Append(LF)
            sb.Append("<OperationRequest>").Append(LF)
            AppendAmazonArguments(sb, q)
            sb.Append("</OperationRequest>").Append(LF)
            sb.Append("<Error><Code>AWS.InvalidOperationParameter</Code><Message>The Operation parameter is invalid. Please modify the Operation parameter and retry. Valid values for the Operation parameter include ItemSearch.</Message></Error>").Append(LF)
            sb.Append("</").Append(root).Append(">").Append(LF)
            Return Utf8(sb.ToString())
        End If

        Dim hits As HitPage = Search("amazon", keyword, (itemPage - 1) * PerPage, PerPage)
        Dim totalPages As Integer = (hits.Total + PerPage - 1) \ PerPage

        sb.Append("<ItemSearchResponse xmlns=""http://webservices.amazon.com/AWSECommerceService/2007-10-29"">").Append(LF)
        sb.Append("<OperationRequest>").Append(LF)
        AppendAmazonArguments(sb, q)
        sb.Append("</OperationRequest>").Append(LF)
        sb.Append("<Items>").Append(LF)
        sb.Append("<Request>").Append(LF)
        sb.Append("<IsValid>True</IsValid>").Append(LF)
        sb.Append("<ItemSearchRequest>").Append(LF)
        sb.Append("<Keywords>").Append(XmlEsc(keyword)).Append("</Keywords>").Append(LF)
        sb.Append("<ResponseGroup>").Append(XmlEsc(If(q.Text("ResponseGroup") = "", "Small", q.Text("ResponseGroup")))).Append("</ResponseGroup>").Append(LF)
        sb.Append("<SearchIndex>").Append(XmlEsc(q.Text("SearchIndex"))).Append("</SearchIndex>").Append(LF)
        sb.Append("</ItemSearchRequest>").Append(LF)
        If hits.Items.Count = 0 Then
            sb.Append("<Errors><Error><Code>AWS.ECommerceService.NoExactMatches</Code><Message>We did not find any matches for your request.</Message></Error></Errors>").Append(LF)
        End If
        sb.Append("</Request>").Append(LF)
        sb.Append("<TotalResults>").Append(hits.Total).Append("</TotalResults>").Append(LF)
        sb.Append("<TotalPages>").Append(totalPages).Append("</TotalPages>").Append(LF)
        For Each it As CorpusItem In hits.Items
            Dim segs As String() = UrlPathSegments(it.Url)
            Dim asin As String = If(segs.Length > 0, segs(segs.Length - 1), "")
            Dim detail As String = it.Url
            If tag <> "" Then
                detail &= If(detail.Contains("?"), "&", "?") & "tag=" & Uri.EscapeDataString(tag) & "&linkCode=xm2&creativeASIN=" & Uri.EscapeDataString(asin)
            End If
            Dim price As Integer = PriceOf(it)
            sb.Append("<Item>").Append(LF)
            sb.Append("<ASIN>").Append(XmlEsc(asin)).Append("</ASIN>").Append(LF)
            sb.Append("<ItemAttributes>").Append(LF)
            If it.Author <> "" Then sb.Append("<Author>").Append(XmlEsc(it.Author)).Append("</Author>").Append(LF)
            sb.Append("<ListPrice><Amount>").Append(price).Append("</Amount><CurrencyCode>JPY</CurrencyCode><FormattedPrice>￥ ") _
              .Append(price.ToString("#,0", CultureInfo.InvariantCulture)).Append("</FormattedPrice></ListPrice>").Append(LF)
            sb.Append("<Title>").Append(XmlEsc(it.Title)).Append("</Title>").Append(LF)
            sb.Append("</ItemAttributes>").Append(LF)
            sb.Append("<DetailPageURL>").Append(XmlEsc(detail)).Append("</DetailPageURL>").Append(LF)
            sb.Append("<EditorialReviews><EditorialReview><Source>商品の説明</Source><Content>").Append(XmlEsc(it.Description)) _
              .Append("</Content></EditorialReview></EditorialReviews>").Append(LF)
            sb.Append("<MediumImage>").Append(LF)
            sb.Append("<URL>").Append(XmlEsc(it.Image)).Append("</URL>").Append(LF)
            sb.Append("<Height Units=""pixels"">160</Height>").Append(LF)
            sb.Append("<Width Units=""pixels"">120</Width>").Append(LF)
            sb.Append("</MediumImage>").Append(LF)
            sb.Append("</Item>").Append(LF)
        Next
        sb.Append("</Items>").Append(LF)
        sb.Append("</ItemSearchResponse>").Append(LF)
        Return Utf8(sb.ToString())
    End Function

    Private Sub AppendAmazonArguments(sb As StringBuilder, q As QueryArgs)
        sb.Append("<Arguments>").Append(LF)
        For i As Integer = 0 To q.Names.Count - 1
            sb.Append("<Argument Name=""").Append(XmlEsc(q.Names(i))).Append(""" Value=""").Append(XmlEsc(DecodeLoose(q.Values(i)))).Append("""></Argument>").Append(LF)
        Next
        sb.Append("</Arguments>").Append(LF)
    End Sub

    '==========================================================================================
    ' Corpus and search
    '==========================================================================================

    ''' <summary>Items of kind matching every word of keyword, in corpus order.</summary>
    Private Function FindItems(kind As String, keyword As String) As List(Of CorpusItem)
        Dim result As New List(Of CorpusItem)
        Dim terms As New List(Of String)
        For Each t As String In SplitTerms(keyword)
            terms.Add(Fold(t))
        Next
        If terms.Count = 0 Then Return result
        For Each it As CorpusItem In LoadCorpus()
            If it.Kind <> kind Then Continue For
            Dim title As String = Fold(it.Title)
            Dim text As String = Fold(it.Description)
            Dim ok As Boolean = True
            For Each t As String In terms
                If title.IndexOf(t, StringComparison.OrdinalIgnoreCase) < 0 AndAlso text.IndexOf(t, StringComparison.OrdinalIgnoreCase) < 0 Then
                    ok = False
                    Exit For
                End If
            Next
            If ok Then result.Add(it)
        Next
        Return result
    End Function

    Private Function Search(kind As String, keyword As String, skip As Integer, take As Integer) As HitPage
        Return Slice(FindItems(kind, keyword), skip, take)
    End Function

    Private Function Slice(all As List(Of CorpusItem), skip As Integer, take As Integer) As HitPage
        Dim page As New HitPage()
        page.Total = all.Count
        page.Start = Math.Max(0, skip)
        For i As Integer = page.Start To Math.Min(all.Count, page.Start + Math.Max(0, take)) - 1
            page.Items.Add(all(i))
        Next
        Return page
    End Function

    ''' <summary>Words of a keyword, split on ASCII and ideographic (U+3000) white space.</summary>
    Private Function SplitTerms(keyword As String) As String()
        If keyword Is Nothing Then Return New String() {}
        Return keyword.Split(New Char() {" "c, ChrW(&H3000), ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>Folds full-width ASCII and half-width kana (NFKC) so that width does not matter.</summary>
    Private Function Fold(s As String) As String
        Try
            Return s.Normalize(NormalizationForm.FormKC)
        Catch ex As ArgumentException
            Return s   ' invalid surrogates: compare as is
        End Try
    End Function

    Private Function LoadCorpus() As List(Of CorpusItem)
        Dim items As New List(Of CorpusItem)
        For Each line As String In File.ReadAllLines(CorpusPath(), Encoding.UTF8)
            If line.Trim() = "" OrElse line.StartsWith("#", StringComparison.Ordinal) Then Continue For
            Dim f As String() = line.Split(ControlChars.Tab)
            If f.Length < 3 Then Continue For
            Dim it As New CorpusItem()
            it.Kind = f(0).Trim().ToLowerInvariant()
            it.Title = f(1).Trim()
            it.Url = f(2).Trim()
            If f.Length > 3 Then it.Description = f(3).Trim()
            If f.Length > 4 Then it.Number = f(4).Trim()
            If f.Length > 5 Then it.Author = f(5).Trim()
            If f.Length > 6 Then it.Image = f(6).Trim()
            items.Add(it)
        Next
        Return items
    End Function

    ''' <summary>
    ''' corpus.txt: the file SEARCHSTUB_CORPUS names; else beside the server's exe; else in a
    ''' folder above it that holds StubServer.vbproj, or its stubs/server; else the same from the
    ''' current directory. Read on every request, so edits take effect at once.
    ''' </summary>
    Private Function CorpusPath() As String
        SyncLock s_lock
            If s_corpusPath IsNot Nothing AndAlso File.Exists(s_corpusPath) Then Return s_corpusPath
            Dim env As String = Environment.GetEnvironmentVariable("SEARCHSTUB_CORPUS")
            If Not String.IsNullOrEmpty(env) Then
                If Not File.Exists(env) Then Throw New FileNotFoundException("SearchStub: SEARCHSTUB_CORPUS names a file that does not exist", env)
                s_corpusPath = Path.GetFullPath(env)
                Return s_corpusPath
            End If
            Dim looked As New List(Of String)
            For Each start As String In New String() {AppDomain.CurrentDomain.BaseDirectory, Directory.GetCurrentDirectory()}
                Dim dir As DirectoryInfo = New DirectoryInfo(start)
                Dim first As Boolean = True
                While dir IsNot Nothing
                    Dim candidates As New List(Of String)
                    If first OrElse File.Exists(Path.Combine(dir.FullName, "StubServer.vbproj")) Then candidates.Add(Path.Combine(dir.FullName, "corpus.txt"))
                    candidates.Add(Path.Combine(Path.Combine(Path.Combine(dir.FullName, "stubs"), "server"), "corpus.txt"))
                    For Each c As String In candidates
                        looked.Add(c)
                        If File.Exists(c) Then
                            s_corpusPath = c
                            Return c
                        End If
                    Next
                    first = False
                    dir = dir.Parent
                End While
            Next
            Throw New FileNotFoundException("SearchStub: corpus.txt not found (set SEARCHSTUB_CORPUS); looked at " & String.Join(", ", looked.ToArray()))
        End SyncLock
    End Function

    '==========================================================================================
    ' Query decoding
    '==========================================================================================

    ''' <summary>Decodes %XX and + (space); other characters are taken as UTF-8.</summary>
    Private Function PercentDecode(s As String) As Byte()
        Dim bytes As New List(Of Byte)(s.Length)
        Dim i As Integer = 0
        While i < s.Length
            Dim c As Char = s(i)
            If c = "+"c Then
                bytes.Add(32)
                i += 1
            ElseIf c = "%"c AndAlso i + 2 < s.Length AndAlso IsHex(s(i + 1)) AndAlso IsHex(s(i + 2)) Then
                bytes.Add(Convert.ToByte(s.Substring(i + 1, 2), 16))
                i += 3
            ElseIf c = "%"c AndAlso i + 5 < s.Length AndAlso (s(i + 1) = "u"c OrElse s(i + 1) = "U"c) AndAlso
                   IsHex(s(i + 2)) AndAlso IsHex(s(i + 3)) AndAlso IsHex(s(i + 4)) AndAlso IsHex(s(i + 5)) Then
                ' %uXXXX, as old UrlEncodeUnicode writes it
                bytes.AddRange(Encoding.UTF8.GetBytes(ChrW(Convert.ToInt32(s.Substring(i + 2, 4), 16)).ToString()))
                i += 6
            Else
                Dim n As Integer = If(Char.IsHighSurrogate(c) AndAlso i + 1 < s.Length, 2, 1)
                bytes.AddRange(Encoding.UTF8.GetBytes(s.Substring(i, n)))
                i += n
            End If
        End While
        Return bytes.ToArray()
    End Function

    Private Function IsHex(c As Char) As Boolean
        Return (c >= "0"c AndAlso c <= "9"c) OrElse (c >= "a"c AndAlso c <= "f"c) OrElse (c >= "A"c AndAlso c <= "F"c)
    End Function

    ''' <summary>
    ''' The keyword parameter as text: in the charset the charsetParam names, if any; else as UTF-8
    ''' (what HttpUtility.UrlEncode writes), falling back to the service's own charset.
    ''' </summary>
    Private Function ReadKeyword(q As QueryArgs, name As String, charsetParam As String, fallback As Encoding) As String
        Dim b As Byte() = q.Raw(name)
        If b Is Nothing OrElse b.Length = 0 Then Return ""
        If charsetParam <> "" Then
            Dim named As Encoding = TryGetEncoding(q.Text(charsetParam))
            If named IsNot Nothing Then Return named.GetString(b).Trim()
        End If
        Try
            Return New UTF8Encoding(False, True).GetString(b).Trim()
        Catch ex As DecoderFallbackException
            Return fallback.GetString(b).Trim()
        Catch ex As ArgumentException
            Return fallback.GetString(b).Trim()
        End Try
    End Function

    ''' <summary>A parameter value for echoing back: UTF-8, with replacement characters if invalid.</summary>
    Private Function DecodeLoose(b As Byte()) As String
        Return Encoding.UTF8.GetString(b)
    End Function

    ''' <summary>The encoding a charset name stands for (SHIFT-JIS, sjis, EUC-JP, UTF-8 ...), or Nothing.</summary>
    Private Function TryGetEncoding(name As String) As Encoding
        If name Is Nothing Then Return Nothing
        Dim n As String = name.Trim()
        If n = "" Then Return Nothing
        Select Case n.ToLowerInvariant().Replace("-", "_")
            Case "shift_jis", "sjis", "x_sjis", "ms932", "cp932", "windows_31j"
                n = "shift_jis"
            Case "euc_jp", "eucjp", "x_euc_jp"
                n = "euc-jp"
            Case "utf_8", "utf8"
                n = "utf-8"
        End Select
        Try
            Return Encoding.GetEncoding(n)
        Catch ex As ArgumentException
            Return Nothing
        Catch ex As NotSupportedException
            Return Nothing
        End Try
    End Function

    Private Function CharsetName(enc As Encoding) As String
        Select Case enc.WebName.ToLowerInvariant()
            Case "shift_jis", "shift-jis", "windows-31j" : Return "Shift_JIS"
            Case "euc-jp" : Return "EUC-JP"
            Case "utf-8" : Return "UTF-8"
            Case Else : Return enc.WebName
        End Select
    End Function

    '==========================================================================================
    ' Output helpers
    '==========================================================================================

    Private Function Utf8(text As String) As Byte()
        Return New UTF8Encoding(False).GetBytes(text)
    End Function

    ''' <summary>
    ''' Encodes an HTML page. asciiOnly: every non-ASCII character becomes &amp;#N; so the bytes read
    ''' the same in Shift_JIS, EUC-JP and UTF-8. Otherwise only characters enc cannot hold do.
    ''' </summary>
    Private Function ToBytes(doc As String, enc As Encoding, asciiOnly As Boolean) As Byte()
        Dim sb As New StringBuilder(doc.Length * 2)
        Dim i As Integer = 0
        While i < doc.Length
            Dim c As Char = doc(i)
            If AscW(c) < 128 Then
                sb.Append(c)
                i += 1
                Continue While
            End If
            Dim len As Integer = If(Char.IsSurrogatePair(doc, i), 2, 1)
            Dim s As String = doc.Substring(i, len)
            If Not asciiOnly AndAlso enc.GetString(enc.GetBytes(s)) = s Then
                sb.Append(s)
            Else
                Dim cp As Integer = If(len = 2, Char.ConvertToUtf32(doc, i), AscW(c))
                sb.Append("&#").Append(cp.ToString(CultureInfo.InvariantCulture)).Append(";")
            End If
            i += len
        End While
        Return enc.GetBytes(sb.ToString())
    End Function

    Private Function HtmlEsc(s As String) As String
        Return s.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;")
    End Function

    Private Function XmlEsc(s As String) As String
        Return s.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")
    End Function

    ''' <summary>HTML-escaped text with the keyword's words in &lt;b&gt;, as the search pages show them.</summary>
    Private Function Highlight(text As String, terms As String()) As String
        Dim mark(text.Length - 1) As Boolean
        For Each t As String In terms
            For Each word As String In New String() {t, Fold(t)}
                If word = "" Then Continue For
                Dim pos As Integer = text.IndexOf(word, 0, StringComparison.OrdinalIgnoreCase)
                While pos >= 0
                    For k As Integer = pos To pos + word.Length - 1
                        mark(k) = True
                    Next
                    pos = text.IndexOf(word, pos + word.Length, StringComparison.OrdinalIgnoreCase)
                End While
            Next
        Next
        Dim sb As New StringBuilder()
        Dim i As Integer = 0
        While i < text.Length
            Dim j As Integer = i
            While j < text.Length AndAlso mark(j) = mark(i)
                j += 1
            End While
            Dim run As String = HtmlEsc(text.Substring(i, j - i))
            If mark(i) Then sb.Append("<b>").Append(run).Append("</b>") Else sb.Append(run)
            i = j
        End While
        Return sb.ToString()
    End Function

    ''' <summary>The URL as a result page shows it: without the scheme.</summary>
    Private Function DisplayUrl(url As String) As String
        Dim i As Integer = url.IndexOf("://", StringComparison.Ordinal)
        Return If(i < 0, url, url.Substring(i + 3))
    End Function

    ''' <summary>Path segments of an absolute URL, without empty ones.</summary>
    Private Function UrlPathSegments(url As String) As String()
        Dim s As String = DisplayUrl(url)
        Dim q As Integer = s.IndexOfAny(New Char() {"?"c, "#"c})
        If q >= 0 Then s = s.Substring(0, q)
        Dim slash As Integer = s.IndexOf("/"c)
        If slash < 0 Then Return New String() {}
        Return s.Substring(slash + 1).Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>The value of a parameter in a URL's query ("" when absent).</summary>
    Private Function QueryValueOf(url As String, name As String) As String
        Dim q As Integer = url.IndexOf("?"c)
        If q < 0 Then Return ""
        For Each part As String In url.Substring(q + 1).Split("&"c)
            Dim eq As Integer = part.IndexOf("="c)
            If eq > 0 AndAlso part.Substring(0, eq) = name Then Return part.Substring(eq + 1)
        Next
        Return ""
    End Function

    Private Function PriceOf(it As CorpusItem) As Integer
        Dim n As Integer
        If Integer.TryParse(it.Number.Replace(",", ""), NumberStyles.Integer, CultureInfo.InvariantCulture, n) Then Return n
        Return 0
    End Function

    Private Function IsXmlName(s As String) As Boolean
        If s = "" OrElse Not (Char.IsLetter(s(0)) OrElse s(0) = "_"c) Then Return False
        For Each c As Char In s
            If Not (Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "-"c OrElse c = "."c) Then Return False
        Next
        Return True
    End Function

End Module
