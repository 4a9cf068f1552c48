' Drives the blog settings tabs of the main form. It reloads and reselects the blog and article
' file lists, builds and fills the editable blog account grid, and fills the blog order list.
' SetDataTable builds m_DataTable and the grid's columns once; SetDataGrid then refills that table
' from g_clsBLogAPI for a chosen blog file, binds it, and always ends it with a blank row added by
' DataGrid_NewRow. The grid handlers share gldBlogInf.Tag as a flag: while it holds "no" they
' return at once, so cell writes made inside one handler do not start another pass. The order tab
' is reloaded from g_clsBLogAPI each time it gets focus.
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "変数定義"

#End Region

#Region "ブログ"

    ''' <summary>
    ''' Reloads blog info from the folder holding strFilePath, refills both blog file lists, then
    ''' selects the entry whose text equals the file's name. For "C:\blog\main.txt" the folder
    ''' "C:\blog" is read and "main.txt" is searched for. If reading fails, the error is shown and
    ''' the lists are left untouched. If no entry matches, nothing is selected here.
    ''' </summary>
    Private Sub ReDrawBlogList(ByVal strFilePath As String)

        Try

            '--------------------------------------------------
            '   ブログファイルを読み直す
            '--------------------------------------------------
            Dim strPath As String

            strPath = Path.GetDirectoryName(strFilePath)

            ' ReadBlogInf reports failure by returning False; its last message is shown before
            ' leaving, so the list boxes are not refilled.
            If (g_clsBLogAPI.ReadBlogInf(strPath) = False) Then
                Call MessageBox.Show(g_clsBLogAPI.ErrInf.LastErrorMsg _
                    , "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Exit Sub

            End If

            '--- コンボボックスの再読み込み
            Call SetBlogFileList(lstBlogFile_Toukou)
            ' Both the posting tab's list and this tab's list are refilled, but only lstBlogFile
            ' gets the selection below.
            Call SetBlogFileList(lstBlogFile)

            '--------------------------------------------------
            '   該当ブログファイルを選択する
            '--------------------------------------------------
            Dim strFile As String
            Dim cntItems As ListBox.ObjectCollection
            Dim i As Integer

            strFile = Path.GetFileName(strFilePath)

            cntItems = Me.lstBlogFile.Items
            ' Items are matched by their displayed text, so an entry must show the bare file name
            ' for the match to succeed; the first match wins.
            For i = 0 To cntItems.Count - 1
                If cntItems.Item(i).ToString() = strFile Then

                    '--- ブログファイル名
                    Me.lstBlogFile.SelectedIndex = i

                    Exit Sub
                End If
            Next

        Catch ex As Exception
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Refills both article folder lists and selects the folder named by the last part of
    ''' strFilePath's directory. It then selects the article whose file name equals strFilePath's
    ''' file name.
    ''' </summary>
    Private Sub ReDrawKijiList(ByVal strFilePath As String)

        Try

            '--------------------------------------------------
            '   該当フォルダーを選択する
            '--------------------------------------------------

            Dim strChkFolder() As String
            Dim strFolder As String
            Dim cntItems As ListBox.ObjectCollection
            Dim i As Integer

            strFolder = Path.GetDirectoryName(strFilePath)

            ' The last path part is the folder name. For "C:\work\travel\a.txt" or
            ' "/data/travel/a.txt" it is "travel", and folder items are compared against this bare name.
            strChkFolder = strFolder.Split(New Char() {"\"c, "/"c})

            '--- 該当ファイル用
            Dim strFile As String
            strFile = Path.GetFileName(strFilePath)

            ' The lists are refilled before searching, so entries added since the last fill can be
            ' found.
            Call SetKijiFileList(Me.lstKijiFolder_Toukou)
            Call SetKijiFileList(Me.lstKijiFolder)

            '--------------------------------------------------
            '   該当記事フォルダーを選択する
            '--------------------------------------------------

            cntItems = lstKijiFolder.Items
            ' Stops at the first folder whose text matches; when none matches, the folder
            ' selection is not changed here.
            For i = 0 To cntItems.Count - 1
                If cntItems.Item(i).ToString() = strChkFolder(strChkFolder.Length - 1) Then

                    Me.lstKijiFolder.SelectedIndex = i

                    Exit For
                End If
            Next

            '--------------------------------------------------
            '   該当記事ファイルを選択する
            '--------------------------------------------------
            Dim cnt As Integer
            Dim strF As String

            ' Searches the article files of m_KijiFileIndex as it stands after the folder
            ' selection above, comparing file names only, not full paths. Position cnt is used
            ' directly as the lstKijiFile index, so that list must hold the files in the same
            ' order as g_clsKijiApi.
            For cnt = 0 To g_clsKijiApi.GetKijiFileCount(m_KijiFileIndex) - 1

                strF = Path.GetFileName(g_clsKijiApi.GetKijiItem(m_KijiFileIndex, cnt, ENUM_KIJIINF.KijiFileName))

                If strF = strFile Then

                    Me.lstKijiFile.SelectedIndex = cnt

                    Exit For
                End If
            Next

        Catch ex As Exception
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' SetDataGrid logs its own errors before rethrowing, and this caller drops them, so the tab
    ''' opens without any message and with whatever the grid held.
    ''' </summary>
    Private Sub InitBlogInfTab(ByVal index As Integer)

        Try


            Call SetDataGrid(index)

        Catch ex As Exception


        End Try

    End Sub

    ''' <summary>
    ''' Creates m_DataSet and m_DataTable and adds the grid's columns in a fixed order: Delete and
    ''' Clear buttons, the hidden key, the service combo, then title, URL, endpoint, blog ID, login
    ''' ID and password. ENUM_DATAGRID_BLOGINF values are used as column positions elsewhere, so
    ''' this order must match them. Each call adds another full set of grid columns, so it must run
    ''' only once, and before SetDataGrid, which uses m_DataTable.
    ''' </summary>
    Private Sub SetDataTable()

        '--- グリッドコントロール用主キーカラム名称
        Const C_KEY_ID = "colKey"

        '--- グリッドコントロール用カラム名称
        Const C_BLOG_ID = "colBlogID"

        '--- グリッドコントロール用カラム名称
        Const C_SERVICE = "colService"

        '--- グリッドコントロール用カラム名称
        Const C_TITLE = "colTitle"

        '--- グリッドコントロール用カラム名称
        Const C_URL = "colUrl"

        '--- グリッドコントロール用カラム名称
        Const C_ENDPOINT = "colEndPoint"

        '--- グリッドコントロール用カラム名称
        Const C_LOGINID = "colLoginID"

        '--- グリッドコントロール用カラム名称
        Const C_PASSWD = "colLoginPass"

        Try

            '---
            '--- データセット/データテーブルの生成
            '---
            m_DataSet = New DataSet("投稿ブログ情報")  '--- データセットの生成
            m_DataTable = m_DataSet.Tables.Add("BlogInf")   '--- データテーブル生成

            With m_DataTable
                '----------------------------------------------
                '--- データテーブルにカラムを追加
                '----------------------------------------------
                '--- グリッドコントロール用 'DELETE'
                Dim cnDelete As New DataGridViewButtonColumn()
                With cnDelete
                    .DataPropertyName = DATAGRID_COL_DELETE
                    .HeaderText = "削除"
                    .MinimumWidth = 40
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    ' DELETE ボタンとして表示
                    .UseColumnTextForButtonValue = True
                    ' 「削除」という文字をボタンに表示する
                    .Text = "削除"
                    ' ヘッダセルのソート機能を使用不能にする
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
                gldBlogInf.Columns.Add(cnDelete)

                '--- グリッドコントロール用 'CLEAR'
                Dim cnClear As New DataGridViewButtonColumn()
                With cnClear
                    .DataPropertyName = DATAGRID_COL_CLEAR
                    .HeaderText = "クリア"
                    .MinimumWidth = 60
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    ' CLEAR ボタンとして表示
                    .UseColumnTextForButtonValue = True
                    ' 「クリア」という文字をボタンに表示する
                    .Text = "クリア"
                    ' ヘッダセルのソート機能を使用不能にする
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
                gldBlogInf.Columns.Add(cnClear)

                '--- グリッドコントロール用 主キー列
                .Columns.Add(C_KEY_ID, System.Type.GetType("System.Int32"))
                Dim cnKey As New DataGridViewTextBoxColumn()
                With cnKey
                    .DataPropertyName = C_KEY_ID
                    .HeaderText = "キー値"
                    ' Width をカラムの幅に合わせる
                    .MinimumWidth = 60
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    ' ヘッダセルのソート機能を使用不能にする
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    ' The key is kept in each bound row but never shown.
                    .Visible = False
                End With
                gldBlogInf.Columns.Add(cnKey)

                '--- グリッドコントロール用 サービス名列
                .Columns.Add(C_SERVICE, System.Type.GetType("System.String"))

                '------------------------------------------------------------------------
                '   サービス名一覧を表にバインドする
                '------------------------------------------------------------------------

                Dim dtService As New DataTable("ServiceTable")

                dtService.Columns.Add("Display", Type.GetType("System.String")) ' 表示値
                dtService.Columns.Add("Value", Type.GetType("System.String"))   ' 実際の値

                Dim cnt As Integer
                Dim strService As String
                ' Service names are read 1-based from g_clsIniInf, so cnt 0 to ServiceNameCount-1
                ' maps to items 1 to ServiceNameCount; with three names, items 1, 2 and 3 are
                ' read.
                For cnt = 0 To g_clsIniInf.ServiceNameCount - 1

                    '--- サービス名取得
                    strService = g_clsIniInf(cnt + 1)

                    dtService.Rows.Add(New Object() {strService, strService})
                Next

                Dim cnServicecmbo As New DataGridViewComboBoxColumn()

                With cnServicecmbo
                    '--- サービス一覧を設定
                    .DataSource = dtService
                    .ValueMember = "Value"
                    .DisplayMember = "Display"

                    .DataPropertyName = C_SERVICE
                    .HeaderText = "サービス名"
                    ' Width をカラムの幅に合わせる
                    .MinimumWidth = 100
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    ' ヘッダセルのソート機能を使用不能にする
                    .SortMode = DataGridViewColumnSortMode.NotSortable

                End With
                gldBlogInf.Columns.Add(cnServicecmbo)

                '--- グリッドコントロール用 通常テキスト列
                .Columns.Add(C_TITLE, System.Type.GetType("System.String"))
                Dim cnTitle As New DataGridViewTextBoxColumn()
                With cnTitle
                    .DataPropertyName = C_TITLE
                    .HeaderText = "ブログタイトル"
                    ' Width をカラムの幅に合わせる
                    .MinimumWidth = 140
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    ' ヘッダセルのソート機能を使用不能にする
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
                gldBlogInf.Columns.Add(cnTitle)

                '--- グリッドコントロール用 通常テキスト列
                .Columns.Add(C_URL, System.Type.GetType("System.String"))
                Dim cnUrl As New DataGridViewTextBoxColumn()
                With cnUrl
                    .DataPropertyName = C_URL
                    .HeaderText = "ＵＲＬ"
                    ' Width をカラムの幅に合わせる
                    .MinimumWidth = 60
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    ' ヘッダセルのソート機能を使用不能にする
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
                gldBlogInf.Columns.Add(cnUrl)

                '--- グリッドコントロール用 通常テキスト列
                .Columns.Add(C_ENDPOINT, System.Type.GetType("System.String"))
                Dim cnEndPoint As New DataGridViewTextBoxColumn()
                With cnEndPoint
                    .DataPropertyName = C_ENDPOINT
                    .HeaderText = "エンドポイント"
                    ' Width をカラムの幅に合わせる
                    .MinimumWidth = 140
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    ' ヘッダセルのソート機能を使用不能にする
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
                gldBlogInf.Columns.Add(cnEndPoint)

                '--- グリッドコントロール用 通常テキスト列
                .Columns.Add(C_BLOG_ID, System.Type.GetType("System.String"))
                Dim cnBlogID As New DataGridViewTextBoxColumn()
                With cnBlogID
                    .DataPropertyName = C_BLOG_ID
                    .HeaderText = "ブログＩＤ"
                    ' Width をカラムの幅に合わせる
                    .MinimumWidth = 100
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    ' ヘッダセルのソート機能を使用不能にする
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
                gldBlogInf.Columns.Add(cnBlogID)

                '--- グリッドコントロール用 通常テキスト列
                .Columns.Add(C_LOGINID, System.Type.GetType("System.String"))
                Dim cnLoginID As New DataGridViewTextBoxColumn()
                With cnLoginID
                    .DataPropertyName = C_LOGINID
                    .HeaderText = "ログインＩＤ"
                    ' Width をカラムの幅に合わせる
                    .MinimumWidth = 120
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    ' ヘッダセルのソート機能を使用不能にする
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
                gldBlogInf.Columns.Add(cnLoginID)

                '--- グリッドコントロール用 通常テキスト列
                .Columns.Add(C_PASSWD, System.Type.GetType("System.String"))
                Dim cnPass As New DataGridViewTextBoxColumn()
                With cnPass
                    .DataPropertyName = C_PASSWD
                    .HeaderText = "ログインパスワード"
                    ' Width をカラムの幅に合わせる
                    .MinimumWidth = 180
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    ' ヘッダセルのソート機能を使用不能にする
                    .SortMode = DataGridViewColumnSortMode.NotSortable

                End With
                gldBlogInf.Columns.Add(cnPass)

            End With

        Catch ex As Exception
            '---
            '--- 処理済み例外の詰め替えスロー
            '---
            '--- スロー
            With MethodBase.GetCurrentMethod()
                ' Appends one line to the error log: the current time, the declaring type name
                ' padded to at least 10 characters, a dash, the method name padded to at least 20,
                ' and the message. "SetDataTable" (12 characters) gets 8 trailing spaces, and
                ' longer names are not cut. The exception is then rethrown to the caller.
                Call g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                    Now.ToString() & " " & _
                    .DeclaringType.FullName.ToString().PadRight(10) & "-" & _
                    .Name.ToString().PadRight(20) & ": " & _
                    ex.Message.ToString())
            End With
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Clears m_DataTable, adds one row per blog entry of blog file index, appends a blank row and
    ''' binds the table to the grid. Entries are read from position 1 to GetBLogInfCount(index)-1,
    ''' so position 0 is never shown. A count of 1 or less gives only the blank row.
    ''' </summary>
    Private Sub SetDataGrid(ByVal index As Integer)

        Try

            Dim row As DataRow
            Dim i As Integer

            With g_clsBLogAPI

                '--- 項目を全て消去

                m_DataTable.Clear()


                '--------------------------------------------------
                '   表にデータを設定
                '--------------------------------------------------

                '--- FORを使ってDataRowを設定します。

                For i = 1 To g_clsBLogAPI.GetBLogInfCount(index) - 1

                    '--- データ行生成
                    row = m_DataTable.NewRow()

                    ' CInt requires the stored key to be numeric text. A non-numeric key throws,
                    ' which is logged and rethrown below, leaving the table holding only the rows
                    ' added so far.
                    row(DATAGRID_COL_KEY) = CInt(g_clsBLogAPI.GetBlogItem(index, i, ENUM_BLOGINF.keycode))
                    row(DATAGRID_COL_SERVICE) = g_clsBLogAPI.GetBlogItem(index, i, ENUM_BLOGINF.Service)
                    row(DATAGRID_COL_TITLE) = g_clsBLogAPI.GetBlogItem(index, i, ENUM_BLOGINF.Title)
                    row(DATAGRID_COL_URL) = g_clsBLogAPI.GetBlogItem(index, i, ENUM_BLOGINF.url)
                    row(DATAGRID_COL_ENDPOINT) = g_clsBLogAPI.GetBlogItem(index, i, ENUM_BLOGINF.endpoint)
                    row(DATAGRID_COL_BLOGID) = g_clsBLogAPI.GetBlogItem(index, i, ENUM_BLOGINF.blogID)
                    row(DATAGRID_COL_LOGINID) = g_clsBLogAPI.GetBlogItem(index, i, ENUM_BLOGINF.LoginID)
                    row(DATAGRID_COL_LOGINPASS) = g_clsBLogAPI.GetBlogItem(index, i, ENUM_BLOGINF.LoginPass)

                    '--- DataRow をテーブルに追加します。
                    m_DataTable.Rows.Add(row)
                Next

                ' The trailing blank row is where new entries are typed; CellEndEdit adds another
                ' one once that row gets data.
                Call DataGrid_NewRow()

            End With
            ' Binding happens after the rows are in place, and the bound grid follows later row
            ' changes made to m_DataTable.
            Me.gldBlogInf.DataSource = m_DataTable

        Catch ex As Exception
            '---
            '--- 処理済み例外の詰め替えスロー
            '---
            '--- スロー
            With MethodBase.GetCurrentMethod()
                Call g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                    Now.ToString() & " " & _
                    .DeclaringType.FullName.ToString().PadRight(10) & "-" & _
                    .Name.ToString().PadRight(20) & ": " & _
                    ex.Message.ToString())
            End With
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Adds an empty row whose service is preset to the first configured service, so the combo cell
    ''' starts with a value from its list. The other fields stay DBNull, whose ToString gives an
    ''' empty string, so CheckNoDataRow treats them as empty.
    ''' </summary>
    Private Sub DataGrid_NewRow()
        Dim Row As DataRow

        Row = m_DataTable.NewRow()
        Row(DATAGRID_COL_SERVICE) = g_clsIniInf(1)

        m_DataTable.Rows.Add(Row)
    End Sub

    ''' <summary>
    ''' Blanks the six text fields of row intRow through the grid cells, which write back to the
    ''' bound row; the key and service are kept. The enum values serve as column positions, so they
    ''' must follow the order in which SetDataTable adds columns.
    ''' </summary>
    Private Sub DataGrid_Clear(ByVal intRow As Integer)

        Dim cell As DataGridViewCellCollection

        cell = Me.gldBlogInf.Rows.Item(intRow).Cells

        cell.Item(ENUM_DATAGRID_BLOGINF.Title).Value = ""
        cell.Item(ENUM_DATAGRID_BLOGINF.url).Value = ""
        cell.Item(ENUM_DATAGRID_BLOGINF.endpoint).Value = ""
        cell.Item(ENUM_DATAGRID_BLOGINF.blogID).Value = ""
        cell.Item(ENUM_DATAGRID_BLOGINF.LoginID).Value = ""
        cell.Item(ENUM_DATAGRID_BLOGINF.LoginPass).Value = ""

    End Sub

    ''' <summary>
    ''' Returns True only when title, URL, endpoint, blog ID, login ID and password all read as
    ''' empty text; the first non-empty field leaves ret False. A cell whose Value is Nothing makes
    ''' ToString throw, which is caught here, so such a row also counts as not empty.
    ''' </summary>
    Private Function CheckNoDataRow(ByRef iRow As Integer) As Boolean

        Dim ret As Boolean
        ret = False

        Try
            Dim row As DataGridViewRow

            row = Me.gldBlogInf.Rows.Item(iRow)

            If row.Cells.Item(ENUM_DATAGRID_BLOGINF.Title).Value.ToString() <> "" Then Exit Try
            If row.Cells.Item(ENUM_DATAGRID_BLOGINF.url).Value.ToString() <> "" Then Exit Try
            If row.Cells.Item(ENUM_DATAGRID_BLOGINF.endpoint).Value.ToString() <> "" Then Exit Try
            If row.Cells.Item(ENUM_DATAGRID_BLOGINF.blogID).Value.ToString() <> "" Then Exit Try
            If row.Cells.Item(ENUM_DATAGRID_BLOGINF.LoginID).Value.ToString() <> "" Then Exit Try
            If row.Cells.Item(ENUM_DATAGRID_BLOGINF.LoginPass).Value.ToString() <> "" Then Exit Try

            ret = True

        Catch ex As Exception

        End Try

        CheckNoDataRow = ret

    End Function

    ''' <summary>
    ''' Runs the update or insert save with the whole form disabled and a wait cursor. Finally
    ''' restores both even when the save throws, and the exception itself is dropped.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlogInfUpdate.Click, btnBlogInfInsert.Click
        Dim btn As Button

        btn = CType(sender, Button)

        Me.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        Try

            Select Case btn.Name
                Case Is = "btnNewBlogFile"
                    Call SaveFile_Blog()
                Case Is = "btnBlogInfUpdate"
                    ' With a blog file selected, the current file is updated in place; with none,
                    ' the same path as Insert is taken.
                    If Me.lstBlogFile.Text <> "" Then
                        Call BlogUpdate(g_clsBLogAPI(m_BlogFileIndex))
                    Else
                        Call SaveFile_Blog2()
                    End If
                Case Is = "btnBlogInfInsert"
                    Call SaveFile_Blog2()
            End Select

        Catch ex As Exception

        Finally
            Me.Enabled = True
            Cursor.Current = Cursors.Default

        End Try

        ' Focus is set only after Finally has re-enabled the form, since a control on a disabled
        ' form cannot take focus.
        btn.Focus()

    End Sub

    ''' <summary>
    ''' Runs after a cell edit. Changing the service fills an empty endpoint and blog ID with the
    ''' defaults for that service. Ending an edit in the last row adds a new blank row unless that
    ''' row is still empty. Tag holds "no" throughout, so the cell writes below do not run this or
    ''' the other grid handlers again.
    ''' </summary>
    Private Sub gldBlogInf_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gldBlogInf.CellEndEdit

        If Me.gldBlogInf.Tag.ToString() = "no" Then Exit Sub

        Me.gldBlogInf.Tag = "no"
        Try
            If e.ColumnIndex = ENUM_DATAGRID_BLOGINF.Service Then

                '--- 選択されたサービス名
                Dim strService As String
                strService = Me.gldBlogInf.Rows.Item(e.RowIndex).Cells.Item(ENUM_DATAGRID_BLOGINF.Service).Value.ToString()

                '--- サービス名に一致するサービスインデックスを求める
                '--- サービスインデックス
                Dim index As Integer
                index = 0
                Dim i As Integer

                ' Finds the 1-based position of the chosen name among the configured services.
                ' With duplicate names the last match wins; with no match, index stays 0 and the
                ' defaults for 0 are used.
                For i = 1 To g_clsIniInf.ServiceNameCount


                    If strService = g_clsIniInf(i) Then index = i

                Next

                ' Defaults fill only empty fields, so values the user has already typed are kept
                ' when the service changes.
                If Me.gldBlogInf.Rows.Item(e.RowIndex).Cells.Item(ENUM_DATAGRID_BLOGINF.endpoint).Value.ToString() = "" Then
                    Me.gldBlogInf.Rows.Item(e.RowIndex).Cells.Item(ENUM_DATAGRID_BLOGINF.endpoint).Value = g_clsBLogAPI.GetAPIEndpoint(index)
                End If

                If Me.gldBlogInf.Rows.Item(e.RowIndex).Cells.Item(ENUM_DATAGRID_BLOGINF.blogID).Value.ToString() = "" Then
                    Me.gldBlogInf.Rows.Item(e.RowIndex).Cells.Item(ENUM_DATAGRID_BLOGINF.blogID).Value = g_clsBLogAPI.GetAPIBlogID(index)
                End If

            End If

            ' Only the last row can grow the grid; with RowCount 4 that is row 3. When
            ' CheckNoDataRow finds data there, or fails, a fresh blank row is appended, so one
            ' free row stays at the end.
            If e.RowIndex = Me.gldBlogInf.RowCount - 1 Then
                Dim ret As Boolean
                ret = False

                Try
                    ret = CheckNoDataRow(e.RowIndex)
                Catch ex As Exception

                End Try

                If ret = False Then

                    Call DataGrid_NewRow()

                End If

            End If

        Catch ex As Exception
        Finally
            Me.gldBlogInf.Tag = "ok"

        End Try

    End Sub

    ''' <summary>
    ''' Handles clicks on the Delete and Clear button cells, choosing the action by the current
    ''' cell's column. Delete asks for confirmation and removes the row from m_DataTable, and the
    ''' bound grid drops it; Clear blanks the row's text fields.
    ''' </summary>
    Private Sub gldBlogInf_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gldBlogInf.CellContentClick

        If Me.gldBlogInf.Tag.ToString() = "no" Then Exit Sub

        Try
            Dim gridview As DataGridView
            gridview = CType(sender, DataGridView)
            Select Case gridview.CurrentCell.ColumnIndex
                Case ENUM_DATAGRID_BLOGINF.Delete
                    '--- 'DELETE'ボタン
                    '--- 最終行は処理を行わない
                    If gridview.CurrentCell.RowIndex > Me.gldBlogInf.RowCount - 2 Then Exit Sub

                    If MessageBox.Show("指定行の投稿ブログ情報は削除されますがよろしいですか？", "メルブロライター", _
                        MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                        ' The grid row index is used as the DataTable row index, which holds while
                        ' the grid shows the table rows in stored order; every column has sorting
                        ' turned off.
                        Me.m_DataTable.Rows.RemoveAt(gridview.CurrentCell.RowIndex)
                    End If

                Case ENUM_DATAGRID_BLOGINF.clear
                    '--- 'CLEAR'ボタン

                    '--- 項目消去
                    Call DataGrid_Clear(gridview.CurrentCell.RowIndex)

            End Select

        Catch ex As Exception
        Finally
            Me.gldBlogInf.Tag = "ok"

        End Try

    End Sub

    ''' <summary>
    ''' Gives Enter on a Delete or Clear cell the same effect as clicking it, with the same
    ''' confirmation and the same last-row rule.
    ''' </summary>
    Private Sub gldBlogInf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gldBlogInf.KeyDown
        If Me.gldBlogInf.Tag.ToString() = "no" Then Exit Sub

        Try
            If e.KeyCode = Keys.Enter Then

                Dim gridview As DataGridView
                gridview = CType(sender, DataGridView)
                Select Case gridview.CurrentCell.ColumnIndex
                    Case ENUM_DATAGRID_BLOGINF.Delete
                        '--- 'DELETE'ボタン
                        '--- 最終行は処理を行わない
                        If gridview.CurrentCell.RowIndex > Me.gldBlogInf.RowCount - 2 Then Exit Sub

                        If MessageBox.Show("指定行の投稿ブログ情報は削除されますがよろしいですか？", "メルブロライター", _
                            MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                            Me.m_DataTable.Rows.RemoveAt(gridview.CurrentCell.RowIndex)
                        End If

                    Case ENUM_DATAGRID_BLOGINF.clear
                        '--- 'CLEAR'ボタン

                        '--- 項目消去
                        Call DataGrid_Clear(gridview.CurrentCell.RowIndex)

                End Select

                ' Every Enter is marked handled, in any column, not just the button columns, so
                ' the grid's default move to the next row never happens.
                e.Handled = True

            End If

        Catch ex As Exception
        Finally
            Me.gldBlogInf.Tag = "ok"

        End Try

    End Sub

#End Region

#Region "ブログ順序"

    ''' <summary>
    ''' Starts the order tab with new, empty work lists and fills lstBlog1 for the blog file at
    ''' m_BlogFileIndex.
    ''' </summary>
    Private Sub InitSortTab()

        aryWork1 = New ArrayList
        aryWork2 = New ArrayList

        Call SetSortLstBlog(m_BlogFileIndex)

    End Sub

    ''' <summary>
    ''' Only lstBlog1 is handled. Reset and update are enabled when it has items and disabled when
    ''' it is empty, while up and down stay enabled either way.
    ''' </summary>
    Private Sub BtnStatus(ByVal lstName As String)

        '--- 表示更新とボタン状況項目用
        If lstName = "lstBlog1" Then

            If Me.lstBlog1.Items.Count > 0 Then
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = True
                Me.btnSortReset.Enabled = True
                Me.btnSortUpdate.Enabled = True

            Else
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = True
                Me.btnSortReset.Enabled = False
                Me.btnSortUpdate.Enabled = False

            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills aryWork1 with one entry per blog item: the text from GetBLogInf, then a comma and its
    ''' position, so "x" at position 2 becomes "x,2". Positions start at 1, as in SetDataGrid.
    ''' aryWork2 is emptied only when no exception occurs, since the rethrow leaves before that
    ''' line.
    ''' </summary>
    Private Sub SetSortLstBlog(ByVal index As Integer)

        Try

            Dim i As Integer

            '--- 初期化
            aryWork1.Clear()

            '--- ブログファイルインデックス
            Dim idxBlogFile As Integer
            idxBlogFile = index

            For i = 1 To g_clsBLogAPI.GetBLogInfCount(idxBlogFile) - 1

                aryWork1.Add(g_clsBLogAPI.GetBLogInf(idxBlogFile, i) & "," & i)

            Next

            Call SetSortLstBlogSub(idxBlogFile)

        Catch ex As Exception
            Throw ex

        End Try

        '--- ワークに移し変えて初期化
        aryWork2.Clear()

    End Sub

    ''' <summary>
    ''' Fills lstBlog1 straight from g_clsBLogAPI.GetBlogInf, not from aryWork1. Each entry from
    ''' position 1 on is split at commas, and its second and third fields are shown joined by a
    ''' full-width colon, so "a,b,c" shows as "b：c". An entry with fewer than three fields throws,
    ''' which is logged and rethrown.
    ''' </summary>
    Private Sub SetSortLstBlogSub(ByVal index As Integer)

        Try
            Dim ary As ArrayList
            Dim i As Integer
            Dim strbuf() As String

            '--- 初期化
            Me.lstBlog1.Items.Clear()

            ary = g_clsBLogAPI.GetBlogInf(index)

            For i = 1 To ary.Count - 1
                strbuf = ary.Item(i).ToString().Split(","c)
                Me.lstBlog1.Items.Add(strbuf(1) & "：" & strbuf(2))
            Next

            ' The first item is selected, so a row is already selected when the tab opens.
            If Me.lstBlog1.Items.Count > 0 Then Me.lstBlog1.SelectedIndex = 0

        Catch ex As Exception
            '---
            '--- 処理済み例外の詰め替えスロー
            '---
            '--- スロー
            With MethodBase.GetCurrentMethod()
                Call g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                    Now.ToString() & " " & _
                    .DeclaringType.FullName.ToString().PadRight(10) & "-" & _
                    .Name.ToString().PadRight(20) & ": " & _
                    ex.Message.ToString())
            End With
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the order tab each time it gets focus, replacing aryWork1 and aryWork2 with new
    ''' lists and refilling lstBlog1. Errors are logged and rethrown.
    ''' </summary>
    Private Sub GotFocus_TabSort()

        Try
            '--- 改めて読み込む

            Call InitSortTab()


        Catch ex As Exception
            '---
            '--- 処理済み例外の詰め替えスロー
            '---
            '--- スロー
            With MethodBase.GetCurrentMethod()
                Call g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                    Now.ToString() & " " & _
                    .DeclaringType.FullName.ToString().PadRight(10) & "-" & _
                    .Name.ToString().PadRight(20) & ": " & _
                    ex.Message.ToString())
            End With
            Throw ex

        End Try

    End Sub

#End Region


End Class
