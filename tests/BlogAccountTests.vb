''' <summary>
''' Blog account files: open, edit in the account grid, save, delete and clear rows, the sort view,
''' and the rules under them (key numbers written by g_UpdateBlogInf, the header check).
''' </summary>
<Collection("Program")>
Public Class BlogAccountTests

    ''' <summary>
    ''' Each row follows the header's eight fields: key, service, title, URL, endpoint, blog ID,
    ''' login ID and password. The key is renumbered when the file is saved.
    ''' </summary>
    Private Const FC2_ROW As String = "1,FC2,エフシー,http://fc2.example/,http://blog.fc2.com/xmlrpc.php,0,fc2-user,fc2-pass"
    Private Const LDR_ROW As String = "2,livedoor,ライブドア,http://ldr.example/,http://livedoor.blogcms.jp/atom,0,ldr-user,ldr-pass"
    Private Const SEESAA_ROW As String = "3,seesaa,シーサー,http://ss.example/,http://blog.seesaa.jp/rpc,0,ss-user,ss-pass"
    Private Const DTI_ROW As String = "4,DTI,ディーティーアイ,http://dti.example/,http://blog.dtiblog.com/xmlrpc/,0,dti-user,dti-pass"

    Private ReadOnly Property BlogFile() As String
        Get
            Return Path.Combine(TestFiles.ExeFolder, "Blog", "blog1.csv")
        End Get
    End Property

    ''' <summary>Writes blog1.csv, starts the program and shows the main window on the given page.</summary>
    Private Function StartWith(ByVal tabIndex As Integer, ByVal ParamArray rows() As String) As frmMain
        TestFiles.ResetData()
        TestFiles.WriteBlogCsv(BlogFile, rows)
        Assert.True(modBlogWork.g_ProcInit())
        Return TestFiles.ShowMainForm(tabIndex)
    End Function

    Private Shared Sub CallHandler(ByVal frm As frmMain, ByVal name As String, ByVal ParamArray args() As Object)
        ' The grid handlers are private, so they are reached by reflection, and the event
        ' arguments are passed through as they are.
        GetType(frmMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, args)
    End Sub

    Private Shared Function DataLines(ByVal filePath As String) As String()
        ' Skip(1) drops the header line so that only account rows are compared.
        Return File.ReadAllLines(filePath).Skip(1).ToArray()
    End Function

    <Fact>
    Public Sub OpenFileFillsBothBlogListsAndTheAccountGrid()
        Dim frm As frmMain = StartWith(3, FC2_ROW)
        Dim other As String = Path.Combine(TestFiles.ExeFolder, "tmp", "other", "b.csv")
        TestFiles.WriteBlogCsv(other, LDR_ROW, SEESAA_ROW)
        Try
            Using New ModalAnswerer With {.FileDialog = frm.fleOpen, .FileName = other}
                ' Opening b.csv from another folder replaces the file lists with that one name
                ' rather than adding it.
                frm.mnuBlogOpenFile.PerformClick()
            End Using

            Assert.Equal({"b.csv"}, frm.lstBlogFile.Items.Cast(Of String)().ToArray())
            Assert.Equal({"b.csv"}, frm.lstBlogFile_Toukou.Items.Cast(Of String)().ToArray())
            ' The grid shows the two accounts of b.csv plus the empty entry row.
            Assert.Equal(3, frm.gldBlogInf.RowCount)
            Assert.Equal("livedoor", frm.gldBlogInf.Rows(0).Cells(3).Value)
            ' The posting list shows each account as its service and title joined by a full-width
            ' colon.
            Assert.Equal({"livedoor：ライブドア", "seesaa：シーサー"}, frm.lstBlogInf_Toukou.Items.Cast(Of String)().ToArray())
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub ServicePickedInTheEntryRowIsSavedWithItsApiEndpoint()
        Dim frm As frmMain = StartWith(3, FC2_ROW)
        Try
            Dim grid As DataGridView = frm.gldBlogInf
            grid.Rows(1).Cells(3).Value = "livedoor"
            ' Setting a cell from code raises no CellEndEdit, so the handler is called directly.
            ' It fills the endpoint in column 6 and 0 in column 7 from the service picked.
            CallHandler(frm, "gldBlogInf_CellEndEdit", grid, New DataGridViewCellEventArgs(3, 1))

            Assert.Equal("http://livedoor.blogcms.jp/atom", grid.Rows(1).Cells(6).Value)
            Assert.Equal("0", grid.Rows(1).Cells(7).Value)
            Assert.Equal(3, grid.RowCount)

            grid.Rows(1).Cells(4).Value = "日記"
            grid.Rows(1).Cells(5).Value = "http://ldr.example/"
            grid.Rows(1).Cells(8).Value = "u"
            grid.Rows(1).Cells(9).Value = "p"
            Using New ModalAnswerer()
                frm.btnSelectUpdate.PerformClick()
            End Using

            ' Keys are renumbered on save by position, with the header counted, so FC2 goes from 1
            ' to 2 and livedoor gets 3. Grid columns 3 to 9 become the saved fields after the key.
            Assert.Equal({FC2_ROW.Replace("1,FC2", "2,FC2"), "3,livedoor,日記,http://ldr.example/,http://livedoor.blogcms.jp/atom,0,u,p"}, DataLines(BlogFile))
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub DeletedAndClearedRowsAreLeftOutOfTheSavedFile()
        Dim frm As frmMain = StartWith(3, FC2_ROW, LDR_ROW, SEESAA_ROW, DTI_ROW)
        Try
            Dim grid As DataGridView = frm.gldBlogInf
            Using New ModalAnswerer()
                ' 削除 by click on FC2, by Enter on seesaa; クリア by click on DTI.
                grid.CurrentCell = grid.Rows(0).Cells(0)
                CallHandler(frm, "gldBlogInf_CellContentClick", grid, New DataGridViewCellEventArgs(0, 0))
                grid.CurrentCell = grid.Rows(1).Cells(0)
                CallHandler(frm, "gldBlogInf_KeyDown", grid, New KeyEventArgs(Keys.Enter))
                grid.CurrentCell = grid.Rows(1).Cells(1)
                CallHandler(frm, "gldBlogInf_CellContentClick", grid, New DataGridViewCellEventArgs(1, 1))

                ' The grid still shows FC2, now at the end, and the cleared DTI row with an empty
                ' title, while seesaa is gone.
                Assert.Equal({"livedoor", "DTI", "FC2"}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(3).Value.ToString()).ToArray())
                Assert.Equal("", grid.Rows(1).Cells(4).Value.ToString())

                frm.btnSelectUpdate.PerformClick()
            End Using

            ' Only livedoor reaches the file, because deleted rows and cleared rows are both left
            ' out. As the first data line, it keeps key 2.
            Assert.Equal({LDR_ROW}, DataLines(BlogFile))
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub EnterOnADeleteButtonStaysInItsRow()
        Dim frm As frmMain = StartWith(3, FC2_ROW, LDR_ROW)
        Try
            Dim grid As DataGridView = frm.gldBlogInf
            grid.CurrentCell = grid.Rows(0).Cells(0)
            ' A key reaches the grid through OnKeyDown: the form's KeyDown asks first, then the grid
            ' handles the key itself.
            Using New ModalAnswerer With {.Answer = DialogResult.Cancel}
                ' OnKeyDown is protected, so it is called by reflection. Answering Cancel to the
                ' dialog raised on the 削除 cell must leave the current cell at row 0, column 0,
                ' with no row removed.
                GetType(DataGridView).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New KeyEventArgs(Keys.Enter)})
            End Using
            Assert.Equal({0, 0}, {grid.CurrentCell.RowIndex, grid.CurrentCell.ColumnIndex})
            Assert.Equal(3, grid.RowCount)
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub SortViewMovesUpResetsAndWritesTheNewOrder()
        Dim frm As frmMain = StartWith(4, FC2_ROW, LDR_ROW)
        Try
            Assert.Same(frm.TabBlogSort, frm.TabMain.SelectedTab)
            Assert.All(New Control() {frm.lstBlog1, frm.btnUp, frm.btnDown, frm.btnSortReset, frm.btnSortUpdate},
                       Sub(c) Assert.True(frm.TabBlogSort.Contains(c) AndAlso c.Visible, c.Name))
            Assert.Equal({"FC2：エフシー", "livedoor：ライブドア"}, frm.lstBlog1.Items.Cast(Of String)().ToArray())

            frm.lstBlog1.SelectedIndex = 1
            ' Up moves the selected account one place up, and Reset restores the order read from
            ' the file.
            frm.btnUp.PerformClick()
            Assert.Equal("livedoor：ライブドア", frm.lstBlog1.Items(0))
            frm.btnSortReset.PerformClick()
            Assert.Equal("FC2：エフシー", frm.lstBlog1.Items(0))

            frm.lstBlog1.SelectedIndex = 1
            frm.btnUp.PerformClick()
            Using New ModalAnswerer()
                frm.btnSortUpdate.PerformClick()
            End Using

            ' The saved order puts livedoor first, and keys follow the new positions, so livedoor
            ' keeps 2 and FC2 becomes 3. The account grid follows the new order too.
            Assert.Equal({LDR_ROW, FC2_ROW.Replace("1,FC2", "3,FC2")}, DataLines(BlogFile))
            Assert.Equal("livedoor", frm.gldBlogInf.Rows(0).Cells(3).Value)
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateBlogInfNumbersEachRowByItsPositionAndKeepsTheHeader()
        TestFiles.ResetData()
        Assert.True(modBlogWork.g_ProcInit())
        Try
            Dim rows As New ArrayList From {TestFiles.BLOG_HEADER, "7,FC2,a,b,c,d,e,f", "9,DTI,a,b,c,d,e,f"}
            ' g_UpdateBlogInf renumbers each data row as its index plus one, leaving the header
            ' untouched. So 7 at index 1 becomes 2, and 9 at index 2 becomes 3.
            Assert.True(modBlogWork.g_UpdateBlogInf(BlogFile, rows))

            Assert.Equal({TestFiles.BLOG_HEADER, "2,FC2,a,b,c,d,e,f", "3,DTI,a,b,c,d,e,f"}, File.ReadAllLines(BlogFile))
            ' The list passed in is changed in place as well as the file.
            Assert.Equal("2,FC2,a,b,c,d,e,f", rows(1))
        Finally
            TestFiles.CloseMainForm()
        End Try
    End Sub

    <Theory>
    <InlineData("キー,サービス元,タイトル,ＵＲＬ,エンドポイント,ブログＩＤ,ログインＩＤ,ログインパスワード", "1,FC2,a,b,c,d,e,f", "投稿ブログ情報フォーマット不正：INDEX1：キー")>
    <InlineData(TestFiles.BLOG_HEADER, "1,FC2,a,b,c,d,e", "投稿ブログ情報フォーマット数不正")>
    Public Sub BlogFileWithAWrongHeaderOrFieldCountIsRefused(ByVal header As String, ByVal row As String, ByVal message As String)
        Dim filePath As String = Path.Combine(TestFiles.ExeFolder, "tmp", "bad.csv")
        Directory.CreateDirectory(Path.GetDirectoryName(filePath))
        File.WriteAllText(filePath, header & vbCrLf & row & vbCrLf)
        ' The service list holds only FC2, the service of both test rows, so only the header or
        ' the field count can cause the refusal.
        Dim services As New Microsoft.VisualBasic.Collection
        services.Add("FC2")
        Dim blogInf As New clsBlogInf
        blogInf.InitProc(Path.Combine(TestFiles.ExeFolder, "tmp", "error.log"), services)

        Assert.False(blogInf.ReadBlogInf(filePath))
        ' The last error message is the reason, followed by the file path in parentheses.
        Assert.Equal(message & "(" & filePath & ")", blogInf.ErrInf.LastErrorMsg)
    End Sub

End Class
