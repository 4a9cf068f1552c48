Imports System.Data
Imports System.Security.Cryptography
Imports System.Web.HttpUtility

''' <summary>
''' Keeps a blog list file in memory as a list of raw text lines, each line holding eight
''' comma-separated fields. The first line is a header that must match the eight names below in
''' order, and every later line is one blog entry. Reads and writes locate a field by splitting a
''' stored line on commas. The field's position in that line is given by ENUM_BLOGINF.
''' </summary>
Public Class clsBlogInf
    ''' <summary>
    ''' The header line is compared field by field against these constants in this order, so
    ''' changing one or reordering them changes which files are accepted.
    ''' </summary>
    Private Const CHECK_BLOGFILEINF_1 As String = "キー番号"
    Private Const CHECK_BLOGFILEINF_2 As String = "サービス元"
    Private Const CHECK_BLOGFILEINF_3 As String = "タイトル"
    Private Const CHECK_BLOGFILEINF_4 As String = "ＵＲＬ"
    Private Const CHECK_BLOGFILEINF_5 As String = "エンドポイント"
    Private Const CHECK_BLOGFILEINF_6 As String = "ブログＩＤ"
    Private Const CHECK_BLOGFILEINF_7 As String = "ログインＩＤ"
    Private Const CHECK_BLOGFILEINF_8 As String = "ログインパスワード"
    ''' <summary>
    ''' ReadBlogInf sets this before validating, so it holds the path even when the read is
    ''' rejected.
    ''' </summary>
    Private m_strFileName As String
    Private m_clsErrorMan As clsErrorMan
    Private m_clsFileMan As clsFileMan
    ''' <summary>
    ''' Holds one string per line. Index 0 is the header, so the first blog entry is at index 1.
    ''' </summary>
    Private m_aryBlogInf As ArrayList
    ''' <summary>
    ''' Every catch block writes to this path. It stays empty until InitProc is called.
    ''' </summary>
    Private m_strErrorLogFile As String = ""
    ''' <summary>
    ''' Column 2 of each data line must equal one of these names. The constructor leaves it empty,
    ''' so until InitProc supplies names any file with a data line fails validation.
    ''' </summary>
    Private m_colServiceName As Collection

    ''' <summary>
    ''' Zero-based field positions inside one comma-separated line. They can be passed as ItemIndex
    ''' to GetBlogItem and SetBlogItem, for example Title = 2 selects the third field.
    ''' </summary>
    Enum ENUM_BLOGINF
        keycode = 0
        Service = 1
        Title = 2
        url = 3
        endpoint = 4
        blogID = 5
        LoginID = 6
        LoginPass = 7
    End Enum

    '------------------------------------------------------------------------------
    Public Structure BLOGFILEINF
        Dim dttBlogInf As DataTable
        Dim dtsBlogInf As DataSet
        ''' <summary>
        ''' Only this constructor creates the DataTable. New BLOGFILEINF() with no argument uses the
        ''' structure's default initialization, so its table stays Nothing.
        ''' </summary>
        Public Sub New(ByVal val As Integer)
            Me.dttBlogInf = New DataTable()
        End Sub
    End Structure

    Public Structure BLOGINF
        Dim strFileName As String
        Dim useBlogFileInf As BLOGFILEINF
        Public Sub New(ByVal val As Integer)
            Me.strFileName = ""
            ' This calls the parameterless form, so useBlogFileInf.dttBlogInf is left as Nothing.
            Me.useBlogFileInf = New BLOGFILEINF()
        End Sub
    End Structure

    '------------------------------------------------------------------------------
    Public Sub New()
        m_strFileName = ""
        m_clsErrorMan = New clsErrorMan
        m_clsFileMan = New clsFileMan
        m_aryBlogInf = New ArrayList
        ' Starts as an empty collection so the service check can loop over it without a null test.
        ' InitProc normally replaces it.
        m_colServiceName = New Microsoft.VisualBasic.Collection
    End Sub
    '------------------------------------------------------------------------------
    Public Sub InitProc(ByVal strErrorLogFile As String, ByVal colServiceName As Collection)
        m_strErrorLogFile = strErrorLogFile
        ' Only the reference is stored, so later changes the caller makes to this collection
        ' change which services validation accepts.
        m_colServiceName = colServiceName
    End Sub
    '------------------------------------------------------------------------------
    Public ReadOnly Property ErrInf() As clsErrorMan
        Get
            ' Returns the same error object the read path writes to. After ReadBlogInf returns
            ' False, its LastErrorMsg holds the reason followed by the file path in parentheses.
            Return m_clsErrorMan
        End Get
    End Property
    '------------------------------------------------------------------------------
    Public Property BlogFileName() As String
        Get
            Return m_strFileName
        End Get
        Set(ByVal Value As String)
            m_strFileName = Value
        End Set
    End Property
    '------------------------------------------------------------------------------
    Public Function ReadBlogInf(ByVal strFilePath As String) As Boolean
        ' A format problem gives False with a message. An I/O or other exception is logged and
        ' then rethrown, so the caller must handle both outcomes.
        ReadBlogInf = False

        Try
            With m_clsFileMan

                ' 配列は初期化する
                m_aryBlogInf.Clear()
                m_strFileName = strFilePath

                ' The list is cleared just above, so a second read replaces the previous lines
                ' instead of appending to them.
                .ReadFIle(strFilePath, m_aryBlogInf)

                ' ブログファイルの情報取得が正しいかチェック
                If Check_BlogFileInf() = False Then
                    ' Check_BlogFileInf assigns the message with =, so this appends the path to
                    ' the new reason only. Example: "...INDEX3：xyz(C:\a.txt)". The lines already
                    ' loaded stay in the list.
                    m_clsErrorMan.LastErrorMsg &= "(" & strFilePath & ")"
                    Exit Function
                End If
            End With

            ReadBlogInf = True

        Catch ex As Exception
            ' The log line is the time, the declaring type padded to 10 characters, the method
            ' name padded to 20, and the exception message. It is written before the exception is
            ' rethrown. The same pattern repeats in every member below.
            Dim mb As Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now().ToString & " " & _
                    mb.DeclaringType.FullName.ToString().PadRight(10) & "-" & _
                    mb.Name.ToString().PadRight(20) & ": " & _
                    ex.Message.ToString)
            Throw ex
        End Try

        Exit Function
    End Function

    ''' <summary>
    ''' Stops at the first failure and leaves a message naming it. The checks run in this order:
    ''' header field count, the eight header names, and then for each data line its field count, a
    ''' numeric key and a known service.
    ''' </summary>
    Private Function Check_BlogFileInf() As Boolean
        Check_BlogFileInf = False

        Try
            ' 値が取得できているのなら内容チェック
            If m_aryBlogInf Is Nothing = False Then
                ' An empty file has no header line to check.
                If m_aryBlogInf.Count = 0 Then
                    m_clsErrorMan.LastErrorMsg = "投稿ブログ情報フォーマット数不正"
                    Exit Function
                End If
                Dim aryComma() As String
                ' The split has no quoting, so a comma inside any value adds a field and the line
                ' fails the count of 8. This is why the grid blocks commas while editing.
                aryComma = m_aryBlogInf(0).ToString().Split(CChar(","))
                If aryComma.Length <> 8 Then
                    m_clsErrorMan.LastErrorMsg = "投稿ブログ情報フォーマット数不正"
                    Exit Function
                End If

                ' Header fields must match exactly, without trimming. A space before a name makes
                ' the line fail. The message uses the 1-based INDEX number.
                If aryComma(0) <> CHECK_BLOGFILEINF_1 Then
                    m_clsErrorMan.LastErrorMsg = "投稿ブログ情報フォーマット不正：INDEX1：" & aryComma(0)
                    Exit Function
                End If
                If aryComma(1) <> CHECK_BLOGFILEINF_2 Then
                    m_clsErrorMan.LastErrorMsg = "投稿ブログ情報フォーマット不正：INDEX2：" & aryComma(1)
                    Exit Function
                End If
                If aryComma(2) <> CHECK_BLOGFILEINF_3 Then
                    m_clsErrorMan.LastErrorMsg = "投稿ブログ情報フォーマット不正：INDEX3：" & aryComma(2)
                    Exit Function
                End If
                If aryComma(3) <> CHECK_BLOGFILEINF_4 Then
                    m_clsErrorMan.LastErrorMsg = "投稿ブログ情報フォーマット不正：INDEX4：" & aryComma(3)
                    Exit Function
                End If
                If aryComma(4) <> CHECK_BLOGFILEINF_5 Then
                    m_clsErrorMan.LastErrorMsg = "投稿ブログ情報フォーマット不正：INDEX5：" & aryComma(4)
                    Exit Function
                End If
                If aryComma(5) <> CHECK_BLOGFILEINF_6 Then
                    m_clsErrorMan.LastErrorMsg = "投稿ブログ情報フォーマット不正：INDEX6：" & aryComma(5)
                    Exit Function
                End If
                If aryComma(6) <> CHECK_BLOGFILEINF_7 Then
                    m_clsErrorMan.LastErrorMsg = "投稿ブログ情報フォーマット不正：INDEX7：" & aryComma(6)
                    Exit Function
                End If
                If aryComma(7) <> CHECK_BLOGFILEINF_8 Then
                    m_clsErrorMan.LastErrorMsg = "投稿ブログ情報フォーマット不正：INDEX8：" & aryComma(7)
                    Exit Function
                End If

                Dim bServiceExist As Boolean
                ' Starts at 1 to skip the header. A file with only a header line passes.
                For ctr1 As Integer = 1 To m_aryBlogInf.Count - 1

                    aryComma = m_aryBlogInf(ctr1).ToString().Split(CChar(","))
                    If aryComma.Length <> 8 Then
                        m_clsErrorMan.LastErrorMsg = "投稿ブログ情報フォーマット数不正"
                        Exit Function
                    End If

                    ' 番号が数字でＯＫ？
                    If IsNumeric(aryComma(0)) = False Then
                        m_clsErrorMan.LastErrorMsg = "投稿ブログ情報フォーマット不正：INDEX1：" & aryComma(0)
                        Exit Function
                    End If
                    bServiceExist = False
                    ' Microsoft.VisualBasic.Collection is 1-based, hence 1 To Count. Columns 3 to
                    ' 8 of data lines are not checked.
                    For ctr As Integer = 1 To m_colServiceName.Count
                        If m_colServiceName.Item(ctr).ToString = aryComma(1) Then
                            bServiceExist = True
                            Exit For
                        End If
                    Next
                    If bServiceExist = False Then
                        m_clsErrorMan.LastErrorMsg = "投稿ブログ情報フォーマット不正：INDEX2：" & aryComma(1)
                        Exit Function
                    End If

                Next

            End If

            ' 最後にOK印
            Check_BlogFileInf = True

        Catch ex As Exception
            Dim mb As Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now().ToString & " " & _
                    mb.DeclaringType.FullName.ToString().PadRight(10) & "-" & _
                    mb.Name.ToString().PadRight(20) & ": " & _
                    ex.Message.ToString)
            Throw ex
        End Try

        Exit Function

    End Function
    '-------------------------------------------------------------------------------
    ReadOnly Property GetBlogCount() As Integer
        Get
            Try
                ' The count includes the header line, so after a successful read the number of
                ' blog entries is this value minus 1.
                Return m_aryBlogInf.Count

            Catch ex As Exception
                Dim mb As Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                m_clsFileMan.WriteFile(m_strErrorLogFile, Now().ToString & " " & _
                        mb.DeclaringType.FullName.ToString().PadRight(10) & "-" & _
                        mb.Name.ToString().PadRight(20) & ": " & _
                        ex.Message.ToString)
                Throw ex
            End Try
        End Get
    End Property
    '-------------------------------------------------------------------------------
    Default ReadOnly Property GetBlogInf(ByVal ItemIndex As Integer) As String
        Get
            GetBlogInf = ""
            Try
                ' Out-of-range indexes, including negatives, return "" instead of throwing. Index
                ' 0 returns the header line.
                If ItemIndex >= 0 AndAlso m_aryBlogInf.Count > ItemIndex Then
                    Return m_aryBlogInf(ItemIndex).ToString
                End If

            Catch ex As Exception
                Dim mb As Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
                m_clsFileMan.WriteFile(m_strErrorLogFile, Now().ToString & " " & _
                        mb.DeclaringType.FullName.ToString().PadRight(10) & "-" & _
                        mb.Name.ToString().PadRight(20) & ": " & _
                        ex.Message.ToString)
                Throw ex
            End Try
        End Get
    End Property
    '-------------------------------------------------------------------------------
    ReadOnly Property GetListData() As ArrayList
        Get
            ' Returns the internal list itself, so callers that change it bypass every check in
            ' this class.
            Return m_aryBlogInf
        End Get
    End Property
    '-------------------------------------------------------------------------------
    Public Function GetBlogItem(ByVal BlogIndex As Integer, ByVal ItemIndex As Integer) As String
        GetBlogItem = ""
        Try
            ' An out-of-range line index or field index gives "". Example: BlogIndex 1, ItemIndex
            ' 2 returns the Title of the first blog entry.
            If BlogIndex >= 0 AndAlso m_aryBlogInf.Count > BlogIndex Then
                Dim aryComma() As String
                aryComma = m_aryBlogInf(BlogIndex).ToString().Split(CChar(","))

                If ItemIndex >= 0 AndAlso aryComma.Length > ItemIndex Then
                    Return aryComma(ItemIndex)
                End If
            End If


        Catch ex As Exception
            Dim mb As Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now().ToString & " " & _
                    mb.DeclaringType.FullName.ToString().PadRight(10) & "-" & _
                    mb.Name.ToString().PadRight(20) & ": " & _
                    ex.Message.ToString)
            Throw ex
        End Try

        Exit Function
    End Function
    '-------------------------------------------------------------------------------
    Public Function GetBlogItem(ByVal BlogIndex As Integer) As String
        GetBlogItem = ""

        Try
            ' Returns the whole unsplit line, or "" when the index is out of range.
            If BlogIndex >= 0 AndAlso m_aryBlogInf.Count > BlogIndex Then
                Return m_aryBlogInf(BlogIndex).ToString
            End If

        Catch ex As Exception
            Dim mb As Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now().ToString & " " & _
                    mb.DeclaringType.FullName.ToString().PadRight(10) & "-" & _
                    mb.Name.ToString().PadRight(20) & ": " & _
                    ex.Message.ToString)
            Throw ex
        End Try
    End Function
    '-------------------------------------------------------------------------------
    Public Sub SetBlogItem(ByVal BlogIndex As Integer, ByVal ItemIndex As Integer, ByVal val As String)

        Try
            If BlogIndex >= 0 AndAlso m_aryBlogInf.Count > BlogIndex Then
                Dim aryComma() As String
                ' The line is split, one field is replaced and the fields are joined back with
                ' commas. Example: "1,a,b,..." with ItemIndex 2 and val "x" becomes "1,a,x,...".
                ' If val contains a comma, the line no longer splits into 8 fields.
                aryComma = m_aryBlogInf(BlogIndex).ToString().Split(CChar(","))

                ' A field index outside the line is ignored silently and the stored line is left
                ' unchanged.
                If ItemIndex >= 0 AndAlso aryComma.Length > ItemIndex Then
                    aryComma(ItemIndex) = val
                    m_aryBlogInf(BlogIndex) = Join(aryComma, ",")
                End If
            End If
        Catch ex As Exception
            Dim mb As Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now().ToString & " " & _
                    mb.DeclaringType.FullName.ToString().PadRight(10) & "-" & _
                    mb.Name.ToString().PadRight(20) & ": " & _
                    ex.Message.ToString)
            Throw ex
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Public Sub SetBlogItem(ByVal BlogIndex As Integer, ByVal val As String)
        Try
            If BlogIndex >= 0 AndAlso m_aryBlogInf.Count > BlogIndex Then
                ' Replaces the whole line without any format check. The new text is not validated
                ' until the file is read again.
                m_aryBlogInf(BlogIndex) = val
            End If

        Catch ex As Exception
            Dim mb As Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now().ToString & " " & _
                    mb.DeclaringType.FullName.ToString().PadRight(10) & "-" & _
                    mb.Name.ToString().PadRight(20) & ": " & _
                    ex.Message.ToString)
            Throw ex
        End Try
    End Sub
    '------------------------------------------------------------------------------
    Public Sub RemoveAt(ByVal BlogIndex As Integer)
        Try
            If BlogIndex >= 0 AndAlso m_aryBlogInf.Count > BlogIndex Then
                ' Later lines move down by one index. Index 0 removes the header.
                m_aryBlogInf.RemoveAt(BlogIndex)
            End If

        Catch ex As Exception
            Dim mb As Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now().ToString & " " & _
                    mb.DeclaringType.FullName.ToString().PadRight(10) & "-" & _
                    mb.Name.ToString().PadRight(20) & ": " & _
                    ex.Message.ToString)
            Throw ex
        End Try
    End Sub
    '------------------------------------------------------------------------------
    Public Function Add(ByVal Val As String) As Integer
        Add = -1

        Try
            m_aryBlogInf.Add(Val)
            ' Returns the count after adding, so the new line's index is this value minus 1.
            ' Example: with 3 lines, Add returns 4 and the line is at index 3.
            Add = m_aryBlogInf.Count

        Catch ex As Exception
            Dim mb As Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now().ToString & " " & _
                    mb.DeclaringType.FullName.ToString().PadRight(10) & "-" & _
                    mb.Name.ToString().PadRight(20) & ": " & _
                    ex.Message.ToString)
            Throw ex
        End Try
    End Function
    '------------------------------------------------------------------------------
End Class
