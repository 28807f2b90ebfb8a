''' <summary>
''' Holds the outcome of processing one document: the service that ran, the document's index,
''' whether processing succeeded, and an error message. Each value is a plain read-write property
''' over a private field, with no checks on what is stored.
''' </summary>
Friend Class ResultClass

    ''' <summary>
    ''' Defaults to Failure (0), so a result whose State is never set reads as a failure.
    ''' </summary>
    Private m_State As ServiceState
    Private m_ServiceID As Integer
    Private m_DocID As Integer
    Private m_ErrMsg As String

    Public Property ServiceID() As Integer
        Get
            Return m_ServiceID
        End Get
        Set(ByVal Value As Integer)
            m_ServiceID = Value
        End Set
    End Property

    Public Property ErrorMessage() As String
        Get
            Return m_ErrMsg
        End Get
        Set(ByVal Value As String)
            m_ErrMsg = Value
        End Set
    End Property

    Public Property State() As ServiceState
        Get
            Return m_State
        End Get
        Set(ByVal Value As ServiceState)
            m_State = Value
        End Set
    End Property

    Public Property DocumentIndex() As Integer
        Get
            Return m_DocID
        End Get
        Set(ByVal Value As Integer)
            m_DocID = Value
        End Set
    End Property
End Class

Friend Enum ServiceState
    Failure = 0
    Success = 1
End Enum

''' <summary>
''' The service that produced a result; the server passes every document's result on as an extraction result.
''' </summary>
Friend Enum eService
    eSERVICE_EXTRACTION = 0
End Enum
