''' <summary>
''' Data files in the folders that the shipped Setting.ini names, beside AutoBlog.exe.
''' </summary>
Public Module TestFiles

    Public Const BLOG_HEADER As String = "キー番号,サービス元,タイトル,ＵＲＬ,エンドポイント,ブログＩＤ,ログインＩＤ,ログインパスワード"

    Public ReadOnly Property ExeFolder() As String
        Get
            Return Path.GetDirectoryName(GetType(modBlogWork).Assembly.Location)
        End Get
    End Property

    ''' <summary>Empties the Blog, Kiji and tmp folders beside the exe (Setting.ini is left as it is).</summary>
    Public Sub ResetData()
        For Each name As String In {"Blog", "Kiji", "tmp"}
            Dim folder As String = Path.Combine(ExeFolder, name)
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
            Directory.CreateDirectory(folder)
        Next
    End Sub

    Public Sub WriteBlogCsv(ByVal filePath As String, ByVal ParamArray rows() As String)
        Directory.CreateDirectory(Path.GetDirectoryName(filePath))
        File.WriteAllText(filePath, BLOG_HEADER & vbCrLf & String.Join(vbCrLf, rows) & vbCrLf)
    End Sub

    Public Sub WriteArticle(ByVal filePath As String, ByVal title As String, ByVal postDate As String, ByVal body As String)
        Directory.CreateDirectory(Path.GetDirectoryName(filePath))
        File.WriteAllText(filePath, title & vbCrLf & postDate & vbCrLf & body & vbCrLf)
    End Sub

    ''' <summary>Shows the default main form on the given TabMain page (-1 leaves the page it opens on).</summary>
    Public Function ShowMainForm(Optional ByVal tabIndex As Integer = -1) As frmMain
        Dim frm As frmMain = AutoBlog.My.MyProject.Forms.frmMain
        frm.Show()
        If tabIndex >= 0 Then frm.TabMain.SelectedIndex = tabIndex
        System.Windows.Forms.Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Closes the default main form without its confirmation box.</summary>
    Public Sub CloseMainForm()
        Dim frm As frmMain = AutoBlog.My.MyProject.Forms.frmMain
        frm.Hide()
        frm.Dispose()
        AutoBlog.My.MyProject.Forms.frmMain = Nothing
    End Sub

End Module
