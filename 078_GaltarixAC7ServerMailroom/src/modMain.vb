' Holds the assembly name constant and a success/failure state enum.
Imports System.ServiceProcess
Imports System.ServiceModel

Friend Module modMain

    Friend Const ASSEMBLY_NAME As String = "Galtarix.AC7.Server.Mailroom"

End Module

Friend Enum ServiceState
    ssFailure
    ssSuccess
End Enum
