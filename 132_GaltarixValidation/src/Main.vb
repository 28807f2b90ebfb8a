Imports Galtarix.OEM

''' <summary>
''' What the validation library shares: the product's OEM object and the private folder of its help files,
''' which the host hands in (Init), and the settings of the database lookups.
''' </summary>
Public Module Main

    Public Enum enumDatabaseType As System.Int16
        [Microsoft] = 0
        [Oracle] = 1
    End Enum

    ''' <summary>Where the lookup puts wildcards around a search text.</summary>
    Public Enum enumWildcard As System.Int16
        WCNone = 0
        WCFirst = 1
        WCLast = 2
        WCFirstLast = 3
    End Enum

    Public m_IOEM As IOEM_ProjectBuilder
    Public m_sPrivateFolder As String = String.Empty

    ''' <summary>
    ''' Init must have been called first; until then m_IOEM is Nothing and this read fails.
    ''' </summary>
    Public ReadOnly Property m_sMsgBoxTitle() As String
        Get
            Return m_IOEM.MsgBoxTitle
        End Get
    End Property

    ''' <summary>
    ''' Called from the host application to pass in its OEM-specific product object and the private folder
    ''' with the language folders of the help files.
    ''' </summary>
    Public Sub Init(ByVal oem As IOEM_ProjectBuilder, Optional ByVal sPrivateFolder As String = "")
        m_IOEM = oem
        m_sPrivateFolder = sPrivateFolder
    End Sub

End Module
