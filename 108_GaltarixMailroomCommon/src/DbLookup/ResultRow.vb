' One result table row with a confidence score, its list of cells and an info string. Confidence
' starts at 1.0, and Cells is created empty, so it is never Nothing on a new row.
Namespace DbLookup
Public Class ResultRow
#Region "public properties"
    Public Confidence As Double
    Public Cells As New List(Of ResultCell)()
    Private _Info As String

#End Region

#Region "ctor"
    Public Sub New()
        Confidence = 1.0
    End Sub

#End Region

    Public Property Info() As String
        Get
            Return _Info
        End Get
        Set(value As String)
            _Info = value
        End Set
    End Property
End Class
End Namespace
