''' <summary>
''' The file helpers of Galtarix.Transformation.Shared under the name that this library's callers use.
''' </summary>
Public Class FileFunctions : Inherits Galtarix.Transformation.Shared.IO.FileFunctions
End Class
