''' <summary>
''' A replaceable service of the shared library, known by a name for messages and logs.
''' </summary>
Public Interface IDependency
    ReadOnly Property FriendlyName() As String
End Interface
