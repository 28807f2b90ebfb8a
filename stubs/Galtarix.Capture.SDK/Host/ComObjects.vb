' Part of the capture host's stand-in: hands the host's objects out as COM objects, as the host's COM libraries do (its
' callers release them with Marshal.ReleaseComObject), and finds the object behind one that comes back. libole32.so
' (stubs/ole32) puts a COM object of its own in front of the managed object, so that Mono makes a COM wrapper of it
' wherever it arrives; calls through the wrapper reach the managed object.

Namespace Galtarix.Capture.SDK.Host

    Friend Module ComObjects

        <DllImport("ole32")>
        Private Function GaltarixComWrap(unknown As IntPtr) As IntPtr
        End Function

        <DllImport("ole32")>
        Private Function GaltarixComTarget(pointer As IntPtr) As IntPtr
        End Function

        ''' <summary>The object as a COM object of the given interface (Nothing for Nothing).</summary>
        Friend Function Wrap(Of T As Class)(value As Object) As T
            If value Is Nothing Then Return Nothing
            Dim front As IntPtr = GaltarixComWrap(Marshal.GetIUnknownForObject(value))
            Try
                Return DirectCast(Marshal.GetObjectForIUnknown(front), T)
            Finally
                Marshal.Release(front)
            End Try
        End Function

        ''' <summary>The host's object behind a COM object that Wrap made (or the value itself).</summary>
        Friend Function Unwrap(Of T As Class)(value As Object) As T
            If value Is Nothing OrElse Not Marshal.IsComObject(value) Then Return TryCast(value, T)
            Dim unknown As IntPtr = Marshal.GetIUnknownForObject(value)
            Try
                Return TryCast(Marshal.GetObjectForIUnknown(GaltarixComTarget(unknown)), T)
            Finally
                Marshal.Release(unknown)
            End Try
        End Function

    End Module

End Namespace
