''' <summary>
''' The 初期設定 and リライト設定 dialogs: OK writes Setting.ini through clsIniInf, the program uses the
''' values at once, and a fresh start reads them back.
''' </summary>
<Collection("Program")>
Public Class SettingsTests

    Private Shared ReadOnly Property IniPath() As String
        Get
            Return Path.Combine(TestFiles.ExeFolder, "Setting.ini")
        End Get
    End Property

    <Fact>
    Public Sub DefaultSettingsOkIsUsedAndReadBackAfterRestart()
        ' The OK button rewrites the shipped Setting.ini, so its bytes are saved here and written
        ' back in Finally for later tests.
        Dim saved() As Byte = File.ReadAllBytes(IniPath)
        TestFiles.ResetData()
        Dim kijiFolder As String = Path.Combine(TestFiles.ExeFolder, "tmp", "記事2")
        ' The 料理 subfolder lets the restarted main window show it as the first article folder.
        Directory.CreateDirectory(Path.Combine(kijiFolder, "料理"))
        Try
            Assert.True(modBlogWork.g_ProcInit())
            Dim dlg As dlgDefaultBKInfo = AutoBlog.My.MyProject.Forms.dlgDefaultBKInfo
            dlg.Show()
            dlg.txtKijiDefaultFolder.Text = kijiFolder
            dlg.txtKeyWord1.Text = "京都 旅行"
            dlg.txtIDRakuten.Text = "rakuDEV3"
            dlg.txtAfeIDRakuten.Text = "rakuaff-01"
            dlg.txtTimeout.Text = "150"
            dlg.txtRetry.Text = "2"
            ' An empty list means OK raised no message box.
            Assert.Empty(ModalAnswerer.During(AddressOf dlg.OK_Button.PerformClick))

            ' The search request carries the IDs straight away.
            Dim args() As Object = {4, 1, "京都", ""}
            ' Reflection writes a ByRef argument's new value back into args, so args(3) holds the
            ' built request string after the call.
            GetType(modBlogWork).GetMethod("GetRequestString", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, args)
            Assert.Contains("developerId=rakuDEV3&affiliateId=rakuaff-01&", CStr(args(3)))

            ' A restart reads them back: the article folder and the keyword box of the main window.
            Assert.True(modBlogWork.g_ProcInit())
            ' These values come from a second g_ProcInit, not from the dialog, which proves they
            ' were read back from the file.
            Assert.Equal(kijiFolder, modCom.g_clsIniInf.DefaultKijiFolderPath)
            Assert.Equal(150, modCom.g_clsIniInf.Timeout)
            Assert.Equal(2, modCom.g_clsIniInf.Retry)
            Dim main As frmMain = AutoBlog.My.MyProject.Forms.frmMain
            Try
                main.Show()
                Application.DoEvents()
                Assert.Equal("京都 旅行", main.txtKeyWord1.Text)
                Assert.Equal("料理", main.lstKijiFolder.Items(0).ToString)
            Finally
                TestFiles.CloseMainForm()
            End Try
        Finally
            File.WriteAllBytes(IniPath, saved)
        End Try
    End Sub

    <Fact>
    Public Sub RewriteSettingsOkAreAppliedAndReadBackAfterRestart()
        ' The ini file is saved and restored as in the default-settings test.
        Dim saved() As Byte = File.ReadAllBytes(IniPath)
        Try
            Assert.True(modBlogWork.g_ProcInit())
            Dim dlg As New dlgReWrite
            dlg.Show()
            ' Row 3 is labelled 都道府県 and row 1 全郡.
            Assert.Equal("石狩郡", dlg.cmb1Rep1.Items(1).ToString)
            ' The restarted dialog reads index 1 as 北海道 and index 2 as 青森県, so this pair rewrites
            ' 北海道 to 青森県.
            dlg.cmb3Rep1.SelectedIndex = 1
            dlg.cmb3Rep2.SelectedIndex = 2
            dlg.txt1Free1.Text = "札幌市"
            dlg.txt1Free2.Text = "仙台市"
            dlg.txtUrlFree1.Text = "こちら"
            dlg.txtUrlFree2.Text = "公式サイト"
            dlg.cmbUrl.SelectedIndex = 1
            dlg.chkGetKijiInf.Checked = True
            Assert.Empty(ModalAnswerer.During(AddressOf dlg.OK_Button.PerformClick))

            ' Worked example: 北海道 becomes 青森県, 札幌市 becomes 仙台市, こちら becomes the linked 公式サイト, and
            ' 石狩郡 is left as it is.
            Assert.Equal("青森県の旅行記です。仙台市と石狩郡へ。詳しくは<A HREF=""http://www.example.com/"">公式サイト</A>。",
                         modBlogWork.g_ProcKijiReWrite_VAL("北海道の旅行記です。札幌市と石狩郡へ。詳しくはこちら。"))

            ' A restart reads them back, and the dialog shows them again.
            Assert.True(modBlogWork.g_ProcInit())
            ' ReplaceTiming reads back as 1 after the dialog's OK.
            Assert.Equal(1, modCom.g_clsIniInf.ReplaceTiming)
            Dim dlg2 As New dlgReWrite
            dlg2.Show()
            Assert.Equal("北海道", dlg2.cmb3Rep1.Text)
            Assert.Equal("青森県", dlg2.cmb3Rep2.Text)
            Assert.Equal("仙台市", dlg2.txt1Free2.Text)
            Assert.Equal("公式サイト", dlg2.txtUrlFree2.Text)
            Assert.Equal("http://www.example.com/", dlg2.cmbUrl.Text)
            dlg2.Close()
        Finally
            File.WriteAllBytes(IniPath, saved)
        End Try
    End Sub

End Class
