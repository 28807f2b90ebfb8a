''' <summary>
''' Only COM objects are accepted, so Dispose can always call ReleaseComObject; anything else
''' throws ArgumentException.
''' </summary>
Public Class ComReleaser(Of T)
    Implements IDisposable

    Private ReadOnly _obj As T
    Private Sub New(ByVal obj As T)
        _obj = obj
    End Sub

    Public Shared Function Wrap(ByVal obj As T) As ComReleaser(Of T)
        If System.Runtime.InteropServices.Marshal.IsComObject(obj) Then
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
        System.Runtime.InteropServices.Marshal.ReleaseComObject(_obj)
    End Sub
End Class
