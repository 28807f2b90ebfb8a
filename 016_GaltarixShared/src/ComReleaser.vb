''' <summary>
''' Dispose releases a COM object; an engine object that is no COM object (the engine stand-in's) is
''' only held.
''' </summary>
Public Class ComReleaser(Of T)
    Implements IDisposable

    Private ReadOnly _obj As T
    Private Sub New(ByVal obj As T)
        _obj = obj
    End Sub

    Public Shared Function Wrap(ByVal obj As T) As ComReleaser(Of T)
        Return New ComReleaser(Of T)(obj)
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
