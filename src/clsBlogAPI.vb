' Loads blog account settings from CSV files and API definitions from a comma-separated definition
' file, then posts articles to blog services as XML-RPC calls or Atom entries. InitProc must run
' first. It parses each definition line into m_colApiInf, keeps the service-name list it is given,
' and loads every CSV in the blog folder into m_colBlogInf, newest file first. Callers address
' files by a 1-based FileIndex and accounts inside a file by a 0-based BlogIndex, and an
' ENUM_BLOGINF value picks the item. KijiToukou checks the account's service, picks the "w"
' definition, escapes the text, builds the body in CreatePostData and sends it with ProcPost,
' which first calls LoginService for "atom" methods. Failures return False or an empty string with
' the reason in the shared clsErrorMan's LastErrorMsg, and most exceptions are logged to the error
' log file and then rethrown.
Option Explicit On

Imports System.Collections
Imports System.IO
Imports System.Net

Public Class clsBlogAPI
    ' Structure for API member
    Public Structure APIINF
        ''' <summary>
        ''' Each field holds one cell of an API definition line as parsed by InitProc. Cell 0 is the
        ''' service and cell 1 the type matched by GetAPiInf ("w" for posting). Cell 2 is the
        ''' request URL used by LoginService, cell 3 the method name written into the XML-RPC call
        ''' or the word "atom", and cell 4 the value read by GetAPIBlogID. Cell 5 is an integer
        ''' written as the XML-RPC boolean parameter, and cell 6 is the encoding for the XML
        ''' declaration and the request bytes. e8_postData is not assigned anywhere in this class.
        ''' </summary>
        Dim e1_Service As String            '99,サービス
        Dim e2_Type As String               '99,情報種別
        Dim e3_RequestUrl As String         '99,リクエストURL
        Dim e4_MethodName As String         '99,使用メソッド名
        Dim e5_BlogID As String             '99,ブログID
        Dim e6_NumberOfPosts As Integer     '99,取得件数(NumberOfPosts)
        Dim e7_EncodingType As String       '99,エンコードタイプ
        Dim e8_postData As String           ' post data
        ''' <summary>
        ''' The argument is ignored. New APIINF(0) sets every string to empty and the count to 0,
        ''' whereas New APIINF with no argument, as KijiToukou uses it, leaves the strings Nothing
        ''' until GetAPiInf overwrites the whole value.
        ''' </summary>
        Public Sub New(ByVal val As Integer)
            e1_Service = ""
            e2_Type = ""
            e3_RequestUrl = ""
            e4_MethodName = ""
            e5_BlogID = ""
            e6_NumberOfPosts = 0
            e7_EncodingType = ""
            e8_postData = ""
        End Sub
    End Structure 'APIINF

    ' Enumerate member
    Public Enum ENUM_BLOGINF

        ''' <summary>
        ''' Positions 0 to 7 of the items within one blog entry, passed as ItemIndex to GetBlogItem
        ''' and SetBlogItem. endpoint is read as the POST URL by ProcPost, and for atom posting
        ''' LoginService replaces it at run time. LoginID and LoginPass go into the XML-RPC
        ''' parameters or the WSSE header.
        ''' </summary>
        keycode = 0
        Service = 1
        Title = 2
        url = 3
        endpoint = 4
        blogID = 5
        LoginID = 6
        LoginPass = 7

    End Enum 'ENUM_BLOGINF

    ' Private Member
    Private m_colApiInf As Collection       ' Collection object for APIINF
    ''' <summary>
    ''' InitProc replaces this with the caller's collection of service names. The same reference is
    ''' then handed to every clsBlogInf through its InitProc, and definition lines are accepted only
    ''' when their first cell equals one of its items.
    ''' </summary>
    Private m_colServiceName As Collection  ' Collection object for service name
    Private m_clsFileMan As clsFileMan      ' class object for file control
    Private m_clsErrorMan As clsErrorMan    ' class object for error control
    ''' <summary>
    ''' Loaded blog files as clsBlogInf objects, 1-based, keyed by file name (by BlogFileName for
    ''' entries placed by UpdateBlogInf). ReadBlogInf and UpdateBlogInf may swap in a new Collection
    ''' object, so a reference obtained earlier from GetcolBlogInf can go out of date.
    ''' </summary>
    Private m_colBlogInf As Collection      ' Collection object for BlogINF
    ''' <summary>
    ''' Path passed to clsFileMan.WriteFile by every logging block. Each entry is the current time,
    ''' the declaring type's full name padded to 10 characters, a hyphen, the method name padded to
    ''' 20, a colon and the message.
    ''' </summary>
    Private m_strErrorLogFile As String     ' errro log file

    ''' <summary>
    ''' Creates empty collections only. No definitions or blog files exist for posting until
    ''' InitProc has filled them.
    ''' </summary>
    Public Sub New(ByVal strErrorLogFile As String)
        Try
            m_strErrorLogFile = strErrorLogFile
            m_clsErrorMan = New clsErrorMan()
            m_clsFileMan = New clsFileMan()
            m_colBlogInf = New Collection()
            m_colApiInf = New Collection()
            m_colServiceName = New Collection()
        Catch ex As Exception
            ' Reflection supplies the current method's name, so this logging block reads the same
            ' in every method of the class.
            Dim CurrentMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                ex.Message.ToString)
            Throw ex
        End Try
    End Sub

    ' Return class object for error control
    Public ReadOnly Property ErrInf() As clsErrorMan
        Get
            ' Same clsErrorMan that GetclsErrorMan returns. Its LastErrorMsg is how methods here
            ' report why they returned False or an empty string.
            Return m_clsErrorMan

        End Get
    End Property

    ''' <summary>
    ''' FileIndex is 1-based, as in a Visual Basic Collection. There is no range check, so an index
    ''' outside 1 to the file count throws from Collection.Item.
    ''' </summary>
    Default Public ReadOnly Property GetBlogFileName(ByVal index As Integer) As String
        Get
            Dim clsBlog As clsBlogInf
            clsBlog = m_colBlogInf.Item(index)
            Return clsBlog.BlogFileName
        End Get
    End Property

    ''' <summary>
    ''' Returns the live collection of APIINF values. The items are boxed structures, so reading one
    ''' yields a copy, and editing that copy does not change the stored definition.
    ''' </summary>
    Public Function GetcolApiInf_Toukou() As Collection
        Return m_colApiInf
    End Function

    ''' <summary>
    ''' After InitProc this is the caller's own collection object, not a copy.
    ''' </summary>
    Public Function GetcolServiceName() As Collection
        Return m_colServiceName
    End Function

    Public Function GetclsFileMan() As clsFileMan
        Return m_clsFileMan

    End Function

    Public Function GetclsErrorMan() As clsErrorMan
        Return m_clsErrorMan

    End Function

    ''' <summary>
    ''' Returns the current Collection object. ReadBlogInf replaces it and also clears the old one;
    ''' UpdateBlogInf replaces it unless the updated file is last. Fetch it again after either call.
    ''' </summary>
    Public Function GetcolBlogInf() As Collection
        Return m_colBlogInf

    End Function

    Public Function GetErrorLogFile() As String
        Return m_strErrorLogFile

    End Function

    ''' <summary>
    ''' BLogIndex here is the 1-based file position. The result is the number of blog entries in
    ''' that file, or 0 when the collection is missing or the index is out of range.
    ''' </summary>
    Public ReadOnly Property GetBLogInfCount(ByVal BLogIndex As Integer) As Integer
        Get
            Dim intCount As Integer = 0
            Dim clsBlogInf As clsBlogInf

            If Not (m_colBlogInf Is Nothing) Then
                If BLogIndex >= 1 AndAlso m_colBlogInf.Count >= BLogIndex Then
                    clsBlogInf = m_colBlogInf.Item(BLogIndex)
                    intCount = clsBlogInf.GetBlogCount
                End If
            End If

            Return intCount
        End Get

    End Property

    ''' <summary>
    ''' Returns "" for a file index outside 1 to the file count. Otherwise it reads entry BlogIndex
    ''' through clsBlogInf's default property, and that class decides how an out-of-range BlogIndex
    ''' behaves.
    ''' </summary>
    Public ReadOnly Property GetBLogInf(ByVal FileIndex As Integer, ByVal BlogIndex As Integer) As String
        Get
            Dim strVal As String = ""
            Dim clsBlogInf As clsBlogInf

            If Not (m_colBlogInf Is Nothing) Then
                If FileIndex > 0 And m_colBlogInf.Count >= FileIndex Then
                    clsBlogInf = m_colBlogInf.Item(FileIndex)
                    strVal = clsBlogInf(BlogIndex)
                End If
            End If

            Return strVal
        End Get

    End Property

    ''' <summary>
    ''' Returns what GetListData yields for the 1-based file index, or a new empty ArrayList when
    ''' the index is out of range.
    ''' </summary>
    Public ReadOnly Property GetBlogInf(ByVal index As Integer) As ArrayList
        Get
            Dim arrList As New ArrayList()
            Dim clsBlogInf As clsBlogInf

            If Not (m_colBlogInf Is Nothing) Then
                If index > 0 And m_colBlogInf.Count >= index Then
                    clsBlogInf = m_colBlogInf(index)
                    arrList = clsBlogInf.GetListData
                End If
            End If

            Return arrList
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the file list from every *.csv in the folder, ordered by modification time with the
    ''' newest first. If the folder check fails, the result is an empty collection and True is still
    ''' returned. Files whose clsBlogInf.ReadBlogInf returns False are skipped without a message.
    ''' The swap into m_colBlogInf happens only at the end, so an exception, which is logged and
    ''' rethrown, leaves the previous files in place.
    ''' </summary>
    Public Function ReadBlogInf(ByVal strDefaultBlogFolder As String) As Boolean
        Dim bRtn As Boolean = False
        Dim colBlogInf As Collection
        Dim strFileName As String
        Dim iArrayMax As Integer
        Dim i As Integer, j As Integer, k As Integer
        Dim strFileNameArraySave() As String, strDataArraySave() As String
        Dim strFileNameArray() As String, strDataArray() As String
        Dim strFileNameArraySort() As String, strDataArraySort() As String
        Dim strLastWriteTime As String, strLastWriteTimeSave As String
        Dim clsBlogInf As clsBlogInf
        Dim strBlogItem As String
        Dim CurrentMethod As System.Reflection.MethodBase
        Dim file As String
        Dim files() As String
        Dim strFiles() As String
        Dim LastWriteTime As DateTime

        Try
            ' initialize collection of file name
            colBlogInf = New Collection

            ' Check blog folder
            If m_clsFileMan.CheckDir(strDefaultBlogFolder) Then

                '
                ' Lists of blog files were loaded, counting of files
                '
                iArrayMax = 0
                ' This first pass only counts the files, so that the arrays below can be sized.
                files = Directory.GetFiles(strDefaultBlogFolder, "*.csv")
                For Each file In files
                    iArrayMax = iArrayMax + 1
                Next 'file

                '
                ' Create array to save file name of blog
                '
                ReDim strFileNameArray(iArrayMax)
                ' ReDim with upper bound n creates n + 1 slots, so each array has one spare slot
                ' beyond the files.
                ReDim strDataArray(iArrayMax)
                ReDim strFileNameArraySort(iArrayMax)
                ReDim strDataArraySort(iArrayMax)
                ReDim strFileNameArraySave(iArrayMax)
                ReDim strDataArraySave(iArrayMax)

                '
                ' Set file name to array
                '
                iArrayMax = 0
                strFiles = Directory.GetFiles(strDefaultBlogFolder, "*.csv")
                For Each strFileName In strFiles             'For all files of blog.
                    strFileNameArray(iArrayMax) = strFileName
                    LastWriteTime = System.IO.File.GetLastWriteTime(strFileName)
                    ' The time is kept as a fixed-width 14-digit string with the most significant
                    ' field first. Because of that, plain string comparison in the sort agrees
                    ' with chronological order.
                    strDataArray(iArrayMax) = LastWriteTime.ToLocalTime.ToString("yyyyMMddHHmmss")
                    iArrayMax = iArrayMax + 1
                Next

                '
                ' Sort array by Time
                '
                ' initialize index variable number
                i = 0
                ' Insertion sort into descending time order. Before step i,
                ' strFileNameArraySort(0..i-1) holds the first i files newest first, and
                ' strDataArray(0..i-1) has been overwritten with their sorted times. Each step
                ' therefore compares file i's time against an already sorted prefix.
                j = 0
                k = 0
                ' initialize variable
                strLastWriteTime = ""
                strLastWriteTimeSave = ""
                ' Sort
                For i = 0 To iArrayMax - 1
                    strLastWriteTime = strDataArray(i)
                    For j = 0 To iArrayMax - 1
                        strLastWriteTimeSave = strDataArray(j)
                        ' File i goes before the first sorted entry that is strictly older, and
                        ' the entries from j to i-1 shift one place right. Equal times never
                        ' match, so ties keep the folder order. Example: times 10, 30, 20. Step 0
                        ' gives 10; step 1 inserts 30 at 0, giving 30, 10; step 2 inserts 20 at 1,
                        ' giving 30, 20, 10.
                        If strLastWriteTime > strLastWriteTimeSave Then
                            ' Snapshots are taken before anything is overwritten, so the shift can
                            ' read the old positions. strDataArray can serve as the source of the
                            ' time snapshot because its first i slots already mirror
                            ' strDataArraySort.
                            strFileNameArraySort.CopyTo(strFileNameArraySave, 0)    ' copy
                            strDataArray.CopyTo(strDataArraySave, 0)                ' copy
                            strFileNameArraySort(j) = strFileNameArray(i)           ' replace
                            strDataArraySort(j) = strDataArray(i)                   ' replace
                            For k = j + 1 To i                                      ' shift
                                strFileNameArraySort(k) = strFileNameArraySave(k - 1)
                                strDataArraySort(k) = strDataArraySave(k - 1)
                            Next
                            ' Copies the sorted times back over strDataArray(0..i), so the prefix
                            ' that later comparisons read stays sorted.
                            For k = 0 To i                                          ' replace
                                strDataArray(k) = strDataArraySort(k)
                            Next
                            Exit For
                        ElseIf ((j = iArrayMax - 1) Or (i = j)) Then
                            ' Reached when no sorted entry is older. j arrives at i, whose time is
                            ' not greater than itself, so file i stays at position i, the end of
                            ' the prefix.
                            strFileNameArraySort(i) = strFileNameArray(j)
                            strDataArraySort(i) = strDataArray(j)
                            Exit For
                        End If
                    Next
                Next

                '
                ' Read csv file
                '
                For i = 0 To iArrayMax - 1
                    ' Each file gets its own clsBlogInf, which is given the log path and the
                    ' shared service-name list before it reads.
                    clsBlogInf = New clsBlogInf
                    ' Read blogs settings
                    clsBlogInf.InitProc(m_strErrorLogFile, m_colServiceName)
                    If Not clsBlogInf.ReadBlogInf(strFileNameArraySort(i)) Then
                    Else
                        strBlogItem = System.IO.Path.GetFileName(strFileNameArraySort(i))
                        ' The key is the file name without its folder, which the directory listing
                        ' keeps unique. The order of these Add calls sets the 1-based FileIndex
                        ' that every other method uses.
                        colBlogInf.Add(clsBlogInf, strBlogItem)
                    End If
                Next 'i
            End If

            '
            ' Clear collection object
            ' Set collection object for file name
            '
            m_colBlogInf.Clear()
            ' The old collection is emptied before the swap, so a reference obtained earlier
            ' through GetcolBlogInf now sees no files.
            m_colBlogInf = colBlogInf
            bRtn = True

        Catch ex As Exception
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                ex.Message.ToString)
            Throw ex
        End Try

        Return bRtn
    End Function

    ''' <summary>
    ''' Loads a single file and, only on success, makes it the sole entry of m_colBlogInf under its
    ''' file name, keeping the same Collection object. On failure the current files are kept, False
    ''' is returned, and LastErrorMsg holds the reason set by ReadBlogInf_FileSub.
    ''' </summary>
    Public Function ReadBlogInf_File(ByVal strFilePath As String) As Boolean
        Dim bRtn As Boolean = False
        Dim clsBlogInf As clsBlogInf
        Dim strBlogItem As String
        Dim strFileName As String
        Dim CurrentMethod As System.Reflection.MethodBase

        Try

            ' Read csv file
            strFileName = Path.GetFileName(strFilePath)
            clsBlogInf = New clsBlogInf
            If Not ReadBlogInf_FileSub(strFilePath, clsBlogInf) Then
            Else
                strBlogItem = Path.GetFileName(strFileName)
                m_colBlogInf.Clear()
                m_colBlogInf.Add(clsBlogInf, strBlogItem)
                bRtn = True
            End If

        Catch ex As Exception
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                ex.Message.ToString)
            Throw ex
        End Try

        Return bRtn
    End Function

    ''' <summary>
    ''' Fills the caller's clsBlogInf from strBlogFile. A missing file sets LastErrorMsg and returns
    ''' False. A failed read copies the inner object's LastErrorMsg into this class and returns
    ''' False through Exit Try.
    ''' </summary>
    Public Function ReadBlogInf_FileSub(ByVal strBlogFile As String, ByRef cls As clsBlogInf) As Boolean
        Dim bRtn As Boolean = False
        Dim strFileName As String
        Dim strDir As String
        Dim strFile As String
        Dim CurrentMethod As System.Reflection.MethodBase
        Dim strFiles() As String

        Try

            ' Set file name to array
            If m_clsFileMan.CheckFile(strBlogFile) Then
                strDir = Path.GetDirectoryName(strBlogFile)
                strFile = Path.GetFileName(strBlogFile)
                ' The file name serves as the search pattern, so the loop body runs only when the
                ' listing finds a match, and Exit For limits it to one pass. The read itself uses
                ' strBlogFile. If the listing finds nothing, no data is read and True is still
                ' returned.
                strFiles = Directory.GetFiles(strDir, strFile)
                For Each strFileName In strFiles             'For all files of blog.
                    cls.InitProc(m_strErrorLogFile, m_colServiceName)
                    If Not cls.ReadBlogInf(strBlogFile) Then
                        m_clsErrorMan.LastErrorMsg = cls.ErrInf.LastErrorMsg
                        Exit Try
                    End If
                    Exit For
                Next
                bRtn = True
            Else
                m_clsErrorMan.LastErrorMsg = "指定されたファイルが存在しません。" & vbCrLf & strBlogFile
            End If

        Catch ex As Exception
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                ex.Message.ToString)
            Throw ex
        End Try

        Return bRtn
    End Function

    ''' <summary>
    ''' Reorders the blog entries of one file in place, so that afterwards entry i holds what was
    ''' entry arySort(i) before. Example: entries A, B, C with arySort 2, 0, 1 become C, A, B.
    ''' arySort needs one Integer-convertible, in-range item per entry. An exception is logged and
    ''' rethrown, and if it happens while the copy is being gathered, the file is left unchanged.
    ''' </summary>
    Public Function SortBlogInf(ByVal FileIndex As Integer, ByVal arySort As ArrayList) As Boolean
        Dim bRtn As Boolean = False
        Dim clsBlogSort As clsBlogInf
        Dim clsBlogTarget As clsBlogInf
        Dim colBlogInf As Collection
        Dim i As Integer
        Dim intOldIndex As Integer
        Dim CurrentMethod As System.Reflection.MethodBase

        Try
            colBlogInf = New Collection
            clsBlogSort = New clsBlogInf

            ' create sort struct
            clsBlogTarget = CType(m_colBlogInf(FileIndex), clsBlogInf)
            For i = 0 To clsBlogTarget.GetBlogCount - 1
                ' The scratch clsBlogInf gets one placeholder entry per position, so SetBlogItem
                ' has slots to write. Gathering every old value into it before writing back means
                ' no entry is overwritten before it has been read.
                clsBlogSort.Add(i.ToString)
            Next

            ' Replace value
            For i = 0 To clsBlogTarget.GetBlogCount - 1
                intOldIndex = CType(arySort(i), Integer)
                clsBlogSort.SetBlogItem(i, clsBlogTarget.GetBlogItem(intOldIndex))
            Next

            ' Set sorted data
            For i = 0 To clsBlogSort.GetBlogCount - 1
                clsBlogTarget.SetBlogItem(i, clsBlogSort.GetBlogItem(i))
            Next

            bRtn = True

        Catch ex As Exception
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                ex.Message.ToString)
            Throw ex
        End Try

        Return bRtn
    End Function

    ''' <summary>
    ''' Re-reads one file and puts the new data at the 1-based FileIndex, keeping the other files in
    ''' order. If reading fails, False is returned before anything is removed. A FileIndex outside 1
    ''' to the count makes Remove throw, which is logged and rethrown.
    ''' </summary>
    Public Function UpdateBlogInf(ByVal strFilePath As String, ByVal FileIndex As Integer) As Boolean
        Dim bRtn As Boolean = False
        Dim strDirectory As String
        Dim clsBlogInf As clsBlogInf
        Dim colBlogInf As Collection
        Dim clsBlogSave As clsBlogInf
        Dim Index1 As Integer
        Dim CurrentMethod As System.Reflection.MethodBase

        Try
            strDirectory = Path.GetDirectoryName(strFilePath)

            ' get update data
            clsBlogInf = New clsBlogInf
            If Not ReadBlogInf_FileSub(strFilePath, clsBlogInf) Then
                Exit Try
            End If

            ' redefinition collection object
            colBlogInf = New Collection

            ' remove target data ( FileIndex item )
            m_colBlogInf.Remove(FileIndex)

            ' set updated data
            If FileIndex = m_colBlogInf.Count + 1 Then
                ' After the removal the last position is Count + 1, so the new entry is simply
                ' appended to the existing Collection object.
                m_colBlogInf.Add(clsBlogInf, clsBlogInf.BlogFileName)
            Else
                ' Otherwise a new collection is built, with the new entry inserted just before the
                ' item that now sits at FileIndex. Example: files A, B, C with FileIndex 2. B is
                ' removed, and the loop adds A, then the new entry, then C, giving A, new, C. Keys
                ' come from BlogFileName, so a duplicate name makes Add throw.
                For Index1 = 1 To m_colBlogInf.Count
                    If Index1 = FileIndex Then
                        colBlogInf.Add(clsBlogInf, clsBlogInf.BlogFileName)
                    End If

                    clsBlogSave = CType(m_colBlogInf.Item(Index1), clsBlogInf)
                    colBlogInf.Add(clsBlogSave, clsBlogSave.BlogFileName)
                Next
                m_colBlogInf = colBlogInf
            End If
            bRtn = True

        Catch ex As Exception
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                ex.Message.ToString)
            Throw ex
        End Try

        Return bRtn
    End Function

    ''' <summary>
    ''' Copies items 0 to 7, keycode through LoginPass, from entry intBlogIndexSrc of clsBlogInfSrc
    ''' into entry intBlogIndexDest of clsBlogInfDest. Both may be the same object.
    ''' </summary>
    Public Sub CopyClsBlogInf(ByVal intBlogIndexDest As Integer, ByRef clsBlogInfDest As clsBlogInf, ByVal intBlogIndexSrc As Integer, ByRef clsBlogInfSrc As clsBlogInf)
        clsBlogInfDest.SetBlogItem(intBlogIndexDest, ENUM_BLOGINF.keycode, clsBlogInfSrc.GetBlogItem(intBlogIndexSrc, ENUM_BLOGINF.keycode))
        clsBlogInfDest.SetBlogItem(intBlogIndexDest, ENUM_BLOGINF.Service, clsBlogInfSrc.GetBlogItem(intBlogIndexSrc, ENUM_BLOGINF.Service))
        clsBlogInfDest.SetBlogItem(intBlogIndexDest, ENUM_BLOGINF.Title, clsBlogInfSrc.GetBlogItem(intBlogIndexSrc, ENUM_BLOGINF.Title))
        clsBlogInfDest.SetBlogItem(intBlogIndexDest, ENUM_BLOGINF.url, clsBlogInfSrc.GetBlogItem(intBlogIndexSrc, ENUM_BLOGINF.url))
        clsBlogInfDest.SetBlogItem(intBlogIndexDest, ENUM_BLOGINF.endpoint, clsBlogInfSrc.GetBlogItem(intBlogIndexSrc, ENUM_BLOGINF.endpoint))
        clsBlogInfDest.SetBlogItem(intBlogIndexDest, ENUM_BLOGINF.blogID, clsBlogInfSrc.GetBlogItem(intBlogIndexSrc, ENUM_BLOGINF.blogID))
        clsBlogInfDest.SetBlogItem(intBlogIndexDest, ENUM_BLOGINF.LoginID, clsBlogInfSrc.GetBlogItem(intBlogIndexSrc, ENUM_BLOGINF.LoginID))
        clsBlogInfDest.SetBlogItem(intBlogIndexDest, ENUM_BLOGINF.LoginPass, clsBlogInfSrc.GetBlogItem(intBlogIndexSrc, ENUM_BLOGINF.LoginPass))
    End Sub

    Public Function GetBlogFileCount() As Integer
        If m_colBlogInf Is Nothing Then
            Return 0
        End If

        Return m_colBlogInf.Count
    End Function

    ''' <summary>
    ''' FileIndex is 1-based and checked, and "" is returned when it is out of range. BlogIndex and
    ''' ItemIndex, usually an ENUM_BLOGINF value, pass unchecked to clsBlogInf.GetBlogItem.
    ''' </summary>
    Public Function GetBlogItem(ByVal FileIndex As Integer, ByVal BlogIndex As Integer, ByVal ItemIndex As Integer) As String
        Dim strVal As String = ""
        Dim clsBlogInf As clsBlogInf
        Dim CurrentMethod As System.Reflection.MethodBase

        Try
            If Not (m_colBlogInf Is Nothing) Then
                If FileIndex > 0 And m_colBlogInf.Count >= FileIndex Then
                    clsBlogInf = CType(m_colBlogInf.Item(FileIndex), clsBlogInf)
                    strVal = clsBlogInf.GetBlogItem(BlogIndex, ItemIndex)
                End If
            End If
        Catch ex As Exception
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                ex.Message.ToString)
            Throw ex
        End Try

        Return strVal
    End Function

    ''' <summary>
    ''' Returns False without changing anything when FileIndex is outside 1 to the file count.
    ''' BlogIndex and ItemIndex pass unchecked to clsBlogInf.SetBlogItem. The change is made in
    ''' memory only; no method of this class writes it back to a file.
    ''' </summary>
    Public Function SetBlogItem(ByVal FileIndex As Integer, ByVal BlogIndex As Integer, ByVal ItemIndex As Integer, ByVal val As String) As Boolean
        Dim bRtn As Boolean = False
        Dim clsBlogInf As clsBlogInf
        Dim CurrentMethod As System.Reflection.MethodBase

        Try
            If Not m_colBlogInf Is Nothing Then
                If FileIndex > 0 And m_colBlogInf.Count >= FileIndex Then
                    clsBlogInf = (m_colBlogInf.Item(FileIndex))
                    clsBlogInf.SetBlogItem(BlogIndex, ItemIndex, val)
                    bRtn = True
                End If
            End If
        Catch ex As Exception
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                ex.Message.ToString)
            Throw ex
        End Try

        Return bRtn

    End Function

    ''' <summary>
    ''' Both indexes are checked, and out-of-range calls do nothing. FileIndex must run from 1 to
    ''' the file count, and BlogIndex from 0 to GetBlogCount - 1.
    ''' </summary>
    Public Sub RemoveAt(ByVal FileIndex As Integer, ByVal BlogIndex As Integer)
        Dim clsBlogInf As clsBlogInf
        Dim CurrentMethod As System.Reflection.MethodBase

        Try

            If (Not m_colBlogInf Is Nothing) Then
                If (FileIndex > 0 AndAlso m_colBlogInf.Count >= FileIndex) Then
                    clsBlogInf = (m_colBlogInf.Item(FileIndex))
                    If (BlogIndex >= 0 AndAlso clsBlogInf.GetBlogCount > BlogIndex) Then
                        clsBlogInf.RemoveAt(BlogIndex)
                    End If
                End If
            End If

        Catch ex As Exception
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                ex.Message.ToString)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Adds an entry built from val to the last file in the collection, at position Count, and
    ''' returns what clsBlogInf.Add returns. With no files loaded the lookup throws, and the
    ''' exception is logged and rethrown.
    ''' </summary>
    Public Function AddBlogInf(ByVal val As String) As Integer
        Dim intRtn As Integer = -1
        Dim clsBlogInf As clsBlogInf
        Dim BlogIndex As Integer = 0
        Dim CurrentMethod As System.Reflection.MethodBase

        Try

            If m_colBlogInf Is Nothing Then
            Else
                BlogIndex = m_colBlogInf.Count
            End If
            clsBlogInf = (m_colBlogInf.Item(BlogIndex))
            intRtn = clsBlogInf.Add(val)

        Catch ex As Exception
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                ex.Message.ToString)
            Throw ex
        End Try

        Return intRtn
    End Function


    ''' <summary>
    ''' index is the 1-based position in definition-file order, and out of range gives "". The part
    ''' before the first comma is returned. InitProc built every field from a comma split, so that
    ''' part is the whole stored value.
    ''' </summary>
    Public ReadOnly Property GetAPIService(ByVal index As Integer) As String
        Get
            Dim strVal As String = ""
            Dim clsApiInf As APIINF
            Dim strItem() As String

            If index > 0 And m_colApiInf.Count >= index Then
                clsApiInf = m_colApiInf(index)
                strItem = clsApiInf.e1_Service.Split(",")
                strVal = strItem(0)
            End If

            Return strVal
        End Get
    End Property

    ''' <summary>
    ''' Same rule as GetAPIService, applied to the request URL column.
    ''' </summary>
    Public ReadOnly Property GetAPIEndpoint(ByVal index As Integer) As String
        Get
            Dim strVal As String = ""
            Dim apiInf As APIINF
            Dim strItem() As String

            If index > 0 And m_colApiInf.Count >= index Then
                apiInf = m_colApiInf(index)
                strItem = apiInf.e3_RequestUrl.Split(",")
                strVal = strItem(0)
            End If

            Return strVal
        End Get
    End Property

    ''' <summary>
    ''' Same rule as GetAPIService, applied to the blog ID column.
    ''' </summary>
    Public ReadOnly Property GetAPIBlogID(ByVal index As Integer) As String
        Get
            Dim strVal As String = ""
            Dim apiInf As APIINF
            Dim strItem() As String

            If index > 0 And m_colApiInf.Count >= index Then
                apiInf = m_colApiInf(index)
                strItem = apiInf.e5_BlogID.Split(",")
                strVal = strItem(0)
            End If

            Return strVal
        End Get
    End Property

    ''' <summary>
    ''' Must run before any posting. Reads the definition file line by line through
    ''' clsFileMan.ReadFIle, then loads every blog CSV from strDefaultBlogFolder. A missing or
    ''' unreadable definition file returns False with LastErrorMsg set and logged. m_colApiInf is
    ''' not cleared first, so a second call appends, and GetAPiInf keeps finding the first match.
    ''' </summary>
    Public Function InitProc(ByVal strApiInfFileName As String, ByRef colService As Collection, ByVal strDefaultBlogFolder As String) As Boolean
        Dim bRtn As Boolean = False
        Dim arrFile As ArrayList
        Dim CurrentMethod As System.Reflection.MethodBase
        Dim arrCell() As String
        Dim structApiInf As APIINF
        Dim Index1 As Integer

        Try
            ' Check file of 'API.def'
            If m_clsFileMan.CheckFile(strApiInfFileName) = False Then
                m_clsErrorMan.LastErrorMsg = "ＡＰＩ情報定義が存在しません。(" & strApiInfFileName & ")"
                CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
                m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                    CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                    CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                    m_clsErrorMan.LastErrorMsg)
                Return bRtn
            End If

            ' initialize value
            arrFile = New ArrayList()

            ' Read file of 'API.def'
            If m_clsFileMan.ReadFIle(strApiInfFileName, arrFile) = False Then
                m_clsErrorMan.LastErrorMsg = "ＡＰＩ情報の読込処理に失敗しました。(" & strApiInfFileName & ")"
                CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
                m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                    CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                    CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                    m_clsErrorMan.LastErrorMsg)
                Return bRtn
            End If
            If arrFile Is Nothing Then
                m_clsErrorMan.LastErrorMsg = "ＡＰＩ情報の設定が不正です。(" & strApiInfFileName & ")"
                CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
                m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                    CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                    CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                    m_clsErrorMan.LastErrorMsg)
                Return bRtn
            End If
            ' Stored before parsing, so both the service check below and the clsBlogInf objects
            ' created in ReadBlogInf use this list.
            m_colServiceName = colService

            ' Create API object
            For Index1 = 0 To arrFile.Count - 1
                structApiInf = New APIINF(0)
                arrCell = arrFile(Index1).ToString.Split(",")
                For Index2 As Integer = 1 To m_colServiceName.Count
                    If m_colServiceName.Item(Index2).ToString = arrCell(0) Then
                        structApiInf.e1_Service = arrCell(0)
                        Exit For
                    End If
                Next

                ' チェック処理を行う
                If structApiInf.e1_Service = "" Then
                    ' A line whose first cell matches none of the service names leaves e1_Service
                    ' empty and stops the whole load with False. Lines parsed before it stay in
                    ' m_colApiInf, and this case sets LastErrorMsg without writing to the log.
                    m_clsErrorMan.LastErrorMsg = "API情報フォーマット不正：INDEX1：" & arrCell(0) & "(" & strApiInfFileName & ")"
                    Return bRtn
                End If

                structApiInf.e2_Type = arrCell(1)
                structApiInf.e3_RequestUrl = arrCell(2)
                structApiInf.e4_MethodName = arrCell(3)
                structApiInf.e5_BlogID = arrCell(4)
                ' Fewer than seven cells raise IndexOutOfRangeException, and a non-numeric cell 5
                ' makes CInt throw; both are logged and rethrown. Example: the line
                ' S,w,url,method,id,1,UTF-8, with S in the service list, becomes an entry with
                ' type w, count 1 and encoding UTF-8.
                structApiInf.e6_NumberOfPosts = CInt(arrCell(5))
                structApiInf.e7_EncodingType = arrCell(6)
                ' Entries keep file order, and that order is the 1-based index used by
                ' GetAPIService, GetAPIEndpoint and GetAPIBlogID.
                m_colApiInf.Add(structApiInf)
            Next

            '
            ' Read information of blogs
            '
            If ReadBlogInf(strDefaultBlogFolder) Then
            Else
                CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
                m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                    CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                    CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                    m_clsErrorMan.LastErrorMsg)
                Return bRtn
            End If

        Catch ex As Exception
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                ex.Message.ToString)
            Throw ex
        End Try

        bRtn = True

        Return bRtn
    End Function

    ''' <summary>
    ''' Number of loaded definition entries, which is the upper bound for the index of the GetAPI
    ''' properties.
    ''' </summary>
    Public Function GetItemCount() As Integer
        Return m_colApiInf.Count
    End Function

    ''' <summary>
    ''' Posts one article for blog entry BlogIndex of file FIleIndex. The entry's service must
    ''' appear in the API definitions and have a line of type "w"; otherwise False is returned with
    ''' LastErrorMsg set. A False from ProcPost is passed on, and an unknown FIleIndex makes the
    ''' lookup throw, which is logged and rethrown.
    ''' </summary>
    Public Function KijiToukou(ByVal FIleIndex As Integer, _
                               ByVal BlogIndex As Integer, _
                               ByVal strTitle As String, _
                               ByVal strKiji As String, _
                               ByVal dtDate As Date) As Boolean
        Dim bRtn As Boolean = False
        Dim clsBlogInf As clsBlogInf
        Dim postData As String, strService As String
        Dim strDate As String, strKiji2 As String, strTitle2 As String
        Dim apiInf As APIINF
        Dim CurrentMethod As System.Reflection.MethodBase

        Try
            clsBlogInf = m_colBlogInf(FIleIndex)
            strService = clsBlogInf.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.Service)

            'サービスチェック
            If Not CheckService(strService) Then
                Me.m_clsErrorMan.LastErrorMsg = "不正なサービス元です。" & vbCrLf & "サービス元を確認後再度登録処理を行ってください。"
                Return bRtn
            End If

            'Api情報の取得
            apiInf = New APIINF
            If Not GetAPiInf(strService, "w", apiInf) Then
                Me.m_clsErrorMan.LastErrorMsg = "記事投稿処理に関する定義情報が不正です。"
                Return bRtn
            End If

            '
            ' Prepare for posting
            '
            'refinement
            strTitle2 = ConvertEntityTag(strTitle)
            ' Title and body are escaped once here. CreatePostData inserts them without escaping
            ' them again.
            strKiji2 = ConvertEntityTag(strKiji)
            ' The format yields eight date digits, a T and a colon-separated time, the compact
            ' form that XML-RPC dateTime.iso8601 values use. Only the seesaa, WordPress and
            ' MovableType bodies include it.
            strDate = "<dateTime.iso8601>" & dtDate.ToString("yyyyMMddTHH:mm:ss") & "</dateTime.iso8601>"
            'Create post data
            postData = CreatePostData(clsBlogInf, BlogIndex, strTitle2, strKiji2, strDate, apiInf)

            ' 投稿処理
            If Not ProcPost(clsBlogInf, apiInf, postData, BlogIndex) Then
                Return bRtn
            End If

            bRtn = True

        Catch ex As Exception
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                ex.Message.ToString)
            Throw ex
        End Try

        Return bRtn
    End Function

    ''' <summary>
    ''' True when any definition line of any type names this service. GetAPiInf still has to find a
    ''' line of the wanted type.
    ''' </summary>
    Private Function CheckService(ByVal strService As String) As Boolean
        Dim apiInf As APIINF

        For Index1 As Integer = 1 To Me.m_colApiInf.Count
            apiInf = m_colApiInf(Index1)
            If apiInf.e1_Service = strService Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Copies the first definition whose service and type both match into useApiInf. With no match,
    ''' useApiInf is left as passed and False is returned.
    ''' </summary>
    Private Function GetAPiInf(ByVal strService As String, ByVal strType As String, ByRef useApiInf As APIINF) As Boolean
        Dim bRtn As Boolean = False
        Dim Index1 As Integer
        Dim clsApiInf As APIINF
        Dim CurrentMethod As System.Reflection.MethodBase

        Try

            For Index1 = 1 To Me.m_colApiInf.Count
                clsApiInf = m_colApiInf(Index1)
                If (clsApiInf.e1_Service = strService) AndAlso _
                    (clsApiInf.e2_Type = strType) Then
                    useApiInf = clsApiInf
                    bRtn = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                ex.Message.ToString)
            Throw ex
        End Try

        Return bRtn

    End Function


    ' 実体参照処理
    Private Function ConvertEntityTag(ByVal strKiji As String) As String
        ' Text without any of the five characters comes back unchanged. A Nothing input makes the
        ' first Replace throw, the exception is swallowed, and Nothing is returned.
        Dim strRtn As String = strKiji

        Try
            ' "&" must be replaced first. If done later, the "&" inside an already produced "&lt;"
            ' would become "&amp;lt;". Example: "a<b&c" becomes "a&lt;b&amp;c".
            strRtn = strRtn.Replace("&", "&amp;")
            strRtn = strRtn.Replace("<", "&lt;")
            strRtn = strRtn.Replace(">", "&gt;")
            strRtn = strRtn.Replace("'", "&apos;")
            strRtn = strRtn.Replace("""", "&quot;")
        Catch ex As Exception
            ' 無処理
        End Try

        Return strRtn
    End Function

    ' Create post data
    Private Function CreatePostData(ByRef pclsBlogInf As clsBlogInf, _
                                    ByVal BlogIndex As Integer, _
                                    ByVal strTitle As String, _
                                    ByVal strKiji As String, _
                                    ByVal strDate As String, _
                                    ByRef useApiInf As APIINF) As String
        ' Chooses the request body by the blog entry's service name, and a service matching none
        ' of the branches yields "". Each XML-RPC branch fills a String.Format template with user
        ' text passed as arguments, so braces inside that text are not read as placeholders. The
        ' XML declaration names e7_EncodingType, the same encoding ProcPost uses to turn the body
        ' into bytes for non-atom methods.
        Dim strRtn As String = ""
        ' Each array alternates member names and values for the struct parameter: arr1 holds five
        ' pairs, and the others hold three. The livedoor branch uses no array; it builds an Atom
        ' entry always declared as UTF-8, holding only the escaped title and body.
        Dim arr1(9), arr2(5), arr3(5), arr4(5) As String
        Dim CurrentMethod As System.Reflection.MethodBase
        Dim strService As String

        Try
            '
            ' Create post data
            '
            '
            ' Common format (FC2ブログ)
            '
            strService = pclsBlogInf.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.Service)
            If (strService = "FC2") OrElse (strService = "DTI") Then
                arr1(0) = "title" : arr1(1) = strTitle
                arr1(2) = "description" : arr1(3) = strKiji
                arr1(4) = "mt_allow_comments" : arr1(5) = ""
                arr1(6) = "mt_allow_pings" : arr1(7) = "0"
                arr1(8) = "mt_convert_breaks" : arr1(9) = "0"
                strRtn = "<?xml version=""1.0"" encoding=""{0}""?>" & _
                    "<methodCall>" & _
                    "<methodName>{1}</methodName>" & _
                    "<params>" & _
                    "<param>" & _
                    "<value>{2}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{3}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{4}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value><struct>" & _
                    "<member><name>{5}</name><value>{6}</value></member>" & _
                    "<member><name>{7}</name><value>{8}</value></member>" & _
                    "<member><name>{9}</name><value>{10}</value></member>" & _
                    "<member><name>{11}</name><value>{12}</value></member>" & _
                    "<member><name>{13}</name><value>{14}</value></member>" & _
                    "</struct></value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value><boolean>{15}</boolean></value>" & _
                    "</param>" & _
                    "</params>" & _
                    "</methodCall>"
                ' Placeholder order is {0} encoding, {1} method name, {2} to {4} blog ID, login ID
                ' and password, then name/value pairs, and last the boolean. The boolean is filled
                ' from e6_NumberOfPosts, so for write lines that column must be 0 or 1. Title and
                ' body arrive escaped from KijiToukou; the account values are escaped here.
                strRtn = String.Format(strRtn, _
                            useApiInf.e7_EncodingType, _
                            useApiInf.e4_MethodName, _
                            ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.blogID)), _
                            ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.LoginID)), _
                            ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.LoginPass)), _
                            arr1(0), arr1(1), _
                            arr1(2), arr1(3), _
                            arr1(4), arr1(5), _
                            arr1(6), arr1(7), _
                            arr1(8), arr1(9), _
                            useApiInf.e6_NumberOfPosts)

            ElseIf strService = "seesaa" Then
                '
                ' seesaa ブログ
                '
                arr2(0) = "title" : arr2(1) = strTitle
                arr2(2) = "description" : arr2(3) = strKiji
                ' dateCreated is whatever strDate holds. KijiToukou passes the article date as an
                ' XML-RPC dateTime.iso8601 value.
                arr2(4) = "dateCreated" : arr2(5) = strDate
                ' Same parameter layout as the FC2/DTI body, but with three struct members, so the
                ' boolean moves to placeholder {11}.
                strRtn = "<?xml version=""1.0"" encoding=""{0}""?>" & _
                    "<methodCall>" & _
                    "<methodName>{1}</methodName>" & _
                    "<params>" & _
                    "<param>" & _
                    "<value>{2}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{3}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{4}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value><struct>" & _
                    "<member><name>{5}</name><value>{6}</value></member>" & _
                    "<member><name>{7}</name><value>{8}</value></member>" & _
                    "<member><name>{9}</name><value>{10}</value></member>" & _
                    "</struct></value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value><boolean>{11}</boolean></value>" & _
                    "</param>" & _
                    "</params>" & _
                    "</methodCall>"
                strRtn = String.Format(strRtn, _
                            useApiInf.e7_EncodingType, _
                            useApiInf.e4_MethodName, _
                            ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.blogID)), _
                            ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.LoginID)), _
                            ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.LoginPass)), _
                            arr2(0), arr2(1), _
                            arr2(2), arr2(3), _
                            arr2(4), arr2(5), _
                            useApiInf.e6_NumberOfPosts)
            ElseIf strService = "livedoor" Then
                '
                ' livedoor ブログ
                '
                strRtn = "<?xml version=""1.0"" encoding=""UTF-8"" ?><entry xmlns=""http://purl.org/atom/ns#"" xmlns:dc=""http://purl.org/dc/elements/1.1/""><title type=""text/html"" mode=""escaped"">" & _
                            strTitle & "</title><content type=""application/xhtml+xml"" mode=""escaped"">" & _
                            strKiji & "</content></entry>"
            ElseIf strService = "WordPress" Then
                '
                ' WordPress ブログ
                '
                arr3(0) = "title" : arr3(1) = strTitle
                arr3(2) = "description" : arr3(3) = strKiji
                arr3(4) = "dateCreated" : arr3(5) = strDate

                ' Identical template to the seesaa branch; only the service name selects it.
                strRtn = "<?xml version=""1.0"" encoding=""{0}""?>" & _
                    "<methodCall>" & _
                    "<methodName>{1}</methodName>" & _
                    "<params>" & _
                    "<param>" & _
                    "<value>{2}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{3}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{4}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value><struct>" & _
                    "<member><name>{5}</name><value>{6}</value></member>" & _
                    "<member><name>{7}</name><value>{8}</value></member>" & _
                    "<member><name>{9}</name><value>{10}</value></member>" & _
                    "</struct></value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value><boolean>{11}</boolean></value>" & _
                    "</param>" & _
                    "</params>" & _
                    "</methodCall>"
                strRtn = String.Format(strRtn, _
                            useApiInf.e7_EncodingType, _
                            useApiInf.e4_MethodName, _
                            ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.blogID)), _
                            ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.LoginID)), _
                            ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.LoginPass)), _
                            arr3(0), arr3(1), _
                            arr3(2), arr3(3), _
                            arr3(4), arr3(5), _
                            useApiInf.e6_NumberOfPosts)
            ElseIf strService = "MovableType" Then
                '
                ' MovableType ブログ
                '
                arr4(0) = "title" : arr4(1) = strTitle
                arr4(2) = "description" : arr4(3) = strKiji
                arr4(4) = "dateCreated" : arr4(5) = strDate
                ' Identical template to the seesaa branch; only the service name selects it.
                strRtn = "<?xml version=""1.0"" encoding=""{0}""?>" & _
                    "<methodCall>" & _
                    "<methodName>{1}</methodName>" & _
                    "<params>" & _
                    "<param>" & _
                    "<value>{2}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{3}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value>{4}</value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value><struct>" & _
                    "<member><name>{5}</name><value>{6}</value></member>" & _
                    "<member><name>{7}</name><value>{8}</value></member>" & _
                    "<member><name>{9}</name><value>{10}</value></member>" & _
                    "</struct></value>" & _
                    "</param>" & _
                    "<param>" & _
                    "<value><boolean>{11}</boolean></value>" & _
                    "</param>" & _
                    "</params>" & _
                    "</methodCall>"
                strRtn = String.Format(strRtn, _
                            useApiInf.e7_EncodingType, _
                            useApiInf.e4_MethodName, _
                            ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.blogID)), _
                            ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.LoginID)), _
                            ConvertEntityTag(pclsBlogInf.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.LoginPass)), _
                            arr4(0), arr4(1), _
                            arr4(2), arr4(3), _
                            arr4(4), arr4(5), _
                            useApiInf.e6_NumberOfPosts)
            End If
        Catch ex As Exception
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                ex.Message.ToString)
            Throw ex
        End Try

        Return strRtn
    End Function

    ' login service
    Private Function LoginService(ByRef useApi As clsBlogAPI.APIINF, _
                                  ByRef clsBlog As clsBlogInf, _
                                  ByVal BlogIndex As Integer) As String
        ' Signs in with a WSSE UsernameToken. A GET to the definition's request URL carries an
        ' X-WSSE header, and the Atom feed that comes back is scanned for the posting link. On
        ' success the link is stored as the blog entry's endpoint, and the header value is
        ' returned for ProcPost to send again. Otherwise "" is returned; an exception while
        ' walking the feed is caught silently.
        Dim strRtn As String = ""
        Dim strURI As String
        Dim strUserName As String
        Dim strPassword As String
        Dim strWsse As String
        Dim strPasswordDigest As String
        Dim shaObj As System.Security.Cryptography.SHA1CryptoServiceProvider
        Dim objStreamReader As StreamReader
        Dim objStream As Stream
        Dim strResult As String
        Dim strNonce As String
        Dim dtNow As Date
        Dim strCreated As String
        Dim rand As System.Security.Cryptography.RNGCryptoServiceProvider
        Dim randByte(0) As Byte
        Dim xd As System.Xml.XmlDocument
        Dim oNodes As System.Collections.IEnumerator, xNd As System.Xml.XmlNode
        Dim xNodes As System.Collections.IEnumerator, xLink As System.Xml.XmlNode
        Dim yNodes As System.Collections.IEnumerator, xA As System.Xml.XmlAttribute
        Dim objWebRequest As System.Net.HttpWebRequest
        Dim CurrentMethod As System.Reflection.MethodBase

        Try
            '
            ' WebServiceに接続し、認証処理を行う
            '
            strURI = useApi.e3_RequestUrl

            strUserName = clsBlog.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.LoginID)
            strPassword = clsBlog.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.LoginPass)

            objWebRequest = CType(WebRequest.Create(strURI), HttpWebRequest)
            objWebRequest.Method = "GET"

            'Create for digest password
            shaObj = New System.Security.Cryptography.SHA1CryptoServiceProvider
            dtNow = DateTime.UtcNow
            ' Created is UTC with a literal Z. The same string goes into both the hashed text and
            ' the header.
            strCreated = dtNow.ToString("yyyy-MM-ddTHH:mm:ssZ")
            rand = New System.Security.Cryptography.RNGCryptoServiceProvider
            strNonce = ""
            ' Builds a 20-character nonce from one random byte per character, each reduced Mod 9
            ' to a digit from 0 to 8.
            For i As Integer = 0 To 19
                rand.GetBytes(randByte)
                strNonce &= CStr(randByte(0) Mod 9)
            Next
            ' PasswordDigest is the Base64 form of the SHA-1 hash of nonce, Created and password,
            ' joined in that order and encoded as UTF-8. The 20-byte hash becomes 28 Base64
            ' characters.
            strPasswordDigest = System.Convert.ToBase64String( _
                            shaObj.ComputeHash( _
                                System.Text.Encoding.UTF8.GetBytes( _
                                    strNonce & strCreated & strPassword)))
            ' The Nonce field carries the Base64 form of the same 20 ASCII digits, also 28
            ' characters. With it and Created, the server can rebuild the digest from its stored
            ' password.
            strWsse = "UsernameToken Username=""" & strUserName & """, " & _
                      "PasswordDigest=""" & _
                            strPasswordDigest & _
                      """, Nonce=""" & _
                            System.Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(strNonce)) & _
                      """, Created=""" & _
                            strCreated & _
                      """"

            ' set value to wsse
            objWebRequest.Headers.Add("X-WSSE", strWsse)
            objStream = objWebRequest.GetResponse.GetResponseStream
            objStreamReader = New StreamReader(objStream, System.Text.Encoding.GetEncoding("UTF-8"))
            strResult = objStreamReader.ReadToEnd()
            objStreamReader.Close()

            xd = New System.Xml.XmlDocument()
            ' With no resolver, LoadXml does not fetch external DTDs or entities that the reply
            ' refers to.
            xd.XmlResolver = Nothing
            xd.LoadXml(strResult)
            ' Only top-level nodes are checked for an element named feed, and only its direct link
            ' children are examined.
            oNodes = xd.ChildNodes().GetEnumerator()
            Try
                While (oNodes.MoveNext())
                    xNd = CType(oNodes.Current(), System.Xml.XmlNode)
                    '
                    ' xmlから、信頼性タグを抽出する
                    '
                    If xNd.Name = "feed" Then
                        xNodes = xNd.ChildNodes().GetEnumerator()
                        While (xNodes.MoveNext())
                            xLink = CType(xNodes.Current(), System.Xml.XmlNode)
                            If xLink.Name = "link" Then
                                yNodes = xLink.Attributes.GetEnumerator
                                While (yNodes.MoveNext())
                                    xA = CType(yNodes.Current(), System.Xml.XmlAttribute)
                                    ' A rel value containing "post" anywhere selects the link. Its
                                    ' href becomes this entry's endpoint in memory, and Exit Try
                                    ' skips the failure message below.
                                    If xA.LocalName = "rel" AndAlso xA.InnerText.IndexOf("post") >= 0 Then
                                        ' エンドポイントから投稿時のURLを設定する
                                        clsBlog.SetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.endpoint, xLink.Attributes.ItemOf("href").InnerText)
                                        ' Return variable
                                        strRtn = strWsse
                                        Exit Try
                                    End If
                                End While
                            End If
                        End While
                    End If
                End While
                ' Reached only when no matching link was found, so strRtn is still "".
                CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
                m_clsErrorMan.LastErrorMsg = "エンドポイントの取得に失敗しました。"
                m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                    CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                    CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                    m_clsErrorMan.LastErrorMsg)
            Catch ex As Exception
            End Try

        Catch ex2 As Exception
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            ' Network errors, HTTP error statuses raised by GetResponse, and XML parse failures
            ' land here. The message is set and logged but not rethrown, so ProcPost receives ""
            ' and returns False.
            m_clsErrorMan.LastErrorMsg = ex2.Message & " ：認証処理に失敗しました。"
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                m_clsErrorMan.LastErrorMsg)
        End Try

        Return strRtn
    End Function

    ' post blog
    Private Function ProcPost(ByRef clsBlog As clsBlogInf, _
                            ByRef useApiInf As APIINF, _
                            ByVal strPostData As String, _
                            ByVal BlogIndex As Integer) As Boolean
        ' Sends strPostData to the blog entry's endpoint and judges the reply. Returns True only
        ' when the reply parses as XML, contains methodResponse/params for non-atom methods, and
        ' has no struct member named content anywhere.
        Dim bRtn As Boolean = False
        Dim xd As System.Xml.XmlDocument, xnd As System.Xml.XmlNode, prmNd As System.Xml.XmlNode
        Dim byteData() As Byte
        Dim stm As Stream
        Dim objRequest As System.Net.HttpWebRequest
        Dim objResponse As System.Net.HttpWebResponse
        Dim strReturn As String
        Dim strEndpoint As String
        Dim strwsse As String
        Dim resStream As Stream
        Dim CurrentMethod As System.Reflection.MethodBase

        ' Every exception, including the one rethrown from the response block, ends in the outer
        ' Catch, which logs it and sets LastErrorMsg. Callers then get False.
        Try
            ' "atom" methods sign in first: LoginService stores the posting link it finds as the
            ' endpoint read below.
            If useApiInf.e4_MethodName = "atom" Then
                strwsse = LoginService(useApiInf, clsBlog, BlogIndex)
                If (strwsse = "") Then
                    Return bRtn
                End If
            End If
            ' For non-atom methods the endpoint is whatever the blog CSV supplied. An empty or
            ' malformed value makes WebRequest.Create throw.
            strEndpoint = clsBlog.GetBlogItem(BlogIndex, clsBlogAPI.ENUM_BLOGINF.endpoint)
            ' create request object
            objRequest = CType(WebRequest.Create(strEndpoint), HttpWebRequest)
            objRequest.Method = "POST"
            If useApiInf.e4_MethodName = "atom" Then
                objRequest.ContentType = "application/x.atom+xml"
                ' Atom bodies are always encoded as UTF-8, which matches the fixed declaration in
                ' the livedoor body.
                byteData = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(strPostData)
                objRequest.Headers.Add("X-WSSE", strwsse)
            Else
                ' Non-atom bodies use e7_EncodingType, the name CreatePostData wrote into the XML
                ' declaration. An encoding name unknown to .NET makes GetEncoding throw.
                byteData = System.Text.Encoding.GetEncoding(useApiInf.e7_EncodingType).GetBytes(strPostData)
                objRequest.ContentType = "text/xml"
            End If
            ' ContentLength counts bytes, not characters. Example: a UTF-8 body of 10 ASCII
            ' characters and 2 kana is 10 + 2 times 3 = 16 bytes.
            objRequest.ContentLength = byteData.Length

            '
            ' set post data
            '
            stm = objRequest.GetRequestStream()
            ' The whole body is written and the stream closed before GetResponse is called.
            stm.Write(byteData, 0, byteData.Length)
            stm.Close()

            '
            ' process response data
            '
            objResponse = Nothing
            xd = New System.Xml.XmlDocument
            xd.XmlResolver = Nothing
            Try
                ' Finally closes the response whether or not Load succeeds.
                objResponse = CType(objRequest.GetResponse, HttpWebResponse)
                resStream = objResponse.GetResponseStream

                xd.Load(resStream)

            Catch ex As Exception
                Throw ex

            Finally
                If Not objResponse Is Nothing Then
                    objResponse.Close()
                End If
            End Try

            ' InnerText joins all the text in the reply, and the check below uses it as the
            ' failure detail.
            strReturn = xd.InnerText

            ' A successful XML-RPC reply has /methodResponse/params. A fault reply or any other
            ' document lacks it and is reported as a failure, together with all of the reply's
            ' text. An Atom post is answered with an entry, which has no params.
            xnd = xd.SelectSingleNode("/methodResponse/params")
            If xnd Is Nothing AndAlso useApiInf.e4_MethodName <> "atom" Then
                CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
                m_clsErrorMan.LastErrorMsg = "投稿処理に失敗しました。" & vbCrLf & strReturn
                m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                    CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                    CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                    m_clsErrorMan.LastErrorMsg)
                Exit Try
            End If

            ' Any struct member named content, at any depth, counts as a failure, and its value
            ' with an hr element appended becomes LastErrorMsg. A member without a name child
            ' makes InnerText throw on Nothing.
            For Each prmNd In xd.SelectNodes("//member")
                If prmNd.SelectSingleNode("name").InnerText = "content" Then
                    CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
                    m_clsErrorMan.LastErrorMsg = prmNd.SelectSingleNode("value").InnerText & "<hr />"
                    m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                        CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                        CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                        m_clsErrorMan.LastErrorMsg)
                    Exit Try
                End If
            Next

            ' Reached only when neither check above left through Exit Try.
            bRtn = True

        Catch ex2 As Exception
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod()
            m_clsErrorMan.LastErrorMsg = "投稿処理に失敗しました。" & vbCrLf & ex2.Message
            m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString & " " & _
                CurrentMethod.DeclaringType.FullName.ToString.PadRight(10) & "-" & _
                CurrentMethod.Name.ToString.PadRight(20) & ": " & _
                m_clsErrorMan.LastErrorMsg)
        End Try

        Return bRtn

    End Function
End Class
