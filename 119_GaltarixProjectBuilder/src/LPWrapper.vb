' Pairs a file name with a CscLanguagePackage so the two can be held and passed around together;
' both properties read and write their backing fields without checks.
Imports Galtarix.Cascade.Project

Public Class LPWrapper

    Private m_Filename As String
    Private m_oLP As CscLanguagePackage

    Public Property Filename As String
        Get
            Return m_Filename
        End Get
        Set(value As String)
            m_Filename = value
        End Set
    End Property

    Public Property LP As CscLanguagePackage
        Get
            Return m_oLP
        End Get
        Set(value As CscLanguagePackage)
            m_oLP = value
        End Set
    End Property

End Class
