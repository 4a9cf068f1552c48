''' <summary>
''' The 投稿 tab: 記事投稿 opens dlgCancel, whose timer runs clsKijiToukou, against the stand-in
''' blog server (stubs/server), started here on a free port and used as the proxy; and the two
''' previews it opens in frmPreview.
''' </summary>
<Collection("Program")>
Public Class PostTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh StubServer from the constructor, so any entry counted on these pages
    ''' was stored by that test's own post. FC2_PAGE is named by two accounts, so the wrong-password
    ''' account and the working one read the same page.
    ''' </summary>
    Private Const FC2_PAGE As String = "http://fc2-sample.blog.example/"
    Private Const LIVEDOOR_PAGE As String = "http://livedoor-sample.blog.example/"
    Private Const AMP_PAGE As String = "http://fc2-amp.blog.example/"

    Private ReadOnly m_Server As StubServer

    Public Sub New()
        TestFiles.ResetData()
        ' In lstBlogInf_Toukou the tests use these rows by list position: 0 is an XML-RPC account,
        ' 1 an Atom account, 2 the first account with a wrong password, 3 the Atom account with an
        ' empty endpoint, and 4 an account whose login and password contain & and <.
        TestFiles.WriteBlogCsv(Path.Combine(TestFiles.ExeFolder, "Blog", "blog1.csv"),
            "1,FC2,FC2のブログ," & FC2_PAGE & ",http://blog.fc2.com/xmlrpc.php,fc2sample,fc2-user,fc2-pass",
            "2,livedoor,ライブドアのブログ," & LIVEDOOR_PAGE & ",http://livedoor.blogcms.jp/atom,ldsample,ld-user,ld-pass",
            "3,FC2,FC2のブログ," & FC2_PAGE & ",http://blog.fc2.com/xmlrpc.php,fc2sample,fc2-user,wrong",
            "4,livedoor,ライブドアのブログ," & LIVEDOOR_PAGE & ",,ldsample,ld-user,ld-pass",
            "5,FC2,アンドのブログ," & AMP_PAGE & ",http://blog.fc2.com/xmlrpc.php,fc2amp,amp&user,p<a&ss")
        ' Each article file is a title line, a date line and a body line. The tests compare
        ' against whatever article the tab shows as selected, not against a fixed file.
        TestFiles.WriteArticle(Path.Combine(TestFiles.ExeFolder, "Kiji", "旅行", "kiji1.txt"), "京都の旅", "2010/07/09 10:00:00", "金閣寺に<b>行きました</b>。")
        TestFiles.WriteArticle(Path.Combine(TestFiles.ExeFolder, "Kiji", "旅行", "kiji2.txt"), "大阪の旅", "2010/07/10 10:00:00", "道頓堀で食べました。")
        ' g_ProcInit runs only after the Blog and Kiji files are written, so the main window's
        ' lists are built from them.
        Assert.True(modBlogWork.g_ProcInit())
        ' Started last, as in SearchTests: a failed step above leaves no server running.
        m_Server = New StubServer
    End Sub

    ''' <summary>
    ''' Order matters here. The main form closes first. The default dlgCancel and frmPreview are
    ''' then cleared so the next test's access builds new ones. Stopping the server last also puts
    ''' back the proxy that was in place before it started.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        TestFiles.CloseMainForm()
        AutoBlog.My.MyProject.Forms.dlgCancel = Nothing
        AutoBlog.My.MyProject.Forms.frmPreview = Nothing
        m_Server.Dispose()
    End Sub

    ''' <summary>
    ''' DoEvents lets the messages queued by showing the form and changing the account be handled
    ''' before the caller clicks.
    ''' </summary>
    Private Function ShowTab(ByVal account As Integer) As frmMain
        Dim frm As frmMain = TestFiles.ShowMainForm(ENUM_TABMAIN_PAGEINDEX.kijitoukou)
        frm.lstBlogInf_Toukou.SelectedIndex = account
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' Clicks 記事投稿 for the account; each time dlgCancel's run ends it clicks 再投稿 (retries
    ''' times), then 戻る. Returns what dlgCancel showed last.
    ''' </summary>
    Private Function PostFromTab(ByVal account As Integer, ByVal retries As Integer) As String
        ' The answerer's timer is already running before the click. The click opens dlgCancel
        ' modally and returns only after a tick presses 戻る. With retries = 1, the first finished
        ' run gets 再投稿 and the second gets 戻る, so Last is the repost's state.
        Using m As New ModalAnswerer With {.Retries = retries}
            ShowTab(account).btnToukou.PerformClick()
            Return m.Shown.Last()
        End Using
    End Function

    ''' <summary>
    ''' Clicks btn and returns what the frmPreview it opens shows in lblUrl. A message box on the
    ''' way is answered too.
    ''' </summary>
    Private Function PreviewUrl(ByVal btn As Button) As String
        ' With the default answer, each message box gets its first button. Last relies on
        ' frmPreview being the final window the answerer records before closing it.
        Return ModalAnswerer.During(AddressOf btn.PerformClick).Last()
    End Function

    ''' <summary>
    ''' WebClient goes through WebRequest.DefaultWebProxy, so this reads the page as the stub server
    ''' renders it.
    ''' </summary>
    Private Function BlogPage(ByVal url As String) As String
        Using wc As New Net.WebClient
            wc.Encoding = Text.Encoding.UTF8
            Return wc.DownloadString(url)
        End Using
    End Function

    ''' <summary>
    ''' This counts occurrences by the drop in length. The marker is 13 characters, so a page
    ''' holding it twice shrinks by 26, and 26 \ 13 = 2. entry-title does not match, because a
    ''' hyphen follows entry there, not a quote.
    ''' </summary>
    Private Function EntryCount(ByVal page As String) As Integer
        Return (page.Length - page.Replace("class=""entry""", "").Length) \ "class=""entry""".Length
    End Function

    <Fact>
    Public Sub XmlRpcPostStoresTheSelectedArticleOnceDespiteAnEarlierErrorMessage()
        ' A leftover error message must not make a successful run look failed.
        modCom.g_clsErrorMan.LastErrorMsg = "前の処理で残ったエラー"

        Dim state As String = PostFromTab(0, 0)

        Assert.Contains("投稿処理正常終了しました。", state)
        Dim frm As frmMain = AutoBlog.My.MyProject.Forms.frmMain
        Dim page As String = BlogPage(FC2_PAGE)
        ' Exactly one entry shows the article was stored once, not sent twice.
        Assert.Equal(1, EntryCount(page))
        Assert.Contains("<h2 class=""entry-title"">" & frm.lstKijiFile_Toukou.SelectedItem.ToString & "</h2>", page)
        Assert.Contains(">" & frm.txtKijiToukou.Text & "</div>", page)
    End Sub

    <Fact>
    Public Sub XmlRpcPostCarriesAnAccountWithMarkupCharacters()
        ' Success plus one stored entry shows that the & and < in account 4's credentials survived
        ' the request.
        Assert.Contains("投稿処理正常終了しました。", PostFromTab(4, 0))
        Assert.Equal(1, EntryCount(BlogPage(AMP_PAGE)))
    End Sub

    ''' <summary>Account 3 has no endpoint yet: the sign-in finds it.</summary>
    <Theory>
    <InlineData(1)>
    <InlineData(3)>
    Public Sub AtomPostAndRepostAreBothStored(ByVal account As Integer)
        ' One retry means a post followed by a repost.
        Dim state As String = PostFromTab(account, 1)

        Assert.Contains("投稿処理正常終了しました。", state)
        Dim page As String = BlogPage(LIVEDOOR_PAGE)
        ' Two entries show that the repost adds a second entry rather than replacing the first.
        Assert.Equal(2, EntryCount(page))
        Assert.Contains(AutoBlog.My.MyProject.Forms.frmMain.txtKijiToukou.Text, page)
    End Sub

    <Fact>
    Public Sub WrongPasswordIsReportedAndNothingIsStored()
        Dim state As String = PostFromTab(2, 0)

        Assert.Contains("投稿処理に失敗しました。", state)
        ' The failure detail comes from the server's answer and is written to the error log named
        ' in the settings.
        Assert.Contains("login failed for fc2-user", File.ReadAllText(modCom.g_clsIniInf.ErrorLogFilePath))
        Assert.Equal(0, EntryCount(BlogPage(FC2_PAGE)))
    End Sub

    <Fact>
    Public Sub ATryStillWaitingPastTheTimeoutIsJudgedByItsAnswer()
        ' A blog host that answers with a fault only after the one-second timeout.
        Dim host As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        host.Start()
        ' The thread accepts one connection and sleeps 2.5 s, past the 1 s timeout. It then drains
        ' the request and answers with an XML-RPC fault.
        Dim answer As New Threading.Thread(
            Sub()
                Using client As Net.Sockets.TcpClient = host.AcceptTcpClient(), stream As Net.Sockets.NetworkStream = client.GetStream()
                    Threading.Thread.Sleep(2500)
                    Dim request(65535) As Byte
                    While stream.DataAvailable
                        stream.Read(request, 0, request.Length)
                    End While
                    Dim body As String = "<?xml version=""1.0""?><methodResponse><fault><value><string>too late</string></value></fault></methodResponse>"
                    ' Content-Length uses body.Length, which equals the byte count because the
                    ' body is pure ASCII.
                    Dim reply() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Type: text/xml" & vbCrLf &
                        "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & body)
                    stream.Write(reply, 0, reply.Length)
                End Using
            End Sub)
        answer.Start()
        ' Retry 0 limits the run to a single try against this host.
        modCom.g_clsIniInf.SetTimeout(1)
        modCom.g_clsIniInf.SetRetry(0)
        ' This overrides the stub server's proxy for this test only. Dispose restores the proxy
        ' saved before the server started.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & CType(host.LocalEndpoint, Net.IPEndPoint).Port)
        Try
            Assert.Contains("投稿処理に失敗しました。", PostFromTab(0, 0))
        Finally
            ' Join makes the reply thread finish writing before the listener is stopped.
            answer.Join()
            host.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub KakuninShowsTheAccountUrlAndKijiPreviewWritesTheArticle()
        Dim frm As frmMain = ShowTab(1)

        ' For account 1, 確認 shows that account's page URL.
        Assert.Equal(LIVEDOOR_PAGE, PreviewUrl(frm.btnKakunin))
        ' The article preview's label holds a file path, and that file must contain the article
        ' text.
        Assert.Contains(frm.txtKijiToukou.Text, File.ReadAllText(PreviewUrl(frm.btnToukouKijiPreview)))
    End Sub

End Class
