''' <summary>
''' Members are reachable namespace-wide without qualifying by the module name.
''' </summary>
Module Constants
#Region "ARBITRARY CONSTANTS"
    ' parameters that should be configurable but are not because of lack of 
    ' time at the end of the project
    Public Const maxNumberOfCorrectionDialogs As Integer = 5
#End Region
End Module
