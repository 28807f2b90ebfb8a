Namespace Interfaces
    ''' <summary>
    ''' Common contract for services. FriendlyName is the only required member.
    ''' </summary>
    Public Interface IService

        ''' <summary>
        ''' The name as displayed in the authoring environment.
        ''' </summary>
        ReadOnly Property FriendlyName As String

    End Interface
End Namespace
