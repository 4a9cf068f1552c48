Imports AutoBlog.modCom
Imports Win32API
Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.InteropServices
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves all six menu items and branches on each item's Name, so renaming an item
    ''' in the designer leaves its click doing nothing.
    ''' </summary>
    Private Sub contextCat_Click(ByVal sender As Object, ByVal e As EventArgs) _
Handles contextSelectAll.Click, contextCat.Click, contextCopy.Click, contextPaste.Click, contextUndo.Click, contextRedo.Click

        Dim tsmiTmp As System.Windows.Forms.ToolStripMenuItem = CType(sender, System.Windows.Forms.ToolStripMenuItem)
        Dim strEditKiji As String = ""
        Dim icnt As Integer = 0
        ' Tab 1 edits txtEditKiji and tab 0 edits txtEditKiji2; on any other tab the commands act
        ' on txtEditKiji. Both tabs use m_aryEditKiji.
        Dim txtEditKiji As RichTextBox = Me.txtEditKiji
        Dim _EditKijiAry As ArrayList = m_aryEditKiji
        If Me.TabMain.SelectedIndex = 1 Then  '第二編集画面
            txtEditKiji = Me.txtEditKiji
            _EditKijiAry = m_aryEditKiji
        ElseIf Me.TabMain.SelectedIndex = 0 Then   '第一編集
            txtEditKiji = Me.txtEditKiji2
            _EditKijiAry = m_aryEditKiji
        End If
        icnt = CType(txtEditKiji, RichTextBox).SelectionStart
        '選択項目によって分岐
        Select Case tsmiTmp.Name
            Case "contextSelectAll"
                CType(txtEditKiji, RichTextBox).SelectAll()
            Case "contextCat"
                CType(txtEditKiji, RichTextBox).Cut()
            Case "contextCopy"
                CType(txtEditKiji, RichTextBox).Copy()
            Case "contextPaste"
                ' The plain Unicode text is pasted: Mono's rich text copy of Japanese text pastes back garbled.
                CType(txtEditKiji, RichTextBox).Paste(DataFormats.GetFormat(DataFormats.UnicodeText))
            Case "contextUndo"
                CType(txtEditKiji, RichTextBox).Undo()
            Case "contextRedo"
                CType(txtEditKiji, RichTextBox).Redo()
        End Select

    End Sub

    ''' <summary>
    ''' One handler for both editors; the clicked link text is passed as the command-line argument
    ''' to IExplore.
    ''' </summary>
    Private Sub txtEditKiji2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtEditKiji.LinkClicked, txtEditKiji2.LinkClicked
        Process.Start("IExplore", e.LinkText)
    End Sub

    Private Sub txtEditKiji2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEditKiji2.TextChanged

    End Sub


    Private Sub MenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub
End Class
