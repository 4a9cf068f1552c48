' Handles two areas of the form: reordering the blog list, and loading, saving, deleting and
' filling article text. The sort area keeps lstBlog1 and aryWork1 as parallel collections, and the
' move and swap helpers change both at the same positions. UpdateSortBlogInf writes aryWork1 back
' behind a header row and then reloads and redraws the blog data. The article methods write the
' file before updating the in-memory entry through g_clsKijiApi, then refresh the lists.
' GetKijiData fetches text for each keyword through RestApi_Get and inserts it at the caret of
' whichever editor applies.
Option Strict Off
Option Explicit On

Imports System.Web
Imports System.Xml.XPath

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '----------------
    'ソート関連処理
    '----------------
    'ブログ情報リストの情報用配列
    'ブログ情報ファイル格納配列のインデックス
    '記事情報ファイル格納配列のインデックス
    '記事情報格納配列のインデックス
    'ソートモード中フラグ

    Private Sub UpdateSortBlogInf()
        Dim flgRet As Boolean
        Dim strFilePath As String
        Dim iCount As Integer
        Dim aryBlogLine As ArrayList
        Dim aryNo As ArrayList
        Dim aryItem() As String
        Try
            ' An empty list exits before the header row is inserted, so the Finally block finds
            ' nothing to remove.
            If aryWork1.Count < 1 Then
                Exit Sub
            End If

            aryBlogLine = New ArrayList
            aryNo = New ArrayList

            ' Row 0 of the blog info file is put in front so that the rewritten file keeps its
            ' header; the Finally block takes it out again.
            aryWork1.Insert(0, g_clsBLogAPI.GetBLogInf(m_BlogFileIndex, 0))

            aryBlogLine.Add(aryWork1(0))
            ' aryNo gets "0" for the header so that its positions line up with aryBlogLine.
            aryNo.Add("0")

            '選択された並び順で、arrayを再構成
            For iCount = 1 To aryWork1.Count - 1
                aryItem = aryWork1(iCount).ToString.Split(","c)
                ' Example: the row "a,b,c,d,e,f,g,h,5" adds "5" to aryNo and "a,b,c,d,e,f,g,h" to
                ' aryBlogLine, which drops the trailing field.
                aryNo.Add(aryItem(aryItem.Length - 1))
                ' Only the first eight comma fields of each row are written. Every row must have
                ' at least eight, or aryItem(7) throws and the Catch below logs and rethrows.
                aryBlogLine.Add(aryItem(0) & "," & aryItem(1) & "," & aryItem(2) & "," & aryItem(3) & "," & aryItem(4) & "," & aryItem(5) & "," & aryItem(6) & "," & aryItem(7))
            Next iCount

            ' The path comes from g_clsBLogAPI indexed by m_BlogFileIndex and is used for both the
            ' write and the reload.
            strFilePath = g_clsBLogAPI(m_BlogFileIndex)
            ' The file is written first, and the in-memory blog info is reloaded from it only when
            ' the write succeeds.
            flgRet = g_UpdateBlogInf(strFilePath, aryBlogLine)
            If flgRet = False Then
                MessageBox.Show("ブログリストの並び替えに失敗しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If


            ' On a failed reload, the API's last error text is copied into g_clsErrorMan before
            ' returning.
            flgRet = g_clsBLogAPI.UpdateBlogInf(strFilePath, m_BlogFileIndex)
            If flgRet = False Then
                MessageBox.Show("投稿ブログ情報の更新に失敗しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                g_clsErrorMan.LastErrorMsg = g_clsBLogAPI.ErrInf.LastErrorMsg
                Exit Sub
            End If

            ' The grid and the posting list are redrawn only after both steps succeed.
            SetDataGrid(m_BlogFileIndex)
            SetBlogInfList(lstBlogInf_Toukou, m_BlogFileIndex)

            MessageBox.Show("ブログリストの並び替えを完了しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ' Writes the time and the declaring type and method name, padded into columns, to the
            ' error log, then rethrows to the caller.
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                           Now.ToString & " " & _
                           System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                           System.Reflection.MethodBase.GetCurrentMethod.Name.ToString.PadRight(20) & ": " & _
                           ex.Message.ToString)
            Throw ex

        Finally
            ' Runs after success, an early exit or an exception. The header is removed only when
            ' the first field of row 0 matches CHECK_BLOGFILEINF_1. This leaves aryWork1 holding
            ' only the data rows, aligned with lstBlog1.
            If aryWork1.Count > 0 Then
                Dim aryHeader() As String = aryWork1(0).ToString.Split(","c)
                If aryHeader(0) = CHECK_BLOGFILEINF_1 Then
                    aryWork1.Remove(g_clsBLogAPI.GetBLogInf(m_BlogFileIndex, 0))
                End If
            End If
        End Try

    End Sub

    Private Sub ResetBlogInf()
        ' Rebuilds the sort list from the stored blog info, which discards any unsaved reordering.
        SetSortLstBlog(m_BlogFileIndex)
    End Sub

    ''' <summary>
    ''' Appends every row of list1 and its parallel ary1 to list2 and ary2 in order, then empties
    ''' both sources; ary1 needs at least as many entries as list1 has items.
    ''' </summary>
    Private Sub BlogListItemAllMove(ByRef list1 As ListBox, ByRef list2 As ListBox, ByRef ary1 As ArrayList, ByRef ary2 As ArrayList)
        Dim iCount As Integer
        For iCount = 0 To list1.Items.Count - 1
            '項目の移動
            list2.Items.Add(list1.Items(iCount))
            ary2.Add(ary1(iCount))
        Next iCount

        '項目のクリア
        list1.Items.Clear()
        ary1.Clear()
    End Sub

    ''' <summary>
    ''' Moves only the selected rows, appending them in SelectedItems order; each array slot is
    ''' found through the row's position in list1.Items.
    ''' </summary>
    Private Sub BlogListItemMove(ByRef list1 As ListBox, ByRef list2 As ListBox, ByRef ary1 As ArrayList, ByRef ary2 As ArrayList)
        Dim iCount As Integer
        For iCount = 0 To list1.SelectedItems.Count - 1
            '項目の移動
            ary2.Add(ary1(list1.Items.IndexOf(list1.SelectedItems(iCount))))
            list2.Items.Add(list1.SelectedItems(iCount))
        Next iCount

        ' Removal runs from the last selected item backwards because removing an item from list1
        ' also drops it from SelectedItems. Each array slot is removed just before its list item,
        ' while IndexOf can still find that item.
        For iCount = list1.SelectedItems.Count - 1 To 0 Step -1
            '項目のクリア
            ary1.RemoveAt(list1.Items.IndexOf(list1.SelectedItems(iCount)))
            list1.Items.Remove(list1.SelectedItems(iCount))
        Next iCount
    End Sub

    ''' <summary>
    ''' Swaps the selected row with the one above it in both list1 and ary1 and keeps the moved row
    ''' selected; row 0 or no selection does nothing. Example: selected index 2 swaps with 1, and
    ''' index 1 becomes selected.
    ''' </summary>
    Private Sub BlogListItemUp(ByVal list1 As ListBox, ByVal ary1 As ArrayList)
        If list1.SelectedIndex > 0 Then
            Dim iSelect As Integer
            Dim strChange As String

            ' list1.Text is the selected item's text, saved before its slot is overwritten.
            strChange = list1.Text
            iSelect = list1.SelectedIndex
            list1.Items(iSelect) = list1.Items(iSelect - 1)
            list1.Items(iSelect - 1) = strChange
            list1.SelectedIndex = iSelect - 1

            ' The array swap uses the same indices to keep ary1 aligned; the moved entry is stored
            ' back as its String form.
            strChange = ary1(iSelect).ToString
            ary1(iSelect) = ary1(iSelect - 1)
            ary1(iSelect - 1) = strChange
        End If
    End Sub

    ''' <summary>
    ''' Mirror of BlogListItemUp that swaps with the row below. Example: with 5 rows, index 3 swaps
    ''' with 4, while index 4 does nothing.
    ''' </summary>
    Private Sub BlogListItemDown(ByVal list1 As ListBox, ByVal ary1 As ArrayList)
        ' The last row cannot move further down, and with no selection (-1) nothing moves.
        If list1.SelectedIndex >= 0 AndAlso list1.SelectedIndex < (list1.Items.Count - 1) Then
            Dim iSelect As Integer
            Dim strChange As String

            strChange = list1.Text
            iSelect = list1.SelectedIndex
            list1.Items(iSelect) = list1.Items(iSelect + 1)
            list1.Items(iSelect + 1) = strChange
            list1.SelectedIndex = iSelect + 1

            strChange = ary1(iSelect).ToString
            ary1(iSelect) = ary1(iSelect + 1)
            ary1(iSelect + 1) = strChange
        End If
    End Sub

    ''' <summary>
    ''' Keeps the unsaved-change flag and the update button's Enabled state equal, so saving is
    ''' offered only while the flag is True.
    ''' </summary>
    Private Sub OnUpdateFlg_Sort(ByVal flg As Boolean)
        m_flgUpdate_Sort = flg
        Me.btnSortUpdate.Enabled = flg
    End Sub

    ''' <summary>
    ''' One handler serves four buttons and dispatches on the control Name, so renaming a button
    ''' stops its case from matching. Up and Down act on lstBlog1 and aryWork1 together.
    ''' </summary>
    Private Sub btnSortList_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSortReset.Click, btnSortUpdate.Click, btnUp.Click, btnDown.Click
        Dim btn As Button = sender
        Cursor.Current = Cursors.WaitCursor
        Try
            Select Case btn.Name
                Case "btnSortUpdate"
                    UpdateSortBlogInf()
                Case "btnSortReset"
                    ResetBlogInf()
                Case "btnUp"
                    BlogListItemUp(Me.lstBlog1, aryWork1)
                Case "btnDown"
                    BlogListItemDown(Me.lstBlog1, aryWork1)
            End Select

        Catch ex As Exception

        Finally
            ' The cursor is restored whether or not the action threw. Exceptions stop in the empty
            ' Catch above; UpdateSortBlogInf has already logged its own.
            Cursor.Current = Cursors.Default
        End Try

        ' Focus goes back to the button that was clicked.
        btn.Focus()
    End Sub

    Private Sub lstBlog1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstBlog1.GotFocus
        Dim lst As ListBox = sender
        Dim strName As String
        If (lst.Tag.ToString = "no") Then
            Exit Sub
        End If

        strName = lst.Name

        If strName = "lstBlog1" Then
        End If

    End Sub

    '----------------
    'メインタブ→記事編集サイト選定初期化メソッド
    '----------------
    Private Sub initKijiSourceTab()
        Dim iCount As Integer

        ' The date box starts at the current time from g_GetNow.
        Me.txtSourceKijiDate.Text = g_GetNow()

        Me.txtKeyWord1.Text = g_clsIniInf.Keyword(1)
        Me.txtKeyWord2.Text = g_clsIniInf.Keyword(2)
        Me.txtKeyWord3.Text = g_clsIniInf.Keyword(3)
        ' The count combos get "1" to "10", so SelectedIndex 0 shows "1".
        For iCount = 1 To 10
            cmbKey1.Items.Add(iCount.ToString)
            cmbKey2.Items.Add(iCount.ToString)
            cmbKey3.Items.Add(iCount.ToString)
            cmbKeyAll.Items.Add(iCount.ToString)
        Next iCount
        cmbKey1.SelectedIndex = 0
        cmbKey2.SelectedIndex = 0
        cmbKey3.SelectedIndex = 0
        cmbKeyAll.SelectedIndex = 0

        ' Each fetch button starts with the Tag "google".
        btnKiji1.Tag = "google"
        btnKiji2.Tag = "google"
        btnKiji3.Tag = "google"
        btnKijiAll.Tag = "google"

        ' All four encoding combos offer the same three names and default to index 0, SHIFT-JIS.
        cmbEncType1.Items.Add("SHIFT-JIS")
        cmbEncType1.Items.Add("UTF-8")
        cmbEncType1.Items.Add("EUC-JP")
        cmbEncType1.SelectedIndex = 0

        cmbEncType2.Items.Add("SHIFT-JIS")
        cmbEncType2.Items.Add("UTF-8")
        cmbEncType2.Items.Add("EUC-JP")
        cmbEncType2.SelectedIndex = 0

        cmbEncType3.Items.Add("SHIFT-JIS")
        cmbEncType3.Items.Add("UTF-8")
        cmbEncType3.Items.Add("EUC-JP")
        cmbEncType3.SelectedIndex = 0

        cmbEncTypeAll.Items.Add("SHIFT-JIS")
        cmbEncTypeAll.Items.Add("UTF-8")
        cmbEncTypeAll.Items.Add("EUC-JP")
        cmbEncTypeAll.SelectedIndex = 0

    End Sub

    Private Sub txtKijiChangeColorAndForceColor(ByVal txt As RichTextBox)

    End Sub

    ''' <summary>
    ''' Fills the source editor, title and date from entry infIndex of article file fileIndex; an
    ''' empty stored date falls back to the current time. Errors are logged and rethrown.
    ''' </summary>
    Private Sub SetSourceKiji(ByVal fileIndex As Integer, ByVal infIndex As Integer)
        Dim strDate As String
        Try
            ' CRLF pairs become single LF before display.
            Me.txtSourceKiji.Text = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.Kiji).Replace(vbCrLf, vbLf)
            Me.txtSourceKijiTitle.Text = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.KijiTitle)
            strDate = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.KijiDate)
            If strDate = "" Then
                strDate = g_GetNow()
            End If
            Me.txtSourceKijiDate.Text = strDate

        Catch ex As Exception
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
                           Now.ToString & " " & _
                           System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                           System.Reflection.MethodBase.GetCurrentMethod.Name.ToString.PadRight(20) & ": " & _
                           ex.Message.ToString)
            Throw ex
        End Try
    End Sub

    Private Sub txtSourceKiji_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSourceKiji.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The tag goes in at the caret, before the line break that the key then adds.
            Me.txtSourceKiji.SelectedText = "<br>"
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the article file and its entry. Returns True only after
    ''' both succeed and the lists are redrawn; Cancel returns False.
    ''' </summary>
    Private Function DeleteKiji() As Boolean
        Dim flgRetDeleteKiji As Boolean = False

        Try
            If MessageBox.Show("記事を削除してもよろしいですか？", "メルブロライター", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                Exit Function
            End If

            ' The file name is read before RemoveAt, because afterwards m_KijiInfIndex no longer
            ' refers to this entry.
            g_clsFileMan.DeleteFile(g_clsKijiApi.GetKijiItem(m_KijiFileIndex, m_KijiInfIndex, ENUM_KIJIINF.KijiFileName))
            g_clsKijiApi.RemoveAt(m_KijiFileIndex, m_KijiInfIndex)

            ' Both lists are redrawn, with the posting list at its own index
            ' m_KijiFileToukouIndex.
            SetKijiInfList(lstKijiFile, m_KijiFileIndex)
            SetKijiInfList(Me.lstKijiFile_Toukou, m_KijiFileToukouIndex)
            flgRetDeleteKiji = True

            MessageBox.Show("記事の削除処理を完了しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' A failure is shown to the user and then rethrown.
            MessageBox.Show("記事の削除に失敗しました。" & vbCrLf & ex.Message, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Throw ex
        Finally

        End Try
        Return flgRetDeleteKiji
    End Function

    ''' <summary>
    ''' Saves the editor's text, title and date to strFilePath and then to the loaded entry,
    ''' returning True only when both succeed. Cancel or either failure returns False, and a failure
    ''' copies the API error into g_clsErrorMan.
    ''' </summary>
    Private Function UpdateSourceKiji(ByVal strFilePath As String) As Boolean
        Dim flgRetUpdate As Boolean = False
        Dim flgRetKijiInf As Boolean
        Dim strTitle As String

        Try
            If MessageBox.Show("更新してもよろしいですか？", "メルブロライター", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                Exit Function
            End If

            strTitle = Me.txtSourceKijiTitle.Text
            ' An empty title is saved as a fixed default title.
            If strTitle = "" Then
                strTitle = "記事タイトル未設定"
            End If
            flgRetKijiInf = g_UpdateKijiInf(strFilePath, Me.txtSourceKiji.Text, strTitle, Me.txtSourceKijiDate.Text)
            If flgRetKijiInf = False Then
                MessageBox.Show("記事情報の更新に失敗しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                g_clsErrorMan.LastErrorMsg = g_clsKijiApi.ErrInf.LastErrorMsg
                Exit Function
            End If

            ' The in-memory entry is updated only after the file write succeeds.
            flgRetKijiInf = g_clsKijiApi.SetKijiItem(m_KijiFileIndex, strFilePath, Me.txtSourceKiji.Text, strTitle, Me.txtSourceKijiDate.Text)
            If flgRetKijiInf = False Then
                MessageBox.Show("記事情報の更新に失敗しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                g_clsErrorMan.LastErrorMsg = g_clsKijiApi.ErrInf.LastErrorMsg
                Exit Function
            End If

            flgRetUpdate = True
            MessageBox.Show("記事の更新処理を完了しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' The folder lists are rebuilt and the article list redrawn only after both updates
            ' succeed.
            SetKijiFileList(lstKijiFolder_Toukou)
            SetKijiFileList(lstKijiFolder)
            ReDrawKijiList(strFilePath)
        Catch ex As Exception
            Throw ex
        Finally

        End Try
        Return flgRetUpdate
    End Function

    '****************
    'KIJI_APIを利用する記事取得処理
    '****************
    Private Function GetKijiData(ByVal aryKeyword As ArrayList, _
                                 ByVal iApiType As Integer, _
                                 ByRef aryiNum As ArrayList, _
                                 ByVal strEncCode As String) As String
        ' Fetches text for each keyword with iApiType and strEncCode, joins the results, shows a
        ' count summary per keyword and inserts the text into an editor. It returns the inserted
        ' text, or "" when an error occurs.
        Dim strRet As String = ""
        Dim strWork As String
        Dim strMsg As String
        Dim iCount As Integer
        Dim intCountWork As Integer
        Try
            ' Setting the return value early means an exception still returns "".
            GetKijiData = strRet
            strWork = ""
            strMsg = ""
            For iCount = 0 To aryKeyword.Count - 1
                ' Only aryiNum(0) is read, so every keyword requests the same count. With Option
                ' Strict Off the string converts implicitly, and a non-numeric value throws into
                ' the Catch.
                intCountWork = aryiNum(0).ToString
                strWork = RestApi_Get(iApiType, aryKeyword(iCount).ToString, intCountWork, strEncCode)
                strMsg = strMsg & "【" & aryKeyword(iCount).ToString & "】の取得結果＝" & CStr(intCountWork) & "件" & vbCrLf
                ' Text is appended only when intCountWork is above zero after the call. Example:
                ' keywords "a" and "b" with counts 3 and 0 add only a's text, while the summary
                ' lists both.
                If intCountWork > 0 Then
                    strRet &= strWork
                End If
            Next iCount

            MessageBox.Show(strMsg, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Information)


            '記事置き換え処理実施
            If g_clsIniInf.ReplaceTiming = 1 Then
                strRet = g_ProcKijiReWrite_VAL(strRet)
            End If

            ' When the source editor's caret is past the start, the text goes after its current
            ' selection, which is kept. Otherwise the text goes to txtEditKiji on tab 1 or to
            ' txtEditKiji2 on tab 0.
            If Me.txtSourceKiji.SelectionStart > 0 Then
                Me.txtSourceKiji.SelectedText = Me.txtSourceKiji.SelectedText & strRet
            ElseIf Me.TabMain.SelectedIndex = 1 Then
                ' Rebuilds the text around the caret. Example: "abcd" with the caret at 2 and the
                ' result "X" gives "abXcd".
                Me.txtEditKiji.Text = Me.txtEditKiji.Text.Substring(0, Me.txtEditKiji.SelectionStart) & strRet & Me.txtEditKiji.Text.Substring(Me.txtEditKiji.SelectionStart, Me.txtEditKiji.Text.Length - Me.txtEditKiji.SelectionStart)
            ElseIf Me.TabMain.SelectedIndex = 0 Then
                Me.txtEditKiji2.Text = Me.txtEditKiji2.Text.Substring(0, Me.txtEditKiji2.SelectionStart) & strRet & Me.txtEditKiji2.Text.Substring(Me.txtEditKiji2.SelectionStart, Me.txtEditKiji2.Text.Length - Me.txtEditKiji2.SelectionStart)

            End If

            GetKijiData = strRet
        Catch ex As Exception
            ' Errors are shown but not rethrown, so the caller receives "".
            MessageBox.Show(ex.Message, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally

        End Try
    End Function

End Class
