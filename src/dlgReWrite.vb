''' <summary>
''' A dialog that shows and saves the text-replacement settings held in modCom.g_clsIniInf. On load
''' it clears and refills nine combo boxes through SetReplaceList, sets the check box through
''' SetReplaceCheckBox, and copies the stored before and after strings into the text boxes, so the
''' form opens showing the saved choices. OK runs WriteReWriteInf, which writes each control's value
''' and mirrors it into the in-memory settings before the form closes. Cancel closes without writing
''' anything. Enter and Shift+Enter in any input move focus forward or backward.
''' </summary>
Public Class dlgReWrite

    Private Sub dlgReWrite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' リストのクリア
        cmb1Rep1.Items.Clear()
        cmb1Rep2.Items.Clear()
        cmb2Rep1.Items.Clear()
        cmb2Rep2.Items.Clear()
        cmb3Rep1.Items.Clear()
        cmb3Rep2.Items.Clear()
        cmb4Rep1.Items.Clear()
        cmb4Rep2.Items.Clear()
        cmbUrl.Items.Clear()

        ' チェックボックスの初期化
        Me.SetReplaceCheckBox(chkGetKijiInf, 0, 0)

        ' リストに項目を追加する設定
        Me.SetReplaceList(cmb1Rep1, 1, 1)
        Me.SetReplaceList(cmb1Rep2, 1, 2)
        Me.SetReplaceList(cmb2Rep1, 2, 1)
        Me.SetReplaceList(cmb2Rep2, 2, 2)
        Me.SetReplaceList(cmb3Rep1, 3, 1)
        Me.SetReplaceList(cmb3Rep2, 3, 2)
        Me.SetReplaceList(cmb4Rep1, 4, 1)
        Me.SetReplaceList(cmb4Rep2, 4, 2)
        ' The URL list passes second index 0, which SetReplaceList handles like a before-list, so
        ' its selection is restored from ReplaceListBefore(5).
        Me.SetReplaceList(cmbUrl, 5, 0)

        ' フリーテキスト項目の設定
        txt1Free1.Text = modCom.g_clsIniInf.ReplaceTextBefore(1)
        txt1Free2.Text = modCom.g_clsIniInf.ReplaceTextAfter(1)
        txt2Free1.Text = modCom.g_clsIniInf.ReplaceTextBefore(2)
        txt2Free2.Text = modCom.g_clsIniInf.ReplaceTextAfter(2)
        txt3Free1.Text = modCom.g_clsIniInf.ReplaceTextBefore(3)
        txt3Free2.Text = modCom.g_clsIniInf.ReplaceTextAfter(3)
        ' The URL text boxes read their own properties rather than the indexed arrays, and
        ' WriteReWriteInf saves them under group 0, not group 5.
        txtUrlFree1.Text = modCom.g_clsIniInf.ReplaceUnkerTextBefore
        txtUrlFree2.Text = modCom.g_clsIniInf.ReplaceUnkerTextAfter

    End Sub

    ''' <summary>
    ''' The box is checked only when ReplaceTiming is exactly 1; any other value unchecks it.
    ''' Exceptions are swallowed, and False is returned in every case.
    ''' </summary>
    Private Function SetReplaceCheckBox(ByRef chk As CheckBox, ByVal index1 As Integer, ByVal index2 As Integer) As Boolean

        Try
            Dim idx As Integer


            idx = modCom.g_clsIniInf.ReplaceTiming
            Select Case idx
                Case 1
                    chk.Checked = True
                Case Else
                    chk.Checked = False
            End Select

        Catch ex As System.Exception
        Finally

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Appends the entries from GetReplaceList to the combo, then selects the saved index for that
    ''' group. Returns True whether or not an exception was swallowed along the way.
    ''' </summary>
    Private Function SetReplaceList(ByRef cmb As ComboBox, _
                                    ByVal index1 As Integer, _
                                    ByVal index2 As Integer) As Boolean

        Try
            Dim arWork As ArrayList = GetReplaceList(index1, index2)
            Dim idx As Integer
            ' Items are appended without clearing, so the caller must clear the combo first, as
            ' Load does, or a second call would list every entry twice.
            For idx = 0 To arWork.Count - 1
                cmb.Items.Add(arWork(idx))
            Next


            idx = 0

            Dim blnBefore As Boolean
            ' A second index of 1 or 0 reads ReplaceListBefore, 2 reads ReplaceListAfter, and any
            ' other value leaves the selection at 0.
            Select Case index2
                Case 1, 0
                    blnBefore = True
                Case Else
                    blnBefore = False
            End Select

            If blnBefore Then
                ' The saved index is restored only when it is below the item count.
                ' Otherwise the selection stays at 0.
                If cmb.Items.Count > modCom.g_clsIniInf.ReplaceListBefore(index1) Then
                    idx = modCom.g_clsIniInf.ReplaceListBefore(index1)
                End If
            Else
                ' 置換後文字列
                If index2 = 2 Then
                    If cmb.Items.Count > modCom.g_clsIniInf.ReplaceListAfter(index1) Then
                        idx = modCom.g_clsIniInf.ReplaceListAfter(index1)
                    End If
                End If
            End If

            ' A saved value of -1 passes the count check (3 > -1) and would be assigned here, so
            ' it is clamped to 0.
            If idx <= -1 Then
                idx = 0
            End If

            ' On an empty list, index 0 is out of range and the setter throws; the Catch below
            ' swallows that, leaving nothing selected.
            cmb.SelectedIndex = idx

        Catch ex As System.Exception
        Finally
        End Try

        Return True

    End Function

    Private Sub Cancel_Button_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click, OK_Button.Click
        ' Both buttons share this handler and are told apart by their control Name, so renaming
        ' either button means updating these strings.
        Dim strName As String = CType(sender, Button).Name
        Select Case strName
            Case "OK_Button"

                ' The return value is not checked, so the form closes with OK even after a failed
                ' write, once its message has been shown.
                WriteReWriteInf()

                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

            Case "Cancel_Button"
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Writes the settings in a fixed order: check box, the nine combo indexes, then the eight text
    ''' fields. Each value is persisted with WriteReplaceIndex and, only on success, copied into
    ''' memory with SetReplaceInf. The first failure stops the sequence, so any values already
    ''' written stay saved.
    ''' </summary>
    Private Function WriteReWriteInf() As Boolean
        Dim blnRes As Boolean = False
        Dim strMessage As String = ""
        Try
            ' 設定の書き込み
            With modCom.g_clsIniInf
                Dim idx1 As Integer = 0

                ' Saves 1 when checked and 0 otherwise, matching Load, which checks the box only
                ' for ReplaceTiming 1.
                If Me.chkGetKijiInf.Checked Then idx1 = 1
                ' Exit Try skips the remaining writes and jumps to Finally, where the message is
                ' shown.
                If Not .WriteReplaceIndex(idx1, "chk", 0, 0) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(idx1, "chk", 0, 0)
                End If

                ' SelectedIndex can be -1 when nothing is selected, and it is passed on unchanged.
                idx1 = Me.cmb1Rep1.SelectedIndex
                If Not .WriteReplaceIndex(idx1, "list", 1, 1) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(idx1, "list", 1, 1)
                End If

                idx1 = Me.cmb1Rep2.SelectedIndex
                If Not .WriteReplaceIndex(idx1, "list", 1, 2) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(idx1, "list", 1, 2)
                End If

                idx1 = Me.cmb2Rep1.SelectedIndex
                If Not .WriteReplaceIndex(idx1, "list", 2, 1) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(idx1, "list", 2, 1)
                End If

                idx1 = Me.cmb2Rep2.SelectedIndex
                If Not .WriteReplaceIndex(idx1, "list", 2, 2) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(idx1, "list", 2, 2)
                End If

                idx1 = Me.cmb3Rep1.SelectedIndex
                If Not .WriteReplaceIndex(idx1, "list", 3, 1) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(idx1, "list", 3, 1)
                End If

                idx1 = Me.cmb3Rep2.SelectedIndex
                If Not .WriteReplaceIndex(idx1, "list", 3, 2) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(idx1, "list", 3, 2)
                End If

                idx1 = Me.cmb4Rep1.SelectedIndex
                If Not .WriteReplaceIndex(idx1, "list", 4, 1) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(idx1, "list", 4, 1)
                End If

                idx1 = Me.cmb4Rep2.SelectedIndex
                If Not .WriteReplaceIndex(idx1, "list", 4, 2) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(idx1, "list", 4, 2)
                End If

                idx1 = Me.cmbUrl.SelectedIndex
                If Not .WriteReplaceIndex(idx1, "list", 5, 0) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(idx1, "list", 5, 0)
                End If

                If Not .WriteReplaceIndex(txt1Free1.Text, "text", 1, 1) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(txt1Free1.Text, "text", 1, 1)
                End If

                If Not .WriteReplaceIndex(txt1Free2.Text, "text", 1, 2) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(txt1Free2.Text, "text", 1, 2)
                End If

                If Not .WriteReplaceIndex(txt2Free1.Text, "text", 2, 1) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(txt2Free1.Text, "text", 2, 1)
                End If

                If Not .WriteReplaceIndex(txt2Free2.Text, "text", 2, 2) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(txt2Free2.Text, "text", 2, 2)
                End If

                If Not .WriteReplaceIndex(txt3Free1.Text, "text", 3, 1) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(txt3Free1.Text, "text", 3, 1)
                End If

                If Not .WriteReplaceIndex(txt3Free2.Text, "text", 3, 2) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(txt3Free2.Text, "text", 3, 2)
                End If

                ' The URL free texts use group 0, while the URL combo uses group 5.
                If Not .WriteReplaceIndex(txtUrlFree1.Text, "text", 0, 1) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(txtUrlFree1.Text, "text", 0, 1)
                End If

                If Not .WriteReplaceIndex(txtUrlFree2.Text, "text", 0, 2) Then
                    strMessage = "定義の書き込み処理に失敗しました。"
                    Exit Try
                Else
                    ' 書き込み情報をセット
                    Call modCom.g_clsIniInf.SetReplaceInf(txtUrlFree2.Text, "text", 0, 2)
                End If

                ' Reached only when all eighteen writes succeed. strMessage is still empty, so
                ' Finally shows no box.
                blnRes = True
                Exit Try
            End With

        Catch ex As System.Exception
            ' An unexpected exception reports its own message through the same box in Finally.
            strMessage = ex.Message
        Finally
            ' Finally shows at most one message, for either a failed write or an exception.
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "メルブロライター", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return blnRes

    End Function

    ''' <summary>
    ''' Handles Enter in all eight text boxes so it moves focus like Tab instead of being passed on
    ''' as input.
    ''' </summary>
    Private Sub txt1Free1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt3Free2.KeyDown, txt2Free2.KeyDown, txt2Free1.KeyDown, txt1Free2.KeyDown, txt1Free1.KeyDown, txtUrlFree2.KeyDown, txtUrlFree1.KeyDown, txt3Free1.KeyDown
        ' Shift+Enter is tested first because the plain Enter branch would also match it. It tabs
        ' backward, and e.Handled stops further processing of the key.
        If e.KeyCode = Keys.Enter AndAlso e.Shift = True Then
            Me.ProcessTabKey(False)
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter Then
            Me.ProcessTabKey(True)
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Applies the same Enter and Shift+Enter focus movement to the nine combo boxes and the check
    ''' box, so the whole form can be walked with Enter.
    ''' </summary>
    Private Sub cmb1Rep1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbUrl.KeyDown, chkGetKijiInf.KeyDown, cmb4Rep2.KeyDown, cmb4Rep1.KeyDown, cmb3Rep2.KeyDown, cmb3Rep1.KeyDown, cmb2Rep2.KeyDown, cmb2Rep1.KeyDown, cmb1Rep2.KeyDown, cmb1Rep1.KeyDown
        If e.KeyCode = Keys.Enter AndAlso e.Shift = True Then
            Me.ProcessTabKey(False)
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter Then
            Me.ProcessTabKey(True)
            e.Handled = True
        End If
    End Sub

End Class
