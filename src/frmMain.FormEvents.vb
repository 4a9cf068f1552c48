' Saves article and blog information through file dialogs, loads the main form, and routes list,
' tab, menu and button events for this partial form class. The Tag of fleSave, fleOpen and fldOpen
' holds a comma-joined pair: the blog folder first, then the article folder. initMainForm sets
' this pair, and each save routine replaces one half so the next dialog opens from the last folder
' used. Setup sets the Tag of lists and tab controls to "no" so their change handlers return at
' once, and sets them back to "ok" once the tabs are built. Blog grid rows are written as
' comma-joined records under the FORMAT_BLOGFILE header line. Selections are kept in m_ fields:
' file indexes are SelectedIndex + 1, and most info indexes keep the 0-based SelectedIndex.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "メンバー変数"
#Region "定数定義"
#End Region
#Region "列挙体定義"
#End Region
#Region "変数定義"
#End Region
#End Region
#Region "クラス"
#End Region
#Region "定数"
#End Region
#Region "イベント"
#End Region
#Region "ファイル操作"
    ''' <summary>
    ''' 記事情報の名前を付けて保存処理
    ''' </summary>
    ''' <param name="strCategory"></param>
    ''' <remarks></remarks>
    Private Sub SaveFile_Kiji2(ByVal strCategory As String)
        Dim strTag() As String
        Dim strFolder As String
        Dim strParent As String

        Try
            With fleSave
                ' fleSave is shared with the other save routines, so Reset clears the title,
                ' filter and file name left over from the last use before new ones are set.
                .Reset()
                .Title = "記事情報を名前を付けて保存"
                .Filter = "記事ファイル|*.txt"
                ' The Tag looks like "C:\Blog,C:\Kiji", so strTag(1) is the article folder. A Tag
                ' with no comma makes strTag(1) throw, and the Catch below reports it.
                strTag = fleSave.Tag.ToString.Split(",")
                ' An empty category opens the dialog at the remembered article folder. Any other
                ' value is used as the start folder as given.
                If strCategory = "" Then
                    .InitialDirectory = strTag(1)
                Else
                    .InitialDirectory = strCategory
                End If
                ' On Cancel, neither the Tag nor any file is touched.
                If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

                ' Only the article entry is replaced, so the next dialog opens from the last
                ' article folder and the blog entry is kept.
                strTag(1) = Path.GetDirectoryName(.FileName)
                fleSave.Tag = Join(strTag, ",")
                ' The chosen file is first written with a single space. AddKiji then passes the
                ' same path to g_UpdateKijiInf.
                g_clsFileMan.WriteFile(.FileName, " ")

                '記事情報の追加
                If TabMain.SelectedIndex = 5 Then
                    ' Tabs 5, 1 and 0 each supply their own body, title and date boxes. On any
                    ' other tab nothing is added, but the file has still been written and the list
                    ' is still reloaded. AddKiji's Boolean result is not checked, so the reload
                    ' runs either way.
                    AddKiji(.FileName, txtSourceKiji.Text, txtSourceKijiTitle.Text, txtSourceKijiDate.Text)
                ElseIf TabMain.SelectedIndex = 1 Then
                    AddKiji(.FileName, txtEditKiji.Text, txtEditKijiTitle.Text, txtEditKijiDate.Text)
                ElseIf TabMain.SelectedIndex = 0 Then
                    AddKiji(.FileName, txtEditKiji2.Text, txtEditKijiTitle2.Text, txtEditKijiDate2.Text)
                End If

                '記事情報の再読込
                strFolder = Path.GetDirectoryName(.FileName)
                ' The reload starts two levels up from the file. For C:\Kiji\Cat\a.txt, strFolder
                ' is C:\Kiji\Cat and strParent is C:\Kiji.
                strParent = Path.GetDirectoryName(strFolder)
                If g_clsKijiApi.ReadKijiInf(strParent) = False Then
                    MessageBox.Show(g_clsKijiApi.ErrInf.LastErrorMsg, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' The list is redrawn with the path of the file just saved.
                ReDrawKijiList(.FileName)
            End With
        Catch ex As Exception
            ' Errors from the dialog, the Tag split, the file write, or a rethrow from AddKiji all
            ' end up here and are shown as one warning.
            MessageBox.Show("記事情報の更新に失敗しました。" & vbCrLf & ex.Message, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' 投稿ブログ情報の名前を付けて保存処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveFile_Blog2()
        Dim strTag() As String

        Try
            With fleSave
                .Reset()
                .Title = "投稿ブログ情報を名前を付けて保存"
                .Filter = "ブログファイル|*.csv"
                strTag = fleSave.Tag.ToString.Split(",")
                ' Index 0 of the shared Tag pair is the blog folder. The article folder at index 1
                ' is kept as it is.
                .InitialDirectory = strTag(0)
                If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

                strTag(0) = Path.GetDirectoryName(.FileName)
                fleSave.Tag = Join(strTag, ",")
                ' As with articles, the file gets a one-space placeholder first. AddBlogInf then
                ' writes the grid records to the same path.
                g_clsFileMan.WriteFile(.FileName, " ")
                ' The result is not checked here. AddBlogInf shows its own warning when the write
                ' fails.
                AddBlogInf(.FileName)
            End With
        Catch ex As Exception
            MessageBox.Show("投稿ブログ情報の更新に失敗しました。" & vbCrLf & ex.Message, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' 記事情報の追加処理
    ''' </summary>
    ''' <param name="strFilePath"></param>
    ''' <param name="strKiji"></param>
    ''' <param name="strTitle"></param>
    ''' <param name="strDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AddKiji(ByVal strFilePath As String, ByVal strKiji As String, ByVal strTitle As String, ByVal strDate As String) As Boolean
        ' The result stays False unless g_UpdateKijiInf succeeds. Exceptions are rethrown to the
        ' caller.
        AddKiji = False
        Try
            ' Empty title and date are replaced before the write, the date by g_GetNow(). The
            ' caller's text boxes are not changed.
            If strTitle = "" Then strTitle = "記事タイトル未設定"
            If strDate = "" Then strDate = g_GetNow()

            '記事情報ファイルの更新
            If g_UpdateKijiInf(strFilePath, strKiji, strTitle, strDate) = False Then
                MessageBox.Show("記事情報の追加に失敗しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' The error text copied to g_clsErrorMan comes from g_clsKijiApi, not from
                ' g_UpdateKijiInf.
                g_clsErrorMan.LastErrorMsg = g_clsKijiApi.ErrInf.LastErrorMsg
                Exit Function
            End If

            AddKiji = True
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function
#End Region
#Region "初期化"
    ''' <summary>
    ''' コントロール変数の初期化処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InitControl() As Boolean
        InitControl = False
        Try
            ' A fresh table is created on each call. SetDataTable below defines its columns.
            m_DataTable = New DataTable
            m_flgUpdate_BlogInf = False
            m_flgUpdate_Sort = False

            'すべてのコントロールの変更イベントをキャンセル
            Call SetChangeEvent_AllListBox("no")

            'タブコントロールを無効
            TabList.Tag = "no"
            ' A "no" Tag makes TabList_SelectedIndexChanged return at once, so index changes made
            ' while the tabs are built do not run the switch logic.
            TabMain.Tag = "no"

            '主要データテーブルの実書式を定義
            SetDataTable()

            '各タブコントロールの初期化
            initMainForm()
            ' This call must come after initMainForm, because that method sets m_BlogFileIndex
            ' from the blog file list.
            InitBlogInfTab(m_BlogFileIndex)
            InitSortTab()
            initKijiSourceTab()
            initKijiReWriteTab()
            initKijiToukouTab()

            ' メインタブを編集タブに遷移
            Call ChangeTab(0)

            '置換えデータリスト作成
            Call SetReplaceInf()

            'すべてのコントロールの変更イベントを定義
            Call SetChangeEvent_AllListBox("ok")

            'タブコントロールを有効化
            TabBlogInf.Tag = "ok"
            ' TabBlogInf, TabReWrite, TabToukou and TabMeru also get "ok" here, although only
            ' TabList and TabMain were set to "no" above.
            TabReWrite.Tag = "ok"
            TabToukou.Tag = "ok"
            TabList.Tag = "ok"
            TabMain.Tag = "ok"
            TabMeru.Tag = "ok"

            '現在のフォントを取得
            m_fnt = New Drawing.Font(txtSourceKiji.SelectionFont.FontFamily, txtSourceKiji.SelectionFont.Size, txtSourceKiji.SelectionFont.Style Or FontStyle.Regular)
            '二重書き対策
            SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, True)
            ' Together with AllPaintingInWmPaint, double buffering draws the form off screen first
            ' to cut flicker.
            Me.DoubleBuffered = True

            ' Returns True only when every step above ran. Any exception is rethrown to
            ' frmMain_Load, which then closes the form.
            InitControl = True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 各種コンポーネントの定義
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub initMainForm()
        Try
            '記事データファイル一覧リストの初期化
            SetBlogFileList(Me.lstBlogFile)
            ' The combos and lists are filled inside this Try. If any step throws, the Catch
            ' passes it on, so the start fails.
            m_BlogFileIndex = Me.lstBlogFile.SelectedIndex + 1

            '記事フォルダー一覧リストの初期化
            SetKijiFileList(Me.lstKijiFolder)
            ' SelectedIndex is 0-based and the file index is 1-based, so no selection (-1) gives 0
            ' and the first item gives 1.
            m_KijiFileIndex = Me.lstKijiFolder.SelectedIndex + 1

            '記事情報一覧リストの初期化
            SetKijiInfList(Me.lstKijiFile, m_KijiFileIndex)
            ' The info index keeps the 0-based SelectedIndex, unlike the two file indexes above.
            m_KijiInfIndex = Me.lstKijiFile.SelectedIndex

            'ファイルダイアログのデフォルトオープン先をセット
            fleOpen.Tag = g_clsIniInf.DefaultBlogFolderPath & "," & g_clsIniInf.DefaultKijiFolderPath
            ' All three dialogs start with the same "blogFolder,articleFolder" string. The save
            ' routines give fleSave.Tag a new joined string, so fleOpen.Tag and fldOpen.Tag keep
            ' the startup folders.
            fleSave.Tag = fleOpen.Tag
            fldOpen.Tag = fleOpen.Tag

            Dim i As Integer

            'フォントサイズコンボの値をセット
            For i = 0 To g_Size.Length - 1
                Me.cmbFontSize.Items.Add(g_Size(i))
            Next
            ' If g_Size is empty, setting SelectedIndex to 0 throws, which makes the start fail.
            Me.cmbFontSize.SelectedIndex = 0

            'フォント・背景色コンボの値をセット
            For i = 0 To g_ColorWord.Length - 1
                Me.cmbFontColor.Items.Add(g_ColorWord(i))
                ' The font color and back color combos are filled from the same g_ColorWord list,
                ' so a given index means the same word in both.
                Me.cmbBackColor.Items.Add(g_ColorWord(i))
            Next
            Me.cmbFontColor.SelectedIndex = 0
            Me.cmbBackColor.SelectedIndex = 0


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "実行処理"
#Region "記事情報(記事情報登録タブ)"

#End Region
#Region "ブログ情報(記事情報登録タブ)"
    ''' <summary>
    ''' Refills lstBlogFile with one item per blog file from g_clsBLogAPI and selects the first one.
    ''' Exceptions are dropped, so the list can be left partly filled.
    ''' </summary>
    Private Sub InitListBlogFile()

        Dim i As Integer

        Try
            With Me.lstBlogFile
                .Items.Clear()
                For i = 0 To g_clsBLogAPI.GetBlogFileCount - 1
                    .Items.Add(g_clsBLogAPI(i))
                Next
                If .Items.Count > 0 Then
                    .SelectedIndex = 0
                Else
                    ' With no items, -1 leaves nothing selected.
                    .SelectedIndex = -1
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub
#End Region
#End Region
#Region "イベント処理"

#Region "共通処理"
    ''' <summary>
    ''' アプリケーション終了時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The window's close button and mnuEnd (through Me.Close) both come here. Cancel keeps the
        ' form open.
        If Windows.Forms.MessageBox.Show("本アプリケーションを終了します。よろしいですか？", "メルブロライター", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' アプリケーション起動時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The flag stays False both when InitControl returns False and when it throws, so either
        ' case closes the form. The exception itself is not shown.
        Dim flgRetStatus As Boolean = False
        Try
            If InitControl() = False Then Exit Try
            flgRetStatus = True
        Catch ex As Exception
        End Try
        If flgRetStatus = False Then
            Me.Close()
        End If
    End Sub

#End Region
#Region "記事情報(記事情報登録タブ)"
#End Region
#Region "ブログ情報(記事情報登録タブ)"
    ''' <summary>
    ''' 選択ブログ・記事・記事情報の.selectedindexchangedイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstBlogFile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstKijiFile.SelectedIndexChanged, lstBlogInf_Toukou.SelectedIndexChanged, lstBlogFile.SelectedIndexChanged, lstKijiFolder.SelectedIndexChanged, lstKijiFile_Toukou.SelectedIndexChanged, lstBlogFile_Toukou.SelectedIndexChanged, lstKijiFolder_Toukou.SelectedIndexChanged
        ' One handler serves seven list boxes and branches on the control's Name.
        Dim lst As ListBox
        lst = sender

        ' Setup sets a list's Tag to "no" so index changes made while filling it are ignored here.
        If lst.Tag.ToString = "no" Then Exit Sub
        Try
            Select Case lst.Name
                Case "lstBlogFile"
                    ' The +1 turns the 0-based selection into the 1-based file index. Both the
                    ' blog info tab and the sort tab are rebuilt for the new file.
                    m_BlogFileIndex = lst.SelectedIndex + 1
                    Call InitBlogInfTab(m_BlogFileIndex)
                    Call InitSortTab()
                Case "lstKijiFolder"
                    m_KijiFileIndex = lst.SelectedIndex + 1
                    Call SetKijiInfList(Me.lstKijiFile, m_KijiFileIndex)
                Case "lstKijiFile"
                    ' Only lstKijiFile reaches this case, so reading Me.lstKijiFile here gives the
                    ' same value as lst.
                    m_KijiInfIndex = Me.lstKijiFile.SelectedIndex
                Case "lstBlogFile_Toukou"
                    m_BlogFileToukouIndex = lst.SelectedIndex + 1
                    Call SetBlogInfList(Me.lstBlogInf_Toukou, m_BlogFileToukouIndex)
                Case "lstBlogInf_Toukou"
                    ' Unlike the article info indexes, the blog info index is 1-based: the second
                    ' row (SelectedIndex 1) gives 2.
                    m_BLogInfToukouIndex = lst.SelectedIndex + 1
                    Call SetToukouInf(ENUM_TOUKOULIST.blog)
                Case "lstKijiFolder_Toukou"
                    m_KijiFileToukouIndex = lst.SelectedIndex + 1
                    Call SetKijiInfList(Me.lstKijiFile_Toukou, m_KijiFileToukouIndex)
                Case "lstKijiFile_Toukou"
                    ' This index stays 0-based, the same as m_KijiInfIndex.
                    m_KijiInfToukouIndex = lst.SelectedIndex
                    Call SetToukouInf(ENUM_TOUKOULIST.kiji)
            End Select
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "メインメニュー"
    ''' <summary>
    ''' メニュー選択.Clickイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles _
            mnuBlogNewFile.Click, _
            mnuBlogOpenFile.Click, _
            mnuBlogOpenFolder.Click, _
            mnuDefault.Click, _
            mnuEnd.Click, _
            mnuHelp.Click, _
            mnuKijiNewFile.Click, _
            mnuKijiOpenFile.Click, _
            mnuKijiOpenFolder.Click, _
            mnuReWrite.Click
        ' One handler serves ten menu items and branches on the item's Name. Any exception in a
        ' branch is dropped without a message.
        Dim mnu As ToolStripMenuItem

        Try
            mnu = sender
            Select Case mnu.Name
                '投稿ブログ情報の名前を付けて保存処理
                Case "mnuBlogNewFile"
                    SaveFile_Blog()

                    '投稿ブログ情報の開く処理
                Case "mnuBlogOpenFile"
                    OpenFile_Blog()

                    '投稿ブログ情報フォルダの開く処理
                Case "mnuBlogOpenFolder"
                    OpenFolder_Blog()

                    '記事情報の名前を付けて保存処理
                Case "mnuKijiNewFile"
                    SaveFile_Kiji()

                    '記事情報の開く処理
                Case "mnuKijiOpenFile"
                    OpenFile_Kiji()

                    '記事情報フォルダーの開く処理
                Case "mnuKijiOpenFolder"
                    OpenFolder_Kiji()

                    '初期ブログ情報フォームの表示
                Case "mnuDefault"
                    ' Both dialogs are shown modally, so the menu handler waits until they close.
                    dlgDefaultBKInfo.ShowDialog()

                    '再投稿設定フォームの表示
                Case "mnuReWrite"
                    dlgReWrite.ShowDialog()

                    'ヘルプの表示
                Case "mnuHelp"

                    'アプリケーションの終了処理
                Case "mnuEnd"
                    Me.Close()
            End Select
        Catch ex As Exception

        End Try
    End Sub

#End Region
#End Region
#Region "コントロールイベント"

#Region "フォームの操作"
    Private Sub ChangeFont(ByRef tabPage As TabPage)

        If tabPage.Name = "TabBlogInf" OrElse tabPage.Name = "TabKijiInf" Then Exit Sub

        Select Case tabPage.Name
            Case "TabBlog", _
                "TabBlogSort", _
                "TabKijiSource", _
                "TabReWrite", _
                "TabToukou"

        End Select
    End Sub
    ''' <summary>
    ''' Handles both tab controls. Each branch sets the other control's Tag to "no" while it works,
    ''' so a change made there returns early, then sets it back to "ok".
    ''' </summary>
    Private Sub TabList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabList.SelectedIndexChanged, TabMain.SelectedIndexChanged
        Dim tab As TabControl
        tab = sender

        ' A "no" Tag is set during setup, or by the other branch below.
        If tab.Tag.ToString = "no" Then Exit Sub
        Select Case tab.Name
            Case "TabList"

                '２次タブが切替えられた場合の処理
                TabMain.Tag = "no"
                ' While the main tab is on TabToukou, switching the secondary tab changes nothing.
                If Me.TabMain.SelectedTab.Name <> "TabToukou" Then

                    'タブのフォント更新
                    Call ChangeFont(tab.SelectedTab)

                    ' メインタブの更新
                    Select Case tab.SelectedTab.Name
                        Case "TabBlogInf"

                        Case "TabKijiInf"

                    End Select
                End If
                TabMain.Tag = "ok"

                '１次タブが切替えられた場合の処理
            Case "TabMain"
                TabList.Tag = "no"
                ' The font is updated for the newly chosen main tab page.
                Call ChangeFont(TabMain.SelectedTab)

                ' メインタブの更新
                Select Case tab.SelectedTab.Name
                    Case "TabBlog"

                    Case "TabBlogSort"
                        ' The sort list is reloaded for the blog file selected in lstBlogFile.
                        Call SetSortLstBlog(m_BlogFileIndex)

                    Case "TabKijiSource", "TabReWrite"

                    Case "TabToukou"

                End Select
                TabList.Tag = "ok"
        End Select
    End Sub
#End Region
#Region "記事情報登録タブの操作"

    ''' <summary>
    ''' 記事を編集ボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnKijiEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKijiAdd.Click, _
             btnKijiView.Click, _
             btnKijiEdit.Click

        ' One handler serves the insert, view and edit buttons and branches on the button's Name.
        Dim btn As Button
        btn = sender

        Select Case btn.Name
            Case "btnKijiEdit"
                '記事を編集ボタン処理

                If Windows.Forms.MessageBox.Show("記事を編集しますか？", "メルブロライター", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then Exit Sub

                ' From tab 5 or tab 1, the article is loaded by SetEditKiji and the main tab moves
                ' to 1. From tab 0, SetEditKiji6 loads it and tab 0 stays. On any other tab,
                ' nothing happens after the prompt.
                If TabMain.SelectedIndex = 5 Then
                    Call SetEditKiji(m_KijiFileIndex, m_KijiInfIndex)
                    TabMain.SelectedIndex = 1
                ElseIf TabMain.SelectedIndex = 1 Then
                    Call SetEditKiji(m_KijiFileIndex, m_KijiInfIndex)
                    TabMain.SelectedIndex = 1
                ElseIf TabMain.SelectedIndex = 0 Then
                    Call SetEditKiji6(m_KijiFileIndex, m_KijiInfIndex)
                    TabMain.SelectedIndex = 0
                End If

            Case "btnKijiView"
                If TabMain.SelectedIndex = 1 Then
                    dlgKijiView.ShowDialog()
                ElseIf TabMain.SelectedIndex = 0 Then
                    dlgKijiView.ShowDialog()
                End If

            Case "btnKijiAdd"
                '記事を挿入ボタン処理
                If Windows.Forms.MessageBox.Show("記事を挿入しますか？", "メルブロライター", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then Exit Sub
                If Me.TabMain.SelectedIndex = 1 Then
                    ' The stored article is split into the text at the caret, and CRLF becomes LF.
                    ' Example: text "abcd", caret 2 and item "X\r\nY" give "abX\nYcd". Selected
                    ' text is kept after the inserted part, not replaced.
                    Me.txtEditKiji.Text = Me.txtEditKiji.Text.Substring(0, Me.txtEditKiji.SelectionStart) _
                                & g_clsKijiApi.GetKijiItem(m_KijiFileIndex, m_KijiInfIndex, ENUM_KIJIINF.Kiji).Replace(vbCrLf, vbLf) _
                                & Me.txtEditKiji.Text.Substring(Me.txtEditKiji.SelectionStart, Me.txtEditKiji.Text.Length - Me.txtEditKiji.SelectionStart)
                ElseIf Me.TabMain.SelectedIndex = 0 Then
                    Me.txtEditKiji2.Text = Me.txtEditKiji2.Text.Substring(0, Me.txtEditKiji2.SelectionStart) _
                                & g_clsKijiApi.GetKijiItem(m_KijiFileIndex, m_KijiInfIndex, ENUM_KIJIINF.Kiji).Replace(vbCrLf, vbLf) _
                                & Me.txtEditKiji2.Text.Substring(Me.txtEditKiji2.SelectionStart, Me.txtEditKiji2.Text.Length - Me.txtEditKiji2.SelectionStart)

                End If

        End Select
    End Sub
#End Region
#Region "ブログ情報登録タブの操作"
    ''' <summary>
    ''' ブログフォルダ読込処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BlogFolderRead()
        ' Clears the blog file list, rereads blog info from the default blog folder, and shows one
        ' line per record.
        Dim i As Integer
        Dim strTemp() As String
        Try
            Me.lstBlogFile.Items.Clear()
            With g_clsBLogAPI
                ' The result of ReadBlogInf is not checked. The loop uses whatever count the
                ' object then reports.
                .ReadBlogInf(g_clsIniInf.DefaultBlogFolderPath)
                For i = 0 To .GetBlogFileCount - 1
                    strTemp = .GetBlogInf(i).ToString.Split(",")
                    ' Fields 3 and 4 of each comma-split record are shown, joined with a
                    ' full-width colon. A record with fewer than five fields throws, and the list
                    ' is left partly filled; the exception is passed on to the caller.
                    Me.lstBlogFile.Items.Add(strTemp(3) & "：" & strTemp(4))
                Next
            End With
            If Me.lstBlogFile.Items.Count > 0 Then
                ' Selecting item 0 raises SelectedIndexChanged. Unless the list's Tag is "no",
                ' this resets m_BlogFileIndex and rebuilds the blog info and sort tabs.
                Me.lstBlogFile.SelectedIndex = 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
#End Region
#Region "内部関数"
#Region "記事情報登録タブ"
#End Region
#Region "ブログ情報登録タブ"
    ''' <summary>
    ''' ブログ情報更新処理
    ''' </summary>
    ''' <param name="strFilePath"></param>
    ''' <remarks></remarks>
    Private Sub BlogUpdate(ByVal strFilePath As String)
        Dim strInf As String
        Dim i As Integer
        Dim dgvrowData As DataGridViewRow
        Dim clsDgvMan As clsDatagridviewMan

        Try
            ' Cancel leaves both the file and the in-memory data unchanged.
            If MessageBox.Show("更新してもよろしいですか？", "メルブロライター", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then Exit Sub

            '更新情報の取得
            Dim alUpdate As New ArrayList
            ' The header line goes first, then one line per kept grid row.
            alUpdate.Add(FORMAT_BLOGFILE)
            clsDgvMan = gldBlogInf
            ' The loop stops at Count - 2, so the last grid row is never written.
            For i = 0 To clsDgvMan.Rows.Count - 2
                '必須項目が設定されていない場合取得しない
                If CheckNoDataRow(i) = False Then
                    strInf = ""
                    dgvrowData = clsDgvMan.Rows(i)
                    ' The record number comes from the row's grid position, so left-out rows leave
                    ' gaps. If rows 0 and 2 are kept, they are numbered 1 and 3. Each line has
                    ' eight fields: number, Service, Title, url, endpoint, blogID, LoginID and
                    ' LoginPass.
                    strInf = _
                        (i + 1).ToString & "," & _
                        dgvrowData.Cells(ENUM_DATAGRID_BLOGINF.Service).Value.ToString & "," & _
                        dgvrowData.Cells(ENUM_DATAGRID_BLOGINF.Title).Value.ToString & "," & _
                        dgvrowData.Cells(ENUM_DATAGRID_BLOGINF.url).Value.ToString & "," & _
                        dgvrowData.Cells(ENUM_DATAGRID_BLOGINF.endpoint).Value.ToString & "," & _
                        dgvrowData.Cells(ENUM_DATAGRID_BLOGINF.blogID).Value.ToString & "," & _
                        dgvrowData.Cells(ENUM_DATAGRID_BLOGINF.LoginID).Value.ToString & "," & _
                        dgvrowData.Cells(ENUM_DATAGRID_BLOGINF.LoginPass).Value.ToString
                    alUpdate.Add(strInf)
                End If
            Next
            clsDgvMan = Nothing

            '記事情報ファイルの更新
            If g_UpdateBlogInf(strFilePath, alUpdate) = False Then
                MessageBox.Show("投稿ブログ情報の更新に失敗しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            'メモリー上の更新
            If g_clsBLogAPI.UpdateBlogInf(strFilePath, m_BlogFileIndex) = False Then
                MessageBox.Show("投稿ブログ情報の更新に失敗しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                g_clsErrorMan.LastErrorMsg = g_clsBLogAPI.ErrInf.LastErrorMsg
                Exit Sub
            End If

            'データグリッドの再描画
            Call SetDataGrid(m_BlogFileIndex)

            'ブログ一覧の再描画
            Call SetBlogInfList(lstBlogInf_Toukou, m_BlogFileIndex)

            MessageBox.Show("投稿ブログ情報の更新処理を完了しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Throw ex
        Finally
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Writes the grid to the given file the same way BlogUpdate does, but with no confirmation and
    ''' no in-memory update. It reloads the blog list from the file instead, and returns True only
    ''' after the write and reload.
    ''' </summary>
    Private Function AddBlogInf(ByVal strFilePath As String) As Boolean
        AddBlogInf = False
        Try
            Dim alData As ArrayList
            Dim strInf As String
            Dim i As Integer
            Dim dgvrowData As DataGridViewRow
            Dim clsDgvMan As clsDatagridviewMan

            alData = New ArrayList
            alData.Add(FORMAT_BLOGFILE)
            'データグリッドデータの追加を行う
            clsDgvMan = gldBlogInf
            ' As in BlogUpdate, the last grid row and rows where CheckNoDataRow is True are
            ' skipped. Record numbers follow the grid position.
            For i = 0 To clsDgvMan.Rows.Count - 2

                '必須項目が設定されていない場合追加しない
                If CheckNoDataRow(i) = False Then
                    strInf = ""
                    dgvrowData = clsDgvMan.Rows(i)
                    strInf = _
                        (i + 1).ToString & "," & _
                        dgvrowData.Cells(ENUM_DATAGRID_BLOGINF.Service).Value.ToString & "," & _
                        dgvrowData.Cells(ENUM_DATAGRID_BLOGINF.Title).Value.ToString & "," & _
                        dgvrowData.Cells(ENUM_DATAGRID_BLOGINF.url).Value.ToString & "," & _
                        dgvrowData.Cells(ENUM_DATAGRID_BLOGINF.endpoint).Value.ToString & "," & _
                        dgvrowData.Cells(ENUM_DATAGRID_BLOGINF.blogID).Value.ToString & "," & _
                        dgvrowData.Cells(ENUM_DATAGRID_BLOGINF.LoginID).Value.ToString & "," & _
                        dgvrowData.Cells(ENUM_DATAGRID_BLOGINF.LoginPass).Value.ToString
                    alData.Add(strInf)

                End If
            Next
            clsDgvMan = Nothing

            '記事情報ファイルの更新
            If g_UpdateBlogInf(strFilePath, alData) = False Then
                MessageBox.Show("投稿ブログ情報の追加に失敗しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            'ブログ情報の再読込
            Call ReDrawBlogList(strFilePath)
            ' Reaching this line means the write and the reload both finished without an
            ' exception.
            AddBlogInf = True

        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

#End Region

End Class
