''' <summary>
''' Wraps file and folder operations on My.Computer.FileSystem and System.IO, and keeps in memory
''' the lines of the text file read last. ReadFIle fills a list that the caller supplies, then
''' points the class's list at it, so GetLength and ReadRecord see an empty list until a read
''' succeeds. WriteFile appends one line per call. When the target path equals the one given to
''' SetErrorLogFilePath, WriteFile first deletes a file over 1,000,000 bytes, so that path must be
''' set before writes for the log to roll over. Most methods rethrow exceptions, while ReadFIle
''' reports failure by returning False.
''' </summary>
Public Class clsFileMan

#Region "フィールド"

    ''' <summary>
    ''' Refers to the same list object passed to the last successful ReadFIle call, so later changes
    ''' the caller makes to that list also show up through ReadRecord and GetLength.
    ''' </summary>
    Private m_aryFileData As New ArrayList          'ファイルデータ
    ''' <summary>
    ''' Stays empty until SetErrorLogFilePath is called. WriteFile compares it to its path by exact
    ''' string equality, so a differently written path to the same file does not get the size check.
    ''' </summary>
    Private m_ErrorLogFilePath As String = ""     'エラーログファイルパス

#End Region

#Region "パブリックメソッド"

    'データ件数取得
    Public Function GetLength() As Integer
        Return m_aryFileData.Count
    End Function

    'ファイル削除
    Public Function FileDelete(ByVal strPath As String) As Boolean
        'ファイルを削除する
        System.IO.File.Delete(strPath)
        ' Returns True whenever it returns at all, because a failed delete surfaces as an
        ' exception from File.Delete rather than as False.
        Return True
    End Function

    'エラーログファイルパス設定
    Public Sub SetErrorLogFilePath(ByVal strPath As String)
        m_ErrorLogFilePath = strPath
    End Sub

    'フォルダの有無をチェックする
    Public Function CheckDir(ByVal strPath As String) As Boolean
        Dim fileMan As Microsoft.VisualBasic.MyServices.FileSystemProxy = My.Computer.FileSystem
        'フォルダの存在を確認
        If fileMan.DirectoryExists(strPath) = False Then
            Return False
        End If
        Return True
    End Function

    'フォルダを作成する
    Public Sub MakeFolder(ByVal strPath As String)
        Try
            'フォルダの存在を確認
            If CheckDir(strPath) = True Then Exit Sub
            My.Computer.FileSystem.CreateDirectory(strPath)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    '指定ファイルのファイル数を取得
    Public Function CountFIle(ByVal strDir As String, ByVal strFIleName As String) As Integer
        Try
            Dim listFiles As String()
            Dim strFilePath As String
            Dim FileCt As Integer = 0

            '対象ディレクトリのCSVファイルを取得
            listFiles = System.IO.Directory.GetFiles(strDir, strFIleName & "*.csv")

            For Each strFilePath In listFiles
                FileCt = FileCt + 1
            Next

            ' Equals listFiles.Length, and is 0 when no file matches.
            Return FileCt

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    'ファイルの有無をチェックする
    Public Function CheckFile(ByVal strPath As String) As Boolean
        Dim fileMan As Microsoft.VisualBasic.MyServices.FileSystemProxy = My.Computer.FileSystem
        'ファイルの存在を確認
        If fileMan.FileExists(strPath) = False Then
            Return False
        End If
        fileMan = Nothing
        Return True
    End Function

    'ファイルを作成する
    Public Sub MakeFile(ByVal strPath As String)
        'ファイルの存在を確認
        Try
            ' An existing file is left untouched, so its contents are kept.
            If CheckFile(strPath) = True Then Exit Sub
            ' Opening in append mode creates an empty file, and closing it at once releases the
            ' handle.
            Dim writer As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(strPath, True, System.Text.Encoding.Default)
            writer.Close()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

#Region "CSV操作"

    '指定ファイルをコピーする
    Public Sub CopyFile(ByVal strSourceFilePath As String, ByVal strDestinationFilePath As String)
        Try
            Dim fileMan As Microsoft.VisualBasic.MyServices.FileSystemProxy = My.Computer.FileSystem
            'ファイルの存在を確認
            If CheckFile(strSourceFilePath) = False Then Exit Sub
            fileMan.CopyFile(strSourceFilePath, strDestinationFilePath, True)
            fileMan = Nothing

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    '指定ファイルを削除する
    Public Sub DeleteFile(ByVal strFilePath As String)
        Try
            Dim fileMan As Microsoft.VisualBasic.MyServices.FileSystemProxy = My.Computer.FileSystem
            'ファイルの存在を確認
            If CheckFile(strFilePath) = False Then Exit Sub
            fileMan.DeleteFile(strFilePath)
            fileMan = Nothing

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    'ファイル読込
    Public Function ReadFIle(ByVal strPath As String, _
                             ByRef aryFileData As ArrayList) As Boolean

        Dim blnRet As Boolean = False
        Try
            Dim reader As System.IO.StreamReader     'ファイルを読み込むためのStreamReader

            Dim strLine As String

            ' Uses the same Encoding.Default that WriteFile and MakeFile write with, so text
            ' written by this class reads back the same way.
            reader = My.Computer.FileSystem.OpenTextFileReader(strPath, System.Text.Encoding.Default)

            While reader.EndOfStream = False
                strLine = reader.ReadLine()
                ' Lines are added after whatever the caller's list already holds, so passing a
                ' non-empty list mixes old and new lines.
                aryFileData.Add(strLine)
            End While

            reader.Close()
            ' ReadRecord and GetLength read the list that was last filled.
            m_aryFileData = aryFileData

            blnRet = True

            Return blnRet

        Catch ex As Exception
            ' On any failure, such as a missing file, m_aryFileData keeps its previous list,
            ' though lines read before the failure may already be in aryFileData.
            Return blnRet
        End Try

    End Function

    'データ取得
    Public Function ReadRecord(ByVal index As Integer) As String
        ' An index at or past the end returns "" instead of throwing, while a negative index still
        ' reaches Item and throws.
        If index < m_aryFileData.Count Then
            Return m_aryFileData.Item(index).ToString
        Else
            Return ""
        End If
    End Function

    'ファイル書き込み
    Public Function WriteFile(ByVal strFilePath As String, _
                              ByVal strText As String) As Boolean

        Dim blnRet As Boolean = False
        Dim writer As System.IO.StreamWriter ' StreamWriterを書き込む
        ' When the path is the error log and its size is over 1,000,000 bytes, the whole file is
        ' deleted before the append, so the log restarts with only this line.
        Try


            'エラーログの場合
            If strFilePath = m_ErrorLogFilePath Then
                'ログファイルのサイズを確認する
                If GetFileSize(strFilePath) > 1000000 Then
                    'ファイルのサイズが一定以上なら古い情報を消す
                    DeleteFile(strFilePath)
                End If
            End If

            '最後の行の後ろにぴったりつくような形でstrSourceFilePathに付け加えて書く。
            writer = My.Computer.FileSystem.OpenTextFileWriter(strFilePath, True, System.Text.Encoding.Default)

            writer.WriteLine(strText)
            writer.Close()

            blnRet = True

        Catch ex As Exception
            Throw ex

        End Try
        ' Reached only on success because every error is rethrown, so the returned value is always
        ' True.
        Return blnRet
    End Function

    'ファイルサイズの取得
    Private Function GetFileSize(ByVal strFilePath As String) As Long
        Dim size As Long = 0

        Try
            Dim objFileInfo As System.IO.FileInfo
            objFileInfo = New System.IO.FileInfo(strFilePath)
            ' For a missing file Length throws and the empty Catch leaves size at 0, so WriteFile
            ' treats a log that does not exist yet as small.
            size = objFileInfo.Length

        Catch ex As Exception
        Finally

        End Try
        Return size
    End Function

#End Region

End Class
