Imports Galtarix.OEM

Public Module modMain
    ''' <summary>
    ''' Init must have been called first; until then _oem is Nothing and this read fails.
    ''' </summary>
    Public ReadOnly Property m_sMsgBoxTitle() As String
        Get
            Return _oem.MsgBoxTitle
        End Get
    End Property
    'Member variables
    Friend _oem As IOEM_ProjectBuilder
    Public Const REG_VALUENAME_HelpRootPath As String = "HelpRootPath"
    Public Const WEBHELP_MODULENAME As String = "ProjectBuilder"
    ''' <summary>
    ''' Called from host application to pass in subclassed OEM-specific version of this interface
    ''' </summary>
    ''' <param name="oem">A class implementing IOEM_ProjectBuilder</param>
    ''' <param name="sPrivateFolder">The host's private folder, which the host passes as it does to the validation library</param>
    ''' <remarks></remarks>
    Public Sub Init(ByVal oem As IOEM_ProjectBuilder, Optional ByVal sPrivateFolder As String = "")
        _oem = oem
    End Sub

End Module
