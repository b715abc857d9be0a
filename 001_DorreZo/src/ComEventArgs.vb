''' <summary>
''' Carries an integer error code and a message through .NET event handlers, with both values
''' settable after construction.
''' </summary>
Public Class ComEventArgs
    Inherits EventArgs
    Public Property ErrCode() As Integer
        Get
            Return m_ErrCode
        End Get
        Set(value As Integer)
            m_ErrCode = value
        End Set
    End Property
    Public Property ErrMsg() As String
        Get
            Return m_ErrMsg
        End Get
        Set(value As String)
            m_ErrMsg = value
        End Set
    End Property


    ''' <summary>
    ''' Until set, ErrMsg returns Nothing and ErrCode returns 0.
    ''' </summary>
    Private m_ErrMsg As String
    Private m_ErrCode As Integer
End Class
