' Handles the article-writing and article-editing parts of the main form. One shared click handler
' routes many buttons by name: it edits the source text box in place, saves, updates or deletes
' the selected article through g_clsKijiApi, or builds keyword lists and passes them to
' GetKijiData for a chosen search service. The edit-tab helpers copy one article's body, title and
' date from g_clsKijiApi into either of two sets of edit boxes. The update functions write them
' back in two steps and then reload the article lists. The fields m_KijiFileIndex and
' m_KijiInfIndex hold the current selection that most of these paths read.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "記事作成"

    '記事作成ボタン
    Private Sub btnNewKiji_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKiji1.Click, btnKiji2.Click, btnKiji3.Click, btnKijiAll.Click, btnClear.Click _
        , btnSourceKijiUpdate.Click, btnSourceKijiDelete.Click, btnSourceKijiInsert.Click, btnSourceKijiReWrite.Click _
         , btnSourceKijiLink1.Click, btnSourceKijiLink2.Click, btnSourceKijiKaigyo.Click, btnSourcePreview.Click, btnGetEditKiji.Click _
         , btnYoutube1.Click, btnYoutube2.Click, btnYoutube3.Click, btnYoutubeAll.Click, btnRakuten1.Click, btnRakuten2.Click, btnRakuten3.Click, btnRakutenAll.Click _
         , btnAmazon1.Click, btnAmazon2.Click, btnYoutube4.Click, btnRakuten4.Click
        'ボタンタグをコントロールに
        Dim objButton As Button = CType(sender, Button)

        'フォームを無効にする
        Me.Enabled = False

        'ボタンのカーソルを変更する
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'ボタンチェックカウントを初期化
        g_iButtonCheck = g_iLnk1
        ' The Finally runs on the early Return below as well, so the form is re-enabled and the
        ' cursor reset even when a button stops at the paid-edition prompt.
        Try
            Dim strButtonName As String = objButton.Name
            ' Each name here shows a Yes/No prompt and then returns, whatever the answer, so it
            ' never reaches the Select Case below; any other button name falls through to the
            ' second Try block.
            If strButtonName = "btnYoutube1" OrElse strButtonName = "btnYoutube4" OrElse strButtonName = "btnRakuten1" OrElse strButtonName = "btnRakuten4" OrElse strButtonName = "btnAmazon1" OrElse strButtonName = "btnAmazon1" Then
                Dim intRes As MsgBoxResult = MsgBox("この機能を利用するには有料版をダウンロードしてください。" & vbCrLf & "有料版を確認しますか？", MsgBoxStyle.YesNo)
                ' Only Yes starts the external browser process; No skips it and goes straight to
                ' the Return.
                If intRes = MsgBoxResult.Yes Then
                    '有料版HPへ
                    System.Diagnostics.Process.Start("IExplore", "http://paid-edition.example/meruburo/")
                End If
                '処理終了
                Return
            End If
        Catch ex As Exception

        Finally
            'フォームを有効にする
            Me.Enabled = True

            'ボタンのカーソルを標準に戻す
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
        ' Exceptions from any branch are caught and shown in a message, and the Finally
        ' restores the form and cursor either way.
        Try

            'キーワードリストの初期化
            Dim alKeyList As New ArrayList
            ' The two lists travel together into GetKijiData: single-keyword buttons put one entry
            ' in each, while the "All" buttons put three keywords in alKeyList but only one
            ' related key in alKanrenKeyList.
            Dim alKanrenKeyList As New ArrayList

            'エンコードタイプの初期化
            Dim strEncType As String = ""


            'ボタンの名前によって選択されたボタンの処理を行う
            Select Case objButton.Name
                ' Adds an HTML break before every line feed, for example "a" & vbLf & "b" becomes
                ' "a<br>" & vbLf & "b". Nothing checks for existing tags, so a second click gives
                ' "a<br><br>" & vbLf & "b".
                Case "btnSourceKijiKaigyo"
                    txtSourceKiji.Text = txtSourceKiji.Text.Replace(vbLf, "<br>" & vbLf)

                ' An update needs both a file index above 0 and an article index of 0 or more.
                ' With file index 0, or article index -1, the text is saved as a new article file
                ' instead, even if the other index is valid.
                Case "btnSourceKijiUpdate"
                    '更新ボタンの場合

                    '記事情報が選択されているかチェックを行う
                    If m_KijiFileIndex > 0 AndAlso m_KijiInfIndex >= 0 Then
                        '更新を行う
                        UpdateSourceKiji(g_clsKijiApi.GetKijiItem(m_KijiFileIndex, m_KijiInfIndex, ENUM_KIJIINF.KijiFileName))

                    Else
                        '記事ファイルを新規作成
                        SaveFile_Kiji2(g_clsKijiApi(m_KijiFileIndex))
                    End If

                ' Deletion uses the same selection test as update, but with no selection it only
                ' shows a notice and writes nothing.
                Case "btnSourceKijiDelete"
                    '削除ボタンの場合

                    '記事情報が選択されているかチェックを行う
                    If m_KijiFileIndex > 0 AndAlso m_KijiInfIndex >= 0 Then
                        '記事の削除を行う
                        DeleteKiji()

                    Else
                        MessageBox.Show("記事情報が選択されていません。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                ' Unlike the update branch, this always saves a new article under the current file
                ' index, whatever article is selected.
                Case "btnSourceKijiInsert"
                    SaveFile_Kiji2(g_clsKijiApi(m_KijiFileIndex))

                ' Copies the edit tab's body, title and date into the source boxes; nothing is
                ' saved until one of the save buttons is used.
                Case "btnGetEditKiji"
                    '変更反映ボタンの場合
                    txtSourceKiji.Text = txtEditKiji.Text
                    txtSourceKijiTitle.Text = txtEditKijiTitle.Text
                    txtSourceKijiDate.Text = txtEditKijiDate.Text

                Case "btnClear"
                    '記事ソースクリアボタンの場合
                    txtSourceKiji.Text = ""

                ' The preview file is written and its path stored in m_PreviewFilePath before the
                ' modal dialog opens, so the path is already set when the dialog is shown.
                Case "btnSourcePreview"
                    '記事プレビュー表示ボタンの場合

                    'プレビュー用のデータを作成する
                    m_PreviewFilePath = CreatePreviewFile(txtSourceKiji.Text, PREVIEW_FILENAME)

                    'プレビューを表示する
                    frmPreview.ShowDialog()

                ' With Tag "yahoo", search mode 0 runs. An empty result switches the Tag to
                ' "google", so the next click uses mode 1. A Tag holding any other text runs no
                ' search. A Tag of Nothing makes ToString throw, and the Catch below shows it.
                Case "btnKiji1"
                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord1.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKey1.Text)

                    'エンコードタイプの取得
                    strEncType = cmbEncType1.Text

                    'タグ文字がyahooの場合
                    If btnKiji1.Tag.ToString = "yahoo" Then
                        'キーワード検索(Yahooの検索セットは初期検索でNGならgoogleで検索する)
                        If GetKijiData(alKeyList, ENUM_RESTAPIINDEX.yahoo, alKanrenKeyList, strEncType) = "" Then
                            ' Only the first search service's empty result changes the Tag; the
                            ' second branch leaves it as "google", so this button keeps using the
                            ' second service until something else resets its Tag.
                            btnKiji1.Tag = "google"   '検索エンジン切り替え
                        End If

                        'Tagがgoogleの場合処理
                    ElseIf btnKiji1.Tag.ToString = "google" Then
                        '仮:Searchエラーまでネット検索
                        If GetKijiData(alKeyList, ENUM_RESTAPIINDEX.google, alKanrenKeyList, strEncType) = "" Then
                        End If
                    End If

                ' Same yahoo-then-google switching as btnKiji1, but reads the second keyword box,
                ' related-key combo and encoding combo, and switches only btnKiji2's own Tag.
                Case "btnKiji2"
                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord2.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKey2.Text)

                    'エンコードタイプの取得
                    strEncType = cmbEncType2.Text

                    'タグ文字がyahooの場合
                    If btnKiji2.Tag.ToString = "yahoo" Then
                        'キーワード検索(Yahooの検索セットは初期検索でNGならgoogleで検索する)
                        If GetKijiData(alKeyList, ENUM_RESTAPIINDEX.yahoo, alKanrenKeyList, strEncType) = "" Then
                            btnKiji2.Tag = "google"   '検索エンジン切り替え
                        End If

                        'Tagがgoogleの場合処理
                    ElseIf btnKiji2.Tag.ToString = "google" Then
                        '仮:Searchエラーまでネット検索
                        If GetKijiData(alKeyList, ENUM_RESTAPIINDEX.google, alKanrenKeyList, strEncType) = "" Then

                        End If
                    End If

                ' Same pattern again using the third keyword box and combos; each of these buttons
                ' keeps its own search-service state in its own Tag.
                Case "btnKiji3"
                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord3.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKey3.Text)

                    'エンコードタイプの取得
                    strEncType = cmbEncType3.Text

                    'タグ文字がyahooの場合
                    If btnKiji3.Tag.ToString = "yahoo" Then
                        'キーワード検索(Yahooの検索セットは初期検索でNGならgoogleで検索する)
                        If GetKijiData(alKeyList, ENUM_RESTAPIINDEX.yahoo, alKanrenKeyList, strEncType) = "" Then
                            btnKiji3.Tag = "google"   '検索エンジン切り替え
                        End If

                        'Tagがgoogleの場合処理
                    ElseIf btnKiji3.Tag.ToString = "google" Then
                        '仮:Searchエラーまでネット検索
                        If GetKijiData(alKeyList, ENUM_RESTAPIINDEX.google, alKanrenKeyList, strEncType) = "" Then

                        End If
                    End If

                ' Sends all three keywords in a single call with one related key and the encoding
                ' from cmbEncTypeAll; the fallback switch applies only to btnKijiAll's Tag.
                Case "btnKijiAll"
                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord1.Text)

                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord2.Text)

                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord3.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKeyAll.Text)

                    'エンコードタイプの取得
                    strEncType = cmbEncTypeAll.Text

                    'タグ文字がyahooの場合
                    If btnKijiAll.Tag.ToString = "yahoo" Then
                        'キーワード検索(Yahooの検索セットは初期検索でNGならgoogleで検索する)
                        If GetKijiData(alKeyList, ENUM_RESTAPIINDEX.yahoo, alKanrenKeyList, strEncType) = "" Then
                            btnKijiAll.Tag = "google"   '検索エンジン切り替え
                        End If

                        'Tagがgoogleの場合処理
                    ElseIf btnKijiAll.Tag.ToString = "google" Then
                        '仮:Searchエラーまでネット検索
                        If GetKijiData(alKeyList, ENUM_RESTAPIINDEX.google, alKanrenKeyList, strEncType) = "" Then

                        End If
                    End If

                ' The button-check value is global state set before GetKijiData is called; this
                ' branch sets it to g_iLnk1, the same value the handler assigns on entry.
                Case "btnYoutube1"
                    g_iButtonCheck = g_iLnk1

                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord1.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKey1.Text)

                    'エンコードタイプの取得
                    strEncType = "UTF-8"

                    '5回分Youtube検索
                    GetKijiData(alKeyList, ENUM_RESTAPIINDEX.youtube, alKanrenKeyList, strEncType)

                Case "btnYoutube4"
                    g_iButtonCheck = g_iLnk2

                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord1.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKey1.Text)

                    'エンコードタイプの取得
                    strEncType = "UTF-8"
                    '5回分Youtube検索
                    GetKijiData(alKeyList, ENUM_RESTAPIINDEX.youtube, alKanrenKeyList, strEncType)

                ' Branches that do not set g_iButtonCheck keep the g_iLnk1 value set at entry.
                ' Video searches fix the encoding at "UTF-8" instead of reading a combo, and their
                ' result is ignored, so there is no fallback service.
                Case "btnYoutube2"
                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord2.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKey2.Text)

                    'エンコードタイプの取得
                    strEncType = "UTF-8"

                    '5回分Youtube検索
                    GetKijiData(alKeyList, ENUM_RESTAPIINDEX.youtube, alKanrenKeyList, strEncType)

                Case "btnYoutube3"
                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord3.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKey3.Text)

                    'エンコードタイプの取得
                    strEncType = "UTF-8"

                    '5回分Youtube検索
                    GetKijiData(alKeyList, ENUM_RESTAPIINDEX.youtube, alKanrenKeyList, strEncType)

                ' Three keywords with the shared related key, as in btnKijiAll, but with a fixed
                ' encoding and no Tag-based switching.
                Case "btnYoutubeAll"
                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord1.Text)

                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord2.Text)

                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord3.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKeyAll.Text)

                    'エンコードタイプの取得
                    strEncType = "UTF-8"

                    '5回分Youtube検索
                    GetKijiData(alKeyList, ENUM_RESTAPIINDEX.youtube, alKanrenKeyList, strEncType)

                '楽天
                Case "btnRakuten1"
                    ' Sets the global check value before the search call, as the video branches
                    ' do.
                    g_iButtonCheck = g_iLnk1

                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord1.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKey1.Text)

                    'エンコードタイプの取得
                    strEncType = "UTF-8"

                    '5回分Rakuten検索
                    GetKijiData(alKeyList, ENUM_RESTAPIINDEX.rakuten, alKanrenKeyList, strEncType)

                Case "btnRakuten4"
                    g_iButtonCheck = g_iLnk2

                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord1.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKey1.Text)

                    'エンコードタイプの取得
                    strEncType = "UTF-8"

                    '5回分Rakuten検索
                    GetKijiData(alKeyList, ENUM_RESTAPIINDEX.rakuten, alKanrenKeyList, strEncType)

                ' Product search for the second keyword; g_iButtonCheck stays at the g_iLnk1 value
                ' set at entry.
                Case "btnRakuten2"
                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord2.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKey2.Text)

                    'エンコードタイプの取得
                    strEncType = "UTF-8"

                    '5回分Rakuten検索
                    GetKijiData(alKeyList, ENUM_RESTAPIINDEX.rakuten, alKanrenKeyList, strEncType)

                Case "btnRakuten3"
                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord3.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKey3.Text)

                    'エンコードタイプの取得
                    strEncType = "UTF-8"

                    '5回分Rakuten検索
                    GetKijiData(alKeyList, ENUM_RESTAPIINDEX.rakuten, alKanrenKeyList, strEncType)

                ' All three keywords go to one product search, paired with the single related key
                ' from cmbKeyAll.
                Case "btnRakutenAll"

                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord1.Text)

                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord2.Text)

                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord3.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKeyAll.Text)

                    'エンコードタイプの取得
                    strEncType = "UTF-8"

                    '5回分Rakuten検索
                    GetKijiData(alKeyList, ENUM_RESTAPIINDEX.rakuten, alKanrenKeyList, strEncType)

                ' Rewrites the source box's content through the shared routine, which receives the
                ' text box itself rather than its text.
                Case "btnSourceKijiReWrite"
                    '記事内容を書き直す
                    g_ProcKijiReWrite_TXT(txtSourceKiji)

                ' Both link helpers also receive the source text box itself, so any change they
                ' make goes straight into it.
                Case "btnSourceKijiLink1"
                    SetLink1(txtSourceKiji)

                Case "btnSourceKijiLink2"
                    SetLink2(txtSourceKiji)

                Case "btnAmazon1"
                    g_iButtonCheck = g_iLnk1

                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord1.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKey1.Text)

                    'エンコードタイプの取得
                    strEncType = "UTF-8"

                    '5回分Amazon検索
                    GetKijiData(alKeyList, ENUM_RESTAPIINDEX.amazon, alKanrenKeyList, strEncType)

                ' Sets g_iLnk2 before the search, so GetKijiData is called with the second check
                ' value rather than the default set at entry.
                Case "btnAmazon2"
                    g_iButtonCheck = g_iLnk2

                    'キーワードをリストに追加する
                    alKeyList.Add(txtKeyWord1.Text)

                    '関連キーワードをリストに追加する
                    alKanrenKeyList.Add(cmbKey1.Text)

                    'エンコードタイプの取得
                    strEncType = "UTF-8"

                    '5回分Amazon検索
                    GetKijiData(alKeyList, ENUM_RESTAPIINDEX.amazon, alKanrenKeyList, strEncType)

            End Select

        Catch ex As Exception
            ' Any exception from the branches above ends up here as a warning box; the handler
            ' then still restores the form and returns focus to the button that was clicked.
            MessageBox.Show(ex.Message, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            'フォームを有効にする
            Me.Enabled = True

            'ボタンのカーソルを標準に戻す
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        End Try

        'ボタンにフォーカスを設定
        objButton.Focus()
    End Sub

#End Region

#Region "記事修正"

    ''' <summary>
    ''' Both edit-tab date boxes start at the current time from g_GetNow, so a new article has a
    ''' date even before one is loaded.
    ''' </summary>
    Private Sub initKijiReWriteTab()
        txtEditKijiDate.Text = g_GetNow()
        txtEditKijiDate2.Text = g_GetNow()
    End Sub

    ''' <summary>
    ''' Saves the first edit tab back to strFilePath. Returns True only when the user confirms and
    ''' both update steps succeed; any Exit Function returns the Boolean default, False.
    ''' </summary>
    Private Function UpdateEditKiji(ByVal strFilePath As String) As Boolean
        Dim blnRes As Boolean = False

        Try

            '更新確認

            If MessageBox.Show("更新してもよろしいですか？", "メルブロライター", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                ' Cancel leaves every store untouched and returns False.
                Exit Function
            End If
            Dim strTitle As String = txtEditKijiTitle.Text

            ' Only a completely empty title is replaced by the placeholder text; a title of spaces
            ' is kept as it is.
            If strTitle = "" Then
                strTitle = "記事タイトル未設定"
            End If
            '記事情報の更新を行う
            If g_UpdateKijiInf(strFilePath, txtEditKiji.Text, strTitle, txtEditKijiDate.Text) = False Then
                'エラーがあった
                MessageBox.Show("記事情報の更新に失敗しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The stored error message is copied from g_clsKijiApi.ErrInf here, even though
                ' the failing call was g_UpdateKijiInf.
                g_clsErrorMan.LastErrorMsg = g_clsKijiApi.ErrInf.LastErrorMsg
                Exit Function
            End If
            '記事情報の更新を行う
            If g_clsKijiApi.SetKijiItem(m_KijiFileIndex, strFilePath, txtEditKiji.Text, strTitle, txtEditKijiDate.Text) = False Then
                'エラーがあった
                MessageBox.Show("記事情報の更新に失敗しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Reaching this step means the first update has already been written; a failure
                ' here leaves that write in place and nothing is rolled back.
                g_clsErrorMan.LastErrorMsg = g_clsKijiApi.ErrInf.LastErrorMsg
                Exit Function
            End If
            ' The result is set to True before the refresh calls, so an exception while redrawing
            ' is rethrown to the caller rather than reported as success.
            blnRes = True

            MessageBox.Show("記事の更新処理を完了しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Information)

            '最新の記事リストを再セット
            SetKijiFileList(lstKijiFolder_Toukou)
            ' Both list boxes are reloaded before ReDrawKijiList, so the redraw for strFilePath
            ' works on the fresh lists.
            SetKijiFileList(lstKijiFolder)

            '記事リストを再表示
            ReDrawKijiList(strFilePath)


        Catch ex As Exception
            ' The caller receives the same exception object; this method shows no message for
            ' unexpected errors.
            Throw ex
        Finally

        End Try

        Return blnRes
    End Function

    ''' <summary>
    ''' Same two-step update as UpdateEditKiji, but it reads the second edit tab's body, title and
    ''' date boxes.
    ''' </summary>
    Private Function UpdateEditKiji2(ByVal strFilePath As String) As Boolean
        Dim blnRes As Boolean = False

        Try
            '更新確認
            If MessageBox.Show("更新してもよろしいですか？", "メルブロライター", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                Exit Function
            End If
            ' As in the first tab, only an empty title gets the placeholder.
            Dim strTitle As String = txtEditKijiTitle2.Text

            If strTitle = "" Then
                strTitle = "記事タイトル未設定"
            End If
            '記事情報の更新を行う
            If g_UpdateKijiInf(strFilePath, txtEditKiji2.Text, strTitle, txtEditKijiDate2.Text) = False Then
                'エラーがあった
                MessageBox.Show("記事情報の更新に失敗しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On either failure the message is taken from g_clsKijiApi.ErrInf, and the
                ' function returns False.
                g_clsErrorMan.LastErrorMsg = g_clsKijiApi.ErrInf.LastErrorMsg
                Exit Function
            End If
            '記事情報の更新を行う
            If g_clsKijiApi.SetKijiItem(m_KijiFileIndex, strFilePath, txtEditKiji2.Text, strTitle, txtEditKijiDate2.Text) = False Then
                'エラーがあった
                MessageBox.Show("記事情報の更新に失敗しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                g_clsErrorMan.LastErrorMsg = g_clsKijiApi.ErrInf.LastErrorMsg
                Exit Function
            End If
            blnRes = True

            MessageBox.Show("記事の更新処理を完了しました。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Information)

            '最新の記事リストを再セット
            SetKijiFileList(lstKijiFolder_Toukou)
            SetKijiFileList(lstKijiFolder)

            '記事リストを再表示
            ReDrawKijiList(strFilePath)

        Catch ex As Exception
            Throw ex
        Finally

        End Try

        Return blnRes
    End Function

    ''' <summary>
    ''' Loads body, title and date for one article into the first edit tab; the indexes go straight
    ''' to GetKijiItem and are not range-checked here.
    ''' </summary>
    Private Sub SetEditKiji(ByVal fileIndex As Integer, ByVal infIndex As Integer)
        Try
            '記事内容をセット
            txtEditKiji.Text = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.Kiji).Replace(vbCrLf, vbLf)
            '記事タイトルをセット
            txtEditKijiTitle.Text = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.KijiTitle)

            '記事作成予定日をセット
            Dim strKijiDate As String = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.KijiDate)

            ' An article with no stored date shows the current time, so saving it back writes that
            ' time as its date.
            If strKijiDate = "" Then
                strKijiDate = g_GetNow()
            End If

            txtEditKijiDate.Text = strKijiDate
        Catch ex As Exception
            ' Logs a timestamp, the declaring type name padded to 10, the method name padded to 20
            ' and the message. PadRight only adds spaces and never cuts, so "SetEditKiji" becomes
            ' 20 characters while longer names stay whole. The exception is then rethrown.
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
            Now.ToString & " " & System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & System.Reflection.MethodBase.GetCurrentMethod.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Fills only the second tab's title and date; its body box keeps whatever it held before.
    ''' </summary>
    Private Sub SetEditKiji2(ByVal fileIndex As Integer, ByVal infIndex As Integer)
        Try
            '記事タイトルをセット
            txtEditKijiTitle2.Text = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.KijiTitle)

            '記事作成予定日をセット
            Dim strKijiDate As String = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.KijiDate)

            If strKijiDate = "" Then
                strKijiDate = g_GetNow()
            End If

            txtEditKijiDate2.Text = strKijiDate
        Catch ex As Exception
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
            Now.ToString & " " & System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & System.Reflection.MethodBase.GetCurrentMethod.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the second tab's body and date but leaves its title box unchanged; the body's CRLF
    ''' pairs become lone line feeds, as in SetEditKiji.
    ''' </summary>
    Private Sub SetEditKiji3(ByVal fileIndex As Integer, ByVal infIndex As Integer)
        Try
            '記事内容をセット
            txtEditKiji2.Text = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.Kiji).Replace(vbCrLf, vbLf)

            '記事作成予定日をセット
            Dim strKijiDate As String = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.KijiDate)

            If strKijiDate = "" Then
                strKijiDate = g_GetNow()
            End If

            txtEditKijiDate2.Text = strKijiDate
        Catch ex As Exception
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
            Now.ToString & " " & System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & System.Reflection.MethodBase.GetCurrentMethod.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The title goes into the first tab's title box while the date goes into txtEditKijiDate2; the
    ''' body box is not touched.
    ''' </summary>
    Private Sub SetEditKiji4(ByVal fileIndex As Integer, ByVal infIndex As Integer)
        Try
            '記事タイトルをセット
            txtEditKijiTitle.Text = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.KijiTitle)

            '記事作成予定日をセット
            Dim strKijiDate As String = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.KijiDate)

            If strKijiDate = "" Then
                strKijiDate = g_GetNow()
            End If

            txtEditKijiDate2.Text = strKijiDate
        Catch ex As Exception
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
            Now.ToString & " " & System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & System.Reflection.MethodBase.GetCurrentMethod.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The body goes into the first tab's box and the date into txtEditKijiDate2; neither title box
    ''' changes.
    ''' </summary>
    Private Sub SetEditKiji5(ByVal fileIndex As Integer, ByVal infIndex As Integer)
        Try
            '記事内容をセット
            txtEditKiji.Text = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.Kiji).Replace(vbCrLf, vbLf)

            '記事作成予定日をセット
            Dim strKijiDate As String = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.KijiDate)

            If strKijiDate = "" Then
                strKijiDate = g_GetNow()
            End If

            txtEditKijiDate2.Text = strKijiDate
        Catch ex As Exception
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
            Now.ToString & " " & System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & System.Reflection.MethodBase.GetCurrentMethod.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads body, title and date all into the second tab, mirroring SetEditKiji for the first tab.
    ''' </summary>
    Private Sub SetEditKiji6(ByVal fileIndex As Integer, ByVal infIndex As Integer)
        Try
            '記事内容をセット
            txtEditKiji2.Text = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.Kiji).Replace(vbCrLf, vbLf)
            '記事タイトルをセット
            txtEditKijiTitle2.Text = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.KijiTitle)
            '記事作成予定日をセット
            Dim strKijiDate As String = g_clsKijiApi.GetKijiItem(fileIndex, infIndex, ENUM_KIJIINF.KijiDate)

            If strKijiDate = "" Then
                strKijiDate = g_GetNow()
            End If
            txtEditKijiDate2.Text = strKijiDate
        Catch ex As Exception
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, _
            Now.ToString & " " & System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & System.Reflection.MethodBase.GetCurrentMethod.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Wraps the current selection in txtEditKiji with the given strings: selecting "abc" with
    ''' "&lt;b&gt;" and "&lt;/b&gt;" gives "&lt;b&gt;abc&lt;/b&gt;".
    ''' </summary>
    Private Function SetTag(ByVal strTagStart As String, ByVal strTagEnd As String) As Boolean

        ' With no selection nothing changes, and any exception raised while replacing the text is
        ' caught here, so the caller never sees it.
        Try
            '選択されている文字が空じゃなかったら判定
            If Not txtEditKiji.SelectedText = "" Then
                '選択テキストをタグで囲う
                Dim strWork As String = strTagStart & txtEditKiji.SelectedText & strTagEnd

                '選択テキストをデコレートしたものと取り替える
                txtEditKiji.SelectedText = strWork
            End If

        Catch ex As Exception

        End Try

    End Function

#End Region

End Class
