' Shows a preview of the current article in WebBrowser1, choosing the source from the main form's
' selected tab when the window loads. Tabs 0, 1 and 5 show the local preview HTML file. Tab 2
' shows the posted blog entry's URL when GetNoUrlFileName returns a name, and falls back to that
' file if the URL fails. Resizing changes the browser's size by the change in form size, measured
' from the size that Load records first.
Imports AutoBlog.modCom
Public Class frmPreview
    ''' <summary>
    ''' Form width and height as of Load or the last handled Resize; Resize measures its deltas from
    ''' these.
    ''' </summary>
    Private m_frmWidth As Integer '画面幅
    Private m_frmHeight As Integer '画面高さ
    '-------------------------------------------------------
    ' **************************************************************************************
    '機能：    フォーム初期処理
    '引数：    なし
    '戻り値：　[ NONE ]
    ' **************************************************************************************
    Private Sub frmPreview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor

        Try

            'フォームサイズを保存する
            m_frmWidth = Me.Size.Width
            m_frmHeight = Me.Size.Height

            Using WebBrowser1 As WebBrowser = New WebBrowser
                ' Any other tab index navigates nowhere, leaving the browser empty.
                Select Case frmMain.TabMain.SelectedIndex
                    Case 5  'ソース編集画面の場合
                        ProcSourcePreview()
                    Case 1  '編集画面(1)の場合
                        ProcEditPreview()
                    Case 0  '編集画面(2)の場合
                        ProcEditPreview()
                    Case 2  '確認画面の場合
                        ProcKakunin()
                        Me.WebBrowser1.Refresh()
                End Select
            End Using

        Catch ex As Exception

        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    '**************************************************************************************
    '機能：    戻るボタン押下
    '機能説明：前画面に戻る
    '引数：    なし
    '戻り値：　[ NONE ]
    '備考：    なし
    ' **************************************************************************************
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub ProcSourcePreview()
        KijiPreview() '記事プレビュー
    End Sub

    Private Sub ProcEditPreview()
        KijiPreview() '記事プレビュー
    End Sub

    '確認画面の場合
    Private Sub ProcKakunin()
        Dim strUrlFileName As String

        ' On an empty result the local preview file is shown; otherwise the returned name is
        ' passed on as the page to fall back to if the posted URL cannot be opened.
        strUrlFileName = frmMain.GetNoUrlFileName '投稿先プレビュー

        If strUrlFileName = "" Then
            KijiPreview()
        Else
            ToukousakiPreview(strUrlFileName)
        End If

    End Sub

    '----------------------------------------------------------------------
    Private Function KijiPreview() As Boolean
        Dim strHtmlFilePath As String = frmMain.GetPreviewFileName

        ' The label is set before the existence check, so it names the path even when the file is
        ' missing and nothing loads.
        Me.lblUrl.Text = strHtmlFilePath

        If g_clsFileMan.CheckFile(strHtmlFilePath) Then
            Me.WebBrowser1.Navigate(New Uri(strHtmlFilePath))
        Else
            MessageBox.Show("指定パスにプレビュー用のHTMLファイルが存在しません。" & vbCrLf & strHtmlFilePath, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Function
        End If

    End Function

    Private Function ToukousakiPreview(ByVal strDefHtml As String) As Boolean
        Dim strUrl As String = ""
        Try
            '投稿先プレビューの場合投稿済みブログのURLを取得する
            strUrl = g_clsBLogAPI.GetBlogItem(frmMain(ENUM_LISTSELECTEDINDEX.blogfiletoukou), frmMain(ENUM_LISTSELECTEDINDEX.bloginftoukou), ENUM_BLOGINF.url)
            Me.lblUrl.Text = strUrl
            Me.WebBrowser1.Navigate(New Uri(strUrl))

        Catch ex As Exception
            MessageBox.Show("指定URLが不正な可能性があります。" & vbCrLf & "URL：" & strUrl, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ' This Navigate is outside the Try, so an invalid fallback path throws to the caller.
            Me.WebBrowser1.Navigate(New Uri(strDefHtml))
        End Try

    End Function

    '--------------------------------------------------------------------
    ' **************************************************************************************
    '機能：    画面サイズを変えたとき
    '機能説明：画面部品のサイズをかえる
    '引数：    なし
    '戻り値：　[ NONE ]
    '備考：    なし
    ' **************************************************************************************
    Private Sub frmPreview_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        '-----------------------------------------
        '画面サイズをクライアントエリアのサイズに制限する
        If Me.Width < 400 Then
            Me.Width = 400
        End If
        If Me.Height < 300 Then
            Me.Height = 300
        End If

        '----------------------------------------
        'フォームとクライアント エリアのサイズが異なっている分を計算
        Dim intWantedWidth As Integer = Me.Width - m_frmWidth
        Dim intWantedHeight As Integer = Me.Height - m_frmHeight

        ' Both equalities hold only when the saved size is zero, that is, when Resize fires before
        ' Load has recorded a baseline; the browser is then left alone.
        If Me.Width = intWantedWidth AndAlso _
         Me.Height = intWantedHeight Then
            Exit Sub
        End If

        '-----------------------------------------
        '各コントロールに変化分の幅を設定
        With Me.WebBrowser1
            .Width = .Width + intWantedWidth
            .Height = .Height + intWantedHeight
        End With

        '-------------------------------------------
        '今回のフォームサイズを保存
        m_frmWidth = Me.Width
        m_frmHeight = Me.Height

    End Sub

    Private Sub btnBack_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Me.Close()
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

    End Sub
End Class
