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

    Private ReadOnly m_Server As StubServer

    Public Sub New()
        TestFiles.ResetData()
        TestFiles.WriteBlogCsv(Path.Combine(TestFiles.ExeFolder, "Blog", "blog1.csv"),
            "1,FC2,FC2のブログ," & FC2_PAGE & ",http://blog.fc2.com/xmlrpc.php,fc2sample,fc2-user,fc2-pass",
            "2,livedoor,ライブドアのブログ," & LIVEDOOR_PAGE & ",http://livedoor.blogcms.jp/atom,ldsample,ld-user,ld-pass",
            "3,FC2,FC2のブログ," & FC2_PAGE & ",http://blog.fc2.com/xmlrpc.php,fc2sample,fc2-user,wrong")
        TestFiles.WriteArticle(Path.Combine(TestFiles.ExeFolder, "Kiji", "旅行", "kiji1.txt"), "京都の旅", "2010/07/09 10:00:00", "金閣寺に<b>行きました</b>。")
        TestFiles.WriteArticle(Path.Combine(TestFiles.ExeFolder, "Kiji", "旅行", "kiji2.txt"), "大阪の旅", "2010/07/10 10:00:00", "道頓堀で食べました。")
        Assert.True(modBlogWork.g_ProcInit())
        ' Started last, as in SearchTests: a failed step above leaves no server running.
        m_Server = New StubServer
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TestFiles.CloseMainForm()
        AutoBlog.My.MyProject.Forms.dlgCancel = Nothing
        AutoBlog.My.MyProject.Forms.frmPreview = Nothing
        m_Server.Dispose()
    End Sub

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
        Return ModalAnswerer.During(AddressOf btn.PerformClick).Last()
    End Function

    Private Function BlogPage(ByVal url As String) As String
        Using wc As New Net.WebClient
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
