' Carries a success flag and an optional related exception, both set by the constructor.
Namespace Classes
Public Class RemoteDatabaseProbeResult
    Public Success As Boolean
    Public RelatedException As System.Exception

    Sub New(success As Boolean, relatedException As Exception)
        Me.Success = success
        Me.RelatedException = relatedException
    End Sub
End Class
End Namespace
