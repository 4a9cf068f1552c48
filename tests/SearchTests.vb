''' <summary>
''' Article material from the search services (RestApi_Get and frmMain's search buttons), against
''' the stand-in server (stubs/server) started on a free port and reached as the default proxy.
''' </summary>
<Collection("Program")>
Public Class SearchTests
    Implements IDisposable

    Private Const PAID_PROMPT As String = "この機能を利用するには有料版をダウンロードしてください。" & vbCrLf & "有料版を確認しますか？"

    Private ReadOnly m_Server As StubServer

    Public Sub New()
        TestFiles.ResetData()
        Assert.True(modBlogWork.g_ProcInit())
        ' The server is started last, after g_ProcInit succeeds.
        m_Server = New StubServer
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing the server restores the earlier default proxy, and then the main form is
        ' closed.
        m_Server.Dispose()
        TestFiles.CloseMainForm()
    End Sub

    ''' <summary>
    ''' Each row gives the service index, keyword, encoding, requested count, the count expected
    ''' back, the text expected in the g_iLnk1 form, and the text expected in the g_iLnk2 form. For
    ''' example, index 3 asks for 5 items and gets 1. In rows 4 and 6, the second form is the item
    ''' URLs run together with no separator.
    ''' </summary>
    <Theory>
    <InlineData(0, "ブログ", "EUC-JP", 2, 2, "コツを解説します。検索エンジンに評価", "コツを解説します。検索エンジンに評価")>
    <InlineData(1, "ブログ", "SHIFT-JIS", 2, 2, "コツを解説します。検索エンジンに評価", "コツを解説します。検索エンジンに評価")>
    <InlineData(2, "ブログ", "UTF-8", 2, 2, "初心者のための記事作成講座<br>" & vbCrLf & "ブログを始めた", "初心者のための記事作成講座<br>" & vbCrLf & "ブログを始めた")>
    <InlineData(3, "ブログ", "UTF-8", 5, 1, "<a href=""http://www.youtube.com/?v=bLg5minAbc1""><object", "http://www.youtube.com/?v=bLg5minAbc1")>
    <InlineData(4, "コーヒー", "UTF-8", 5, 2,
        "<a href=""http://item.rakuten.co.jp/coffee-kobo/beans500/"">【送料無料】スペシャルティコーヒー豆 500g<br><img src=""http://thumbnail.image.rakuten.co.jp/@0_mall/coffee-kobo/cabinet/beans500.jpg?_ex=128x128""></a>",
        "http://item.rakuten.co.jp/coffee-kobo/beans500/http://item.rakuten.co.jp/coffee-kobo/dripset/")>
    <InlineData(6, "ブログ", "UTF-8", 5, 2,
        "<a href=""http://www.amazon.co.jp/dp/4774100001"">今日から始めるブログ入門<br><img src=""http://ecx.images-amazon.com/images/I/blognyumon._SL160_.jpg""></a>",
        "http://www.amazon.co.jp/dp/4774100001http://www.amazon.co.jp/dp/4798100002")>
    Public Sub RestApiGetGivesUpToTheAskedCountInTheButtonsForm(ByVal index As Integer, ByVal keyword As String, ByVal enc As String,
                                                               ByVal asked As Integer, ByVal found As Integer, ByVal link As String, ByVal url As String)
        ' Every row runs twice, once with g_iButtonCheck set to each button value. RestApi_Get
        ' reads this value to pick full link markup or bare URLs.
        For Each button As Integer In {modBlogWork.g_iLnk1, modBlogWork.g_iLnk2}
            modBlogWork.g_iButtonCheck = button
            Dim n As Integer = asked
            ' n goes in as the requested count and comes back as the found count. The assertion
            ' relies on RestApi_Get updating it through its ByRef parameter.
            Dim text As String = modBlogWork.RestApi_Get(index, keyword, n, enc)
            Assert.Equal(found, n)
            Assert.Contains(If(button = modBlogWork.g_iLnk1, link, url), text)
        Next
    End Sub

    <Fact>
    Public Sub RestApiGetWithAKeywordThatMatchesNothingGivesZero()
        ' Asked for 5 and matching nothing, the call returns an empty string and sets n to 0.
        Dim n As Integer = 5
        Assert.Equal("", modBlogWork.RestApi_Get(1, "zzqx", n, "SHIFT-JIS"))
        Assert.Equal(0, n)
    End Sub

    <Fact>
    Public Sub KijiButtonPutsTheSnippetsIntoTheArticleBoxAndShowsTheCount()
        Dim frm As frmMain = TestFiles.ShowMainForm()
        frm.TabMain.SelectedIndex = 1
        frm.txtKeyWord1.Text = "ブログ"
        frm.cmbKey1.SelectedIndex = 1

        Dim boxes As List(Of String) = ModalAnswerer.During(AddressOf frm.btnKiji1.PerformClick)

        ' A single box reports the count for the keyword, ending with a line break.
        Assert.Equal({"【ブログ】の取得結果＝2件" & vbCrLf}, boxes)
        Assert.StartsWith("ブログを始めたばかりの人のために、", frm.txtEditKiji.Text)
        Assert.EndsWith("ブログでの実践例を紹介。", frm.txtEditKiji.Text)
    End Sub

    <Fact>
    Public Sub MerumagaAmazonButtonPutsTheItemUrlsIntoTheArticleBox()
        Dim frm As frmMain = TestFiles.ShowMainForm()
        frm.TabMain.SelectedIndex = 0
        frm.txtKeyWord1.Text = "ブログ"
        frm.cmbKey1.SelectedIndex = 4

        Dim boxes As List(Of String) = ModalAnswerer.During(AddressOf frm.btnAmazon2.PerformClick)

        Assert.Equal({"【ブログ】の取得結果＝2件" & vbCrLf}, boxes)
        Assert.Equal("http://www.amazon.co.jp/dp/4774100001http://www.amazon.co.jp/dp/4798100002", frm.txtEditKiji2.Text)
    End Sub

    <Fact>
    Public Sub SourceTabButtonsSearchEachKeywordAndRewriteWhenReplaceTimingIs1()
        Dim frm As frmMain = TestFiles.ShowMainForm()
        frm.txtKeyWord1.Text = "コーヒー"
        frm.txtKeyWord2.Text = "zzqx"
        frm.txtKeyWord3.Text = "カメラ"
        frm.cmbKeyAll.SelectedIndex = 0
        frm.txtSourceKiji.Text = "素材："
        ' "素材：" is three characters, so the caret sits at the end and the results are appended
        ' after it.
        frm.txtSourceKiji.SelectionStart = 3
        ' Replacement settings are turned on with timing 1. 送料無料 is rewritten to 特価, which the
        ' expected text shows as 【特価】.
        modCom.g_clsIniInf.SetReplaceInf(1, "chk", 0, 0)
        modCom.g_clsIniInf.SetReplaceInf("送料無料", "text", 1, 1)
        modCom.g_clsIniInf.SetReplaceInf("特価", "text", 1, 2)
        ' The private click handler is called by reflection with btnRakutenAll as the sender. The
        ' sender determines which search runs for all keywords.
        Dim handler As MethodInfo = GetType(frmMain).GetMethod("btnNewKiji_Click", BindingFlags.NonPublic Or BindingFlags.Instance)

        Dim boxes As List(Of String) = ModalAnswerer.During(Sub() handler.Invoke(frm, {frm.btnRakutenAll, EventArgs.Empty}))

        ' One box lists every keyword's count in order, including 0 for zzqx.
        Assert.Equal({"【コーヒー】の取得結果＝1件" & vbCrLf & "【zzqx】の取得結果＝0件" & vbCrLf & "【カメラ】の取得結果＝1件" & vbCrLf}, boxes)
        ' Only the two keywords with hits add items, in keyword order, and the rewrite has already
        ' been applied to the first item.
        Assert.Equal("素材：<a href=""http://item.rakuten.co.jp/coffee-kobo/beans500/"">【特価】スペシャルティコーヒー豆 500g<br>" &
                     "<img src=""http://thumbnail.image.rakuten.co.jp/@0_mall/coffee-kobo/cabinet/beans500.jpg?_ex=128x128""></a>" &
                     "<a href=""http://item.rakuten.co.jp/camera-ya/dslr-kit/"">デジタル一眼レフカメラ レンズキット<br>" &
                     "<img src=""http://thumbnail.image.rakuten.co.jp/@0_mall/camera-ya/cabinet/dslr-kit.jpg?_ex=128x128""></a>", frm.txtSourceKiji.Text)
    End Sub

    <Fact>
    Public Sub PaidEditionButtonsShowThePromptAndRunNoSearch()
        Dim frm As frmMain = TestFiles.ShowMainForm()
        frm.txtKeyWord1.Text = "ブログ"

        For Each b As Button In {frm.btnYoutube1, frm.btnYoutube4, frm.btnRakuten1, frm.btnRakuten4, frm.btnAmazon1}
            ' Each gated button shows only the prompt, and the prompt is answered No.
            Assert.Equal({PAID_PROMPT}, ModalAnswerer.During(AddressOf b.PerformClick, DialogResult.No))
        Next

        ' The first request the server sees is this one, made after the gated clicks.
        Dim n As Integer = 1
        modBlogWork.RestApi_Get(2, "ブログ", n, "UTF-8")
        ' The wait is up to 50 × 100 ms = 5 s for the server's output reader to log the request.
        For i As Integer = 1 To 50
            If m_Server.Requests.Count > 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' Requests is filled from the output handler's thread, so it is read under the same lock.
        SyncLock m_Server.Requests
            Assert.Contains("www.rssnavi.jp", Assert.Single(m_Server.Requests))
        End SyncLock
        ' The gated clicks put nothing into the article box.
        Assert.Equal("", frm.txtEditKiji2.Text)
    End Sub

End Class
