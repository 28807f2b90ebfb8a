''' <summary>
''' Holds one field name, which FieldExists and GetField match against.
''' </summary>
Public Class KBConflictField
    Private m_Name As String

    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property

End Class
