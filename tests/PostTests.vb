Imports System.Net

''' <summary>
''' The 投稿 tab: 記事投稿 opens dlgCancel, whose timer runs clsKijiToukou, against the stand-in
''' blog server (stubs/server), started here on a free port and used as the proxy; and the two
''' previews it opens in frmPreview.
''' </summary>
<Collection("Program")>
Public Class PostTests
    Implements IDisposable

    Private Const FC2_PAGE As String = "http://fc2-sample.blog.example/"
    Private Const LIVEDOOR_PAGE As String = "http://livedoor-sample.blog.example/"

    Private ReadOnly m_Stub As System.Diagnostics.Process
    Private ReadOnly m_OldProxy As IWebProxy

    Public Sub New()
        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()

        ' tests/bin/<Configuration>/net48 -> stubs/server/bin/<Configuration>/net48
        Dim config As String = Path.GetFileName(Path.GetDirectoryName(TestFiles.ExeFolder))
        Dim stubExe As String = Path.GetFullPath(Path.Combine(TestFiles.ExeFolder, "..", "..", "..", "..",
                                                              "stubs", "server", "bin", config, "net48", "StubServer.exe"))
        Dim psi As New System.Diagnostics.ProcessStartInfo("mono", """" & stubExe & """ --port " & port)
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        m_Stub = System.Diagnostics.Process.Start(psi)
        m_Stub.BeginOutputReadLine()
        For i As Integer = 1 To 100
            Try
                Using c As New Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next

        m_OldProxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port)

        TestFiles.ResetData()
        TestFiles.WriteBlogCsv(Path.Combine(TestFiles.ExeFolder, "Blog", "blog1.csv"),
            "1,FC2,FC2のブログ," & FC2_PAGE & ",http://blog.fc2.com/xmlrpc.php,fc2sample,fc2-user,fc2-pass",
            "2,livedoor,ライブドアのブログ," & LIVEDOOR_PAGE & ",http://livedoor.blogcms.jp/atom,ldsample,ld-user,ld-pass",
            "3,FC2,FC2のブログ," & FC2_PAGE & ",http://blog.fc2.com/xmlrpc.php,fc2sample,fc2-user,wrong")
        TestFiles.WriteArticle(Path.Combine(TestFiles.ExeFolder, "Kiji", "旅行", "kiji1.txt"), "京都の旅", "2010/07/09 10:00:00", "金閣寺に<b>行きました</b>。")
        TestFiles.WriteArticle(Path.Combine(TestFiles.ExeFolder, "Kiji", "旅行", "kiji2.txt"), "大阪の旅", "2010/07/10 10:00:00", "道頓堀で食べました。")
        Assert.True(modBlogWork.g_ProcInit())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TestFiles.CloseMainForm()
        AutoBlog.My.MyProject.Forms.dlgCancel = Nothing
        AutoBlog.My.MyProject.Forms.frmPreview = Nothing
        WebRequest.DefaultWebProxy = m_OldProxy
        m_Stub.Kill()
        m_Stub.WaitForExit()
    End Sub

    Private Function ShowTab(ByVal account As Integer) As frmMain
        Dim frm As frmMain = AutoBlog.My.MyProject.Forms.frmMain
        frm.Show()
        frm.TabMain.SelectedTab = frm.TabToukou
        frm.lstBlogInf_Toukou.SelectedIndex = account
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Clicks btn; onTick runs every 200 ms while the modal box it opens is up.</summary>
    Private Sub ClickWithCloser(ByVal btn As Button, ByVal onTick As Action)
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub() onTick()
        closer.Start()
        btn.PerformClick()
        closer.Dispose()
    End Sub

    ''' <summary>
    ''' Clicks 記事投稿 for the account; each time dlgCancel's run ends it clicks 再投稿 (retries
    ''' times), then 戻る. Returns what dlgCancel showed last.
    ''' </summary>
    Private Function PostFromTab(ByVal account As Integer, ByVal retries As Integer) As String
        Dim state As String = ""
        ClickWithCloser(ShowTab(account).btnToukou,
            Sub()
                Dim dlg As dlgCancel = AutoBlog.My.MyProject.Forms.dlgCancel
                If Not dlg.Visible OrElse Not dlg.rtxtState.Text.Contains("投稿処理終了") Then Exit Sub
                state = dlg.rtxtState.Text
                dlg.rtxtState.Text = ""
                If retries > 0 Then
                    retries -= 1
                    dlg.Retry_Button.PerformClick()
                Else
                    dlg.OK_Button.PerformClick()
                End If
            End Sub)
        Return state
    End Function

    ''' <summary>
    ''' Clicks btn and returns what the frmPreview it opens shows in lblUrl. A message box on the
    ''' way is closed too.
    ''' </summary>
    Private Function PreviewUrl(ByVal btn As Button) As String
        Dim url As String = ""
        ClickWithCloser(btn,
            Sub()
                For Each f As Form In New ArrayList(Application.OpenForms)
                    If TypeOf f Is frmMain OrElse Not f.Visible Then Continue For
                    If TypeOf f Is frmPreview Then url = DirectCast(f, frmPreview).lblUrl.Text
                    f.Close()
                Next
            End Sub)
        Return url
    End Function

    Private Function BlogPage(ByVal url As String) As String
        Using wc As New WebClient
            wc.Encoding = Text.Encoding.UTF8
            Return wc.DownloadString(url)
        End Using
    End Function

    Private Function EntryCount(ByVal page As String) As Integer
        Return (page.Length - page.Replace("class=""entry""", "").Length) \ "class=""entry""".Length
    End Function

    <Fact>
    Public Sub XmlRpcPostStoresTheSelectedArticleOnceDespiteAnEarlierErrorMessage()
        modCom.g_clsErrorMan.LastErrorMsg = "前の処理で残ったエラー"

        Dim state As String = PostFromTab(0, 0)

        Assert.Contains("投稿処理正常終了しました。", state)
        Dim frm As frmMain = AutoBlog.My.MyProject.Forms.frmMain
        Dim page As String = BlogPage(FC2_PAGE)
        Assert.Equal(1, EntryCount(page))
        Assert.Contains("<h2 class=""entry-title"">" & frm.lstKijiFile_Toukou.SelectedItem.ToString & "</h2>", page)
        Assert.Contains(">" & frm.txtKijiToukou.Text & "</div>", page)
    End Sub

    <Fact>
    Public Sub AtomPostAndRepostAreBothStored()
        Dim state As String = PostFromTab(1, 1)

        Assert.Contains("投稿処理正常終了しました。", state)
        Dim page As String = BlogPage(LIVEDOOR_PAGE)
        Assert.Equal(2, EntryCount(page))
        Assert.Contains(AutoBlog.My.MyProject.Forms.frmMain.txtKijiToukou.Text, page)
    End Sub

    <Fact>
    Public Sub WrongPasswordIsReportedAndNothingIsStored()
        Dim state As String = PostFromTab(2, 0)

        Assert.Contains("投稿処理に失敗しました。", state)
        Assert.Contains("login failed for fc2-user", File.ReadAllText(modCom.g_clsIniInf.ErrorLogFilePath))
        Assert.Equal(0, EntryCount(BlogPage(FC2_PAGE)))
    End Sub

    <Fact>
    Public Sub KakuninShowsTheAccountUrlAndKijiPreviewWritesTheArticle()
        Dim frm As frmMain = ShowTab(1)

        Assert.Equal(LIVEDOOR_PAGE, PreviewUrl(frm.btnKakunin))
        Assert.Contains(frm.txtKijiToukou.Text, File.ReadAllText(PreviewUrl(frm.btnToukouKijiPreview)))
    End Sub

End Class
