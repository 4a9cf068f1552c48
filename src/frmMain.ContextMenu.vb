' Routes the editor's context menu commands to the rich text box shown on the current tab, and
' opens links clicked in either editor. One handler serves all six menu items: on each click it
' finds the target box from TabMain.SelectedIndex, then picks the action by the clicked item's
' Name.
Imports AutoBlog.modCom
Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.InteropServices
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub contextCat_Click(ByVal sender As Object, ByVal e As EventArgs) _
Handles contextSelectAll.Click, contextCat.Click, contextCopy.Click, contextPaste.Click, contextUndo.Click, contextRedo.Click

        ' The cast throws if this handler is ever attached to an item that is not a
        ' ToolStripMenuItem.
        Dim tsmiItem As System.Windows.Forms.ToolStripMenuItem = CType(sender, System.Windows.Forms.ToolStripMenuItem)
        ' Tab 1 edits txtEditKiji and tab 0 edits txtEditKiji2; on any other tab the commands act
        ' on txtEditKiji.
        Dim txtTarget As RichTextBox = Me.txtEditKiji
        If Me.TabMain.SelectedIndex = 1 Then  '第二編集画面
            txtTarget = Me.txtEditKiji
        ElseIf Me.TabMain.SelectedIndex = 0 Then   '第一編集
            txtTarget = Me.txtEditKiji2
        End If
        '選択項目によって分岐
        Select Case tsmiItem.Name
            ' Matching is by control Name, so renaming a menu item without updating these strings
            ' makes its click do nothing.
            Case "contextSelectAll"
                txtTarget.SelectAll()
            Case "contextCat"
                txtTarget.Cut()
            Case "contextCopy"
                txtTarget.Copy()
            Case "contextPaste"
                ' The plain Unicode text is pasted: Mono's rich text copy of Japanese text pastes back garbled.
                txtTarget.Paste(DataFormats.GetFormat(DataFormats.UnicodeText))
            Case "contextUndo"
                txtTarget.Undo()
            Case "contextRedo"
                txtTarget.Redo()
        End Select

    End Sub

    Private Sub txtEditKiji2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtEditKiji.LinkClicked, txtEditKiji2.LinkClicked
        ' Process.Start throws if the IExplore program cannot be found, and nothing here catches
        ' it.
        Process.Start("IExplore", e.LinkText)
    End Sub

    Private Sub txtEditKiji2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEditKiji2.TextChanged

    End Sub


    Private Sub MenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub
End Class
