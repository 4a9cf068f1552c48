' Holds the articles of one category folder as four parallel lists (body, title, date and file
' path), where position i in every list is the same article. ReadKijiInf sorts the folder's .txt
' files newest first by last write time and parses each one with AnalysisKijiInf; ReadKijiInf_File
' does the same for one named file. Add and RemoveAt change all four lists together, and SetItem
' rewrites three of them at matching positions, so the positions stay aligned. InitProc should run
' right after construction to set the error log path.
Option Explicit On

Imports System.IO

Public Class clsKijiInf

    Public Const KEYNO_MAX As Integer = 10000

    Public Const CHECK_KIJIFILE_START As String = "KIJIINF_START"
    Public Const CHECK_KIJIFILE_END As String = "KIJIINF_END"
    Public Const ENCRYPTION_KEY As String = "KIJI_KEY"


    Public Const KIJINO As String = "●記事番号-"

    ''' <summary>
    ''' These Integer values 0 to 3 are what GetItem takes as ItemIndex, and what
    ''' clsKijiApi.GetKijiItem passes on as itemindex.
    ''' </summary>
    Public Enum ENUM_KIJIINF As Integer
        Kiji = 0
        KijiTitle
        KijiDate
        KijiFileName
    End Enum


    ''' <summary>
    ''' Category folder path given to the last load; returned by KijiFileName.
    ''' </summary>
    Private m_strFolderName As String

    Private m_clsErrorMan As clsErrorMan
    Private m_clsFileMan As clsFileMan

    ''' <summary>
    ''' m_aryKijiInf holds the body text, and its Count is the article count used by ItemCount,
    ''' GetItem and RemoveAt for range checks.
    ''' </summary>
    Private m_aryKijiInf As ArrayList
    Private m_aryKijiDate As ArrayList
    Private m_aryKijiFileName As ArrayList
    Private m_aryKijiTitle As ArrayList

    Private m_strErrorLogFile As String 'エラー情報
    Private m_clsEncryption As clsEncryption

    Sub New()

        m_strErrorLogFile = ""
        m_strFolderName = ""

        m_clsErrorMan = New clsErrorMan
        m_clsFileMan = New clsFileMan

        m_clsEncryption = New clsEncryption

        m_aryKijiInf = New ArrayList()
        m_aryKijiTitle = New ArrayList()
        m_aryKijiFileName = New ArrayList()
        m_aryKijiDate = New ArrayList()
    End Sub

    ''' <summary>
    ''' Call this before loading so failures reach the intended log file.
    ''' </summary>
    Public Sub InitProc(ByVal strErrorLogFile As String)

        m_strErrorLogFile = strErrorLogFile

    End Sub

    Public ReadOnly Property ErrInf() As clsErrorMan
        Get
            Return m_clsErrorMan
        End Get
    End Property

    Public ReadOnly Property KijiFileName() As String
        Get
            Return m_strFolderName
        End Get
    End Property

    ''' <summary>
    ''' 記事情報の呼び出し
    ''' </summary>
    Public Function ReadKijiInf(ByVal strKijiCategory As String) As Boolean

        Dim fRc As Boolean = False
        Try
            Dim objFileMan As clsFileMan
            objFileMan = m_clsFileMan

            ' The four lists are cleared together so that a reload never mixes old and new
            ' positions. An exception later on leaves them partly filled, then it is logged and
            ' rethrown.
            m_aryKijiInf.Clear()
            m_aryKijiDate.Clear()
            m_aryKijiFileName.Clear()
            m_aryKijiTitle.Clear()

            m_strFolderName = strKijiCategory

            '記事のフォルダ(アカウント)
            Dim strFileName As String = ""
            Dim intFileCount As Integer = 0
            ' This first pass only counts the files, so the arrays below can be sized.
            For Each strFileName In System.IO.Directory.GetFiles(strKijiCategory, "*.txt")
                intFileCount = intFileCount + 1
            Next

            ' New String(n) {} has upper bound n, so it has n + 1 slots; only 0 to n - 1 are
            ' filled.
            Dim pstrFiles() As String = New String(intFileCount) {} 'ファイル数分
            Dim pstrDate() As String = New String(intFileCount) {} 'ファイル数分

            Dim pstrDescFiles() As String = New String(intFileCount) {} 'ファイル数分
            Dim pstrDescDate() As String = New String(intFileCount) {} 'ファイル数分
            Dim pstrDescFiles_temp() As String = New String(intFileCount) {} 'ファイル数分
            Dim pstrDescDate_temp() As String = New String(intFileCount) {} 'ファイル数分

            intFileCount = 0
            For Each strFileName In System.IO.Directory.GetFiles(strKijiCategory, "*.txt")
                pstrFiles(intFileCount) = strFileName
                Dim fileTime As DateTime = System.IO.File.GetLastWriteTime(strFileName) '更新日時を取得
                ' The stamp is fixed-width digits with the year first, so string comparison orders
                ' stamps the same way as times; the sort relies on this.
                pstrDate(intFileCount) = fileTime.ToLocalTime.ToString("yyyyMMddHHmmss")

                intFileCount = intFileCount + 1

            Next

            Dim ii As Integer = 0
            Dim jj As Integer = 0
            Dim kk As Integer = 0

            Dim strStock1 As String = ""
            Dim strStock2 As String = ""

            ' Builds pstrDescFiles in descending stamp order. For file ii, the prefix is scanned
            ' for the first entry with an older stamp.
            For ii = 0 To intFileCount - 1

                ' pstrDate(ii) still holds file ii's own stamp, because earlier passes rewrite
                ' only entries 0 to ii - 1.
                strStock1 = pstrDate(ii)
                '降順にソート
                For jj = 0 To intFileCount - 1
                    ' Entries 0 to ii - 1 of pstrDate mirror the sorted stamps in pstrDescDate, so
                    ' jj walks the sorted prefix from newest to oldest.
                    strStock2 = pstrDate(jj)
                    ' Because the test is strictly greater-than, a file whose stamp equals one
                    ' already placed goes after it. Example: files A, B and C with stamps ordering
                    ' 1, 3, 2. Pass 0 puts A first. Pass 1 finds 3 > 1 at jj 0 and gives B, A.
                    ' Pass 2 passes B (2 is not > 3), finds 2 > 1 at jj 1 and gives B, C, A.
                    If strStock1 > strStock2 Then
                        ' Snapshots are taken before slot jj is overwritten, so the loop below can
                        ' move each older entry down one place. The date snapshot comes from
                        ' pstrDate, whose prefix equals pstrDescDate.
                        pstrDescFiles.CopyTo(pstrDescFiles_temp, 0)
                        pstrDate.CopyTo(pstrDescDate_temp, 0)
                        pstrDescFiles(jj) = pstrFiles(ii)
                        pstrDescDate(jj) = pstrDate(ii)
                        For kk = jj + 1 To ii '挿入処理
                            pstrDescFiles(kk) = pstrDescFiles_temp(kk - 1)
                            pstrDescDate(kk) = pstrDescDate_temp(kk - 1)
                        Next
                        ' Copies the new order back into pstrDate, so the next pass compares
                        ' against it.
                        For kk = 0 To ii '日付の入れ替え処理
                            pstrDate(kk) = pstrDescDate(kk)
                        Next

                        Exit For

                    ElseIf jj = intFileCount - 1 Or ii = jj Then

                        pstrDescFiles(ii) = pstrFiles(jj)
                        pstrDescDate(ii) = pstrDate(jj)
                        Exit For

                    End If
                Next

            Next

            ' Article 0 is therefore the most recently written file that parsed.
            For ii = 0 To intFileCount - 1

                Dim ary As ArrayList = New ArrayList()
                objFileMan.ReadFIle(pstrDescFiles(ii), ary)
                ' The file name is kept only for a file that gave an article, so that position i in
                ' the four lists stays the same article.
                If AnalysisKijiInf(ary, m_aryKijiInf, m_aryKijiTitle, m_aryKijiDate) Then m_aryKijiFileName.Add(pstrDescFiles(ii))

            Next

            objFileMan = Nothing

            fRc = True

        Catch ex As Exception

            Dim objReflection As System.Reflection.MethodBase = _
                                     System.Reflection.MethodBase.GetCurrentMethod()

            Call m_clsFileMan.WriteFile(m_strErrorLogFile, _
                               Now.ToString() & " " & _
                               objReflection.DeclaringType.FullName.ToString.PadRight(10) & "-" & objReflection.Name.ToString.PadRight(20) & ": " & _
                               ex.Message.ToString())

            Throw ex
        End Try

        Return fRc


    End Function

    ''' <summary>
    ''' 記事情報の呼び出し
    ''' </summary>
    Public Function ReadKijiInf_File(ByVal strKijiCategory As String, ByVal pstrFileName As String) As Boolean

        Dim fRc As Boolean = False
        Try

            Dim objFileMan As clsFileMan
            objFileMan = m_clsFileMan

            m_aryKijiInf.Clear()
            m_aryKijiDate.Clear()
            m_aryKijiFileName.Clear()
            m_aryKijiTitle.Clear()

            m_strFolderName = strKijiCategory

            '記事のフォルダ(アカウント)
            Dim strFileName As String = ""

            For Each strFileName In System.IO.Directory.GetFiles(strKijiCategory, "*.txt")
                ' pstrFileName must equal the full path exactly as GetFiles returns it. With no
                ' match the lists stay empty, and the result is still True.
                If strFileName = pstrFileName Then

                    Dim ary As ArrayList = New ArrayList()
                    objFileMan.ReadFIle(strFileName, ary)
                    ' As in ReadKijiInf, the file name is kept only for a file that gave an article.
                    If AnalysisKijiInf(ary, m_aryKijiInf, m_aryKijiTitle, m_aryKijiDate) Then m_aryKijiFileName.Add(strFileName)

                End If
            Next

            objFileMan = Nothing

            fRc = True

        Catch ex As Exception
            Dim objReflection As System.Reflection.MethodBase = _
                                     System.Reflection.MethodBase.GetCurrentMethod()

            Call m_clsFileMan.WriteFile(m_strErrorLogFile, _
                               Now.ToString() & " " & _
                               objReflection.DeclaringType.FullName.ToString.PadRight(10) & "-" & objReflection.Name.ToString.PadRight(20) & ": " & _
                               ex.Message.ToString())

            Throw ex
        End Try

        Return fRc


    End Function

    ''' <summary>
    ''' 記事の追加情報を取得する
    ''' </summary>
    ''' <param name="aryIn">記事の蓄積</param>
    ''' <param name="aryKiji">記事の本文</param>
    ''' <param name="aryTitle">記事のタイトル</param>
    ''' <param name="aryDate">記事の更新日時</param>
    Private Function AnalysisKijiInf(ByRef aryIn As ArrayList, ByRef aryKiji As ArrayList, ByRef aryTitle As ArrayList, ByRef aryDate As ArrayList) As Boolean
        Try

            ' A file with fewer than two lines adds nothing to the title, date or body lists.
            If aryIn.Count < 2 Then

                Return False

            End If

            aryTitle.Add(aryIn(0)) 'タイトル
            aryDate.Add(aryIn(1)) '日付

            Dim strKiji As String = ""

            For ii As Integer = 2 To aryIn.Count - 1
                strKiji = strKiji & aryIn(ii).ToString() & vbCrLf
            Next
            aryKiji.Add(strKiji) '記事本文

        Catch ex As Exception
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Valid article indexes run from 0 to ItemCount - 1.
    ''' </summary>
    Public ReadOnly Property ItemCount() As Integer
        Get
            Try

                Return m_aryKijiInf.Count()

            Catch ex As Exception

                Dim objReflection As System.Reflection.MethodBase = _
                                     System.Reflection.MethodBase.GetCurrentMethod()

                Call m_clsFileMan.WriteFile(m_strErrorLogFile, _
                                   Now.ToString() & " " & _
                                   objReflection.DeclaringType.FullName.ToString.PadRight(10) & "-" & objReflection.Name.ToString.PadRight(20) & ": " & _
                                   ex.Message.ToString())

                Throw ex
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Default property, indexed as obj(index, item). An index out of range, or an ItemIndex
    ''' outside ENUM_KIJIINF, returns an empty string.
    ''' </summary>
    Default Public ReadOnly Property GetItem(ByVal index As Integer, ByVal ItemIndex As Integer) As String
        Get
            Dim strRc As String = ""

            Try
                ' Checking only the body list is enough, because all four lists grow and shrink
                ' together.
                If (index >= 0) AndAlso (m_aryKijiInf.Count() > index) Then
                    Select Case ItemIndex
                        Case ENUM_KIJIINF.KijiFileName
                            strRc = m_aryKijiFileName(index).ToString()
                        Case ENUM_KIJIINF.Kiji
                            strRc = m_aryKijiInf(index).ToString()
                        Case ENUM_KIJIINF.KijiTitle
                            strRc = m_aryKijiTitle(index).ToString()
                        Case ENUM_KIJIINF.KijiDate
                            strRc = m_aryKijiDate(index).ToString()
                    End Select
                End If

            Catch ex As Exception

                Dim objReflection As System.Reflection.MethodBase = _
                                     System.Reflection.MethodBase.GetCurrentMethod()

                Call m_clsFileMan.WriteFile(m_strErrorLogFile, _
                                   Now.ToString() & " " & _
                                   objReflection.DeclaringType.FullName.ToString.PadRight(10) & "-" & objReflection.Name.ToString.PadRight(20) & ": " & _
                                   ex.Message.ToString())

                Throw ex
            End Try

            Return strRc
        End Get
    End Property

    ''' <summary>
    ''' Matching is by full file path, and the loop does not stop at the first match, so every entry
    ''' with that path is updated. An unknown path changes nothing, and the position is not
    ''' re-sorted by the new date.
    ''' </summary>
    Public Sub SetItem(ByVal strKijiFileName As String, ByVal val As String, ByVal Title As String, ByVal kijiDate As String)
        Try

            For ii As Integer = 0 To m_aryKijiFileName.Count - 1

                If m_aryKijiFileName(ii).ToString() = strKijiFileName Then
                    m_aryKijiInf(ii) = val '記事本文
                    m_aryKijiTitle(ii) = Title 'タイトル
                    m_aryKijiDate(ii) = kijiDate 'datetime
                End If
            Next

        Catch ex As Exception

            Dim objReflection As System.Reflection.MethodBase = _
                                 System.Reflection.MethodBase.GetCurrentMethod()

            Call m_clsFileMan.WriteFile(m_strErrorLogFile, _
                               Now.ToString() & " " & _
                               objReflection.DeclaringType.FullName.ToString.PadRight(10) & "-" & objReflection.Name.ToString.PadRight(20) & ": " & _
                               ex.Message.ToString())

            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Adds to the end of all four lists, after the newest-first entries from the last load, and
    ''' returns the new count. With 3 articles it returns 4, and the new article is at index 3.
    ''' </summary>
    Public Function Add(ByVal KijiFileName As String, ByVal val As String, ByVal title As String, ByVal kijiDate As String) As Integer
        Dim fRc As Integer = 0
        Try

            m_aryKijiFileName.Add(KijiFileName)
            m_aryKijiInf.Add(val)
            m_aryKijiTitle.Add(title)
            m_aryKijiDate.Add(kijiDate)
            fRc = m_aryKijiInf.Count

        Catch ex As Exception

            Dim objReflection As System.Reflection.MethodBase = _
                                 System.Reflection.MethodBase.GetCurrentMethod()

            Call m_clsFileMan.WriteFile(m_strErrorLogFile, _
                               Now.ToString() & " " & _
                               objReflection.DeclaringType.FullName.ToString.PadRight(10) & "-" & objReflection.Name.ToString.PadRight(20) & ": " & _
                               ex.Message.ToString())

            Throw ex
        End Try

        Add = fRc
    End Function

    ''' <summary>
    ''' Later articles move down one index; an out-of-range KijiIndex is ignored.
    ''' </summary>
    Public Sub RemoveAt(ByVal KijiIndex As Integer)
        Try
            If (KijiIndex >= 0) AndAlso (m_aryKijiInf.Count() > KijiIndex) Then
                m_aryKijiFileName.RemoveAt(KijiIndex)
                m_aryKijiInf.RemoveAt(KijiIndex)
                m_aryKijiTitle.RemoveAt(KijiIndex)
                m_aryKijiDate.RemoveAt(KijiIndex)
            End If

        Catch ex As Exception

            Dim objReflection As System.Reflection.MethodBase = _
                                 System.Reflection.MethodBase.GetCurrentMethod()

            Call m_clsFileMan.WriteFile(m_strErrorLogFile, _
                               Now.ToString() & " " & _
                               objReflection.DeclaringType.FullName.ToString.PadRight(10) & "-" & objReflection.Name.ToString.PadRight(20) & ": " & _
                               ex.Message.ToString())

            Throw ex
        End Try
    End Sub


End Class
