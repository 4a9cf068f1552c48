' Keeps a 1-based Collection of clsKijiInf objects, one per category subfolder of an article
' folder, and reads or edits them by category and article index. InitProc or one of the three
' ReadKijiInf variants must run first. Each variant builds a new collection and swaps it in only
' after every folder has loaded, so a load that returns False leaves the earlier categories in
' place. The other members check the 1-based category index and pass the call on to the matching
' clsKijiInf.
Option Explicit On
Imports System.IO

Public Class clsKijiApi
    Private m_colApiInf As Collection
    Private m_clsFileMan As clsFileMan
    Private m_clsErrorMan As clsErrorMan
    ''' <summary>
    ''' One clsKijiInf per loaded category, in the order Directory.GetDirectories gave the folders;
    ''' Collection indexes start at 1, so every category index in this class is 1-based.
    ''' </summary>
    Private m_colKijiInf As Collection
    Private m_strErrorLogFile As String 'エラー情報

    Public Structure APIINF

        Public e1_Kiji As String

        ''' <summary>
        ''' A Visual Basic structure cannot declare a parameterless Sub New, so the Integer argument
        ''' only lets e1_Kiji start as an empty string; its value is ignored.
        ''' </summary>
        Public Sub New(ByVal val As Integer)
            e1_Kiji = ""
        End Sub

    End Structure

    ''' <summary>
    ''' クラスの初期化
    ''' </summary>
    ''' <param name="strErrorLogFile">エラーログファイル</param>
    Sub New(ByVal strErrorLogFile As String)

        Try
            m_strErrorLogFile = strErrorLogFile

            m_clsErrorMan = New clsErrorMan
            m_clsFileMan = New clsFileMan
            m_colKijiInf = New Collection
            m_colApiInf = New Collection

        Catch ex As Exception

            Dim objReflection As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            ' Every catch block in both classes writes this layout: the current time, the
            ' declaring type's full name padded to 10 characters, a dash, the method name padded
            ' to 20, a colon and the message. It then rethrows so the caller still sees the
            ' failure.
            Call m_clsFileMan.WriteFile(m_strErrorLogFile, Now.ToString() & " " & _
                               objReflection.DeclaringType.FullName.ToString.PadRight(10) & "-" & objReflection.Name.ToString.PadRight(20) & ": " & _
                               ex.Message.ToString())
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' After a ReadKijiInf variant returns False, LastErrorMsg holds the message copied from the
    ''' clsKijiInf that failed.
    ''' </summary>
    Public ReadOnly Property ErrInf() As clsErrorMan
        Get
            Return m_clsErrorMan
        End Get
    End Property


    ''' <summary>
    ''' Default property, so api(n) works, with n used directly as the 1-based Collection index. The
    ''' result is the folder path that clsKijiInf recorded when it loaded, or an empty string when
    ''' nothing is loaded.
    ''' </summary>
    Default Public ReadOnly Property GetKijiCategoryName(ByVal index As Integer) As String
        Get
            Dim strRc As String = ""

            If (m_colKijiInf Is Nothing = False) AndAlso (m_colKijiInf.Count > 0) Then
                Dim objKiji As clsKijiInf
                objKiji = CType(m_colKijiInf(index), clsKijiInf)
                strRc = objKiji.KijiFileName
            End If

            Return strRc
        End Get
    End Property


    ''' <summary>
    ''' This count can be lower than the number of .txt files in the folder, because files with
    ''' fewer than two lines give no article. It is 0 for FileIndex 0, or for 4 when three
    ''' categories are loaded.
    ''' </summary>
    Public ReadOnly Property GetKijiFileCount(ByVal FileIndex As Integer) As Integer
        Get
            Dim RC As Integer = 0
            If (m_colKijiInf Is Nothing = False) AndAlso (m_colKijiInf.Count > 0) Then

                If (FileIndex > 0) AndAlso (m_colKijiInf.Count >= FileIndex) Then
                    Dim objKiji As clsKijiInf
                    objKiji = CType(m_colKijiInf(FileIndex), clsKijiInf)
                    RC = objKiji.ItemCount()
                End If

            End If
            Return RC
        End Get
    End Property

    ''' <summary>
    ''' FolderIndex is the 1-based category, KijiIndex the 0-based article and itemindex an
    ''' ENUM_KIJIINF value. For example, (1, 0, KijiTitle) gives the title of the newest article in
    ''' the first category.
    ''' </summary>
    Public ReadOnly Property GetKijiItem(ByVal FolderIndex As Integer, ByVal KijiIndex As Integer, ByVal itemindex As Integer) As String
        Get
            Dim strRc As String = ""
            If (m_colKijiInf Is Nothing = False) Then

                If (FolderIndex > 0) And (m_colKijiInf.Count >= FolderIndex) Then
                    Dim objKiji As clsKijiInf
                    objKiji = CType(m_colKijiInf(FolderIndex), clsKijiInf)

                    ' An out-of-range KijiIndex or an unknown itemindex gives an empty string from
                    ' GetItem.
                    strRc = objKiji.GetItem(KijiIndex, itemindex)

                End If

            End If

            Return strRc
        End Get
    End Property


    ''' <summary>
    ''' 記事情報の読み込み
    ''' </summary>
    ''' <param name="strFolder">記事フォルダ</param>
    ''' <returns>成否</returns>
    Public Function ReadKijiInf(ByVal strFolder As String) As Boolean

        Dim fRc As Boolean = False

        Try

            ' Loading goes into a local collection, so an early Exit Function returns False and
            ' keeps the previous categories.
            Dim colKijiInf As Collection = New Collection()

            ' A missing folder is not treated as a failure: the loop is skipped, and an empty
            ' collection replaces the old one with the result True.
            If m_clsFileMan.CheckDir(strFolder) = True Then

                Dim strName As String
                For Each strName In System.IO.Directory.GetDirectories(strFolder)

                    Dim objKiji As clsKijiInf = New clsKijiInf()
                    ' The child gets the log path before it loads, so its catch blocks write to
                    ' the same file.
                    objKiji.InitProc(m_strErrorLogFile)

                    If (objKiji.ReadKijiInf(strName) = False) Then
                        m_clsErrorMan.LastErrorMsg = objKiji.ErrInf.LastErrorMsg
                        Exit Function
                    End If

                    colKijiInf.Add(objKiji)

                Next

            End If

            m_colKijiInf.Clear()
            m_colKijiInf = colKijiInf
            fRc = True

        Catch ex As Exception

            Throw ex
        End Try


        Return fRc

    End Function

    ''' <summary>
    ''' 記事情報の読み込み
    ''' </summary>
    ''' <param name="strFolder">記事フォルダ</param>
    ''' <param name="pstrKijiCategory">記事アカウント</param>
    ''' <returns>成否</returns>
    Public Function ReadKijiInf_Category(ByVal strFolder As String, ByVal pstrKijiCategory As String) As Boolean

        Dim fRc As Boolean = False

        Try

            Dim colKijiInf As Collection = New Collection()

            If m_clsFileMan.CheckDir(strFolder) = True Then

                Dim strName As String
                For Each strName In System.IO.Directory.GetDirectories(strFolder)
                    ' strName is a full path from GetDirectories, so pstrKijiCategory must be
                    ' passed in that same form. The match becomes category 1, and with no match
                    ' the result is an empty collection and True.
                    If strName = pstrKijiCategory Then
                        Dim objKiji As clsKijiInf = New clsKijiInf()
                        objKiji.InitProc(m_strErrorLogFile)

                        If (objKiji.ReadKijiInf(strName) = False) Then
                            m_clsErrorMan.LastErrorMsg = objKiji.ErrInf.LastErrorMsg
                            Exit Function
                        End If

                        colKijiInf.Add(objKiji)
                    End If
                Next

            End If

            m_colKijiInf.Clear()
            m_colKijiInf = colKijiInf
            fRc = True

        Catch ex As Exception

            Throw ex
        End Try


        Return fRc

    End Function

    ''' <summary>
    ''' 記事情報の読み込み
    ''' </summary>
    ''' <param name="strFolder">記事フォルダ</param>
    ''' <param name="pstrKijiCategory">記事カテゴリー</param>
    ''' <returns>成否</returns>
    Public Function ReadKijiInf_File(ByVal strFolder As String, ByVal pstrKijiCategory As String, ByVal pstrKijiFile As String) As Boolean

        Dim fRc As Boolean = False

        Try

            Dim colKijiInf As Collection = New Collection()

            If m_clsFileMan.CheckDir(strFolder) = True Then

                Dim strName As String
                For Each strName In System.IO.Directory.GetDirectories(strFolder)
                    If strName = pstrKijiCategory Then
                        Dim objKiji As clsKijiInf = New clsKijiInf()
                        objKiji.InitProc(m_strErrorLogFile)

                        ' Only the file pstrKijiFile inside the matched folder is loaded, so the
                        ' result is at most one category holding at most one article.
                        If (objKiji.ReadKijiInf_File(strName, pstrKijiFile) = False) Then
                            m_clsErrorMan.LastErrorMsg = objKiji.ErrInf.LastErrorMsg
                            Exit Function
                        End If

                        colKijiInf.Add(objKiji)
                    End If
                Next

            End If

            m_colKijiInf.Clear()
            m_colKijiInf = colKijiInf
            fRc = True

        Catch ex As Exception

            Throw ex
        End Try


        Return fRc

    End Function

    Public Function GetKijiCategoryCount() As Integer
        If (m_colKijiInf Is Nothing) Then
            Return 0
        End If
        Return m_colKijiInf.Count
    End Function


    ''' <summary>
    ''' Overwrites the body, title and date of articles in category FileIndex whose stored path
    ''' equals strKijiFileName, in memory only. True means only that FileIndex was in range, not
    ''' that a path matched.
    ''' </summary>
    Public Function SetKijiItem(ByVal FileIndex As Integer, ByVal strKijiFileName As String, ByVal val As String, ByVal strTitle As String, ByVal strDate As String) As Boolean

        Dim fRc As Boolean = False

        Try
            If (m_colKijiInf Is Nothing = False) Then
                If (FileIndex > 0) And (m_colKijiInf.Count >= FileIndex) Then
                    Dim objKiji As clsKijiInf
                    objKiji = CType(m_colKijiInf(FileIndex), clsKijiInf)
                    objKiji.SetItem(strKijiFileName, val, strTitle, strDate)
                    fRc = True
                End If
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

        Return fRc


    End Function

    ''' <summary>
    ''' Out-of-range indexes are ignored. Otherwise all four lists of that category lose the entry
    ''' together, and later articles move down one place.
    ''' </summary>
    Public Sub RemoveAt(ByVal FileIndex As Integer, ByVal KijiIndex As Integer)
        Try
            If (m_colKijiInf Is Nothing = False) Then
                If (FileIndex > 0) AndAlso (m_colKijiInf.Count >= FileIndex) Then
                    Dim objKiji As clsKijiInf
                    objKiji = CType(m_colKijiInf(FileIndex), clsKijiInf)
                    If (KijiIndex >= 0) AndAlso (objKiji.ItemCount() > KijiIndex) Then
                        objKiji.RemoveAt(KijiIndex)
                    End If
                End If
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

    ''' <summary>
    ''' Returns -1 when CategoryIndex is out of range, otherwise the category's new article count.
    ''' With 5 articles the result is 6, and the new article is at KijiIndex 5, after the oldest
    ''' loaded file rather than in date order.
    ''' </summary>
    Public Function AddKijiInf(ByVal CategoryIndex As Integer, ByVal strFileName As String, ByVal val As String, ByVal strTitle As String, ByVal strDate As String) As Integer
        Dim fRc As Integer = -1
        Try

            If (m_colKijiInf Is Nothing = False) Then
                If (CategoryIndex > 0) And (m_colKijiInf.Count >= CategoryIndex) Then
                    Dim objKiji As clsKijiInf
                    objKiji = CType(m_colKijiInf(CategoryIndex), clsKijiInf)

                    fRc = objKiji.Add(strFileName, val, strTitle, strDate)
                End If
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

        AddKijiInf = fRc

    End Function


    ''' <summary>
    ''' 記事情報の初期読み込み
    ''' </summary>
    Public Function InitProc(ByVal strDefaultKijiFolder As String) As Boolean

        Dim fRc As Boolean = False

        Try

            ' A False result is logged with the child's LastErrorMsg instead of an exception
            ' message, and InitProc then returns False.
            If (ReadKijiInf(strDefaultKijiFolder) = False) Then '記事情報の読み込み

                Dim objReflection As System.Reflection.MethodBase = _
                    System.Reflection.MethodBase.GetCurrentMethod()

                Call m_clsFileMan.WriteFile(m_strErrorLogFile, _
                                    Now.ToString() & " " & _
                                    objReflection.DeclaringType.FullName.ToString.PadRight(10) & "-" & objReflection.Name.ToString.PadRight(20) & ": " & _
                                    m_clsErrorMan.LastErrorMsg)

                Exit Function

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

        fRc = True
        Return fRc

    End Function


End Class
