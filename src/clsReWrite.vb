''' <summary>
''' Appends a fixed HTML line-break tag to the end of a given string.
''' </summary>
Public Class clsReWrite

#Region "   定数定義"
    ''' <summary>
    ''' 改行
    ''' </summary>
    ''' <remarks></remarks>
    Const TAG_KAIGYO As String = "<br>"
#End Region

    Public Function Kaigyo(ByVal strSource As String) As String
        Kaigyo = strSource & TAG_KAIGYO
    End Function
End Class
