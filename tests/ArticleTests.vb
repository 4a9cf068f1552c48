''' <summary>
''' The article jobs: files, both edit tabs, the source view, the toolbar, view and preview.
''' </summary>
<Collection("Program")>
Public Class ArticleTests

    ''' <summary>
    ''' Articles are kept under Kiji beside the program, in one subfolder per category with one text
    ''' file per article. The tests read and write these files directly to check what the form did.
    ''' </summary>
    Private ReadOnly Property KijiFolder() As String
        Get
            Return Path.Combine(TestFiles.ExeFolder, "Kiji")
        End Get
    End Property

    ''' <summary>Two categories, 料理 with one article and 旅行 with two (奈良 the newer).</summary>
    Private Function OpenMain(ByVal tabIndex As Integer) As frmMain
        ' ResetData runs first so each test starts from the same files. Each article file holds
        ' the title on its first line, the date on its second and the body after that.
        TestFiles.ResetData()
        TestFiles.WriteArticle(Path.Combine(KijiFolder, "料理", "curry.txt"), "カレー", "2010/07/11 12:00:00", "玉ねぎを炒めます。" & vbCrLf & "煮込みます。")
        TestFiles.WriteArticle(Path.Combine(KijiFolder, "旅行", "kyoto.txt"), "京都の旅", "2010/07/09 10:00:00", "京都に行きました。")
        TestFiles.WriteArticle(Path.Combine(KijiFolder, "旅行", "nara.txt"), "奈良の旅", "2010/07/10 11:00:00", "奈良で鹿を見ました。")
        ' All three files were just written, so kyoto.txt is backdated. The lists put the newest
        ' write time first, so 旅行 shows 奈良の旅 before 京都の旅, as NewArticleFileIsWrittenAndListed
        ' expects.
        File.SetLastWriteTime(Path.Combine(KijiFolder, "旅行", "kyoto.txt"), New Date(2010, 7, 9))
        ' Start-up runs only after the files exist, and it must report success before the main
        ' form is shown on the requested tab.
        Assert.True(modBlogWork.g_ProcInit())
        Return TestFiles.ShowMainForm(tabIndex)
    End Function

    ''' <summary>Selects the article with the given title in the given category.</summary>
    Private Sub SelectArticle(ByVal frm As frmMain, ByVal category As String, ByVal title As String)
        ' The category goes first because the file list depends on it. A name that is not in a
        ' list gives IndexOf -1, which leaves nothing selected.
        frm.lstKijiFolder.SelectedIndex = frm.lstKijiFolder.Items.IndexOf(category)
        frm.lstKijiFile.SelectedIndex = frm.lstKijiFile.Items.IndexOf(title)
    End Sub

    Private Function ArticleLines(ByVal category As String, ByVal fileName As String) As String()
        Return File.ReadAllLines(Path.Combine(KijiFolder, category, fileName))
    End Function

    Private Sub CallHandler(ByVal frm As frmMain, ByVal handler As String, ByVal sender As Object, ByVal e As EventArgs)
        ' The handlers are private, so they are found and called by reflection. A misspelt name
        ' makes GetMethod return Nothing, and the call then fails the test with a
        ' NullReferenceException.
        GetType(frmMain).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {sender, e})
    End Sub

    <Fact>
    Public Sub NewArticleFileIsWrittenAndListed()
        Dim frm As frmMain = OpenMain(0)
        Try
            ' ModalAnswerer answers the save dialog with new1.txt. The new article gets the
            ' placeholder title and a date line, and it is listed first in 旅行 because it is the
            ' newest file.
            Using ans As New ModalAnswerer With {.FileDialog = frm.fleSave, .FileName = Path.Combine(KijiFolder, "旅行", "new1.txt")}
                frm.mnuKijiNewFile.PerformClick()
            End Using
            Dim lines() As String = ArticleLines("旅行", "new1.txt")
            Assert.Equal("記事タイトル未設定", lines(0))
            Assert.True(IsDate(lines(1)))
            Assert.Equal("旅行", frm.lstKijiFolder.Text)
            Assert.Equal({"記事タイトル未設定", "奈良の旅", "京都の旅"}, frm.lstKijiFile.Items.Cast(Of String)())
            Assert.Equal(2, frm.lstKijiFolder_Toukou.Items.Count)
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub EditAndUpdateWritesTheArticleAndKeepsItSelected()
        Dim frm As frmMain = OpenMain(0)
        Try
            ' The second category, so that a lost selection falls back to another one.
            frm.lstKijiFolder.SelectedIndex = 1
            frm.lstKijiFile.SelectedIndex = frm.lstKijiFile.Items.Count - 1
            Dim category As String = frm.lstKijiFolder.Text
            Dim title As String = frm.lstKijiFile.Text
            Dim filePath As String = g_clsKijiApi.GetKijiItem(frm(1), frm(2), ENUM_KIJIINF.KijiFileName)
            Using ans As New ModalAnswerer
                frm.btnKijiEdit.PerformClick()
                ' The edit box holds line ends as LF alone, so the stored body is compared after
                ' its CR LF pairs are folded to LF.
                Assert.Equal(g_clsKijiApi.GetKijiItem(frm(1), frm(2), ENUM_KIJIINF.Kiji).Replace(vbCrLf, vbLf), frm.txtEditKiji2.Text)
                frm.txtEditKiji2.Text = "嵐山へ。"
                frm.btnSelectUpdate.PerformClick()
                Assert.Contains("記事の更新処理を完了しました。", ans.Shown)
            End Using
            ' The index filter drops the date line, so only the title and the new body are
            ' compared.
            Assert.Equal({title, "嵐山へ。"}, File.ReadAllLines(filePath).Where(Function(l, i) i <> 1))
            Assert.Equal(category, frm.lstKijiFolder.Text)
            Assert.Equal(title, frm.lstKijiFile.Text)
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub SaveAsWritesANewArticleInTheSameCategory()
        Dim frm As frmMain = OpenMain(1)
        Try
            SelectArticle(frm, "旅行", "京都の旅")
            Using ans As New ModalAnswerer With {.FileDialog = frm.fleSave, .FileName = Path.Combine(KijiFolder, "旅行", "kyoto2.txt")}
                ' Editing from the list fills txtEditKijiTitle and txtEditKiji, and both are
                ' overwritten before btnSelectInsert saves to kyoto2.txt.
                frm.btnKijiEdit.PerformClick()
                frm.txtEditKijiTitle.Text = "京都の旅２"
                frm.txtEditKiji.Text = "金閣寺へ。"
                frm.btnSelectInsert.PerformClick()
            End Using
            ' The copy keeps the date of the article it started from rather than the time of
            ' saving, and the original file is left as it was.
            Assert.Equal({"京都の旅２", "2010/07/09 10:00:00", "金閣寺へ。"}, ArticleLines("旅行", "kyoto2.txt"))
            Assert.Equal({"京都の旅", "2010/07/09 10:00:00", "京都に行きました。"}, ArticleLines("旅行", "kyoto.txt"))
            Assert.Equal("旅行", frm.lstKijiFolder.Text)
            Assert.Equal("京都の旅２", frm.lstKijiFile.Text)
            Assert.Equal(3, frm.lstKijiFile.Items.Count)
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheFileAndTheListsFollow()
        Dim frm As frmMain = OpenMain(0)
        Try
            ' The posting tab is set to 旅行 while an article of 料理 is deleted. The check below
            ' shows that its list is still filled for 旅行, newest first.
            frm.lstKijiFolder_Toukou.SelectedIndex = frm.lstKijiFolder_Toukou.Items.IndexOf("旅行")
            SelectArticle(frm, "料理", "カレー")
            Using ans As New ModalAnswerer
                frm.btnSelectDelete.PerformClick()
                Assert.Contains("記事の削除処理を完了しました。", ans.Shown)
            End Using
            Assert.False(File.Exists(Path.Combine(KijiFolder, "料理", "curry.txt")))
            Assert.Equal(0, frm.lstKijiFile.Items.Count)
            Assert.Equal({"奈良の旅", "京都の旅"}, frm.lstKijiFile_Toukou.Items.Cast(Of String)())
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub CopyButtonsCarryTheMailArticle()
        Dim frm As frmMain = OpenMain(0)
        Try
            frm.txtEditKijiTitle2.Text = "月曜日"
            frm.txtEditKiji2.Text = "雨でした。"
            frm.btnEditKCopy2.PerformClick()
            Assert.Equal("雨でした。", Clipboard.GetText())
            frm.TabMain.SelectedIndex = 1
            Using ans As New ModalAnswerer
                ' On tab 1, btnTKCopy brings the title and body over from the tab 0 boxes, and
                ' ModalAnswerer answers any dialog it raises.
                frm.btnTKCopy.PerformClick()
            End Using
            Assert.Equal("月曜日", frm.txtEditKijiTitle.Text)
            Assert.Equal("雨でした。", frm.txtEditKiji.Text)
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub InsertAndViewUseTheSelectedArticle()
        Dim frm As frmMain = OpenMain(1)
        Try
            SelectArticle(frm, "料理", "カレー")
            frm.txtEditKiji.Text = "前後"
            ' The caret sits between 前 and 後, which is where btnKijiAdd inserts カレー's body. Its CR
            ' LF line ends, the last one included, become LF in the box, which gives 前, then the
            ' two body lines each ended by LF, then 後.
            frm.txtEditKiji.SelectionStart = 1
            Using ans As New ModalAnswerer
                frm.btnKijiAdd.PerformClick()
                frm.btnKijiView.PerformClick()
                ' btnKijiView shows the stored body as it is, with CR LF ends and a closing CR LF,
                ' in the last dialog.
                Assert.Equal("玉ねぎを炒めます。" & vbCrLf & "煮込みます。" & vbCrLf, ans.Shown.Last())
            End Using
            Assert.Equal("前玉ねぎを炒めます。" & vbLf & "煮込みます。" & vbLf & "後", frm.txtEditKiji.Text)
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub BreakAndLinkButtonsMarkUpTheBlogArticle()
        Dim frm As frmMain = OpenMain(1)
        Try
            frm.txtEditKiji.Text = "http://kyoto.example/ を見て" & vbLf & "次"
            ' The break button adds <br> before each line end and leaves the last line, which has
            ' no line end, untouched. The link button then wraps the URL, which ends at the
            ' following space, in an anchor.
            frm.btnEditKijiKaigyo.PerformClick()
            frm.btnEditKijiLink1.PerformClick()
            Assert.Equal("<a href=""http://kyoto.example/"">http://kyoto.example/</a> を見て<br>" & vbLf & "次", frm.txtEditKiji.Text)
            ' A URL at a line's end stops there, whatever spaces come later.
            frm.txtEditKiji.Text = "http://nara.example/" & vbLf & "鹿 と寺"
            frm.btnEditKijiLink1.PerformClick()
            Assert.Equal("<a href=""http://nara.example/"">http://nara.example/</a>" & vbLf & "鹿 と寺", frm.txtEditKiji.Text)
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub LoadedArticleTakesBreaksAtItsLineEnds()
        Dim frm As frmMain = OpenMain(1)
        Try
            SelectArticle(frm, "料理", "カレー")
            Using ans As New ModalAnswerer
                frm.btnKijiEdit.PerformClick()
                frm.btnEditKijiKaigyo.PerformClick()
                ' A loaded body ends every line with a line end, the last line included, so both
                ' lines get <br>. Skip(2) passes over the title and date lines.
                frm.btnSelectUpdate.PerformClick()
            End Using
            Assert.Equal({"玉ねぎを炒めます。<br>", "煮込みます。<br>"}, ArticleLines("料理", "curry.txt").Skip(2).Take(2))
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub ToolbarTagsTheSelectionAndReplaces()
        Dim frm As frmMain = OpenMain(1)
        Try
            ' A click on a toolbar button reaches the program as ToolStrip2's ItemClicked.
            Dim click = Sub(item As ToolStripItem) CallHandler(frm, "ToolStrip2_ItemClicked", frm.ToolStrip2, New ToolStripItemClickedEventArgs(item))
            frm.txtEditKiji.Text = "京都と京都"
            click(frm.btnBold)
            Assert.Equal("京都と京都", frm.txtEditKiji.Text)
            frm.txtEditKiji.Select(0, 2)
            frm.cmbFontColor.SelectedIndex = 1
            ' The colour at index 1 is written as #FF0000 around the two selected characters.
            click(frm.btnFontColor)
            Assert.Equal("<FONT COLOR=#FF0000>京都</FONT>と京都", frm.txtEditKiji.Text)
            Assert.NotEqual(0, frm.txtReplace1.Width)
            frm.txtReplace1.Text = "京都"
            frm.txtReplace2.Text = "奈良"
            ' The selection is the last three characters, と京都, and only the 京都 inside it is
            ' replaced. btnAllReplace then also changes the 京都 still inside the FONT tag.
            frm.txtEditKiji.Select(frm.txtEditKiji.Text.Length - 3, 3)
            click(frm.btnReplace)
            Assert.Equal("<FONT COLOR=#FF0000>京都</FONT>と奈良", frm.txtEditKiji.Text)
            click(frm.btnAllReplace)
            Assert.Equal("<FONT COLOR=#FF0000>奈良</FONT>と奈良", frm.txtEditKiji.Text)
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub ContextMenuCutsPastesAndUndoes()
        Dim frm As frmMain = OpenMain(0)
        Try
            frm.txtEditKiji2.Text = "雨でした。"
            ' Select all followed by cut empties the box. Two pastes give the text twice, and one
            ' undo takes back only the second paste.
            frm.contextSelectAll.PerformClick()
            frm.contextCat.PerformClick()
            Assert.Equal("", frm.txtEditKiji2.Text)
            frm.contextPaste.PerformClick()
            frm.contextPaste.PerformClick()
            Assert.Equal("雨でした。雨でした。", frm.txtEditKiji2.Text)
            frm.contextUndo.PerformClick()
            Assert.Equal("雨でした。", frm.txtEditKiji2.Text)
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub ClickedLinkStartsTheBrowser()
        Dim log As String = Path.Combine(TestFiles.ExeFolder, "tmp", "IExplore.log")
        ' The stubs/bin folder four levels above the program folder is put first on PATH. The link
        ' is then expected to start the program found there, which writes the URL it received to
        ' the file named by IEXPLORE_LOG.
        Dim stubs As String = Path.GetFullPath(Path.Combine(TestFiles.ExeFolder, "..", "..", "..", "..", "stubs", "bin"))
        Dim frm As frmMain = OpenMain(0)
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        Try
            Environment.SetEnvironmentVariable("PATH", stubs & ":" & oldPath)
            Environment.SetEnvironmentVariable("IEXPLORE_LOG", log)
            CallHandler(frm, "txtEditKiji2_LinkClicked", frm.txtEditKiji2, New LinkClickedEventArgs("http://kyoto.example/"))
            Dim waited As Integer = 0
            ' The browser may be started as a separate process, so the log can appear after the
            ' handler returns. The loop waits at most 100 times 50 ms, about 5 seconds, and a log
            ' still missing after that makes ReadAllLines fail the test.
            While Not File.Exists(log) AndAlso waited < 100
                Threading.Thread.Sleep(50)
                waited += 1
            End While
            Assert.Equal({"http://kyoto.example/"}, File.ReadAllLines(log))
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
            Environment.SetEnvironmentVariable("IEXPLORE_LOG", Nothing)
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub PreviewWritesTheArticleHtmlAndOpensOnIt()
        Dim frm As frmMain = OpenMain(1)
        Try
            frm.txtEditKiji.Text = "<b>京都</b>"
            Using ans As New ModalAnswerer
                frm.btnSelectPreview.PerformClick()
                ' Single requires exactly one dialog during the preview, and that dialog names
                ' tmp\Preview.html under the program folder.
                Assert.Equal(Path.Combine(TestFiles.ExeFolder, "tmp") & "\Preview.html", ans.Shown.Single())
            End Using
            Assert.Equal({"<html><b>京都</b></html>"}, File.ReadAllLines(Path.Combine(TestFiles.ExeFolder, "tmp", "Preview.html")))
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub SourceViewButtonsWorkOnTheSelectedArticle()
        Dim frm As frmMain = OpenMain(5)
        Try
            SelectArticle(frm, "旅行", "京都の旅")
            Using ans As New ModalAnswerer
                frm.btnKijiEdit.PerformClick()
                ' Editing from the list switches to tab 1, so the test returns to the source tab
                ' before fetching the article there.
                Assert.Equal(1, frm.TabMain.SelectedIndex)
                frm.TabMain.SelectedIndex = 5
                frm.btnGetEditKiji.PerformClick()
                Assert.Equal({"京都の旅", "2010/07/09 10:00:00"}, {frm.txtSourceKijiTitle.Text, frm.txtSourceKijiDate.Text})
                frm.txtSourceKiji.Text = "京都に行きました。" & vbLf & "嵐山"
                frm.btnSourceKijiKaigyo.PerformClick()
                frm.btnSourceKijiUpdate.PerformClick()
                Assert.Contains("記事の更新処理を完了しました。", ans.Shown)
                frm.btnSourcePreview.PerformClick()
            End Using
            ' The source update keeps the title and date. The break button marked only the first
            ' line, because 嵐山 has no line end.
            Assert.Equal({"京都の旅", "2010/07/09 10:00:00", "京都に行きました。<br>", "嵐山"}, ArticleLines("旅行", "kyoto.txt"))
            ' ReadAllLines splits the preview at the LF inside the body, which gives two lines
            ' that carry the <html> tags.
            Assert.Equal({"<html>京都に行きました。<br>", "嵐山</html>"}, File.ReadAllLines(Path.Combine(TestFiles.ExeFolder, "tmp", "Preview.html")))
            frm.btnClear.PerformClick()
            Assert.Equal("", frm.txtSourceKiji.Text)
            ' Enter in the source box puts a line break tag at the caret.
            frm.txtSourceKiji.Text = "嵐山"
            frm.txtSourceKiji.SelectionStart = 2
            ' The caret is after 嵐山, at offset 2, so the break tag lands at the end.
            CallHandler(frm, "txtSourceKiji_KeyDown", frm.txtSourceKiji, New KeyEventArgs(Keys.Enter))
            Assert.Equal("嵐山<br>", frm.txtSourceKiji.Text)
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub PreviewThatCannotBeWrittenSaysSo()
        Dim frm As frmMain = OpenMain(5)
        Try
            ' Deleting tmp makes the preview file impossible to write, and the single dialog shown
            ' must mention tmp.
            Directory.Delete(Path.Combine(TestFiles.ExeFolder, "tmp"), True)
            frm.txtSourceKiji.Text = "京都"
            Assert.Contains("tmp", ModalAnswerer.During(AddressOf frm.btnSourcePreview.PerformClick).Single())
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub SourceViewRewritesWithTheSettingsAndLinks()
        Dim frm As frmMain = OpenMain(5)
        Try
            ' A pattern and its replacement are stored in the settings that the rewrite button
            ' applies. ([亜-熙])です catches 京です, and $1だ turns it into 京だ.
            g_clsIniInf.SetReplaceInf("([亜-熙])です", "text", 1, 1)
            g_clsIniInf.SetReplaceInf("$1だ", "text", 1, 2)
            frm.txtSourceKiji.Text = "古都は京です。http://kyoto.example/"
            frm.btnSourceKijiReWrite.PerformClick()
            frm.btnSourceKijiLink2.PerformClick()
            Assert.Equal("古都は京だ。<a href=""http://kyoto.example/"" target=""_blank"">http://kyoto.example/</a>", frm.txtSourceKiji.Text)
            frm.txtSourceKiji.Text = "http://nara.example/" & vbLf & "鹿 と寺"
            frm.btnSourceKijiLink2.PerformClick()
            Assert.Equal("<a href=""http://nara.example/"" target=""_blank"">http://nara.example/</a>" & vbLf & "鹿 と寺", frm.txtSourceKiji.Text)
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub ArticleFilesAreReadNewestFirstWithTheirOwnNames()
        TestFiles.ResetData()
        Assert.True(modBlogWork.g_ProcInit())
        Dim folder As String = Path.Combine(KijiFolder, "旅行")
        Directory.CreateDirectory(folder)
        For Each name As String In {"a.txt", "b.txt"}
            ' Each file is created empty, and then g_UpdateKijiInf writes the title, date and body
            ' into it. Both files share one date, so only their write times order them.
            File.WriteAllText(Path.Combine(folder, name), "")
            Assert.True(g_UpdateKijiInf(Path.Combine(folder, name), "本文" & name & vbCrLf & "二行目", "題" & name, "2010/07/09 10:00:00"))
        Next
        File.WriteAllText(Path.Combine(folder, "memo.txt"), "一行だけ")
        ' Write times are set after all writing, so b is the newest, memo.txt is in between and a
        ' is the oldest. memo.txt has only one line and is not an article, so b lands at index 0
        ' and a at index 1.
        File.SetLastWriteTime(Path.Combine(folder, "a.txt"), New Date(2010, 1, 1))
        File.SetLastWriteTime(Path.Combine(folder, "memo.txt"), New Date(2010, 1, 2))
        File.SetLastWriteTime(Path.Combine(folder, "b.txt"), New Date(2010, 1, 3))
        Dim kiji As New clsKijiInf()
        Assert.True(kiji.ReadKijiInf(folder))
        Assert.Equal(2, kiji.ItemCount)
        ' Column 0 is the body with a closing CR LF added, column 1 the title, column 2 the date
        ' and column 3 the full file path.
        Assert.Equal({"題b.txt", "2010/07/09 10:00:00", "本文b.txt" & vbCrLf & "二行目" & vbCrLf, Path.Combine(folder, "b.txt")},
                     {kiji(0, 1), kiji(0, 2), kiji(0, 0), kiji(0, 3)})
        Assert.Equal({"題a.txt", Path.Combine(folder, "a.txt")}, {kiji(1, 1), kiji(1, 3)})
        ' The one-line file picked alone gives no article, and no file name for the next one to take.
        Assert.True(kiji.ReadKijiInf_File(folder, Path.Combine(folder, "memo.txt")))
        kiji.Add(Path.Combine(folder, "c.txt"), "本文", "題", "2010/07/09 10:00:00")
        Assert.Equal(Path.Combine(folder, "c.txt"), kiji(0, 3))
    End Sub

    <Fact>
    Public Sub FileHelpersKeepWhatTheyRead()
        Dim folder As String = Path.Combine(TestFiles.ExeFolder, "tmp")
        Directory.CreateDirectory(folder)
        Dim plain As String = Path.Combine(folder, "plain.txt")
        ' Shift_JIS "京都", a CR LF and a second line: not UTF-8 text.
        Dim bytes() As Byte = {&H8B, &H9E, &H93, &H73, &HD, &HA, &H61}
        File.WriteAllBytes(plain, bytes)
        Dim encryption As New clsEncryption
        ' Encoding and then decoding through a second file must give back every byte, CR LF
        ' included.
        encryption.Encode(plain, plain & ".enc")
        encryption.Decode(plain & ".enc", plain & ".dec")
        Assert.Equal(bytes, File.ReadAllBytes(plain & ".dec"))

        Dim fileMan As New clsFileMan
        ' ReadFIle splits the bytes at the CR LF into two records, and ReadRecord counts from 0,
        ' so record 1 is the second line.
        Assert.True(fileMan.ReadFIle(plain, New ArrayList))
        Assert.Equal(2, fileMan.GetLength())
        Assert.Equal("a", fileMan.ReadRecord(1))
    End Sub

    <Fact>
    Public Sub RewriteKeepsTheKanjiOfTheGroupForms()
        Assert.Equal("古都は京だ。", ReplaceSeiki_ReWrite("古都は京です。", "([亜-熙])です", "$1だ"))
        ' With only one group, $2 leaves nothing behind in the result, so 東京 is kept whole.
        Assert.Equal("あれは東京だ", ReplaceSeiki_ReWrite("あれは東京です", "([亜-熙][亜-熙])です", "$1$2だ"))
        ' The negated class takes は into the group along with 京, so both come back in the result.
        Assert.Equal("これは京だ", ReplaceSeiki_ReWrite("これは京です", "([^亜-熙][亜-熙])です", "$1だ"))
        Assert.Equal("かなです", ReplaceSeiki_ReWrite("かなです", "([亜-熙])です", "$1だ"))
        ' An empty pattern returns the text unchanged, whereas Regex.Replace with an empty pattern
        ' would insert x at every position.
        Assert.Equal("abc", ReplaceSeiki_ReWrite("abc", "", "x"))
    End Sub

End Class
