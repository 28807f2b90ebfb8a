Imports Galtarix.OEM

''' <summary>
''' What the verification library shares: the product's OEM object and the private folder of its help files, which
''' the host hands in (Init).
''' </summary>
Public Module Main

    Public m_IOEM As IOEM_BaseRichClient
    Public m_sPrivateFolder As String = String.Empty

    ''' <summary>Init must have been called first; until then m_IOEM is Nothing and this read fails.</summary>
    Public ReadOnly Property m_sMsgBoxTitle() As String
        Get
            Return m_IOEM.MsgBoxTitle
        End Get
    End Property

    ''' <summary>Called from the host with its OEM object and the private folder of the help files.</summary>
    Public Sub Init(ByVal oem As IOEM_BaseRichClient, Optional ByVal sPrivateFolder As String = "")
        m_IOEM = oem
        m_sPrivateFolder = sPrivateFolder
    End Sub

End Module
