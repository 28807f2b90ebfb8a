''' <summary>
''' Holds a global document index and a page index, both set once by the constructor and only
''' readable afterwards.
''' </summary>
Public Class ClipboardPageInfo

#Region "Member Fields"

    Private m_nGlobalDocIndex As Integer
    Private m_nPageIndex As Integer

#End Region

#Region "Constructor(s)"

    ''' <summary>
    ''' Stores both values exactly as given, with no range checks, so negative or out-of-range
    ''' indexes are kept unchanged.
    ''' </summary>
    Public Sub New(ByVal nGlobalDocIndex As Integer, ByVal nPageIndex As Integer)
        Me.m_nGlobalDocIndex = nGlobalDocIndex
        Me.m_nPageIndex = nPageIndex
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property GlobalDocumentIndex As Integer
        Get
            Return Me.m_nGlobalDocIndex
        End Get
    End Property

    Public ReadOnly Property PageIndex As Integer
        Get
            Return Me.m_nPageIndex
        End Get
    End Property

#End Region

End Class
