' Fills the form's list boxes from the blog and article data held in g_clsBLogAPI and
' g_clsKijiApi, and runs the open, new-file and open-folder dialogs that load that data. Each
' dialog handler takes its starting folder from the dialog's Tag. That Tag is a comma-separated
' string: field 0 is used for blog files and field 1 for article files. The handler writes the
' chosen folder back into the Tag, asks the data object to read, then refills or redraws the
' lists. The Set...List helpers clear a list, refill it and select its first entry, or call
' lstBlogFile_SelectedIndexChanged directly when it stays empty; their failures go to the error
' log and are rethrown. A few properties expose stored selection indexes, file paths and the
' rewrite timing to outside callers.
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
    '****************************************************************************************************
    '   クラス外部から情報の取得/設定をする関数群
    '****************************************************************************************************
#Region "クラス外部から情報の取得/設定を行う関数群"

    ''' <summary>
    ''' Maps an ENUM_LISTSELECTEDINDEX value to the stored selection index for that list. Being the
    ''' Default property, it can be read as frmMain(index). An index matching no case leaves the
    ''' return value at Integer's default, so it yields 0, the same as a real first-item selection.
    ''' </summary>
    Default Public ReadOnly Property GetListSelectedIndex(ByVal index As Integer) As Integer
    Get
        Select Case index
            Case ENUM_LISTSELECTEDINDEX.blogfile
                GetListSelectedIndex = m_BlogFileIndex
            Case ENUM_LISTSELECTEDINDEX.kijifile
                GetListSelectedIndex = m_KijiFileIndex
            Case ENUM_LISTSELECTEDINDEX.kijiinf
                GetListSelectedIndex = m_KijiInfIndex
            Case ENUM_LISTSELECTEDINDEX.blogfiletoukou
                GetListSelectedIndex = m_BlogFileToukouIndex
            Case ENUM_LISTSELECTEDINDEX.bloginftoukou
                GetListSelectedIndex = m_BLogInfToukouIndex
            Case ENUM_LISTSELECTEDINDEX.kijifiletoukou
                GetListSelectedIndex = m_KijiFileToukouIndex
            Case ENUM_LISTSELECTEDINDEX.kijiinftoukou
                GetListSelectedIndex = m_KijiInfToukouIndex
        End Select

    End Get
    End Property

#End Region
    '****************************************************************************************************
    '   　　　　その他
    '****************************************************************************************************
#Region "その他"
    Public ReadOnly Property GetPreviewFileName() As String
    Get
        GetPreviewFileName = m_PreviewFilePath
    End Get
    End Property
    Public ReadOnly Property GetNoUrlFileName() As String
    Get
        GetNoUrlFileName = m_NoUrlFilePath
    End Get
    End Property
    ''' <summary>
    ''' Reads and writes m_ReplaceTiming directly, with no range check on the value.
    ''' </summary>
    Public Property ReWriteTiming() As Integer
    Get
        ReWriteTiming = m_ReplaceTiming
    End Get
    Set(ByVal Value As Integer)
        m_ReplaceTiming = Value
    End Set
    End Property
#End Region
    '****************************************************************************************************
    '   メニュー経由での機能　
    '****************************************************************************************************
    '********************************************************
    '   全てのTag情報を設定する
    '******************************************************** 
#Region "全てのListBoxに対して全てのTag情報を設定する"
    ''' <summary>
    ''' Writes the same string into the Tag of nine controls: the blog, article and posting-tab
    ''' lists plus gldBlogInf. Code reading any one of these Tags therefore sees the same value.
    ''' </summary>
    Private Sub SetChangeEvent_AllListBox(ByVal val As String)
        lstBlogFile.Tag = val
        lstKijiFile.Tag = val
        lstKijiFolder.Tag = val
        lstBlog1.Tag = val
        gldBlogInf.Tag = val
        lstBlogFile_Toukou.Tag = val
        lstBlogInf_Toukou.Tag = val
        lstKijiFolder_Toukou.Tag = val
        lstKijiFile_Toukou.Tag = val
    End Sub
#End Region
    '********************************************************
    '   Tabの表示/非表示の変更
    '********************************************************
#Region "Tab の表示/非表示の変更"
    ''' <summary>
    ''' Only 0 and 1 are handled; any other value leaves every tab as it was. Case 0 shows TabBlog
    ''' alone, case 1 hides it and shows TabReWrite and TabToukou, and TabMeru is enabled in both.
    ''' </summary>
    Private Sub ChangeTab(ByVal itab As Integer)
        Select Case itab
            Case 0
                TabBlog.Visible = True
                TabReWrite.Visible = False
                TabToukou.Visible = False
                TabMeru.Enabled = True


            Case 1
                TabBlog.Visible = False
                TabReWrite.Visible = True
                TabToukou.Visible = True
                TabMeru.Enabled = True

        End Select
    End Sub
#End Region
    '********************************************************
    '   Listentryの更新処理(ファイル経由）
    '********************************************************
#Region "ListEntryの更新処理(ファイル経由)"

    ''' <summary>
    ''' Lists blog file names without their folders, in the API's numbering, which starts at 1 and
    ''' runs through GetBlogFileCount.
    ''' </summary>
    Private Sub SetBlogFileList(ByRef lst As System.Windows.Forms.ListBox)
        Try
            With lst
                .Items.Clear()
                Dim iFc As Integer = g_clsBLogAPI.GetBlogFileCount
                Dim i As Integer
                For i = 1 To iFc
                    .Items.Add(System.IO.Path.GetFileName(g_clsBLogAPI.GetBlogFileName(i)))
                Next

                ' Setting SelectedIndex to 0 fires the list's own SelectedIndexChanged. An empty
                ' list is already at -1 after Clear, so assigning -1 raises no event; the handler
                ' is called by hand so dependent display still refreshes.
                If .Items.Count > 0 Then
                    .SelectedIndex = 0
                Else
                    Dim aEvt As New System.EventArgs
                    .SelectedIndex = -1
                    lstBlogFile_SelectedIndexChanged(lst, aEvt)
                End If
            End With

        Catch ex As Exception
            ' Logs one line: the time, the declaring type name padded to 10, "-", the method name
            ' padded to 20, ": " and the message. It then rethrows so the caller still sees the
            ' failure.
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, Now.ToString & " " & mb.DeclaringType.FullName.ToString.PadRight(10) & "-" & mb.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)

          
            Throw ex
        End Try
    End Sub

    Private Sub SetBlogInfList(ByVal lst As System.Windows.Forms.ListBox, ByVal index As Integer)
        Try
            With lst
                .Items.Clear()
                ' Element 0 of the returned list is skipped. Each later element is a
                ' comma-separated record whose fields 1 and 2 are shown joined by a full-width
                ' colon, so "x,Blog A,abc" appears as "Blog A：abc". A record with fewer than three
                ' fields throws IndexOutOfRangeException, which is logged and rethrown.
                Dim alArray As System.Collections.ArrayList = g_clsBLogAPI.GetBlogInf(index)
                Dim strWork() As String
                Dim i As Integer
                For i = 1 To alArray.Count - 1
                    strWork = alArray(i).ToString.Split(",")
                    .Items.Add(strWork(1) & "：" & strWork(2))
                Next
     
                If .Items.Count > 0 Then
                    .SelectedIndex = 0
                Else
                    Dim aEvt As New System.EventArgs
                    ' The empty case calls the lstBlogFile handler directly with lst as sender,
                    ' without reassigning SelectedIndex first.
                    lstBlogFile_SelectedIndexChanged(lst, aEvt)
                End If
            End With

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, Now.ToString & " " & mb.DeclaringType.FullName.ToString.PadRight(10) & "-" & mb.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
    End Sub

    Private Sub SetKijiFileList(ByVal lst As System.Windows.Forms.ListBox)
        Try
            With lst
                .Items.Clear()
                ' Categories are numbered from 1; the default indexed member of g_clsKijiApi gives
                ' each category's path, and only its last segment is shown.
                Dim iFc As Integer = g_clsKijiApi.GetKijiCategoryCount
                Dim i As Integer
                For i = 1 To iFc
                    .Items.Add(System.IO.Path.GetFileName(g_clsKijiApi(i)))
                Next

                If .Items.Count > 0 Then
                    .SelectedIndex = 0
                Else
                    Dim aEvt As New System.EventArgs
                    .SelectedIndex = -1
                    lstBlogFile_SelectedIndexChanged(lst, aEvt)
                End If
            End With

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, Now.ToString & " " & mb.DeclaringType.FullName.ToString.PadRight(10) & "-" & mb.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
    End Sub

    Private Sub SetKijiInfList(ByVal lst As System.Windows.Forms.ListBox, ByVal index As Integer)
        Try
            With lst
                .Items.Clear()
                Dim i As Integer
                ' Articles within a category are numbered from 0, unlike blog files and
                ' categories, so the loop runs to count-1. A count of 0 runs no iterations and the
                ' list stays empty.
                For i = 0 To g_clsKijiApi.GetKijiFileCount(index) - 1
                    .Items.Add(g_clsKijiApi.GetKijiItem(index, i, ENUM_KIJIINF.KijiTitle))
                Next

                If .Items.Count > 0 Then
                    .SelectedIndex = 0
                Else
                    Dim aEvt As New System.EventArgs
                    .SelectedIndex = -1
                    lstBlogFile_SelectedIndexChanged(lst, aEvt)
                End If
            End With

        Catch ex As Exception
            Dim mb As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            g_clsFileMan.WriteFile(g_clsIniInf.ErrorLogFilePath, Now.ToString & " " & mb.DeclaringType.FullName.ToString.PadRight(10) & "-" & mb.Name.ToString.PadRight(20) & ": " & ex.Message.ToString)
            Throw ex
        End Try
    End Sub

#End Region

    '****************************************************************************************************
    '   　　　　フォルダオープン/ファイルオープン/新規作成処理
    '****************************************************************************************************
    '********************************************************
    '   投稿ブログ情報ファイルを開く
    '********************************************************
#Region "投稿ブログ情報のオープン"
    Private Sub OpenFile_Blog()

        With fleOpen
            .Reset()             'RESET
            .Title = "投稿ブログ情報ファイルを開く"   'タイトル
            .Filter = "CSVファイル|*.csv"

            Dim strWork() As String
            ' fleOpen.Tag must hold a comma-separated string; a Nothing Tag throws here, before
            ' the dialog opens.
            strWork = fleOpen.Tag.ToString.Split(",")
            .InitialDirectory = strWork(0)

            ' Cancel leaves the stored folder and the lists untouched; only a chosen file updates
            ' the Tag and is redrawn.
            If .ShowDialog() = DialogResult.Cancel Then
            Else
                ' The chosen file's folder replaces field 0, so the next dialog starts from it.
                strWork(0) = System.IO.Path.GetDirectoryName(.FileName)
                fleOpen.Tag = Join(strWork, ",")
                ReDrawBlogList(.FileName)
            End If
        End With

    End Sub
#End Region
    '********************************************************
    '   投稿ブログ情報ファイルを新規作成する
    '********************************************************
#Region "投稿ブログ情報ファイルを新規作成する"
    Private Sub SaveFile_Blog()

  
        With fleSave
            .Reset()        'RESET 
            .Title = "投稿ブログ情報ファイルを新規作成"  'タイトル
            .Filter = "CSVファイル|*.csv"
            Dim strWork() As String
            strWork = fleSave.Tag.ToString.Split(",")
            .InitialDirectory = strWork(0)


            If .ShowDialog() = DialogResult.Cancel Then
            Else
                Dim aList As New ArrayList
                strWork(0) = System.IO.Path.GetDirectoryName(.FileName)
                fleSave.Tag = Join(strWork, ",")

             


                ' The new file is given a list holding just FORMAT_BLOGFILE through
                ' g_UpdateBlogInf before ReDrawBlogList receives the same path.
                aList.Add(FORMAT_BLOGFILE)
                g_UpdateBlogInf(.FileName, aList)

                ReDrawBlogList(.FileName)

            End If
        End With

    End Sub
#End Region
    '********************************************************
    '   投稿ブログ情報のあるフォルダを開く
    '********************************************************
#Region "投稿ブログ情報が格納されているフォルダを開く"
    Private Sub OpenFolder_Blog()
        With fldOpen
            Dim strWork() As String
            .Reset()
            strWork = fldOpen.Tag.ToString.Split(",")
            .SelectedPath = strWork(0)

            If .ShowDialog() = DialogResult.Cancel Then
            Else
                ' The Tag is updated before the folder is read, so even a folder that fails to
                ' load becomes the starting path next time.
                strWork(0) = .SelectedPath
                fldOpen.Tag = Join(strWork, ",")

                ' On a failed read the warning shows the API's last error message, and both lists
                ' keep their previous contents.
                If Not g_clsBLogAPI.ReadBlogInf(.SelectedPath) Then
                    MessageBox.Show(g_clsBLogAPI.ErrInf.LastErrorMsg, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                'ファイルの数を数える
                SetBlogFileList(lstBlogFile_Toukou)
                ' Both blog file lists are refilled from the same loaded data, the posting-tab
                ' list first. Each refill selects its first item and so raises that list's
                ' SelectedIndexChanged.
                SetBlogFileList(lstBlogFile)

            End If
        End With

    End Sub
#End Region
    '********************************************************
    '   記事情報ファイルのオープン
    '********************************************************
#Region "記事情報ファイルのオープン"
    Private Sub OpenFile_Kiji()

        With fleOpen
            .Reset()
            .Filter = "記事ファイル|*.txt"
            .Title = "記事ファイルを開く"

            Dim strWork() As String
            Dim strParent As String
            strWork = fleOpen.Tag.ToString.Split(",")
            ' Article dialogs use Tag field 1, so the Tag must hold at least two fields or this
            ' index throws before the dialog opens.
            .InitialDirectory = strWork(1)

      

            If .ShowDialog() = DialogResult.Cancel Then
            Else
                strWork(1) = System.IO.Path.GetDirectoryName(.FileName)
                fleOpen.Tag = Join(strWork, ",")

                ' The chosen file sits in a category folder, and that folder's parent is the
                ' article root that gets read. For C:\Kiji\Cat1\a.txt, strWork(0) becomes
                ' C:\Kiji\Cat1 and strParent becomes C:\Kiji. strWork(0) changes after the Join, so
                ' the stored Tag keeps its earlier first field.
                strWork(0) = System.IO.Path.GetDirectoryName(.FileName)
                strParent = System.IO.Path.GetDirectoryName(strWork(0))

                ' The whole article root is read, not just the chosen file's category; on failure
                ' nothing is redrawn.
                If Not g_clsKijiApi.ReadKijiInf(strParent) Then
                    MessageBox.Show(g_clsKijiApi.ErrInf.LastErrorMsg, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ReDrawKijiList(.FileName)     'リスト表示を更新する
            End If
        End With

    End Sub
#End Region
    '********************************************************
    '   記事情報ファイルの新規作成
    '********************************************************
#Region "記事情報ファイルの新規作成"
    Private Sub SaveFile_Kiji()

        With fleSave
            .Reset()             'RESET

            .Title = "記事情報ファイルを新規作成"
            .Filter = "記事ファイル|*.txt"

            Dim strWork() As String
            Dim strParent As String
            strWork = fleSave.Tag.ToString.Split(",")
            .InitialDirectory = strWork(1)

            If .ShowDialog() = DialogResult.Cancel Then
            Else
                strWork(1) = System.IO.Path.GetDirectoryName(.FileName)
                fleSave.Tag = Join(strWork, ",")
                ' An empty file is written first and AddKiji registers it with empty values. Only
                ' then is the article root reread, so the new file is on disk before ReadKijiInf
                ' reads the root.
                g_clsFileMan.WriteFile(.FileName, "")

                AddKiji(.FileName, "", "", "")

                strWork(0) = System.IO.Path.GetDirectoryName(.FileName)
                strParent = System.IO.Path.GetDirectoryName(strWork(0))

                If Not g_clsKijiApi.ReadKijiInf(strParent) Then
                    MessageBox.Show(g_clsKijiApi.ErrInf.LastErrorMsg, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ReDrawKijiList(.FileName)     'リスト表示を更新する


            End If
        End With

    End Sub
#End Region
    '********************************************************
    '   記事情報カテゴリのオープン（グループとしてまとめ)
    '********************************************************
#Region "記事情報ファイルのオープン（カテゴリー単位)"
    Private Sub OpenCategory_Kiji()

        With fldOpen
            .Reset()             'RESET
            Dim strWork() As String
            Dim strParent As String
            strWork = fldOpen.Tag.ToString.Split(",")
            .SelectedPath = strWork(1)

            If .ShowDialog() = DialogResult.Cancel Then
            Else
                strWork(1) = .SelectedPath
                fldOpen.Tag = Join(strWork, ",")

                ' Here the selected folder is itself the category, so its parent is the root.
                ' Choosing C:\Kiji\Cat1 passes C:\Kiji and C:\Kiji\Cat1 to ReadKijiInf_Category.
                ' For a drive root such as C:\, GetDirectoryName returns Nothing, and that is
                ' passed as the root.
                strParent = System.IO.Path.GetDirectoryName(.SelectedPath)
                If Not g_clsKijiApi.ReadKijiInf_Category(strParent, .SelectedPath) Then
                    MessageBox.Show(g_clsKijiApi.ErrInf.LastErrorMsg, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' Both category lists are refilled from the loaded data, the posting-tab one
                ' first.
                SetKijiFileList(lstKijiFolder_Toukou)
                SetKijiFileList(lstKijiFolder)
        
            End If

        End With
    End Sub
#End Region
    '********************************************************
    '   記事情報カテゴリのオープン（フォルダ単位)
    '********************************************************
#Region "記事情報カテゴリのオープン（フォルダー単位)"
    Private Sub OpenFolder_Kiji()

        With fldOpen
            .Reset()             'RESET
            Dim strWork() As String
            strWork = fldOpen.Tag.ToString.Split(",")
            .SelectedPath = strWork(1)

            If .ShowDialog() = DialogResult.Cancel Then
            Else
                strWork(1) = .SelectedPath
                fldOpen.Tag = Join(strWork, ",")
                ' The selected folder is read as the article root itself, whereas
                ' OpenCategory_Kiji passes the parent of its chosen folder.
                If Not g_clsKijiApi.ReadKijiInf(.SelectedPath) Then
                    MessageBox.Show(g_clsKijiApi.ErrInf.LastErrorMsg, "メルブロライター", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    Exit Sub
                End If

                'ファイルの数を数える
                SetKijiFileList(lstKijiFolder_Toukou)
                SetKijiFileList(lstKijiFolder)

            End If
        End With
    End Sub
#End Region


	
End Class
