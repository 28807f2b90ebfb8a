''' <summary>
''' COM objects are released by Dispose. An engine object that reaches the caller as a managed
''' object (as the engine's stand-in hands its objects back under Mono) is wrapped too and needs no
''' release; Nothing throws ArgumentException.
''' </summary>
Public Class ComReleaser(Of T)
    Implements IDisposable

    Private ReadOnly _obj As T
    Private Sub New(ByVal obj As T)
        _obj = obj
    End Sub

    Public Shared Function Wrap(ByVal obj As T) As ComReleaser(Of T)
        If obj IsNot Nothing Then
            Return New ComReleaser(Of T)(obj)
        Else
            Throw New ArgumentException()
        End If
    End Function

    Public ReadOnly Property Com() As T
        Get
            Return _obj
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Other references to the same runtime wrapper are affected by this release too.
        If System.Runtime.InteropServices.Marshal.IsComObject(_obj) Then
            System.Runtime.InteropServices.Marshal.ReleaseComObject(_obj)
        End If
    End Sub
End Class
