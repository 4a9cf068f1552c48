' Backs the article editing, formatting and posting parts of the main form. Most clicks land in a
' few shared handlers that pick their action from the clicked control's Name. While working, these
' handlers disable the whole form and show a wait cursor, then restore both in a Finally block.
' Editing actions rewrite the text of the two article editors (txtEditKiji and txtEditKiji2) in
' place, either as a whole string or through the current selection. Save, update and delete depend
' on the form fields m_KijiFileIndex and m_KijiInfIndex pointing at the selected article. The
' posting tab reads the blog and article chosen in its lists into labels and hands them to
' dlgCancel, and previews store the path returned by CreatePreviewFile in m_PreviewFilePath or
' m_NoUrlFilePath before frmPreview is shown.
Imports System.Data.SqlClient
Imports System.Text
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces every occurrence of strBefore with strAfter in txtEditKiji. When flgAll is True it
    ''' works on the whole text; otherwise it works only inside the current selection, and writing
    ''' SelectedText swaps the selection in place so the rest of the text is untouched. An empty
    ''' editor or empty selection is left alone. Any exception from the replacement, such as
    ''' String.Replace rejecting an empty strBefore, is caught and ignored, so the text stays as it
    ''' was.
    ''' </summary>
    Private Function ProcReplace(ByVal strBefore As String, ByVal strAfter As String, ByVal flgAll As Boolean) As Boolean
        Try

            If flgAll = True Then
                If Not txtEditKiji.Text = "" Then
                    txtEditKiji.Text = txtEditKiji.Text.Replace(strBefore, strAfter)
                End If

            Else

                If Not txtEditKiji.SelectedText = "" Then
                    txtEditKiji.SelectedText = txtEditKiji.SelectedText.Replace(strBefore, strAfter)
                End If
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Shared click handler for the first editor's buttons and the second editor's link and
    ''' line-break buttons; the action is chosen by the button's Name, so renaming a button in the
    ''' designer silently drops its case. The Finally block runs even on Exit Sub, so an invalid
    ''' date still re-enables the form, although the Focus call after the Try is skipped in that
    ''' case.
    ''' </summary>
    Private Sub btnTouroku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReSet.Click, btnEditKijiInsert.Click, btnEditKijiUpdate.Click, btnEditKijiReWrite.Click, btnEditKijiDelete.Click, btnEditPreview.Click, btnEditKijiKaigyo.Click, btnEditKijiLink1.Click, btnEditKijiLink2.Click, btnEditKijiLink11.Click, btnEditKijiLink22.Click, btnEditKijiKaigyo2.Click, btnEditKijiReWrite2.Click
        Dim btn As Button
        btn = sender
        Me.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        Try
            Select Case btn.Name
                Case "btnEditKijiKaigyo"
                    ' Puts an HTML line break before each line feed, e.g. "a" LF "b" becomes
                    ' "a<br>" LF "b". The replace is not idempotent, so a second click adds a
                    ' second <br> to every line.
                    txtEditKiji.Text = txtEditKiji.Text.Replace(vbLf, "<br>" & vbLf)

                Case "btnEditKijiUpdate"
                    ' IsDate accepts any string the current culture can parse as a date or time;
                    ' anything else abandons the save with a warning before any data is touched.
                    If Not IsDate(txtEditKijiDate.Text) Then
                        MessageBox.Show("投稿日付が不正な日付です。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    ' An existing article is updated only when both indexes point at a selected
                    ' entry, and its stored file name tells UpdateEditKiji which file to
                    ' overwrite. Otherwise the text is saved as a new article into the article
                    ' collection at m_KijiFileIndex.
                    If m_KijiFileIndex > 0 AndAlso m_KijiInfIndex >= 0 Then
                        UpdateEditKiji(g_clsKijiApi.GetKijiItem(m_KijiFileIndex, m_KijiInfIndex, ENUM_KIJIINF.KijiFileName))
                    Else
                        SaveFile_Kiji2(g_clsKijiApi(m_KijiFileIndex))
                    End If

                Case "btnEditKijiDelete"
                    ' Deleting needs the same selection as updating; without one the user is only
                    ' told that no article is selected.
                    If m_KijiFileIndex > 0 AndAlso m_KijiInfIndex >= 0 Then
                        DeleteKiji()
                    Else
                        MessageBox.Show("記事情報が選択されていません。", "メルブロライター", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Case "btnEditKijiInsert"
                    If Not IsDate(txtEditKijiDate.Text) Then
                        MessageBox.Show("投稿日付が不正な日付です。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    SaveFile_Kiji2(g_clsKijiApi(m_KijiFileIndex))

                Case "btnReSet"
                    ' Restores the three edit fields from the source fields, discarding any edits
                    ' to body, title and date.
                    txtEditKiji.Text = txtSourceKiji.Text
                    txtEditKijiTitle.Text = txtSourceKijiTitle.Text
                    txtEditKijiDate.Text = txtSourceKijiDate.Text

                Case "btnEditPreview"
                    ' The returned file path is kept in m_PreviewFilePath before the preview form
                    ' is shown modally, so this handler waits here until that form is closed.
                    m_PreviewFilePath = CreatePreviewFile(txtEditKiji.Text, PREVIEW_FILENAME)
                    frmPreview.ShowDialog()

                Case "btnEditKijiReWrite"
                    g_ProcKijiReWrite_TXT(txtEditKiji)
                ' Link1 and Link2 differ only in the anchor they build; the Link11 and Link22
                ' buttons apply the same conversions to the second editor.
                Case "btnEditKijiLink1"
                    SetLink1(txtEditKiji)
                Case "btnEditKijiLink2"
                    SetLink2(txtEditKiji)
                Case "btnEditKijiLink11"
                    SetLink1(txtEditKiji2)
                Case "btnEditKijiLink22"
                    SetLink2(txtEditKiji2)
                Case "btnEditKijiKaigyo2"
                    txtEditKiji2.Text = txtEditKiji2.Text.Replace(vbLf, "<br>" & vbLf)

            End Select

        Catch ex As Exception
            ' A failure inside any case is reported with its message instead of propagating, and
            ' the Finally block still restores the form.
            MessageBox.Show(ex.Message, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Enabled = True
            Cursor.Current = Cursors.Default
        End Try
        ' Focus is returned only after the form is re-enabled, because a control on a disabled
        ' form cannot take focus.
        btn.Focus()
    End Sub
    Private Sub SetLink1(ByRef txtTarget As RichTextBox)
        Dim BuildStr As New StringBuilder
        Dim strArray() As String
        strArray = txtTarget.Text.Split(vbLf)
        Dim strBefore As String
        Dim strAfter As String
        Dim intStart As Integer
        Dim intEnd As Integer
        Dim i As Integer
        strBefore = ""
        strAfter = ""
        intStart = 0
        intEnd = 0
        For i = 0 To strArray.Length - 1
            BuildStr.Append(strArray(i))
            If Not i = strArray.Length - 1 Then
                BuildStr.Append(vbLf)
            End If
        Next
        If BuildStr.ToString.Contains("http://") Then
            Dim end_num As Integer
            end_num = BuildStr.Length
            i = 0
            ' i is the position the next search starts from. end_num is refreshed after each
            ' replacement because every anchor makes the buffer longer.
            Do While i < end_num
                intStart = BuildStr.ToString.IndexOf("http://", i)
                If intStart = -1 Then Exit Do
                ' The URL ends at the first space or line feed after it.
                intEnd = BuildStr.ToString.IndexOfAny(New Char() {" "c, ControlChars.Lf}, intStart)
                If Not intEnd = 0 Then
                    If Not intEnd = -1 Then
                        strBefore = BuildStr.ToString.Substring(intStart, intEnd - intStart)
                    Else
                        ' With no space or line feed after it, the URL runs to the end of the
                        ' text.
                        strBefore = BuildStr.ToString.Substring(intStart, BuildStr.ToString.Length - intStart)
                    End If
                    strAfter = ("<a href=""" & strBefore & """>" & strBefore & "</a>")
                    If Not intEnd = -1 Then
                        ' The replace is limited to exactly the URL's span, so the same URL
                        ' appearing elsewhere is not touched by this step.
                        BuildStr.Replace(strBefore, strAfter, intStart, intEnd - intStart)
                    Else
                        BuildStr.Replace(strBefore, strAfter, intStart, BuildStr.ToString.Length - intStart)
                    End If
                    i = intEnd - strBefore.Length + strAfter.Length
                    end_num = BuildStr.Length
                    ' A URL that ran to the end of the text is the last one, so the loop stops
                    ' here without using i, which was computed from intEnd = -1.
                    If intEnd = -1 Then Exit Do
                    intEnd = 0
                    intStart = 0
                End If
                i += 1
            Loop
        End If
        txtTarget.Text = BuildStr.ToString
    End Sub
    ''' <summary>
    ''' Same scan and replacement as SetLink1, but each anchor also carries target="_blank", so the
    ''' link opens in a new browser window or tab.
    ''' </summary>
    Private Sub SetLink2(ByRef txtTarget As RichTextBox)
        Dim BuildStr As New StringBuilder
        Dim strArray() As String
        strArray = txtTarget.Text.Split(vbLf)
        Dim strBefore As String
        Dim strAfter As String
        Dim intStart As Integer
        Dim intEnd As Integer
        Dim i As Integer
        strBefore = ""
        strAfter = ""
        intStart = 0
        intEnd = 0
        For i = 0 To strArray.Length - 1
            BuildStr.Append(strArray(i))
            If Not i = strArray.Length - 1 Then
                BuildStr.Append(vbLf)
            End If
        Next
        If BuildStr.ToString.Contains("http://") Then
            Dim end_num As Integer
            end_num = BuildStr.Length
            i = 0
            Do While i < end_num
                intStart = BuildStr.ToString.IndexOf("http://", i)
                If intStart = -1 Then Exit Do
                ' The URL ends at the first space or line feed after it.
                intEnd = BuildStr.ToString.IndexOfAny(New Char() {" "c, ControlChars.Lf}, intStart)
                If Not intEnd = 0 Then
                    If Not intEnd = -1 Then
                        strBefore = BuildStr.ToString.Substring(intStart, intEnd - intStart)
                    Else
                        strBefore = BuildStr.ToString.Substring(intStart, BuildStr.ToString.Length - intStart)
                    End If
                    strAfter = ("<a href=""" & strBefore & """ target=""_blank"">" & strBefore & "</a>")
                    If Not intEnd = -1 Then
                        BuildStr.Replace(strBefore, strAfter, intStart, intEnd - intStart)
                    Else
                        BuildStr.Replace(strBefore, strAfter, intStart, BuildStr.ToString.Length - intStart)
                    End If
                    ' The anchor here is 16 characters longer than SetLink1's, and i is derived
                    ' from strAfter's real length, so it still lands just past the anchor.
                    i = intEnd - strBefore.Length + strAfter.Length
                    end_num = BuildStr.Length
                    If intEnd = -1 Then Exit Do
                    intEnd = 0
                    intStart = 0
                End If
                i += 1
            Loop
        End If
        txtTarget.Text = BuildStr.ToString
    End Sub
    ''' <summary>
    ''' Formatting toolbar: each tag button hands an opening and closing tag to SetTag, and the two
    ''' replace buttons run ProcReplace on the first editor's selection or on its whole text. Any
    ''' exception is swallowed by the empty Catch, so a failing click simply has no effect.
    ''' </summary>
    Private Sub ToolStrip2_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip2.ItemClicked
        Try
            Select Case e.ClickedItem.Name

                '文字サイズ設定ボタン押下時の処理
                Case "btnFontSize"
                    ' The size combo's text is inserted verbatim and unquoted as the attribute
                    ' value, so whatever is typed there ends up in the tag.
                    SetTag("<FONT SIZE=" & cmbFontSize.Text & ">", "</FONT>")

                    '文字色設定ボタン押下時の処理
                Case "btnFontColor"
                    ' The color is looked up by the combo's SelectedIndex, so the order of
                    ' g_ColorValue has to match the order of the combo's items.
                    SetTag("<FONT COLOR=" & g_ColorValue(cmbFontColor.SelectedIndex) & ">", "</FONT>")

                    '太文字設定ボタン押下時の処理
                Case "btnBold"
                    SetTag("<B>", "</B>")

                    '下線設定ボタン押下時の処理
                Case "btnUnderbar"
                    SetTag("<U>", "</U>")

                    '打消線設定ボタン押下時の処理
                Case "btnDelLine"
                    SetTag("<S>", "</S>")

                    '点線下線設定ボタン押下時の処理
                Case "btnHasen"
                    SetTag("<FONT style=""border: 1px dotted"">", "</FONT>")

                    '背景色設定ボタン押下時の処理
                Case "btnBackColor"
                    SetTag("<FONT STYLE=background:" & g_ColorValue(cmbBackColor.SelectedIndex) & ">", "</FONT>")

                Case "btnReplace"
                    '指定文字置換

                    ProcReplace(txtReplace1.Text, txtReplace2.Text, False)

                Case "btnAllReplace"

                    ProcReplace(txtReplace1.Text, txtReplace2.Text, True)

            End Select
        Catch ex As Exception
        End Try
    End Sub



#Region "記事登録タブ"
    ''' <summary>
    ''' Fills the posting tab's blog and article lists, then shows the blog details and article body
    ''' for the current selections.
    ''' </summary>
    Private Sub initKijiToukouTab()
        SetBlogFileList(lstBlogFile_Toukou)
        ' The stored indexes are the list index plus 1, so no selection (-1) is stored as 0; the
        ' article index alone stays zero-based. Each file index is read before filling the list
        ' that depends on it.
        m_BlogFileToukouIndex = lstBlogFile_Toukou.SelectedIndex + 1
        SetBlogInfList(lstBlogInf_Toukou, m_BlogFileToukouIndex)
        m_BLogInfToukouIndex = lstBlogInf_Toukou.SelectedIndex + 1
        SetKijiFileList(lstKijiFolder_Toukou)
        m_KijiFileToukouIndex = lstKijiFolder_Toukou.SelectedIndex + 1
        SetKijiInfList(lstKijiFile_Toukou, m_KijiFileToukouIndex)
        m_KijiInfToukouIndex = lstKijiFile_Toukou.SelectedIndex
        ' Both displays read the indexes just stored, so they must run after every list has been
        ' filled.
        SetToukouInf(ENUM_TOUKOULIST.blog)
        SetToukouInf(ENUM_TOUKOULIST.kiji)

    End Sub

    ''' <summary>
    ''' Shows either the blog account fields or the article title and body, picked by an
    ''' ENUM_TOUKOULIST value; any other value does nothing. Every field is read from the shared API
    ''' objects using the posting-tab indexes, so those indexes must be set before calling.
    ''' </summary>
    Private Sub SetToukouInf(ByVal index As Integer)
        Select Case index
            Case ENUM_TOUKOULIST.blog
                lblService.Text = g_clsBLogAPI.GetBlogItem(m_BlogFileToukouIndex, m_BLogInfToukouIndex, ENUM_BLOGINF.Service)
                lblTitle.Text = g_clsBLogAPI.GetBlogItem(m_BlogFileToukouIndex, m_BLogInfToukouIndex, ENUM_BLOGINF.Title)
                lblurl.Text = g_clsBLogAPI.GetBlogItem(m_BlogFileToukouIndex, m_BLogInfToukouIndex, ENUM_BLOGINF.url)
                lblID.Text = g_clsBLogAPI.GetBlogItem(m_BlogFileToukouIndex, m_BLogInfToukouIndex, ENUM_BLOGINF.blogID)
                lblLogInId.Text = g_clsBLogAPI.GetBlogItem(m_BlogFileToukouIndex, m_BLogInfToukouIndex, ENUM_BLOGINF.LoginID)
                lblLoginpass.Text = g_clsBLogAPI.GetBlogItem(m_BlogFileToukouIndex, m_BLogInfToukouIndex, ENUM_BLOGINF.LoginPass)

            Case ENUM_TOUKOULIST.kiji
                txtKijiToukou.Text = g_clsKijiApi.GetKijiItem(m_KijiFileToukouIndex, m_KijiInfToukouIndex, ENUM_KIJIINF.Kiji)
                lblKijiTitle.Text = g_clsKijiApi.GetKijiItem(m_KijiFileToukouIndex, m_KijiInfToukouIndex, ENUM_KIJIINF.KijiTitle)
        End Select
    End Sub

    ''' <summary>
    ''' Copies the chosen blog indexes and the displayed article title and body onto dlgCancel, then
    ''' shows it modally. The result is True once the dialog has been shown and closed, however it
    ''' was closed. It is False only if setting the dialog up or showing it threw.
    ''' </summary>
    Private Function ProcKijiToukou() As Boolean
        Dim flgDialog As Boolean = False
        Try
            With dlgCancel
                .BlogFileIndex = m_BlogFileToukouIndex
                .BlogInfIndex = m_BLogInfToukouIndex
                .KijiTitle = lblKijiTitle.Text
                .Kiji = txtKijiToukou.Text
            End With
            dlgCancel.ShowDialog()
            flgDialog = True
        Catch ex As Exception
        End Try
        Return flgDialog
    End Function
    ''' <summary>
    ''' Locks the article folder and file lists while the box is checked and unlocks them when it is
    ''' cleared, then refreshes the article display from the current posting-tab indexes.
    ''' </summary>
    Private Sub chkWriteKiji_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim chk As CheckBox
        chk = sender
        If chk.Checked Then
            lstKijiFolder_Toukou.Enabled = False
            lstKijiFile_Toukou.Enabled = False
        Else
            lstKijiFolder_Toukou.Enabled = True
            lstKijiFile_Toukou.Enabled = True
        End If
        SetToukouInf(ENUM_TOUKOULIST.kiji)

    End Sub

    ''' <summary>
    ''' Posting-tab buttons for posting, checking, and previewing the article to post, dispatched by
    ''' Name like the other shared handlers. Unlike the editor handler, errors here are swallowed
    ''' without a message.
    ''' </summary>
    Private Sub btnKakunin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKakunin.Click, btnToukou.Click, btnToukouKijiPreview.Click
        Dim btn As Button
        btn = sender
        Me.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        Try


            Select Case btn.Name
                Case "btnToukou"
                    ProcKijiToukou()
                Case "btnKakunin"
                    ' Each preview mode fills one of the two path fields and blanks the other.
                    ' Check mode builds its file from an empty body under NOURL_FILENAME, while
                    ' the article preview uses the displayed body under PREVIEW_FILENAME.
                    m_PreviewFilePath = ""
                    m_NoUrlFilePath = CreatePreviewFile("", NOURL_FILENAME)
                    frmPreview.ShowDialog()
                Case "btnToukouKijiPreview"
                    m_NoUrlFilePath = ""
                    m_PreviewFilePath = CreatePreviewFile(txtKijiToukou.Text, PREVIEW_FILENAME)
                    frmPreview.ShowDialog()
            End Select
        Catch ex As Exception
        Finally
            Me.Enabled = True
            Cursor.Current = Cursors.Default
        End Try
        btn.Focus()
    End Sub

#End Region


    Private Sub txtSourceKiji_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSourceKiji.TextChanged, txtEditKiji.TextChanged
        Dim box As RichTextBox
        box = sender

    End Sub

    ''' <summary>
    ''' Makes Enter move focus to the next control in tab order and Shift+Enter to the previous one,
    ''' and marks the key as handled.
    ''' </summary>
    Private Sub txtEditKijiTitle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditKijiTitle.KeyDown, txtSourceKijiTitle.KeyDown, txtReplace1.KeyDown, txtReplace2.KeyDown, txtKeyWord2.KeyDown, txtKeyWord3.KeyDown
        If e.KeyCode = Keys.Enter AndAlso e.Shift Then
            ProcessTabKey(False)
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter Then
            ProcessTabKey(True)
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Same Enter and Shift+Enter navigation for the key and encoding combo boxes, but wired to
    ''' their KeyUp events, so focus moves when the key is released.
    ''' </summary>
    Private Sub cmbKey1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbKey3.KeyUp, cmbKey2.KeyUp, cmbKeyAll.KeyUp, cmbEncType3.KeyUp, cmbEncType2.KeyUp, cmbEncTypeAll.KeyUp
        If e.KeyCode = Keys.Enter AndAlso e.Shift Then
            ProcessTabKey(False)
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter Then
            ProcessTabKey(True)
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Toolbar buttons, most of which act on whichever tab is open. TabMain index 0 drives the
    ''' second editor (txtEditKiji2, txtEditKijiDate2, UpdateEditKiji2), index 1 the first editor,
    ''' index 2 the posting tab and index 3 the blog settings. A tab index that a case does not list
    ''' makes that button do nothing. There is no Catch, so an exception leaves the handler after
    ''' the Finally block has re-enabled the form.
    ''' </summary>
    Private Sub btnSelectUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectInsert.Click, btnSelectClear.Click, btnSelectPreview.Click, btnSelectReWrite.Click, btnSelectDelete.Click, btnSelectKakunin.Click, btnSelectToukou.Click, btnSelectUpdate.Click
        Dim DeleteList As New ArrayList
        Dim InsertList As New ArrayList
        Dim strWhere As String = ""
        Dim btn As Button
        btn = sender
        Me.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        Try
            Select Case btn.Name
                Case "btnSelectUpdate"
                    Select Case TabMain.SelectedIndex
                        Case 0
                            If Not IsDate(txtEditKijiDate2.Text) Then
                                MessageBox.Show("投稿日付が不正な日付です。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If

                            If m_KijiFileIndex > 0 AndAlso m_KijiInfIndex >= 0 Then
                                UpdateEditKiji2(g_clsKijiApi.GetKijiItem(m_KijiFileIndex, m_KijiInfIndex, ENUM_KIJIINF.KijiFileName))
                            Else
                                SaveFile_Kiji2(g_clsKijiApi(m_KijiFileIndex))
                            End If
                        Case 1
                            If Not IsDate(txtEditKijiDate.Text) Then
                                MessageBox.Show("投稿日付が不正な日付です。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If
                            If m_KijiFileIndex > 0 AndAlso m_KijiInfIndex >= 0 Then
                                UpdateEditKiji(g_clsKijiApi.GetKijiItem(m_KijiFileIndex, m_KijiInfIndex, ENUM_KIJIINF.KijiFileName))
                            Else
                                SaveFile_Kiji2(g_clsKijiApi(m_KijiFileIndex))
                            End If
                        Case 3
                            ' A selected blog file (non-empty list text) is updated in place; with
                            ' none selected, the settings are saved as a new blog file.
                            If Not lstBlogFile.Text = "" Then
                                BlogUpdate(g_clsBLogAPI(m_BlogFileIndex))
                            Else
                                SaveFile_Blog2()
                            End If
                    End Select
                Case "btnSelectInsert"
                    Select Case TabMain.SelectedIndex
                        Case 0
                            If Not IsDate(txtEditKijiDate2.Text) Then
                                MessageBox.Show("投稿日付が不正な日付です。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If
                            SaveFile_Kiji2(g_clsKijiApi(m_KijiFileIndex))
                        Case 1
                            If Not IsDate(txtEditKijiDate.Text) Then
                                MessageBox.Show("投稿日付が不正な日付です。", "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If
                            SaveFile_Kiji2(g_clsKijiApi(m_KijiFileIndex))
                        Case 3
                            SaveFile_Blog2()
                    End Select
                Case "btnSelectDelete"
                    ' On either editor tab, deleting uses the same m_KijiFileIndex and
                    ' m_KijiInfIndex selection as the editor buttons.
                    If (TabMain.SelectedIndex = 1 Or TabMain.SelectedIndex = 0) Then
                        If m_KijiFileIndex > 0 AndAlso m_KijiInfIndex >= 0 Then
                            DeleteKiji()
                        Else
                            MessageBox.Show("記事情報が選択されていません。", "メルブロライター", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If

                Case "btnSelectClear"
                    If TabMain.SelectedIndex = 1 Then
                        txtEditKiji.Text = ""
                    ElseIf TabMain.SelectedIndex = 0 Then
                        txtEditKiji2.Text = ""
                    End If
                Case "btnSelectPreview"
                    If TabMain.SelectedIndex = 1 Then
                        m_PreviewFilePath = CreatePreviewFile(txtEditKiji.Text, PREVIEW_FILENAME)
                        frmPreview.ShowDialog()
                    ElseIf TabMain.SelectedIndex = 2 Then
                        m_NoUrlFilePath = ""
                        m_PreviewFilePath = CreatePreviewFile(txtKijiToukou.Text, PREVIEW_FILENAME)
                        frmPreview.ShowDialog()
                    ElseIf TabMain.SelectedIndex = 0 Then
                        m_PreviewFilePath = CreatePreviewFile(txtEditKiji2.Text, PREVIEW_FILENAME)
                        frmPreview.ShowDialog()
                    End If

                Case "btnSelectReWrite"
                    If TabMain.SelectedIndex = 1 Then
                        g_ProcKijiReWrite_TXT(txtEditKiji)
                    End If
                ' Check and post do not depend on the open tab and behave like btnKakunin and
                ' btnToukou.
                Case "btnSelectKakunin"
                    m_PreviewFilePath = ""
                    m_NoUrlFilePath = CreatePreviewFile("", NOURL_FILENAME)
                    frmPreview.ShowDialog()
                Case "btnSelectToukou"
                    ProcKijiToukou()
            End Select
        Finally
            Me.Enabled = True
            Cursor.Current = Cursors.Default


        End Try
    End Sub


    ''' <summary>
    ''' Clipboard buttons for the two editors' titles and bodies, plus a copy from the second editor
    ''' into the first.
    ''' </summary>
    Private Sub btnEditTCopy2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditTCopy2.Click, btnEditKCopy2.Click, btnEditTCopy1.Click, btnEditKCopy1.Click, btnEditKPut2.Click, btnEditTPut2.Click, btnEditKPut1.Click, btnEditTPut1.Click, btnTKCopy.Click

        Dim DeleteList As New ArrayList
        Dim InsertList As New ArrayList
        Dim strWhere As String = ""
        Dim btn As Button
        btn = sender
        Me.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        Try


            Select Case btn.Name
                Case "btnEditTCopy2"
                    ' Clipboard.SetText throws on an empty string, so empty fields are skipped and
                    ' the clipboard keeps its previous content.
                    If Not txtEditKijiTitle2.Text = "" Then
                        Clipboard.SetText(txtEditKijiTitle2.Text)
                    End If

                Case "btnEditKCopy2"
                    If Not txtEditKiji2.Text = "" Then
                        Clipboard.SetText(txtEditKiji2.Text)
                    End If

                Case "btnEditTCopy1"
                    If Not txtEditKijiTitle.Text = "" Then
                        Clipboard.SetText(txtEditKijiTitle.Text)
                    End If

                Case "btnEditKCopy1"
                    If Not txtEditKiji.Text = "" Then
                        Clipboard.SetText(txtEditKiji.Text)
                    End If

                Case "btnTKCopy"
                    ' The first editor's title and body are overwritten with the second editor's
                    ' only after the user answers Yes; the date field is not copied.
                    If MsgBox("記事編集中の内容がクリアされてしまいますがよろしいでしょうか？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        txtEditKijiTitle.Text = txtEditKijiTitle2.Text
                        txtEditKiji.Text = txtEditKiji2.Text
                    End If

            End Select
        Finally
            Me.Enabled = True
            Cursor.Current = Cursors.Default
        End Try
    End Sub


End Class
