''' <summary>
''' A recognition language of the FineReader recognizer: the internal name that the profile's
''' TextLanguage lists, and the name shown in the language list.
''' </summary>
Public Class Language
    Private ReadOnly m_InternalName As String
    Private ReadOnly m_ExternalName As String

    Public Sub New(ByVal InternalName As String, ByVal ExternalName As String)
        m_InternalName = InternalName
        m_ExternalName = ExternalName
    End Sub

    Public ReadOnly Property InternalName() As String
        Get
            Return m_InternalName
        End Get
    End Property

    Public ReadOnly Property ExternalName() As String
        Get
            Return m_ExternalName
        End Get
    End Property

    ' The list box shows (and sorts by) the display name.
    Public Overrides Function ToString() As String
        Return m_ExternalName
    End Function
End Class
