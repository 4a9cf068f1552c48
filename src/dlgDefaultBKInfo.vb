''' <summary>
''' Edits the default settings held in the shared g_clsIniInf object: blog and kiji folders, three
''' keywords, six DEV_ID values, a timeout and a retry count. Load copies each setting into its text
''' box. One click handler serves the two folder-browse buttons and OK/Cancel. OK runs
''' WriteDefaultFolder, which saves each field in turn and closes the dialog only when every step
''' succeeds. Saved keywords are also mirrored into frmMain, and two keyboard handlers restrict the
''' numeric boxes and make Enter move between fields.
''' </summary>
Public Class dlgDefaultBKInfo
    ''' <summary>
    ''' Serves four buttons and dispatches on the control's Name, so renaming a button in the
    ''' designer drops it from this Select without any error. A folder chosen here goes into
    ''' g_clsIniInf at once, before OK is pressed, and pressing Cancel does not reverse that call.
    ''' </summary>
    Private Sub btnKiji_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKiji.Click, btnBlog.Click, OK_Button.Click, Cancel_Button.Click
        Dim btn As Button
        btn = CType(sender, Button)
        Select Case btn.Name
            Case "btnBlog"
                If fldOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    txtBlogDefaultFolder.Text = fldOpen.SelectedPath
                    g_clsIniInf.SetDefaultBlogFolder(fldOpen.SelectedPath)
                End If
            Case "btnKiji"
                If fldOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    txtKijiDefaultFolder.Text = fldOpen.SelectedPath
                    g_clsIniInf.SetDefaultKijiFolder(fldOpen.SelectedPath)
                End If
            Case "OK_Button"
                ' A failed save has shown its message; the dialog stays open.
                If Not WriteDefaultFolder() Then Exit Select
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case "Cancel_Button"
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Saves the fields in a fixed order: each Write call's Boolean result gates the matching Set
    ''' call, and a False result stops the sequence with a message. The function returns True only
    ''' when every step succeeds. A failure part way leaves the earlier fields written and applied,
    ''' including frmMain's keyword boxes. An exception also gives False, and the Finally block
    ''' shows its message.
    ''' </summary>
    Private Function WriteDefaultFolder() As Boolean
        Dim bolRtn As Boolean = False
        Dim strError As String = ""
        Try
            With g_clsIniInf
                If Not .WriteDefaultBlog(txtBlogDefaultFolder.Text) Then 'ブログデフォルト情報フォルダの書き込み
                    strError = "定義の書き込み処理に失敗しました。"
                    Exit Try
                End If
                .SetDefaultBlogFolder(txtBlogDefaultFolder.Text)
                If Not .WriteDefaultKiji(txtKijiDefaultFolder.Text) Then '記事デフォルトフォルダの書き込み
                    strError = "定義の書き込み処理に失敗しました。"
                    Exit Try
                End If
                .SetDefaultKijiFolder(txtKijiDefaultFolder.Text)
                If Not .WriteKeyword(txtKeyWord1.Text, 1) Then 'キーワード１
                    strError = "定義の書き込み処理に失敗しました。"
                    Exit Try
                End If
                .SetKeyWord(txtKeyWord1.Text, 1)
                ' Copies the saved keyword into the main form's box so it shows there without
                ' reopening anything.
                frmMain.txtKeyWord1.Text = txtKeyWord1.Text
                If Not .WriteKeyword(txtKeyWord2.Text, 2) Then 'キーワード２
                    strError = "定義の書き込み処理に失敗しました。"
                    Exit Try
                End If
                .SetKeyWord(txtKeyWord2.Text, 2)
                frmMain.txtKeyWord2.Text = txtKeyWord2.Text
                If Not .WriteKeyword(txtKeyWord3.Text, 3) Then 'キーワード３
                    strError = "定義の書き込み処理に失敗しました。"
                    Exit Try
                End If
                .SetKeyWord(txtKeyWord3.Text, 3)
                frmMain.txtKeyWord3.Text = txtKeyWord3.Text
                ' These DEV_ID slots must match the ones read in dlgDefaultBKInfo_Load.
                If Not .WriteDEVID(txtAfeIDRakuten.Text, ENUM_RESTAPIINDEX.rakuten_aff) Then '楽天アフェリエイトＩＤ
                    strError = "定義の書き込み処理に失敗しました。"
                    Exit Try
                End If
                .SetDEVID(txtAfeIDRakuten.Text, ENUM_RESTAPIINDEX.rakuten_aff)
                If Not .WriteDEVID(txtIDRakuten.Text, ENUM_RESTAPIINDEX.rakuten) Then '楽天デベロッパーＩＤ
                    strError = "定義の書き込み処理に失敗しました。"
                    Exit Try
                End If
                .SetDEVID(txtIDRakuten.Text, ENUM_RESTAPIINDEX.rakuten)
                If Not .WriteDEVID(txtIDYoutube.Text, ENUM_RESTAPIINDEX.youtube) Then 'YoutubeデべロッパーＩＤ
                    strError = "定義の書き込み処理に失敗しました。"
                    Exit Try
                End If
                .SetDEVID(txtIDYoutube.Text, ENUM_RESTAPIINDEX.youtube)
                If Not .WriteDEVID(txtIDYahoo.Text, ENUM_RESTAPIINDEX.yahoo) Then 'ヤフーデべロッパーＩＤ
                    strError = "定義の書き込み処理に失敗しました。"
                    Exit Try
                End If
                .SetDEVID(txtIDYahoo.Text, ENUM_RESTAPIINDEX.yahoo)
                If Not .WriteDEVID(txtIDAmazon.Text, ENUM_RESTAPIINDEX.amazon) Then 'アマゾンデべロッパーＩＤ
                    strError = "定義の書き込み処理に失敗しました。"
                    Exit Try
                End If
                .SetDEVID(txtIDAmazon.Text, ENUM_RESTAPIINDEX.amazon)
                If Not .WriteDEVID(txtAfeIDAmazon.Text, ENUM_RESTAPIINDEX.amazon_aff) Then 'アマゾンアフェリエイトＩＤ
                    strError = "定義の書き込み処理に失敗しました。"
                    Exit Try
                End If
                .SetDEVID(txtAfeIDAmazon.Text, ENUM_RESTAPIINDEX.amazon_aff)
                ' Empty or non-numeric text falls back to 60. CInt rounds a decimal accepted by
                ' the KeyPress filter using banker's rounding, so "2.5" becomes 2. A value too
                ' large for Integer throws OverflowException, which the Catch turns into a message
                ' and a False result.
                Dim intTimeout As Integer = 60
                If IsNumeric(txtTimeout.Text) Then
                    intTimeout = CInt(txtTimeout.Text)
                End If
                If Not .WriteTimeout(intTimeout) Then 'タイムアウト
                    strError = "定義の書き込み処理に失敗しました。"
                    Exit Try
                End If
                .SetTimeout(intTimeout)
                ' Follows the timeout's rules, with a fallback of 1 when the box is not numeric.
                Dim intRetry As Integer = 1
                If IsNumeric(txtRetry.Text) Then
                    intRetry = CInt(txtRetry.Text)
                End If
                If Not .WriteRetry(intRetry) Then 'リトライ回数
                    strError = "定義の書き込み処理に失敗しました。"
                    Exit Try
                End If
                .SetRetry(intRetry)
                bolRtn = True
            End With
        Catch ex As Exception
            strError = ex.Message
        Finally
            If strError <> "" Then
                MessageBox.Show(strError, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return bolRtn
    End Function

    Private Sub dlgDefaultBKInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtBlogDefaultFolder.Text = g_clsIniInf.DefaultBlogFolderPath
        txtKijiDefaultFolder.Text = g_clsIniInf.DefaultKijiFolderPath
        txtKeyWord1.Text = g_clsIniInf.Keyword(1)
        txtKeyWord2.Text = g_clsIniInf.Keyword(2)
        txtKeyWord3.Text = g_clsIniInf.Keyword(3)
        txtAfeIDRakuten.Text = g_clsIniInf.DEV_ID(ENUM_RESTAPIINDEX.rakuten_aff)
        txtIDRakuten.Text = g_clsIniInf.DEV_ID(ENUM_RESTAPIINDEX.rakuten)
        txtIDYoutube.Text = g_clsIniInf.DEV_ID(ENUM_RESTAPIINDEX.youtube)
        txtIDYahoo.Text = g_clsIniInf.DEV_ID(ENUM_RESTAPIINDEX.yahoo)
        txtAfeIDAmazon.Text = g_clsIniInf.DEV_ID(ENUM_RESTAPIINDEX.amazon_aff)
        txtIDAmazon.Text = g_clsIniInf.DEV_ID(ENUM_RESTAPIINDEX.amazon)
        ' PadLeft right-aligns the number in three characters, so 5 shows as "  5". IsNumeric and
        ' CInt accept the leading spaces when the value is saved again.
        txtTimeout.Text = g_clsIniInf.Timeout.ToString.PadLeft(3, " "c) '投稿処理
        ' A pad width of 1 never changes the text of a number, since every number has at least one
        ' digit.
        txtRetry.Text = g_clsIniInf.Retry.ToString.PadLeft(1, " "c) '投稿処理
    End Sub

    Private Sub txtTimeout_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTimeout.KeyPress, txtRetry.KeyPress
        ' Lets through typed digits, Backspace and '.', and cancels every other key. More than one
        ' '.' can still be typed, and text such as "1.2.3" is not numeric, so saving falls back to
        ' the default.
        If e.KeyChar >= "0"c AndAlso e.KeyChar <= "9"c Then
            '0～9までの数字はOK
        ElseIf e.KeyChar = ControlChars.Back OrElse e.KeyChar = "."c Then
            'BackSpace及び小数点もＯＫ
        Else
            'それ以外はキャンセル
            e.Handled = True
        End If
    End Sub

    Private Sub txtBlogDefaultFolder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBlogDefaultFolder.KeyDown, txtKijiDefaultFolder.KeyDown, txtKeyWord1.KeyDown, txtKeyWord2.KeyDown, txtKeyWord3.KeyDown, txtAfeIDRakuten.KeyDown, txtAfeIDAmazon.KeyDown, txtIDRakuten.KeyDown, txtIDYoutube.KeyDown, txtIDYahoo.KeyDown, txtIDAmazon.KeyDown, txtTimeout.KeyDown, txtRetry.KeyDown
        ' Shift+Enter is tested first because the plain Enter branch would also match it. Enter
        ' moves focus forward in tab order and Shift+Enter moves it back. Setting Handled keeps
        ' the key from reaching the text box.
        If e.KeyCode = Keys.Enter AndAlso e.Shift = True Then
            Me.ProcessTabKey(False)
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter Then
            Me.ProcessTabKey(True)
            e.Handled = True
        End If
    End Sub
End Class
