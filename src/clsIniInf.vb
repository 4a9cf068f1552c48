Imports System.IO

''' <summary>
''' 設定ファイル（INI）の情報を保持するクラス
''' InitProc で読み込んだ値を保持し、Write* でファイルへ書き込み、Set* で保持値を変更する。
''' </summary>
Public Class clsIniInf

    ''' <summary>
    ''' Joined to the folder passed to InitProc to find the settings file, so the file must sit
    ''' beside the executable under exactly this name.
    ''' </summary>
    Public Const INI_FILE_NAME As String = "Setting.ini"

    Private m_clsErrorMan As clsErrorMan
    ''' <summary>
    ''' Set by InitProc before the existence check, so it holds the expected path even when InitProc
    ''' returns False. ReadValue and WriteValue both use it, so every Write* call needs InitProc to
    ''' have run first.
    ''' </summary>
    Private m_strIniFilePath As String

    Private m_strTmpFolderPath As String
    Private m_strErrorLogFilePath As String
    Private m_strApiInfFilePath As String
    Private m_strDefaultBlogFolderPath As String
    Private m_strDefaultKijiFolderPath As String
    ''' <summary>
    ''' Unlike the other path fields, this keeps the raw text from the file and is not joined to the
    ''' executable folder.
    ''' </summary>
    Private m_strReplaceFolderPath As String
    Private m_colServiceName As Collection
    Private m_strDevId(7) As String
    Private m_strDevIdDummy(7) As String
    ''' <summary>
    ''' Sized 0 to 3, but InitProc fills only 1 to 3, so index 0 stays Nothing unless SetKeyWord
    ''' writes it. The two ReplaceText arrays below follow the same 1-based use.
    ''' </summary>
    Private m_strKeyword(3) As String
    Private m_intTimeout As Integer
    Private m_intRetry As Integer
    Private m_intReplaceTiming As Integer
    ''' <summary>
    ''' InitProc fills ListBefore 1 to 5 and ListAfter 1 to 4. Index 0 of each keeps the Integer
    ''' default of 0.
    ''' </summary>
    Private m_intReplaceListBefore(5) As Integer
    Private m_intReplaceListAfter(4) As Integer
    Private m_strReplaceTextBefore(3) As String
    Private m_strReplaceTextAfter(3) As String
    Private m_strReplaceUnkerTextBefore As String
    Private m_strReplaceUnkerTextAfter As String
    Private m_strReplaceUnkerUrlText As String

    ''' <summary>
    ''' クラスの初期化
    ''' </summary>
    Sub New()
        m_clsErrorMan = New clsErrorMan
        ' Created here so ServiceNameCount is 0, not an error, if it is read before InitProc runs.
        m_colServiceName = New Collection
    End Sub

    ''' <summary>
    ''' Holds the message set when InitProc fails. Callers read LastErrorMsg here after a False
    ''' result.
    ''' </summary>
    Public ReadOnly Property ErrInf() As clsErrorMan
        Get
            Return m_clsErrorMan
        End Get
    End Property

    ''' <summary>
    ''' 設定ファイルの読み込み
    ''' </summary>
    ''' <param name="strExeFolder">実行ファイルのフォルダ</param>
    ''' <returns>成否</returns>
    Public Function InitProc(ByVal strExeFolder As String) As Boolean
        Dim i As Integer

        m_strIniFilePath = Path.Combine(strExeFolder, INI_FILE_NAME)
        If File.Exists(m_strIniFilePath) = False Then
            m_clsErrorMan.LastErrorMsg = "設定ファイルが存在しません。(" & m_strIniFilePath & ")"
            Return False
        End If

        ' 相対パスは実行ファイルのフォルダからのパスとする（Replace フォルダは GetReplaceList が結合する）
        m_strTmpFolderPath = Path.Combine(strExeFolder, ReadValue("PATH", "TmpFolder", "tmp"))
        ' Path.Combine returns the second part unchanged when it is rooted, so an absolute path in
        ' the file wins. The default "tmp\error.log" gives "<exe folder>\tmp\error.log".
        m_strErrorLogFilePath = Path.Combine(strExeFolder, ReadValue("PATH", "ErrorLogFile", "tmp\error.log"))
        m_strApiInfFilePath = Path.Combine(strExeFolder, ReadValue("PATH", "ApiInfFile", "API.def"))
        ' An empty value makes Path.Combine return the executable folder itself, so this field is
        ' never empty after a successful InitProc.
        m_strDefaultBlogFolderPath = Path.Combine(strExeFolder, ReadValue("PATH", "DefaultBlogFolder", ""))
        m_strDefaultKijiFolderPath = Path.Combine(strExeFolder, ReadValue("PATH", "DefaultKijiFolder", ""))
        m_strReplaceFolderPath = ReadValue("PATH", "ReplaceFolder", "Replace")

        ' Rebuilt on every call so a second InitProc does not append duplicate names. A reference
        ' taken earlier from ServiceNameCollection keeps pointing at the old collection.
        m_colServiceName = New Collection
        ' Val reads only the leading number, so "3x" gives 3 and non-numeric text gives 0, which
        ' skips the loop. Keys are read as Name1 to NameN. A missing key still adds an empty
        ' string.
        For i = 1 To CInt(Val(ReadValue("SERVICE", "Count", "0")))
            m_colServiceName.Add(ReadValue("SERVICE", "Name" & i, ""))
        Next

        For i = 0 To 7
            m_strDevId(i) = ReadValue("DEVID", "ID" & i, "")
            m_strDevIdDummy(i) = ReadValue("DEVID_DUMMY", "ID" & i, "")
        Next
        For i = 1 To 3
            m_strKeyword(i) = ReadValue("KEYWORD", "Keyword" & i, "")
            m_strReplaceTextBefore(i) = ReadValue("REPLACE", "TextBefore" & i, "")
            m_strReplaceTextAfter(i) = ReadValue("REPLACE", "TextAfter" & i, "")
        Next
        ' Timeout and Retry go through Val and CInt, so a value like "2.5" is rounded by CInt
        ' instead of being rejected.
        m_intTimeout = CInt(Val(ReadValue("POST", "Timeout", "60")))
        m_intRetry = CInt(Val(ReadValue("POST", "Retry", "1")))

        m_intReplaceTiming = CInt(Val(ReadValue("REPLACE", "Timing", "0")))
        For i = 1 To 5
            m_intReplaceListBefore(i) = CInt(Val(ReadValue("REPLACE", "ListBefore" & i, "0")))
        Next
        For i = 1 To 4
            m_intReplaceListAfter(i) = CInt(Val(ReadValue("REPLACE", "ListAfter" & i, "0")))
        Next
        m_strReplaceUnkerTextBefore = ReadValue("REPLACE", "UnkerTextBefore", "")
        m_strReplaceUnkerTextAfter = ReadValue("REPLACE", "UnkerTextAfter", "")
        m_strReplaceUnkerUrlText = ReadValue("REPLACE", "UnkerUrlText", "")

        Return True
    End Function

    Private Function ReadValue(ByVal strSection As String, ByVal strKey As String, ByVal strDefault As String) As String
        ' Every read uses the path set in InitProc. A missing key yields strDefault only as far as
        ' the helper honours it.
        Return g_clsApiMan.GetPrivateProfileStringEx(strSection, strKey, strDefault, m_strIniFilePath)
    End Function

    Private Function WriteValue(ByVal strSection As String, ByVal strKey As String, ByVal strValue As String) As Boolean
        ' Any nonzero result from the helper counts as success.
        Return g_clsApiMan.WritePrivateProfileStringEx(strSection, strKey, strValue, m_strIniFilePath) <> 0
    End Function

#Region "   パス"
    Public ReadOnly Property TmpFolderPath() As String
        Get
            Return m_strTmpFolderPath
        End Get
    End Property

    Public ReadOnly Property ErrorLogFilePath() As String
        Get
            Return m_strErrorLogFilePath
        End Get
    End Property

    Public ReadOnly Property ApiInfFilePath() As String
        Get
            Return m_strApiInfFilePath
        End Get
    End Property

    Public ReadOnly Property DefaultBlogFolderPath() As String
        Get
            Return m_strDefaultBlogFolderPath
        End Get
    End Property

    Public ReadOnly Property DefaultKijiFolderPath() As String
        Get
            Return m_strDefaultKijiFolderPath
        End Get
    End Property

    Public ReadOnly Property ReplaceFolderPath() As String
        Get
            Return m_strReplaceFolderPath
        End Get
    End Property

    ''' <summary>
    ''' Write* changes only the file and Set* changes only the held value, so callers must call both
    ''' to keep them in step. The value is stored as given, and the next InitProc joins a relative
    ''' value to the executable folder.
    ''' </summary>
    Public Function WriteDefaultBlog(ByVal strValue As String) As Boolean
        Return WriteValue("PATH", "DefaultBlogFolder", strValue)
    End Function

    Public Sub SetDefaultBlogFolder(ByVal strValue As String)
        m_strDefaultBlogFolderPath = strValue
    End Sub

    Public Function WriteDefaultKiji(ByVal strValue As String) As Boolean
        Return WriteValue("PATH", "DefaultKijiFolder", strValue)
    End Function

    Public Sub SetDefaultKijiFolder(ByVal strValue As String)
        m_strDefaultKijiFolderPath = strValue
    End Sub
#End Region

#Region "   サービス名"
    ''' <summary>
    ''' サービス名（1 から ServiceNameCount まで）
    ''' </summary>
    Default Public ReadOnly Property ServiceName(ByVal index As Integer) As String
        Get
            ' Collection indexes are 1-based. An index of 0 or one above ServiceNameCount throws.
            Return m_colServiceName(index).ToString
        End Get
    End Property

    Public ReadOnly Property ServiceNameCount() As Integer
        Get
            Return m_colServiceName.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns the held collection itself, so changes a caller makes through it change this
    ''' object's service list.
    ''' </summary>
    Public ReadOnly Property ServiceNameCollection() As Collection
        Get
            Return m_colServiceName
        End Get
    End Property
#End Region

#Region "   検索ＩＤ・キーワード"
    ''' <summary>
    ''' index は ENUM_RESTAPIINDEX
    ''' </summary>
    Public ReadOnly Property DEV_ID(ByVal index As Integer) As String
        Get
            ' Valid indexes are 0 to 7. Any other index throws IndexOutOfRangeException.
            Return m_strDevId(index)
        End Get
    End Property

    Public ReadOnly Property DEV_ID_DUMMY(ByVal index As Integer) As String
        Get
            Return m_strDevIdDummy(index)
        End Get
    End Property

    ''' <summary>
    ''' The index is appended to the key, so index 3 writes key "ID3" in section DEVID. There is no
    ''' writer for the DEVID_DUMMY section.
    ''' </summary>
    Public Function WriteDEVID(ByVal strValue As String, ByVal index As Integer) As Boolean
        Return WriteValue("DEVID", "ID" & index, strValue)
    End Function

    Public Sub SetDEVID(ByVal strValue As String, ByVal index As Integer)
        m_strDevId(index) = strValue
    End Sub

    Public ReadOnly Property Keyword(ByVal index As Integer) As String
        Get
            Return m_strKeyword(index)
        End Get
    End Property

    Public Function WriteKeyword(ByVal strValue As String, ByVal index As Integer) As Boolean
        Return WriteValue("KEYWORD", "Keyword" & index, strValue)
    End Function

    Public Sub SetKeyWord(ByVal strValue As String, ByVal index As Integer)
        m_strKeyword(index) = strValue
    End Sub
#End Region

#Region "   投稿"
    ''' <summary>
    ''' タイムアウト（秒）
    ''' </summary>
    Public ReadOnly Property Timeout() As Integer
        Get
            Return m_intTimeout
        End Get
    End Property

    Public ReadOnly Property Retry() As Integer
        Get
            Return m_intRetry
        End Get
    End Property

    ''' <summary>
    ''' Stored as decimal text, which InitProc reads back through Val.
    ''' </summary>
    Public Function WriteTimeout(ByVal intValue As Integer) As Boolean
        Return WriteValue("POST", "Timeout", intValue.ToString)
    End Function

    Public Sub SetTimeout(ByVal intValue As Integer)
        m_intTimeout = intValue
    End Sub

    Public Function WriteRetry(ByVal intValue As Integer) As Boolean
        Return WriteValue("POST", "Retry", intValue.ToString)
    End Function

    Public Sub SetRetry(ByVal intValue As Integer)
        m_intRetry = intValue
    End Sub
#End Region

#Region "   リライト"
    Public ReadOnly Property ReplaceTiming() As Integer
        Get
            Return m_intReplaceTiming
        End Get
    End Property

    Public ReadOnly Property ReplaceListBefore(ByVal index As Integer) As Integer
        Get
            Return m_intReplaceListBefore(index)
        End Get
    End Property

    Public ReadOnly Property ReplaceListAfter(ByVal index As Integer) As Integer
        Get
            Return m_intReplaceListAfter(index)
        End Get
    End Property

    Public ReadOnly Property ReplaceTextBefore(ByVal index As Integer) As String
        Get
            Return m_strReplaceTextBefore(index)
        End Get
    End Property

    Public ReadOnly Property ReplaceTextAfter(ByVal index As Integer) As String
        Get
            Return m_strReplaceTextAfter(index)
        End Get
    End Property

    Public ReadOnly Property ReplaceUnkerTextBefore() As String
        Get
            Return m_strReplaceUnkerTextBefore
        End Get
    End Property

    Public ReadOnly Property ReplaceUnkerTextAfter() As String
        Get
            Return m_strReplaceUnkerTextAfter
        End Get
    End Property

    Public ReadOnly Property ReplaceUnkerUrlText() As String
        Get
            Return m_strReplaceUnkerUrlText
        End Get
    End Property

    ''' <summary>
    ''' strKind が "chk" のときは取得時リライト、"list" のときは n 番目のリストの m（1:置換前、2:置換後、0:アンカーURL）、
    ''' "text" のときは n 番目のフリーテキストの m（n が 0 のときはアンカーテキスト）のキー名を返す。
    ''' </summary>
    Private Function ReplaceKey(ByVal strKind As String, ByVal n As Integer, ByVal m As Integer) As String
        ' Worked cases: ("list", 2, 2) gives "ListAfter2". ("list", 2, 1) and ("list", 2, 0) both
        ' give "ListBefore2", because every m other than 2 picks Before. ("text", 0, 2) gives
        ' "UnkerTextAfter", and ("text", 3, 1) gives "TextBefore3". No input yields
        ' "UnkerUrlText".
        Select Case strKind
            Case "chk"
                Return "Timing"
            Case "list"
                If m = 2 Then Return "ListAfter" & n
                Return "ListBefore" & n
            ' Every kind other than "chk" and "list" falls here, including misspelled kinds.
            Case Else
                If n = 0 Then Return IIf(m = 2, "UnkerTextAfter", "UnkerTextBefore")
                Return IIf(m = 2, "TextAfter", "TextBefore") & n
        End Select
    End Function

    Public Function WriteReplaceIndex(ByVal value As Object, ByVal strKind As String, ByVal n As Integer, ByVal m As Integer) As Boolean
        ' The key comes from ReplaceKey, so this method and SetReplaceInf always name the same
        ' setting for the same arguments.
        Return WriteValue("REPLACE", ReplaceKey(strKind, n, m), CStr(value))
    End Function

    Public Sub SetReplaceInf(ByVal value As Object, ByVal strKind As String, ByVal n As Integer, ByVal m As Integer)
        ' Each Case rebuilds the key with the same n, so it matches what ReplaceKey returned.
        ' UnkerUrlText has no Case and can only change through InitProc.
        Select Case ReplaceKey(strKind, n, m)
            Case "Timing"
                ' CInt accepts numeric strings such as "1" but throws on text that is not a
                ' number. The Catch in the caller, if any, has to handle it.
                m_intReplaceTiming = CInt(value)
            Case "ListBefore" & n
                ' n indexes the array directly, so 0 to 5 is accepted here and 0 to 4 for
                ' ListAfter. A larger n throws.
                m_intReplaceListBefore(n) = CInt(value)
            Case "ListAfter" & n
                m_intReplaceListAfter(n) = CInt(value)
            Case "TextBefore" & n
                ' Valid n for both text arrays is 0 to 3. n = 0 never reaches these Cases because
                ' ReplaceKey maps it to the Unker keys.
                m_strReplaceTextBefore(n) = CStr(value)
            Case "TextAfter" & n
                m_strReplaceTextAfter(n) = CStr(value)
            Case "UnkerTextBefore"
                m_strReplaceUnkerTextBefore = CStr(value)
            Case "UnkerTextAfter"
                m_strReplaceUnkerTextAfter = CStr(value)
        End Select
    End Sub
#End Region

End Class
