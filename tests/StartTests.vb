''' <summary>
''' The start: settings, API.def, the blog and article folders, and the main window.
''' </summary>
<Collection("Program")>
Public Class StartTests

    <Fact>
    Public Sub ProcInitOnShippedSettingsLoadsTheMainWindowLists()
        Dim exeFolder As String = TestFiles.ExeFolder
        TestFiles.ResetData()
        TestFiles.WriteBlogCsv(Path.Combine(exeFolder, "Blog", "blog1.csv"),
                               "1,FC2,テストブログ,http://fc2-sample.blog.example/,http://blog.fc2.com/xmlrpc.php,fc2sample,fc2-user,fc2-pass")
        TestFiles.WriteArticle(Path.Combine(exeFolder, "Kiji", "旅行", "kiji1.txt"), "京都の旅", "2010/07/09 10:00:00", "本文です。")

        Assert.True(modBlogWork.g_ProcInit())

        Try
            Dim frm As frmMain = TestFiles.ShowMainForm()
            ' The single CSV row fills both the blog list and the posting tab's blog list.
            Assert.Equal(1, frm.lstBlogFile.Items.Count)
            Assert.Equal(1, frm.lstBlogFile_Toukou.Items.Count)
            Assert.Equal(1, frm.lstKijiFolder.Items.Count)
            ' Each subfolder of Kiji becomes one entry, named after the folder.
            Assert.Equal("旅行", frm.lstKijiFolder.Items(0).ToString)
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub ProcInitFailsWhenApiDefIsMissing()
        Dim apiDef As String = Path.Combine(TestFiles.ExeFolder, "API.def")
        ' API.def is moved aside, not deleted, and is moved back in Finally so later tests still
        ' start.
        File.Move(apiDef, apiDef & ".bak")
        Try
            Assert.False(modBlogWork.g_ProcInit())
            ' On failure, g_ProcInit returns False and leaves the reason in LastErrorMsg.
            Assert.StartsWith("ＡＰＩ情報定義が存在しません。", modCom.g_clsErrorMan.LastErrorMsg)
        Finally
            File.Move(apiDef & ".bak", apiDef)
        End Try
    End Sub

End Class
