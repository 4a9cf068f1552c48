''' <summary>
''' Holds the details of the last failure, namely an exception, a numeric code and a message, for
''' the caller to read after an operation reports failure. Clear resets them to Nothing, 0 and ""
''' and is also called by the constructor. clsBlogInf writes LastErrorMsg when a file fails its
''' format check and exposes this object through ErrInf.
''' </summary>
Public Class clsErrorMan
    Public ErrTable As Collection
    Private m_Ex As Exception
    Private m_ErrorCode As Integer
    Private m_ErrorMsg As String

    Public Sub New()
        Clear()
    End Sub

    '-------------------------------------------------
    Public Property LastErrorEx() As Exception
        Get
            Return m_Ex
        End Get
        Set(ByVal Value As Exception)
            m_Ex = Value
        End Set
    End Property
    '-------------------------------------------------
    Public Property LastErrorCode() As Integer
        Get
            Return m_ErrorCode
        End Get
        Set(ByVal Value As Integer)
            m_ErrorCode = Value
        End Set
    End Property

    '-------------------------------------------------
    Public Property LastErrorMsg() As String
        Get
            Return m_ErrorMsg
        End Get
        Set(ByVal Value As String)
            m_ErrorMsg = Value
        End Set
    End Property
    '-------------------------------------------------
    Public Sub Clear()
        m_Ex = Nothing
        m_ErrorCode = 0
        m_ErrorMsg = ""

    End Sub
    '-------------------------------------------------
End Class
